' Builds a year-by-year benefit illustration for the product and handles the form events around
' it. GenerateEBI_Cash loads its factor tables once, fixes premium frequency and loading from the
' frequency text, then walks policy years 1 to Term and fills one TraditionalOutputParameters per
' year, with running totals carried from year to year. The event handlers keep the annual premium
' and sum assured boxes in step with modal premium, SA multiple and pay option, and re-run
' Guaranteed_Maturity_Benefit after each change. LA-section changes all go through
' ChangeInLASection, and the PAN, Form 60 and NRI handlers clear the other two flags when one is
' set.
Imports System.Text
Partial Public Class CashAdvantage
    Inherits Product

    ''' <summary>
    ''' Returns one row per policy year. It also writes through its ByRef arguments: the two bonus
    ''' maxima and dblSumOfAnnGuaranteeCashBanefit build on whatever the caller passes in, so they
    ''' should start at zero, and dblbase and dblAnnualisedGCB hold the last computed value. It
    ''' overwrites EbiInput.DeathBenefit and the EbiOutput premium and tax fields, and it sets the
    ''' shared intPremiumFrequency, dblMode and iAge.
    ''' </summary>
    Public Function GenerateEBI_Cash(ByVal EbiInput As TradInputParameter, ByRef dMaxEstimatedAccumulatedBonus10 As Double, ByRef dMaxEstimatedAccumulatedBonus6 As Double, ByRef dblbase As Double, ByRef dblAnnualisedGCB As Double, ByRef dblSumOfAnnGuaranteeCashBanefit As Double) As TraditionalOutputParameters()
        Dim dcvf, intgsv, intngsv As Double
        Dim strFrequency As String
        ' Holds Term rows, indexed from 0 to Term-1, with year i stored at index i-1.
        Dim TradOutputArray(EbiInput.Term - 1) As TraditionalOutputParameters
        Dim gsp As Double
        Dim sumofGSV As Double
        Dim maturityBenefit As Double
        Dim iAgeMinusOne, iPolicyTermMinusOne, iPPTMinusOne, ippt, iPremiumFreqMinusOne As Integer
        Dim isPrem As Integer
        Dim bonusval As Double
        Dim imonth, itmp, premFreq, iAppend, bonusRate1, bonusRate2, pAge, gsvFact As Double
        Dim sumofAP As Double
        Dim sumOfGSP, cumBonus As Double
        Dim stamp As Short = 1
        Dim dgsp As Double
        Dim dblNGSP_Val1, dblNGSPVal2 As Double
        Dim dblTerminalBonusMedAge, dblTerminalBonusMedAge_6 As Double
        Dim IsPDC As Short
        ' NRI is the fixed yearly compounding rate for scenario 1 bonuses. MidAge is 0, so the
        ' scenario 2 accumulated bonus works out to 0 in every year.
        Dim NRI As Double = 0.034
        Dim MidAge As Double = 0
        Dim Medall As Double
        Dim DBR As Double
        Dim intsaoption, Dblsa, gsvFactor, DBR_pol As Double, LowAnnualPrem, DBR_Base As Double, NRIDeathBen As Double
        Dim RowNo As Integer
        Dim MortalityMultiple As Integer
        Dim GSVRate, dblNGSV_Med6 As Double
        Dim dblAnnNonguara As Double
        Dim dblNGSVFactor As Double
        Dim dblGSVFactor_med6 As Double
        ' These arrays are replaced by the Projection_ASENDIF results below. Index 0 is read in
        ' the final year and indices 1 to Term are read year by year, so each result needs at
        ' least Term+1 elements.
        Dim EstTermBen_Med10(EbiInput.Term), EstTermBen_Med6(EbiInput.Term) As Double
        Dim accumSAGCB As Double

        Dim objEBIParam As EBIParameters

        Dim objEBI_Med6 As EBIParameters

        Dim oDSCVFFactor As DataSet
        Dim objNGSVFactorSet As DataSet
        Dim objNGSVFactorSet_Med6 As DataSet

        objEBIParam = New EBIParameters
        objEBI_Med6 = New EBIParameters

        oDSCVFFactor = New DataSet
        ' Loads the cvfFactor_ca table once, before the loop. The loop reads it by age and premium
        ' payment term.
        oDSCVFFactor = getCVFValues_ca()

        objNGSVFactorSet = New DataSet
        ' The scenario number is added to the table name, so 1 loads NGSV_CA_1 and 2 loads
        ' NGSV_CA_2. Both are read only for years after 5.
        objNGSVFactorSet = getNGSVValues_ca(1)

        objNGSVFactorSet_Med6 = New DataSet
        objNGSVFactorSet_Med6 = getNGSVValues_ca(2)

        ' The match ignores case. Any unlisted frequency falls back to annual with no loading.
        ' Example: "Half-Yearly" gives frequency 2 and loading 0.025, and the loading later
        ' divides the base as 1.025.
        Select Case EbiInput.PremiumPaymentFrequencyDesc.ToUpper()
            Case "ANNUAL", "YEARLY"
                intPremiumFrequency = 1
                dblMode = 0
            Case "HALF-YEARLY"
                intPremiumFrequency = 2
                dblMode = 0.025
            Case "MONTHLY-CASH/CHEQUE", "MONTHLY-CASH", "MONTHLY-CHEQUE", "MONTHLY-DEMAND DRAFT", "MONTHLY-PDC"
                intPremiumFrequency = 12
                dblMode = 0.045
            Case "MONTHLY-CREDIT CARD", "MONTHLY-DIRECT DEBIT", "MONTHLY-ECS", "MONTHLY-CC", "MONTHLY-DD"
                intPremiumFrequency = 12
                dblMode = 0.045
            Case Else
                intPremiumFrequency = 1
                dblMode = 0.0
        End Select
        ' The modal premium is rounded before it is multiplied. Math.Round rounds halves to even
        ' by default, so 5000.5 becomes 5000, and at monthly frequency that gives 60000.
        EbiOutput.AnnualPremium = Math.Round(EbiInput.ModalPremium) * intPremiumFrequency   '...AnnualPremium



        ' Replaces the input's death benefit with annual premium times SA multiple, for example
        ' 20000 × 10 = 200000. Every year's death benefit below starts from this value.
        EbiInput.DeathBenefit = (EbiOutput.AnnualPremium * EbiInput.saMultiple)   '...SumAssured

        ' Chooses which surrender-factor ladder is used below: ages under 45 get the higher
        ' ladder.
        If EbiInput.Age < 45 Then
            IsPDC = 1
        Else
            IsPDC = 2
        End If

        ' With NoServiceTax set, the tax and the total are both left at 0; the total is not set to
        ' the premium.
        If NoServiceTax = True Then
            EbiOutput.ServiceTax = 0.0
            EbiOutput.TotalFirstPremium = 0.0
        Else
            EbiOutput.ServiceTax = GetServiceTax_Trad(EbiInput.ModalPremium) + GetEducationCess_Trad(EbiInput.ModalPremium)
            EbiOutput.TotalFirstPremium = EbiOutput.ServiceTax + EbiInput.ModalPremium
        End If
        If NoServiceTax = True Then
            EbiOutput.ServiceTax_US = 0.0
            EbiOutput.TotalPremium = 0.0
        Else
            ' The _Year2 functions feed ServiceTax_US and TotalPremium, separate from the
            ' first-premium figures above.
            EbiOutput.ServiceTax_US = GetServiceTax_Trad_Year2(EbiInput.ModalPremium) + GetEducationCess_Trad_Year2(EbiInput.ModalPremium)
            EbiOutput.TotalPremium = EbiOutput.ServiceTax_US + EbiInput.ModalPremium
        End If

        EstTermBen_Med6 = Projection_ASENDIF(EbiInput, 4)           '...Scenarion II
        EstTermBen_Med10 = Projection_ASENDIF(EbiInput, 8)           '...Scenario I


        ' Must run before the loop, because each year copies gmb into gsp.
        getGMB(EbiInput.PremiumPaymentTerm, EbiInput.Age, EbiInput.Gender, EbiInput.saMultiple)


        '...Calculates i loop
        For i As Integer = 1 To EbiInput.Term

            TradOutputArray(i - 1) = New TraditionalOutputParameters

            TradOutputArray(i - 1).Year = i
            TradOutputArray(i - 1).Age = EbiInput.Age + i - 1

            If (i <= EbiInput.PremiumPaymentTerm) Then
                TradOutputArray(i - 1).AnnualPremium = EbiOutput.AnnualPremium
            Else
                TradOutputArray(i - 1).AnnualPremium = 0.0
            End If

            ' Running total of premiums paid up to and including year i. It feeds the
            ' surrender-value factor and the 105% death-benefit floor.
            sumofAP = sumofAP + TradOutputArray(i - 1).AnnualPremium '... summation of premiums
            gsp = gmb

            ' The inputs do not change inside the loop, so this gives the same value every year.
            ' Example: AP 20000, gsp 500, half-yearly: 20000 × 500 / 1.025 / 100000 ≈ 97.56.
            dblbase = (EbiOutput.AnnualPremium * gsp / (1 + dblMode)) / 100000

            ' Monthly income uses 12% of the base and any other mode uses 11.5%. Example: 97.56 ×
            ' 0.12 ≈ 11.71.
            If EbiInput.ModeOfIncome.ToLower.Contains("monthly") = True Then
                dblAnnualisedGCB = dblbase * 0.12
            Else
                dblAnnualisedGCB = dblbase * 0.115
            End If

            ' The cash benefit is paid only in years after the premium payment term.
            If i > EbiInput.PremiumPaymentTerm Then
                TradOutputArray(i - 1).AnnualPremium_US = dblAnnualisedGCB
            Else
                TradOutputArray(i - 1).AnnualPremium_US = 0.0
            End If

            ' Cumulative cash benefit paid through the current year. It is subtracted from the
            ' guaranteed surrender value.
            dblSumOfAnnGuaranteeCashBanefit += TradOutputArray(i - 1).AnnualPremium_US

            ' The guarantee addition appears only in the final policy year.
            If i = EbiInput.Term Then
                TradOutputArray(i - 1).GuaranteeAddition = dblbase
            Else
                TradOutputArray(i - 1).GuaranteeAddition = 0.0
            End If

            ' The surrender value is zero in year 1, and also in year 2 when the premium payment
            ' term is 10.
            If i < 2 Then
                TradOutputArray(i - 1).GuaranteedSurrenderValue1 = 0
            Else
                If i < 3 And EbiInput.PremiumPaymentTerm = 10 Then
                    TradOutputArray(i - 1).GuaranteedSurrenderValue1 = 0
                Else
                    '*********  calculates gsv

                    If IsPDC = 1 Then
                        ' This branch is reached only from year 2 on. The bands are years up to 3,
                        ' 4–5, 6–7 and 8 onward; for example, year 6 under age 45 gets 0.65.
                        gsvFact = IIf(i = 1, 0, IIf(i <= 3, 0.45, IIf(i <= 5, 0.55, IIf(i <= 7, 0.65, 0.75))))

                    Else
                        gsvFact = IIf(i = 1, 0, IIf(i <= 3, 0.4, IIf(i <= 5, 0.5, IIf(i <= 7, 0.6, 0.65))))
                    End If

                    If i = EbiInput.Term Then
                        TradOutputArray(i - 1).GuaranteedSurrenderValue1 = 0
                    Else
                        ' Example: AP 20000, PPT 7, year 9, under 45. Premiums paid are 140000,
                        ' times 0.75 gives 105000, minus the cash benefit for years 8 and 9.
                        TradOutputArray(i - 1).GuaranteedSurrenderValue1 = (gsvFact * sumofAP) - dblSumOfAnnGuaranteeCashBanefit  '...Guarranteed Surrender value
                    End If

                End If
            End If

            If i = 1 Then

                ' Year 1 takes simple interest on the base. Later years compound as previous ×
                ' (1+NRI) + NRI × base. With base 100: year 1 is 3.4, and year 2 is 0.034 × 103.4
                ' + 3.4 = 6.9156.
                TradOutputArray(i - 1).EstimatedAccumulatedBonusScene1 = dblbase * NRI
                TradOutputArray(i - 1).EstimatedAccumulatedBonusScene2 = dblbase * MidAge

            Else

                TradOutputArray(i - 1).EstimatedAccumulatedBonusScene1 = NRI * (dblbase + TradOutputArray(i - 2).EstimatedAccumulatedBonusScene1) + TradOutputArray(i - 2).EstimatedAccumulatedBonusScene1

                TradOutputArray(i - 1).EstimatedAccumulatedBonusScene2 = MidAge * (dblbase + TradOutputArray(i - 2).EstimatedAccumulatedBonusScene2) + TradOutputArray(i - 2).EstimatedAccumulatedBonusScene2

            End If

            ' Keeps running maxima in the caller's variables across all years.
            dMaxEstimatedAccumulatedBonus10 = Math.Max(dMaxEstimatedAccumulatedBonus10, TradOutputArray(i - 1).EstimatedAccumulatedBonusScene1)
            dMaxEstimatedAccumulatedBonus6 = Math.Max(dMaxEstimatedAccumulatedBonus6, TradOutputArray(i - 1).EstimatedAccumulatedBonusScene2)

            ' -------IF CONDITIONS
            If i = EbiInput.Term Then

                dblTerminalBonusMedAge = EstTermBen_Med10(0)       '...Maturity Value of scenario I
                dblTerminalBonusMedAge_6 = EstTermBen_Med6(0)      '...Maturity Value of scenario II
                '... Total Bonus


                TradOutputArray(i - 1).EstimatedTerminalBonus1 = dblTerminalBonusMedAge
                TradOutputArray(i - 1).EstimatedTerminalBonus2 = dblTerminalBonusMedAge_6


            Else

                '... Total Bonus
                TradOutputArray(i - 1).EstimatedTerminalBonus1 = 0.0
                TradOutputArray(i - 1).EstimatedTerminalBonus2 = 0.0

            End If


            ' Takes the larger of 105% of premiums paid and sum assured plus accumulated bonus
            ' plus that year's projected value. Example: premiums paid of 140000 give a floor of
            ' 147000.
            TradOutputArray(i - 1).DeathBenefit10 = Math.Max(1.05 * sumofAP, EbiInput.DeathBenefit + TradOutputArray(i - 1).EstimatedAccumulatedBonusScene1 + EstTermBen_Med10(i))   '... Death Benefit Rate of scenario I
            TradOutputArray(i - 1).DeathBenefit6 = Math.Max(1.05 * sumofAP, EbiInput.DeathBenefit + TradOutputArray(i - 1).EstimatedAccumulatedBonusScene2 + EstTermBen_Med6(i))     '... Death Benefit Rate of scenario II


            ' The comparison is exact and case-sensitive. Any gender text other than "Male" gets
            ' the two-year reduction, and the result goes into the shared iAge.
            If EbiInput.Gender = "Male" Then
                iAge = EbiInput.Age
            Else
                iAge = EbiInput.Age - 2 '... Changed from 5 to 2, 25 Nov 2008
            End If

            ' SA option 10 raises the age to at least 3 for PPT 5, at least 1 for PPT 7, and at
            ' least 0 otherwise. Every other option raises it to at least 45. Example: SA option
            ' not 10, age 30 gives 45.
            iAge = IIf(CDbl(EbiInput.SAOption) = 10, IIf(EbiInput.PremiumPaymentTerm = 5, Math.Max(iAge, 3), IIf(EbiInput.PremiumPaymentTerm = 7, Math.Max(iAge, 1), Math.Max(iAge, 0))), Math.Max(iAge, 45))

            Dim rc() As DataRow
            Dim matchString As String

            Dim objDataRow As DataRow

            ' When more than 19 years remain, the factor is 0. Otherwise the column named by the
            ' remaining years (Term − i) is read from the row for this age and PPT. If no row
            ' matches, indexing (0) throws.
            If EbiInput.Term - i > 19 Then
                dblNGSVFactor = 0

            Else
                objDataRow = oDSCVFFactor.Tables(0).Select("age=" & iAge & " and ppt=" & EbiInput.PremiumPaymentTerm)(0)

                dblNGSVFactor = objDataRow(((EbiInput.Term) - (i)).ToString())
                ' Rounded to four decimal places before it multiplies the accumulated bonus.
                dblNGSVFactor = Math.Round(dblNGSVFactor, 4)
            End If

            Dim LowAnnualPrem10 As Double = objEBIParam.getValueForDArray("CADV_NGSV10_10", MortalityMultiple, i - 1)

            Dim LowAnnualPrem6 As Double = objEBIParam.getValueForDArray("CADV_NGSV10_6", MortalityMultiple, i - 1)


            ' Year 1 clears both values. In years 2–5 they keep their earlier values, which the
            ' surrender formula below does not use in those years. From year 6 on, the column
            ' named by the year number is read, from the scenario 1 table for value 1 and the
            ' scenario 2 table for value 2.
            If i = 1 Then
                dblNGSV_Med6 = 0.0
                dblNGSPVal2 = 0.0
            Else
                If i > 5 Then
                    dblNGSV_Med6 = objNGSVFactorSet.Tables(0).Select("saoption=" & EbiInput.SAOption & " and ppt=" & EbiInput.PremiumPaymentTerm & " and term=" & EbiInput.Term & " and age=" & iAge)(0)(i.ToString())
                    dblNGSPVal2 = objNGSVFactorSet_Med6.Tables(0).Select("saoption=" & EbiInput.SAOption & " and ppt=" & EbiInput.PremiumPaymentTerm & " and term=" & EbiInput.Term & " and age=" & iAge)(0)(i.ToString())
                End If
            End If

            ' In the final year both surrender values are zero.
            If i = EbiInput.Term Then
                TradOutputArray(i - 1).NonGuaranteedSurrenderValue1 = 0
                TradOutputArray(i - 1).NonGuaranteedSurrenderValue2 = 0
            Else
                ' There are three bands: zero in year 1 (and year 2 for PPT 10); up to year 5, the
                ' guaranteed value plus factor × accumulated bonus; after that, a per-thousand
                ' factor times the annual premium, for example 850 × 20000 / 1000 = 17000. IIf
                ' evaluates every argument, so both branches are computed each year.
                TradOutputArray(i - 1).NonGuaranteedSurrenderValue1 = IIf(i < 2 Or (EbiInput.PremiumPaymentTerm = 10 And i < 3), 0, IIf(i <= 5, TradOutputArray(i - 1).GuaranteedSurrenderValue1 + (dblNGSVFactor * TradOutputArray(i - 1).EstimatedAccumulatedBonusScene1), dblNGSV_Med6 * EbiOutput.AnnualPremium / 1000))

                TradOutputArray(i - 1).NonGuaranteedSurrenderValue2 = IIf(i < 2 Or (EbiInput.PremiumPaymentTerm = 10 And i < 3), 0, IIf(i <= 5, TradOutputArray(i - 1).GuaranteedSurrenderValue1 + (dblNGSVFactor * TradOutputArray(i - 1).EstimatedAccumulatedBonusScene2), dblNGSPVal2 * EbiOutput.AnnualPremium / 1000))
            End If

        Next


        Return TradOutputArray

    End Function


    ''' <summary>
    ''' Reloads the scenario table on every call and returns the policy-year column from the first
    ''' row matching all four keys. If no row matches, indexing (0) throws.
    ''' </summary>
    Public Function ngsvLookupFactor(ByVal scenario As Integer, ByVal saOption As Integer, ByVal ppt As Integer, ByVal term As Integer, ByVal age As Integer, ByVal policyYear As Integer) As Double
        Dim dsNgsvFactor As DataSet
        dsNgsvFactor = New DataSet
        dsNgsvFactor = dbUtility.fillDataset("NGSV_CA_" & scenario, "")
        Dim rc() As DataRow
        rc = dsNgsvFactor.Tables(0).Select("saoption=" & saOption & " and ppt=" & ppt & " and term=" & term & " and age=" & age)
        Return rc(0)(policyYear.ToString())
    End Function
    ''' <summary>
    ''' Returns the cvfFactor_ca table that the main loop reads by age and PPT.
    ''' </summary>
    Public Function getCVFValues_ca() As DataSet
        Dim dsNgsvFactor As DataSet
        dsNgsvFactor = New DataSet
        dsNgsvFactor = dbUtility.fillDataset("cvfFactor_ca", "")

        Return dsNgsvFactor
    End Function
    Public Function getNGSVValues_ca(ByVal scenario As Integer) As DataSet

        Dim dsNgsvFactor As DataSet
        dsNgsvFactor = New DataSet
        dsNgsvFactor = dbUtility.fillDataset("NGSV_CA_" & scenario, "")
        Return dsNgsvFactor
    End Function
    ''' <summary>
    ''' CInt rounds the modal premium text and throws if it is not numeric. The same value is passed
    ''' for both premium arguments.
    ''' </summary>
    Public Overrides Sub InsertProdToCombo()

        If AgeProofType(AgeProof) Then
            InsertIntoCombo(StrProductName, CInt(txtPODModalPremium.Text), cmbPODPaymentMode.Text, CInt(txtPODModalPremium.Text))
        Else
            InsertIntoCombo(StrProductName, CInt(txtPODModalPremium.Text), cmbPODPaymentMode.Text, CInt(txtPODModalPremium.Text))
        End If
    End Sub

    ''' <summary>
    ''' Clears Product.Combo, then validates. If a popup is needed, focus goes back to the combo;
    ''' otherwise the illustration is generated and the report is built with the wait cursor
    ''' showing.
    ''' </summary>
    Private Sub btnGenerateEBI_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnGenerateEBI.Click
        Product.Combo = False
        If ValidateInputData() Then

            If ShowPopUp() Then

                objFrmProduct.ComboShowPopUpFocus()

            Else

                Me.Cursor = System.Windows.Forms.Cursors.WaitCursor
                EBI_Generate()

                CReport("CashAdvantage")

                Me.Cursor = System.Windows.Forms.Cursors.Default
            End If

        End If
    End Sub
    ''' <summary>
    ''' Deletes every row from GSIP. Any exception turns the result into False instead of passing it
    ''' on.
    ''' </summary>
    Public Function ClearGSIP() As Boolean
        Dim blnstatus As Boolean = True
        Dim arr(1) As String
        Try
            arr(0) = "Delete * from GSIP"
            objDB.ExecuteNonSql(arr)
        Catch ex As Exception
            blnstatus = False
        End Try
        Return blnstatus

    End Function
    ''' <summary>
    ''' Returns the collected error messages; an empty string means every check passed. In the term
    ''' checks, only the first failing branch adds a message. Example: AP 18000 with PPT 7 needs
    ''' Term 15 and a death benefit of 126000.
    ''' </summary>
    Public Function ValidateInputs_GSIP(ByVal objTradInput As TradInputParameter) As String
        Dim str As StringBuilder = New StringBuilder("")
        Dim validate As Boolean = True
        If Not objTradInput.PremiumPaymentTerm = 7 And Not objTradInput.PremiumPaymentTerm = 10 Then
            str.Append("Premium Payment Term should be either 7 or 10 years; ")
            validate = False
        End If
        If objTradInput.PremiumPaymentTerm = 7 And objTradInput.Term <> 15 Then
            validate = False
            str.Append("Invalid Term, it should be 15 for a Premium Payment term of 7 years; ")
        ElseIf objTradInput.PremiumPaymentTerm = 10 And objTradInput.Term <> 20 Then
            validate = False
            str.Append("Invalid Term, it should be 20 for a Premium Payment term of 10 years; ")
        ElseIf Not objTradInput.Term = 20 And Not objTradInput.Term = 15 Then
            validate = False
            str.Append("Invalid Term, it should be 20 or 15 years; ")
        ElseIf objTradInput.PremiumPaymentTerm = 10 And objTradInput.Term = 20 Then
            validate = True
        ElseIf objTradInput.PremiumPaymentTerm = 7 And objTradInput.Term = 15 Then
            validate = True
        End If
        If objTradInput.Age >= 0 And objTradInput.Age <= 60 Then
            If objTradInput.Age + objTradInput.Term < 18 Then
                validate = False
                str.Append("Maturity age cannot be less then 18; ")
            End If
        Else
            validate = False
            str.Append("Invalid entry Age; ")
        End If
        If objTradInput.AnnualPremium < 12000 Then
            validate = False
            str.Append("Annual Premium cannot be less then 12000; ")
        End If
        ' These checks run only when validate is still True, so the PPT-specific minimum is
        ' reported only if nothing earlier failed. Example: AP 15000 with PPT 7 fails only the
        ' 18000 check.
        If objTradInput.AnnualPremium < 12000 And objTradInput.PremiumPaymentTerm = 10 And validate Then
            validate = False
            str.Append("Min Annual Premium for 10 yers term cannot be less then 12000; ")
        End If
        If objTradInput.AnnualPremium < 18000 And objTradInput.PremiumPaymentTerm = 7 And validate Then
            validate = False
            str.Append("Min Annual Premium for 7 yers term cannot be less then 18000; ")
        End If
        ' The death benefit must equal annual premium times premium payment term exactly.
        If objTradInput.AnnualPremium * objTradInput.PremiumPaymentTerm <> objTradInput.DeathBenefit Then
            validate = False
            str.Append("Invalid Death Benefit; ")
        End If
        Return str.ToString()
    End Function


#Region "Enabling the Fields in Upfront section"
    ''' <summary>
    ''' Clears blnSetData before SetLADetails, then passes the LA data on to all products.
    ''' </summary>
    Private Sub ChangeInLASection()
        blnSetData = False
        SetLADetails()
        objFrmProduct.UpdateLADataINALLPRODUCT()
    End Sub

    Private Sub cmbLAAddressProof_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles cmbLAAddressProof.SelectedIndexChanged
        ChangeInLASection()
    End Sub

    Private Sub cmbLAIdentityProof_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles cmbLAIdentityProof.SelectedIndexChanged
        ChangeInLASection()
    End Sub

    Private Sub cmbLAIncomeProof_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles cmbLAIncomeProof.SelectedIndexChanged
        ChangeInLASection()
    End Sub

    Private Sub txtLAMICRCode_TextChanged(ByVal sender As Object, ByVal e As EventArgs) Handles txtLAMICRCode.TextChanged
        ChangeInLASection()
    End Sub

    Private Sub txtLAPinCode_TextChanged(ByVal sender As Object, ByVal e As EventArgs) Handles txtLAPinCode.TextChanged
        ChangeInLASection()
    End Sub

    Private Sub chkLAEBIProofProvided_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles chkLAEBIProofProvided.CheckedChanged
        ChangeInLASection()
    End Sub

    Private Sub chkLAHtWt_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles chkLAHtWt.CheckedChanged
        ChangeInLASection()
    End Sub

    Private Sub chkLANomProposerAppointee_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles chkLANomProposerAppointee.CheckedChanged
        ChangeInLASection()
    End Sub
    ''' <summary>
    ''' Copies the stored LA values into the controls and disables each one, so the section becomes
    ''' read-only.
    ''' </summary>
    Public Sub UpdateLASection()
        AppNo = strApplicationNumber
        txtLAApplicationNo.Enabled = False
        cmbLAAddressProof.SelectedIndex = intAddressOrPhotoProof
        cmbLAAddressProof.Enabled = False
        cmbLAIdentityProof.SelectedIndex = intIdentityProof
        cmbLAIdentityProof.Enabled = False
        cmbLAIncomeProof.SelectedIndex = intIncomeProof
        cmbLAIncomeProof.Enabled = False
        IsSignedBI = blnEBIProof
        MicrCode = strMICRCode
        txtLAMICRCode.Enabled = False
        PinCode = strPINCode
        txtLAPinCode.Enabled = False
        IsHtWtSubmitted = blnHTWT
        chkLAHtWt.Enabled = False
        IsNomPropAppointee = blnNominee
        chkLANomProposerAppointee.Enabled = False
    End Sub
#End Region

#Region "Populate Validations"
    ''' <summary>
    ''' Validates only after both LoadComplete and LoadEXE are set, so nothing is validated while
    ''' the form is loading.
    ''' </summary>
    Public Overrides Sub PopulateUpfront()
        If LoadComplete And LoadEXE Then
            ValidateInputData()
        End If
    End Sub
    Public Overrides Sub PopulateTerm()
        If LoadComplete And LoadEXE Then
            ValidateInputData()
        End If
    End Sub
#End Region

#Region "Sales Channel Index Change"
    ''' <summary>
    ''' Handles both the SA multiple and sales channel changes. With the flag set, indexes 1 and 3
    ''' get the PayModeCAB list, other indexes get PayModeRP, and the payment mode selection is
    ''' reset to the first entry.
    ''' </summary>
    Public Sub cmbSalesChannel_SelectedIndexChanged1(ByVal sender As Object, ByVal e As EventArgs) Handles cmbSAMult.SelectedIndexChanged, cmbSalesChannel.SelectedIndexChanged
        If B_OBTERO_SaleChannel = True Then

            If (cmbSalesChannel.SelectedIndex = 1) Or (cmbSalesChannel.SelectedIndex = 3) Then
                Me.PopulatePayModeRP(Me.cmbPODPaymentMode, Product.DropDownName.PayModeCAB, True)
            Else
                Me.PopulatePayModeRP(Me.cmbPODPaymentMode, Product.DropDownName.PayModeRP, Me.blnShowDeleteButton)
            End If
            cmbPODPaymentMode.SelectedIndex = 0
        End If
    End Sub
#End Region

#Region " Change the contents of Annual Premium and Death Benefit according to Modal premium "

    ''' <summary>
    ''' An empty box is set to 0, which raises TextChanged again. Annual premium is modal premium ×
    ''' iPremFrequency_Cash, and sum assured is annual premium × SA multiple. Integer.Parse throws
    ''' if the annual premium text has a fraction.
    ''' </summary>
    Private Sub txtPODModalPremium_TextChanged(ByVal sender As Object, ByVal e As EventArgs) Handles txtPODModalPremium.TextChanged
        If LoadComplete Then
            If String.Equals(txtPODModalPremium.Text, String.Empty) Then
                txtPODModalPremium.Text = 0
            Else
                txtAnnualPremium.Text = Convert.ToString(Double.Parse(txtPODModalPremium.Text) * iPremFrequency_Cash)
                txtPODSumAssured.Text = CStr(Integer.Parse(txtAnnualPremium.Text) * Integer.Parse(cmbSAMult.Text))

                If LoadComplete Then
                    Guaranteed_Maturity_Benefit(Convert.ToDouble(txtAnnualPremium.Text), Convert.ToDouble(cmbSAMult.Text))
                End If
            End If
        End If
    End Sub

#End Region

    Private Sub txtLACollectedFirstPremium_TextChanged(ByVal sender As Object, ByVal e As EventArgs) Handles txtLACollectedFirstPremium.TextChanged
        Enable_PAn()
    End Sub
    Private Sub cmbLAPayModeFPD_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles cmbLAPayModeFPD.SelectedIndexChanged
        Enable_PAn()
    End Sub
    ''' <summary>
    ''' The three options are enabled only when the first pay mode is selected and the total is at
    ''' least 45000; otherwise all three flags are cleared. An empty TotalFPD leaves everything as
    ''' it is.
    ''' </summary>
    Public Sub Enable_PAn()
        If TotalFPD <> "" Then
            If cmbLAPayModeFPD.SelectedIndex = 0 AndAlso Double.Parse(TotalFPD) >= 45000 Then
                ChkPan.Enabled = True
                chkFrm60.Enabled = True
                ChkNRI.Enabled = True
            Else
                ChkPan.Enabled = False
                chkFrm60.Enabled = False
                IsPan = False
                IsForm60 = False
                IsPanDeclarationNRI = False
                ChkNRI.Enabled = False
            End If
        End If
    End Sub
    ''' <summary>
    ''' Setting PAN clears Form 60 and the NRI declaration; the two handlers below do the same for
    ''' their own flags.
    ''' </summary>
    Private Sub ChkPan_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles ChkPan.CheckedChanged
        If IsPan = True Then
            IsForm60 = False
            IsPanDeclarationNRI = False
        End If
    End Sub
    Private Sub chkFrm60_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles chkFrm60.CheckedChanged
        If IsForm60 = True Then
            IsPan = False
            IsPanDeclarationNRI = False
        End If
    End Sub
    Private Sub chkNRI_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles ChkNRI.CheckedChanged
        If IsPanDeclarationNRI = True Then
            IsPan = False
            IsForm60 = False
        End If
    End Sub

#Region "PolicyOption"
    ''' <summary>
    ''' "5 Pay" gives PPT 5, term 15 and a minimum AP of 30000; "7 Pay" gives 7, 17 and 18000; any
    ''' other text gives 10, 20 and 12000. The form then revalidates and recomputes the maturity
    ''' benefit.
    ''' </summary>
    Private Sub cmbPPOption_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles cmbPPOption.SelectedIndexChanged
        If LoadComplete Then
            If (cmbPPOption.Text = "5 Pay") Then
                txtPPT.Text = 5
                txtPolicyTerm.Text = 15
                intMinAP = 30000
            ElseIf (cmbPPOption.Text = "7 Pay") Then
                txtPPT.Text = 7
                txtPolicyTerm.Text = 17
                intMinAP = 18000
            Else
                txtPPT.Text = 10
                txtPolicyTerm.Text = 20
                intMinAP = 12000
            End If
            ValidateInputData()
            Guaranteed_Maturity_Benefit(Convert.ToDouble(txtAnnualPremium.Text), Convert.ToDouble(cmbSAMult.Text))

        End If
    End Sub
    ''' <summary>
    ''' Recomputes sum assured, for example 24000 × 10 = 240000, then the maturity benefit. Changing
    ''' the SA multiple also runs the sales channel handler above.
    ''' </summary>
    Private Sub cmbSAMult_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles cmbSAMult.SelectedIndexChanged
        If LoadComplete Then
            txtPODSumAssured.Text = CStr(Integer.Parse(txtAnnualPremium.Text) * Integer.Parse(cmbSAMult.Text))
            Guaranteed_Maturity_Benefit(Convert.ToDouble(txtAnnualPremium.Text), Convert.ToDouble(cmbSAMult.Text))
        End If
    End Sub
#End Region

    ''' <summary>
    ''' The result of onlynumber becomes Handled; a True result stops the key from reaching the box.
    ''' </summary>
    Private Sub txtPODModalPremium_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtPODModalPremium.KeyPress
        Dim KeyAscii As Integer = Asc(e.KeyChar)
        e.Handled = onlynumber(KeyAscii)
    End Sub

End Class
