' Handles the premium side of a whole-life product form: it fills the term combo from age limits,
' reacts to payment-mode, commencement-date and term changes, works out base and rider premiums
' with tax, arrears and interest, and writes applicant data into a DataSet. Combo events call
' AgeorPCDChange or PoPulateRiderTerms first, then PopulateUpfront, but only once LoadComplete and
' LoadEXE are both set. CalcPrem fills shared fields such as Prem_freq, dWLPremDouble and the
' rider premiums, then calls CalcTotalPre, which reads those fields. CalcTotalPre must therefore
' run after CalcPrem has set them, and AllocateUpfrontValues runs after both.
Option Explicit On

Partial Public Class WholeLife
    Inherits Product

    ''' <summary>
    ''' Rebuilds the term list from the current age so that age plus term stays inside the
    ''' vesting-age limits. For example, if iMinVestingAge were 60, iMinTerm 10 and iMaxTerm 30, age
    ''' 40 is below 50, so terms 20 to 30 are offered. With age 52 and iMaxVestingAge 75, 75 - 52 =
    ''' 23 is below 30, so terms 10 to 23 are offered.
    ''' </summary>
    Public Overrides Sub PopulateTerm()
        EDRiders()

        Dim i As Int32
        ' The current text is read before Items.Clear so the earlier choice can be selected again
        ' after the list is rebuilt.
        Dim StrTerm As String = cmbPODTermofIllustration.Text
        Dim iMinimumTerm As Integer

        ' iAge is a shared field, and CalcPrem also sets it from Age.
        iAge = CType(Age, Integer)
        '===================================================================
        ' If pTo is less than iMinVestingAge - iMinTerm then the Minimum Term will be
        ' 10 years else (iMinVestingAge - iAge) i.e. iMinVestingPeriod
        '===================================================================
        If iAge < (iMinVestingAge - iMinTerm) Then
            cmbPODTermofIllustration.Items.Clear()
            ' The lowest term is raised so that age plus term reaches iMinVestingAge.
            iMinimumTerm = iMinVestingAge - iAge

            ' If iMinimumTerm is above iMaxTerm, the loop adds nothing and the list stays empty.
            ' The Count checks below cover that case.
            For i = iMinimumTerm To iMaxTerm
                cmbPODTermofIllustration.Items.Add(i)
            Next
        Else
            cmbPODTermofIllustration.Items.Clear()
            '===================================================================
            ' If pTo is less than iMaxTerm then the maximum Term will be
            ' pTo - pFrom
            '===================================================================
            If iMaxVestingAge - iAge < iMaxTerm Then
                ' If iMaxVestingAge - iAge is below iMinTerm, this loop also leaves the list
                ' empty.
                For i = iMinTerm To iMaxVestingAge - iAge
                    cmbPODTermofIllustration.Items.Add(i)
                Next
            Else
                For i = iMinTerm To iMaxTerm
                    cmbPODTermofIllustration.Items.Add(i)
                Next
            End If
        End If

        If StrTerm <> "" And StrTerm <> "Select" Then
            If cmbPODTermofIllustration.Items.Count > 0 Then
                ' IIf evaluates both branches, so GetComboText runs twice. A result of -1 falls
                ' back to the first item.
                cmbPODTermofIllustration.SelectedIndex = IIf(Common.GetComboText(StrTerm, cmbPODTermofIllustration) = -1, 0, Common.GetComboText(StrTerm, cmbPODTermofIllustration))

            End If
        Else
            If cmbPODTermofIllustration.Items.Count > 0 Then
                ' Changing SelectedIndex raises the term combo's SelectedIndexChanged, which
                ' reruns PoPulateRiderTerms.
                cmbPODTermofIllustration.SelectedIndex = 0
            End If
        End If

    End Sub

    Private Sub cmbPODECSCity_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbPODECSCity.SelectedIndexChanged
        ' The base-product city index is recorded only when blnShowDeleteButton is False and the
        ' mode is Monthly-ECS. UpdateMode reads it back.
        If blnShowDeleteButton = False And cmbPODPaymentMode.Text = "Monthly-ECS" Then
            BaseProdECSCityIndex = cmbPODECSCity.SelectedIndex
        End If
    End Sub

    ''' <summary>
    ''' The ECS city combo is shown only for Monthly-ECS, and the first city is picked when none is
    ''' selected. The base mode is then recorded, the annual premium is recalculated, and the
    ''' upfront values are refreshed once loading has finished.
    ''' </summary>
    Private Sub cmbPODPaymentMode_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbPODPaymentMode.SelectedIndexChanged
        If cmbPODPaymentMode.Text = "Monthly-ECS" Then
            lblPODECSCity.Visible = True
            cmbPODECSCity.Visible = True
            If cmbPODECSCity.SelectedIndex = -1 Then
                cmbPODECSCity.SelectedIndex = 0
            End If

        Else
            lblPODECSCity.Visible = False
            cmbPODECSCity.Visible = False
        End If
        If blnShowDeleteButton = False Then BaseProdPaymentMode = cmbPODPaymentMode.Text
        Set_AnnualPremium()
        If LoadComplete And LoadEXE Then
            PopulateUpfront()
        End If
    End Sub

    Public Sub btnGenerateQPE_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGenerateQPE.Click
        QPE(objFrmProduct, "QPE\QPE_TRAD.rpt")
    End Sub

    Private Sub cmbPODTermofIllustration_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbPODTermofIllustration.SelectedIndexChanged
        PoPulateRiderTerms()

        If LoadComplete And LoadEXE Then
            PopulateUpfront()
        End If
    End Sub

    ''' <summary>
    ''' One handler serves all three commencement-date combos, so any part of the date changing
    ''' recomputes the age.
    ''' </summary>
    Private Sub cmbPODPCD_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbPODPCYear.SelectedIndexChanged, cmbPODPCMonth.SelectedIndexChanged, cmbPODPCDay.SelectedIndexChanged
        AgeorPCDChange()
        If LoadComplete And LoadEXE Then
            PopulateUpfront()
        End If
    End Sub

    Public Overrides Sub AgeorPCDChange()

        ' Nothing runs until all three combos have a selection, because Integer.Parse below would
        ' throw on empty text.
        If cmbPODPCMonth.SelectedIndex <> -1 And cmbPODPCDay.SelectedIndex <> -1 And cmbPODPCYear.SelectedIndex <> -1 Then

            ' This rejects days the month does not have. For example, day 29 with month 2 of a
            ' non-leap year fails because DaysInMonth gives 28 < 29.
            If Date.DaysInMonth(Integer.Parse(cmbPODPCYear.Text), Integer.Parse(cmbPODPCMonth.Text)) < Integer.Parse(cmbPODPCDay.Text) Then
                MessageBox.Show("The Date is not present on this month Please Select Another", StrProductName)
                cmbPODPCDay.Focus()
            Else
                ' The date string is parsed as month/day/year with the invariant culture. ToString
                ' and CDate then use the current culture to turn it back into a Date.
                Age = Me.ageCalculation_ACBWhole(CDate(Date.Parse(cmbPODPCMonth.Text & "/" & cmbPODPCDay.Text & "/" & cmbPODPCYear.Text, System.Globalization.CultureInfo.InvariantCulture).ToString))
            End If
        End If
    End Sub

    Public Overrides Sub DateOfBirthChange()
        EDRiders()
    End Sub
    ''' <summary>
    ''' One handler covers both the ECS city and payment-mode combos, and it pushes the mode to
    ''' objFrmProduct only when blnShowDeleteButton is False.
    ''' </summary>
    Private Sub cmbPODPaymentMode_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbPODECSCity.Validated, cmbPODPaymentMode.Validated

        If blnShowDeleteButton = False Then
            objFrmProduct.UpdatePayMode()
        End If


    End Sub

    ''' <summary>
    ''' Repopulates the payment-mode list and maps the old position to a new one through
    ''' SetPayModeIndex. When the base product uses Monthly-ECS, the city combo is fixed to the base
    ''' product's city and disabled.
    ''' </summary>
    Public Sub UpdateMode()
        Dim iSelectedIndex As Short

        ' The index is saved before PopulatePayModeRP rebuilds the items, since the rebuild would
        ' change it.
        iSelectedIndex = CType(cmbPODPaymentMode.SelectedIndex, Short)
        PopulatePayModeRP(cmbPODPaymentMode, DropDownName.PayModeRP, blnShowDeleteButton)
        cmbPODPaymentMode.SelectedIndex = SetPayModeIndex(iSelectedIndex)
        cmbPODECSCity.Enabled = True
        If BaseProdPaymentMode = "Monthly-ECS" Then
            cmbPODECSCity.SelectedIndex = BaseProdECSCityIndex
            cmbPODECSCity.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Computes the annual base premium, the per-installment base premium and three rider premiums
    ''' into shared fields, then runs CalcTotalPre and AllocateUpfrontValues. It returns False if
    ''' any minimum-premium or sum-assured check fails. Those checks come after the calculation, so
    ''' every field stays populated even when the result is False.
    ''' </summary>
    Private Function CalcPrem() As Boolean

        Dim ADBRPremiumFactor As Double
        Dim iGender As Int16
        Dim iQuesMortRider As Integer
        Dim istartAge As Int32
        Dim dVolfact As Double
        Dim iQMR1 As Integer
        Dim iAgeAsOnCommDate As Integer
        Dim iPaymentModeFactor As Double
        Dim PremFreqFactor As Double
        Dim dSAFactor As Double
        Dim dbaseRate As Double
        Dim dPayModeLoadingTop As Double
        Dim dPayModeLoadingBottom As Double
        Dim IbrPremiumFactor As Double
        Dim CIR3Factor As Double


        ' istartAge and iAgeAsOnCommDate are both taken from the date of birth in the same way, so
        ' they hold the same value.
        istartAge = Common.ageCalculation(CDate(DateOfBirth))
        ' Date.Parse reads this month/day/year string with the invariant culture. It throws if
        ' any date combo is empty.
        AgeACB = Me.ageCalculation_ACBWhole(CDate(Date.Parse(cmbPODPCMonth.Text & "/" & cmbPODPCDay.Text & "/" & cmbPODPCYear.Text, System.Globalization.CultureInfo.InvariantCulture).ToString))

        iAgeAsOnCommDate = Common.ageCalculation(CDate(DateOfBirth))

        CalcPrem = True
        ' Integer.Parse throws if the term combo shows "Select" or is empty.
        iTerm = Integer.Parse(cmbPODTermofIllustration.Text)

        iAge = CType(Age, Integer)

        ' Any gender other than "MALE" uses the female codes: iGender 1 and rate column 2.
        If Gender.ToUpper = "MALE" Then

            iGender = 0
            iQuesMortRider = 1

        Else

            iGender = 1
            iQuesMortRider = 2

        End If


        'Finding the value of Frequency Factor As almost in all products Payment frequency is a variable during calculation
        'so at very start a value of frequency factor is taken 

        If cmbPODPaymentMode.Text.ToUpper = "YEARLY" Then
            ' iPaymentModeFactor scales the base premium per installment, and PremFreqFactor
            ' scales the rider premiums. Any mode that is not Yearly or Half-Yearly is treated as
            ' monthly, with 12 installments.
            iPaymentModeFactor = 1
            Prem_freq = 1
            PremFreqFactor = 1

        ElseIf cmbPODPaymentMode.Text.ToUpper = "HALF-YEARLY" Then
            iPaymentModeFactor = 0.5125
            PremFreqFactor = 0.5
            Prem_freq = 2
        Else
            iPaymentModeFactor = 0.0871
            PremFreqFactor = 0.0833
            Prem_freq = 12
        End If


        ' The slab factor is subtracted from the base rate, so higher sums assured get a lower
        ' rate. For example, 250000 gives 4.3. Amounts outside the listed ranges, including those
        ' below 100000, fall to the final Else and get 7.5.
        If (Double.Parse(txtPODSumAssured.Text) >= 100000 And Double.Parse(txtPODSumAssured.Text) <= 199999) Then
            dSAFactor = 0

        ElseIf (Double.Parse(txtPODSumAssured.Text) >= 200000 And Double.Parse(txtPODSumAssured.Text) <= 299999) Then
            dSAFactor = 4.3
        ElseIf (Double.Parse(txtPODSumAssured.Text) >= 300000 And Double.Parse(txtPODSumAssured.Text) <= 499999) Then
            dSAFactor = 5.7
        ElseIf (Double.Parse(txtPODSumAssured.Text) >= 500000 And Double.Parse(txtPODSumAssured.Text) <= 999999) Then
            dSAFactor = 6.7
        ElseIf (Double.Parse(txtPODSumAssured.Text) >= 1000000 And Double.Parse(txtPODSumAssured.Text) <= 20000000) Then
            dSAFactor = 7.5

        Else
            dSAFactor = 7.5

        End If

        'Finding the Base Premium for a given sum assured using the objParameterToRead object

        objParameterToRead = New EBIParameters

        ' The base rate per thousand comes from the term, the age at commencement and the gender
        ' code, rounded to 3 decimals.
        dbaseRate = CType(Math.Round(objParameterToRead.getPremiumFactorForWholeLife(CType(iTerm, Int16), CType(AgeACB, Int16), CType(iQuesMortRider, Int16)), 3), Double)

        'getting the value of Volume discount factor based on slab.....
        dVolfact = objParameterToRead.getVolDiscFactorForSnPR(Double.Parse(txtPODSumAssured.Text))

        If cmbPODPaymentMode.Text.ToUpper = "YEARLY" Or cmbPODPaymentMode.Text.ToUpper = "HALF-YEARLY" Then
            ' Yearly and Half-Yearly use the combo index as the table row. The cheque, cash, draft
            ' and PDC monthly modes use row 2, and every other mode uses row 3.
            dPayModeLoadingTop = CType(objParameterToRead.getValueForDArray("WL_PaymentModeFactors", CType(cmbPODPaymentMode.SelectedIndex, Short), 1), Double)
            dPayModeLoadingBottom = CType(objParameterToRead.getValueForDArray("WL_PaymentModeFactors", CType(cmbPODPaymentMode.SelectedIndex, Short), 2), Double)
        ElseIf cmbPODPaymentMode.Text.ToUpper = "MONTHLY-PDC" Or cmbPODPaymentMode.Text.ToUpper = "MONTHLY-CASH" Or cmbPODPaymentMode.Text.ToUpper = "MONTHLY-DEMAND DRAFT" Or cmbPODPaymentMode.Text.ToUpper = "MONTHLY-CHEQUE" Then
            dPayModeLoadingTop = CType(objParameterToRead.getValueForDArray("WL_PaymentModeFactors", 2, 1), Double)
            dPayModeLoadingBottom = CType(objParameterToRead.getValueForDArray("WL_PaymentModeFactors", 2, 2), Double)
        Else : dPayModeLoadingTop = CType(objParameterToRead.getValueForDArray("WL_PaymentModeFactors", 3, 1), Double)
            dPayModeLoadingBottom = CType(objParameterToRead.getValueForDArray("WL_PaymentModeFactors", 3, 2), Double)
        End If

        PoPulateRiderTerms()
        'getting the premium for the ADBR 
        'which will remain constant in case of Annual Cashflow
        ADBRPremiumFactor = CType(objParameterToRead.getValueForSArray("WL_ADBRPremiumFactor", CType(0, Int16)), Double)


        'take the terms of the FCB, IBR and CI2 in case of standard and non standard age proof...

        '===================================================================================================
        'The FCB premium to be charged for the full amount of the ADBR Sum Assured (iSa) as against just BR
        'For every thousand cover, rate is charged for min(TOP,65-starting age)
        'In all other cases, the rate is charged for min(TOP,65 - starting age) and for max(0,TOP - max(0,65-starting age)
        'for age 64 years, only one year cover for both accidental death and FCB
        '===================================================================================================
        'ADBR Premium is Sum assured As multiples of Thousand *Premium factor (inserted in rider Parameters File) * Factor from Payment mode Loading Bottom *0.5


        'Find the premium for the IBR
        'If the chkFRDRider3 that is IBR is Selected
        If chkFRDRider3.Checked = True Then  'If Interim Benefit Rider is selected

            ' Interim Benefit Rider (IBR) cover years are capped so that cover ends by age 65. For
            ' example, start age 50 with term 20 gives 70 > 65, so iQMR1 = 15.
            If CType(istartAge + iTerm, Int32) <= 65 Then
                iQMR1 = iTerm
            Else
                iQMR1 = 65 - istartAge
            End If
            IbrPremiumFactor = objParameterToRead.getValueByRowColLookup("WL_PremiumRatesIBR", CType(iAgeAsOnCommDate, Int16), CType(iQMR1, Int16))

            'Premium is Sum Assured divided by 1000 * Premfactor * Paymode Factor
        End If

        'Find the premium for the CIP for term greater than Min Vesting Age
        'If the CIR that is chkFRDRider4 is selected then

        If chkFRDRider4.Checked = True Then     'If critical illness rider is selected
            '===================================================================================================
            ' The CI premium to be charged for the full amount of the CI2 Sum Assured (iSa) as against just BR
            ' For every thousand cover, rate is charged for min(TOP,65-starting age)
            ' In all other cases, the rate is charged for min(TOP,65 - starting age) and for max(0,TOP - max(0,65-starting age)
            ' for age 64 years, only one year cover for both accidental death and FCB
            '===================================================================================================
            If CType(istartAge + iTerm, Int32) <= 65 Then
                iQMR1 = iTerm
            Else
                iQMR1 = 65 - istartAge
            End If

            ' When age plus term is at most 55, the level table is used, with row iQMR1 - 4 and
            ' column age - 17. For example, age 30 and term 20 give row 16 and column 13.
            ' Otherwise the extended table is read with column age - 19. No factor is read when
            ' the coverage text says "NA at this age", so CIR3Factor stays 0.
            If CType(iAgeAsOnCommDate + iTerm, Int32) <= 55 Then ' get the Level Term Premium
                If txtFRDRiderCoverageTerm4.Text <> "NA at this age" Then
                    If iGender = 0 Then 'Male
                        CIR3Factor = CType(objParameterToRead.getCIRPremiumFactorForWL("WL_CIRMalePrem", CType(iQMR1 - 4, Int16), CType(iAgeAsOnCommDate - 17, Int16)), Double)
                    Else ' Female
                        CIR3Factor = CType(objParameterToRead.getCIRPremiumFactorForWL("WL_CIRFemalePrem", CType(iQMR1 - 4, Int16), CType(iAgeAsOnCommDate - 17, Int16)), Double)
                    End If
                End If

            Else ' Get the ELT Premium
                If txtFRDRiderCoverageTerm4.Text <> "NA at this age" Then
                    If iTerm < iQMR1 Then
                        If iGender = 0 Then
                            CIR3Factor = CType(objParameterToRead.getCIRPremiumFactorForWL("WL_CIRMalePremExtended", CType(65 - iAgeAsOnCommDate - iQMR1, Int16), CType(iAgeAsOnCommDate - 19, Int16)), Double)
                        Else
                            CIR3Factor = CType(objParameterToRead.getCIRPremiumFactorForWL("WL_CIRFemalePremExtended", CType(65 - iAgeAsOnCommDate - iQMR1 + 1, Int16), CType(iAgeAsOnCommDate - 19, Int16)), Double)
                        End If

                    Else

                        If iGender = 0 Then
                            ' Example: age 40 and term 20 give iQMR1 = 20, so the row is 65 - 40 -
                            ' 20 + 1 = 6 and the column is 21.
                            CIR3Factor = CType(objParameterToRead.getCIRPremiumFactorForWL("WL_CIRMalePremExtended", CType(65 - iAgeAsOnCommDate - iQMR1 + 1, Int16), CType(iAgeAsOnCommDate - 19, Int16)), Double)
                        Else
                            CIR3Factor = CType(objParameterToRead.getCIRPremiumFactorForWL("WL_CIRFemalePremExtended", CType(65 - iAgeAsOnCommDate - iQMR1 + 1, Int16), CType(iAgeAsOnCommDate - 19, Int16)), Double)
                        End If

                    End If
                End If
            End If
        End If
        ' The annual base premium is SA/1000 times the rate less the slab factor, rounded to 2
        ' places, times the mode factor. That is rounded to whole units and then multiplied by
        ' Prem_freq. Example: SA 300000, rate 60.000, slab 5.7 gives 54.30. For monthly, 300 ×
        ' 54.30 × 0.0871 ≈ 1418.86, which rounds to 1419, and × 12 = 17028.
        dWLPremDouble = Math.Round((Prem_freq * Math.Round(((Double.Parse(txtPODSumAssured.Text)) / CType(1000, Double)) * Math.Round(((dbaseRate) - dSAFactor), 2) * iPaymentModeFactor)), 2)
        ' The per-installment base premium is kept to 2 decimals here, for example 1418.86, before
        ' the whole-unit rounding below.
        dWLPremDouble_Freq = Math.Round(((Double.Parse(txtPODSumAssured.Text)) / CType(1000, Double)) * Math.Round(((dbaseRate) - dSAFactor), 2) * iPaymentModeFactor, 2)
        ' Exact multiples of 0.5 are rounded up with Ceiling, so 1418.5 becomes 1419. Math.Round
        ' defaults to rounding half to even and would give 1418. All other values are rounded to
        ' the nearest whole unit.
        If dWLPremDouble Mod 0.5 = 0 Then
            dWLPremDouble = Math.Ceiling(dWLPremDouble)
        Else
            dWLPremDouble = Math.Round(dWLPremDouble)
        End If
        If dWLPremDouble_Freq Mod 0.5 = 0 Then
            dWLPremDouble_Freq = Math.Ceiling(dWLPremDouble_Freq)
        Else
            dWLPremDouble_Freq = Math.Round(dWLPremDouble_Freq)
        End If
        ' Rider premiums are per installment through PremFreqFactor. For example, an ADBR sum
        ' assured of 100000 gives 135 yearly and about 11.25 monthly. Double.Parse throws if a
        ' rider sum-assured box is empty, whether or not that rider is checked.
        dADBRPremDouble = (CType(0.00135, Double) * Double.Parse(txtFRDRiderSumAssured2.Text)) * PremFreqFactor
        ' IbrPremiumFactor and CIR3Factor stay 0 when their riders are not selected, so those
        ' premiums come out as 0.
        dIBRPremDouble = CType((IbrPremiumFactor / CType(1000, Double)) * Double.Parse(txtFRDRiderSumAssured3.Text) * PremFreqFactor, Double)
        dCIRPremDouble = CType(CIR3Factor / CType(1000, Double), Double) * Double.Parse(txtFRDRiderSumAssured4.Text) * PremFreqFactor

        '==============================================
        'Calling Function To Calculate Total Premium
        '=============================================
        CalcTotalPre()
        '===========================================================
        'Calling Function To Allocate Basic Premium And Rider Premium
        '===========================================================
        AllocateUpfrontValues()

        '=====================================
        'Minimum Premium Validation
        '=====================================

        If dWLPremDouble < intMinAP Then
            ' dWLPremDouble is the annual base premium after rounding. This message is independent
            ' of the sum-assured checks, so two messages can appear.
            MessageBox.Show("Minimum Annual Premium should be Rs." & intMinAP, StrProductName)
            CalcPrem = False
        End If

        ' Only the first failing sum-assured rule is reported. The multiple-of-thousand check
        ' catches values such as 250500, since 250500 Mod 1000 = 500.
        If Double.Parse(txtPODSumAssured.Text) < dSNPMinSA Then

            MessageBox.Show("Your Sum Assured cannot be less than Rs." & dSNPMinSA, StrProductName)
            CalcPrem = False

        ElseIf Double.Parse(txtPODSumAssured.Text) > dSNPMaxSA Then

            MessageBox.Show("Your Sum Assured cannot be greater than Rs." & dSNPMaxSA, StrProductName)
            CalcPrem = False

        ElseIf Double.Parse(txtPODSumAssured.Text) Mod 1000 > 0 Then

            MessageBox.Show("Your Sum Assured must be in multiple of Thousand", StrProductName)
            CalcPrem = False

        End If
        objParameterToRead = Nothing

        ' EDRiders runs last, after the rider fields have been read.
        EDRiders()

    End Function

    ''' <summary>
    ''' Converts a per-installment amount to an annual one and returns it as a boxed Object. Any
    ''' mode that is not Yearly or Half-Yearly is multiplied by 12.
    ''' </summary>
    Public Function CalcAnnualPremium(ByVal intprem As Int32) As Object

        If cmbPODPaymentMode.Text.ToUpper = "YEARLY" Then
            Return intprem
        ElseIf cmbPODPaymentMode.Text.ToUpper = "HALF-YEARLY" Then
            Return intprem * 2
        Else
            Return intprem * 12
        End If

    End Function

    ''' <summary>
    ''' Builds two parallel sets of totals from the fields CalcPrem set: annual amounts, and
    ''' per-installment amounts with the _Freq suffix. In each set it adds the non-standard
    ''' age-proof charges, service tax, education cess, arrears and interest. It finishes with the
    ''' first-installment amounts.
    ''' </summary>
    Private Sub CalcTotalPre()
        Dim dBasePremWithXRT As Double

        Dim BackDatedMonth As Int32
        BackDatedMonth = Common.BackDatedMonth(cmbPODPCDay.Text, cmbPODPCMonth.Text, cmbPODPCYear.Text)

        ' dWLPremDouble is annual while the rider premiums are per installment, and the two are
        ' summed as they stand.
        dFinalPremium = (dWLPremDouble + dADBRPremDouble + dIBRPremDouble + dCIRPremDouble)
        dFinalPremium_Freq = Math.Round(dWLPremDouble_Freq + dADBRPremDouble + dIBRPremDouble + dCIRPremDouble)

        '================================
        'NonStdAgeProofCharges Calculated
        '================================
        'checking the age proof type and calculating the intrest 
        If dADBRPremDouble + dIBRPremDouble + dCIRPremDouble >= 0.3 * dWLPremDouble Then

            If chkFRDRider2.Checked = True Or chkFRDRider3.Checked = True Or chkFRDRider4.Checked = True Then
                MessageBox.Show("Rider Premium cannot be greater than 30% of Base Premium", StrProductName)
            End If

        Else


            If Common.AgeProofType(CType(AgeProof, String)) = True Then 'Non Standard
                dNSAPCharges = Common.dNonStdAgeProofCharges(cmbPODPaymentMode.Text, CType(txtPODSumAssured.Text, Int64))
                dNSAPCharges_Freq = Common.dNonStdAgeProofCharges(cmbPODPaymentMode.Text, CType(txtPODSumAssured.Text, Int64))
            Else
                dNSAPCharges = 0
                dNSAPCharges_Freq = 0
            End If

            'Calculating Service Tax......
            If NoServiceTax = True Then
                dServiceTax = 0
                dEduCess = 0
                dServiceTax_Freq = 0
                dEduCess_Freq = 0
            Else
                ' Service tax is 3% on the base plus annualised non-standard age-proof charges
                ' (NSAP), and 12% on annualised riders. Cess is 3% of the tax. Example: yearly
                ' base 16290 with no riders or charges gives 488.7 tax and cess round(14.661) =
                ' 15.
                dServiceTax = ((dWLPremDouble + (dNSAPCharges * Prem_freq)) * 0.03) + ((dADBRPremDouble + dIBRPremDouble + dCIRPremDouble) * Prem_freq * 0.12)
                dServiceTax_Freq = Math.Round(((dWLPremDouble + (dNSAPCharges * Prem_freq)) * 0.03) / Prem_freq + ((dADBRPremDouble + dIBRPremDouble + dCIRPremDouble) * Prem_freq * 0.12) / Prem_freq)
                dEduCess = Math.Round(0.03 * dServiceTax)
                dEduCess_Freq = Math.Round(0.03 * dServiceTax_Freq)
            End If

            ' The WOXRT totals leave out the NSAP charges, and the XRT totals include them.
            dTotalPremiumWOXRT = dFinalPremium + dServiceTax + dEduCess
            dTotalPremiumXRT = dFinalPremium + dNSAPCharges + dServiceTax + dEduCess

            dTotalPremiumWOXRT_Freq = dFinalPremium_Freq + dServiceTax_Freq + dEduCess_Freq
            dTotalPremiumXRT_Freq = dFinalPremium_Freq + dNSAPCharges_Freq + dServiceTax_Freq + dEduCess_Freq

            dBasePremWithXRT = dFinalPremium
            ' Backdated policies get a premium arrear, which includes the NSAP charges when the
            ' age proof is non-standard. The per-installment arrear is the annual arrear divided
            ' by Prem_freq.
            If BackDatedMonth <> 0 Then 'Checking Age Proof
                If Common.AgeProofType(CType(AgeProof, String)) = True Then
                    dPremiumArrear = Common.PremiumArear(cmbPODPaymentMode.Text, (CType(dFinalPremium + dNSAPCharges, Integer)), cmbPODPCDay.Text, cmbPODPCMonth.Text, cmbPODPCYear.Text)
                    dBasePremWithXRT = dFinalPremium + dNSAPCharges
                Else
                    dPremiumArrear = Common.PremiumArear(cmbPODPaymentMode.Text, (CType(dFinalPremium, Integer)), cmbPODPCDay.Text, cmbPODPCMonth.Text, cmbPODPCYear.Text)

                End If
                dPremiumArrear_Freq = Math.Round(dPremiumArrear / Prem_freq)


                If dPremiumArrear <> 0 Then ' Checking The Premium Arrears if not Upfront
                    ' The tax-and-cess arrear is multiplied by the number of backdated months,
                    ' except for Half-Yearly, where it is counted once.
                    If cmbPODPaymentMode.Text.ToUpper <> "HALF-YEARLY" Then
                        dSTEduCessArrear = Math.Round(dServiceTax + dEduCess) * BackDatedMonth
                        dInterestAmount = Common.InterestAmt(CType(dPremiumArrear, Int32), cmbPODPCDay.Text, cmbPODPCMonth.Text, cmbPODPCYear.Text)

                    Else
                        dSTEduCessArrear = Math.Round(dServiceTax + dEduCess) * 1
                        dInterestAmount = Common.InterestAmt(CType(dPremiumArrear, Int32), cmbPODPCDay.Text, cmbPODPCMonth.Text, cmbPODPCYear.Text)

                    End If
                Else
                    dSTEduCessArrear = 0
                    ' When the arrear is zero, interest is computed on the backdate from the base
                    ' amount, plus charges when the age proof is non-standard.
                    dInterestAmount = Common.InterestAmt_BackDate(CType(dBasePremWithXRT, Int32), cmbPODPCDay.Text, cmbPODPCMonth.Text, cmbPODPCYear.Text)
                End If



                dSTEduCessArrear_Freq = Math.Round(dSTEduCessArrear / Prem_freq)
                dInterestAmount_Freq = Math.Round(dInterestAmount / Prem_freq)

            Else
                dPremiumArrear = 0
                dSTEduCessArrear = 0
                ' Without backdating, interest is computed on one installment of the base premium.
                ' The _Freq copy is only rounded, not divided.
                dInterestAmount = Common.InterestAmt_BackDate(CType(dBasePremWithXRT / Prem_freq, Int32), cmbPODPCDay.Text, cmbPODPCMonth.Text, cmbPODPCYear.Text)

                dPremiumArrear_Freq = 0
                dSTEduCessArrear_Freq = 0
                dInterestAmount_Freq = Math.Round(dInterestAmount)
            End If
        End If

        ' Each first-installment amount combines a total premium with the arrear, tax-arrear and
        ' interest sum. The _Freq versions use the per-installment parts and are rounded.
        dTotalFirstPremWOXRT = Common.DisplayFInstAmtwrtPremFreqNew(cmbPODPaymentMode.Text, dTotalPremiumWOXRT, (dPremiumArrear + dSTEduCessArrear + dInterestAmount), cmbPODPCDay.Text, cmbPODPCMonth.Text, cmbPODPCYear.Text)
        dTotalFirstPremXRT = Common.DisplayFInstAmtwrtPremFreqNew(cmbPODPaymentMode.Text, dTotalPremiumXRT, (dPremiumArrear + dSTEduCessArrear + dInterestAmount), cmbPODPCDay.Text, cmbPODPCMonth.Text, cmbPODPCYear.Text)

        dTotalFirstPremWOXRT_Freq = Math.Round(Common.DisplayFInstAmtwrtPremFreqNew(cmbPODPaymentMode.Text, dTotalPremiumWOXRT_Freq, (dPremiumArrear_Freq + dSTEduCessArrear_Freq + dInterestAmount_Freq), cmbPODPCDay.Text, cmbPODPCMonth.Text, cmbPODPCYear.Text))
        dTotalFirstPremXRT_Freq = Math.Round(Common.DisplayFInstAmtwrtPremFreqNew(cmbPODPaymentMode.Text, dTotalPremiumXRT_Freq, (dPremiumArrear_Freq + dSTEduCessArrear_Freq + dInterestAmount_Freq), cmbPODPCDay.Text, cmbPODPCMonth.Text, cmbPODPCYear.Text))

    End Sub
    ''' <summary>
    ''' Writes applicant fields into row 0 of the "Application" and "applicant" tables, so both
    ''' tables must exist with at least one row. Boolean fields are stored as the strings "true" and
    ''' "false".
    ''' </summary>
    Public Overrides Sub WriteApplicantData(ByRef dt As System.Data.DataSet)
        dt.Tables("Application").Rows(0).Item("applicationFormNumber") = AppNo
        dt.Tables("applicant").Rows(0).Item("ageProofDescription") = AgeProof
        dt.Tables("applicant").Rows(0).Item("ageAtEntry") = Age
        dt.Tables("applicant").Rows(0).Item("incomeProofDescription") = IncomeProof
        dt.Tables("applicant").Rows(0).Item("incomeProofCode") = FindProofCode(IncomeProof).ToString
        ' "Not Submitted" is the only text that marks the address and photo proof, and the
        ' identity proof, as not provided.
        dt.Tables("applicant").Rows(0).Item("addressAndPhotoProvided") = IIf(AddressPhotoProof = "Not Submitted", "false", "true")
        dt.Tables("applicant").Rows(0).Item("addressProofDescription") = AddressPhotoProof
        dt.Tables("applicant").Rows(0).Item("addressProofCode") = FindProofCode(AddressPhotoProof).ToString
        dt.Tables("applicant").Rows(0).Item("identityProofProvided") = IIf(IdentityProof = "Not Submitted", "false", "true")
        dt.Tables("applicant").Rows(0).Item("identityProofDescription") = IdentityProof
        dt.Tables("applicant").Rows(0).Item("identityProofCode") = FindProofCode(IdentityProof).ToString
        dt.Tables("applicant").Rows(0).Item("EBIProofProvided") = IIf(IsSignedBI, "true", "false")
        dt.Tables("applicant").Rows(0).Item("MICRCodeFromECSMandate") = MicrCode
        dt.Tables("applicant").Rows(0).Item("pinCode") = PinCode
        dt.Tables("applicant").Rows(0).Item("htWtAndMedQuesSubmitted") = IIf(IsHtWtSubmitted, "true", "false")
        dt.Tables("applicant").Rows(0).Item("nomineeAppointeeProposerDetailsChecked") = IIf(IsNomPropAppointee, "true", "false")
        dt.Tables("applicant").Rows(0).Item("gender") = Gender
        dt.Tables("applicant").Rows(0).Item("firstName") = FirstName
        dt.Tables("applicant").Rows(0).Item("lastName") = LastName
        dt.Tables("applicant").Rows(0).Item("dateOfBirth") = DateOfBirth
        dt.Tables("applicant").Rows(0).Item("currentAge") = Age
        dt.Tables("applicant").Rows(0).Item("Staff") = Staff.ToString.ToLower
        dt.Tables("applicant").Rows(0).Item("MaritalStatus") = MaritalStatus
        dt.Tables("applicant").Rows(0).Item("ageProofType") = IIf(Common.AgeProofType(CType(AgeProof, String)) = True, "Non Standard", "Standard")

        ' PAN takes precedence over FORM60/61, which takes precedence over LIEU_PAN. When none
        ' applies, the column is not written and keeps its earlier value.
        If IsPan = True Then
            dt.Tables("applicant").Rows(0).Item("additionalDocumentRequired") = "PAN"
        ElseIf IsForm60 = True Then
            dt.Tables("applicant").Rows(0).Item("additionalDocumentRequired") = "FORM60/61"
        ElseIf IsPanDeclarationNRI = True Then
            dt.Tables("applicant").Rows(0).Item("additionalDocumentRequired") = "LIEU_PAN"
        End If

        ' AcceptChanges is called only on the applicant table, so the Application table's change
        ' remains marked as modified.
        dt.Tables("applicant").AcceptChanges()
    End Sub
End Class
