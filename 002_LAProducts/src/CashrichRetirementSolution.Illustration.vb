' Builds a benefit illustration for a combined plan and opens it as a PDF. EBI_Generate reads the
' on-screen inputs into EbiInput and writes one summary row into a schema-only copy of the
' create_dataSet tables. It then splits the modal premium 40/60 between generateEBI_CashAdvantage
' and generateEBI_EasyRetirement. It combines their year-20 figures into the lump-sum, annuity and
' nominee fields. generateEBI_CashAdvantage fills EbiOutputCA year by year from EBIParameters
' lookup tables and the Projection_ASENDIF arrays, then adds one BenefitDetails row per policy
' year to the shared ds, which CreatePDF renders afterwards.
Imports System.Drawing.Printing
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports System.Data.OleDb
Imports iTextSharp.text
Imports iTextSharp.text.pdf
Imports iTextSharp.text.html
Imports System.Net.Mail
Partial Public Class CashrichRetirementSolution
    Inherits Product
    Public Overrides Sub EBI_Generate()
        Dim objEBIParameters As New EBIParameters
        Dim interestFactor, discountingFactor As Double
        ds = New DataSet
        ' DataSet.Clone copies the table structure without rows, so the EBIResponse and
        ' BenefitDetails row indexes used below start at 0.
        ds = create_dataSet.Clone
        EbiInput.Age = Age
        ' Frequency is fixed to "Yearly", so the chain below always sets PremiumPaymentFrequency
        ' to 0.
        EbiInput.PremiumPaymentFrequencyDesc = "Yearly"
        EbiInput.ModalPremium = Double.Parse(txtPODModalPremium.Text)
        EbiInput.DeathBenefit = Convert.ToDouble(txtSumAssured.Text)
        EbiInput.FirstName = FirstName
        EbiInput.LastName = LastName
        EbiInput.Gender = Gender
        ' Only a "MARRIED" status, compared case-insensitively, reads the spouse age box; any
        ' other status assumes a spouse five years younger, e.g. age 40 gives 35.
        Select Case UCase(MaritalStatus)
            Case "MARRIED"
                EbiInput.SpouseAge = Convert.ToInt32(txtPODSpouseAge.Text)
            Case Else
                EbiInput.SpouseAge = Age - 5
        End Select
        If EbiInput.PremiumPaymentFrequencyDesc = "Yearly" Then
            EbiInput.PremiumPaymentFrequency = 0
        ElseIf EbiInput.PremiumPaymentFrequencyDesc = "Half-Yearly" Then
            EbiInput.PremiumPaymentFrequency = 1
        Else
            EbiInput.PremiumPaymentFrequency = 2
        End If
        ' Fund splits are typed as whole percentages, so 25 becomes 0.25.
        EbiInput.BalancerPCT = Convert.ToDouble(TxtBalancedFund.Text) / 100
        EbiInput.ProtectorPCT = Convert.ToDouble(TxtSecureFund.Text) / 100
        ' intPremiumFrequency 1 gives 1, 2 gives 1.025, and any other value gives 1.045.
        If intPremiumFrequency = 1 Then
            interestFactor = 1
        ElseIf intPremiumFrequency = 2 Then : interestFactor = 1.025
        Else : interestFactor = 1.045
        End If


        ' Exactly one response row is added, so every write below targets Rows(0).
        Dim r As DataRow = ds.Tables("EBIResponse").NewRow
        ds.Tables("EBIResponse").Rows.Add(r)
        With ds.Tables("EBIResponse")
            .Rows(0).Item("FirstName") = EbiInput.FirstName
            .Rows(0).Item("LastName") = EbiInput.LastName
            .Rows(0).Item("DateOfBirth") = Format(DateOfBirth, "dd-MMM-yyyy")
            .Rows(0).Item("ChildAge") = childAge

            .Rows(0).Item("PremiumPaymentMode") = EbiInput.PremiumPaymentFrequencyDesc
            .Rows(0).Item("Gender") = Gender
            .Rows(0).Item("PPT2") = 10
            ' Term is read before generateEBI_CashAdvantage sets it to 20, so this column holds
            ' whatever EbiInput.Term was on entry.
            .Rows(0).Item("PolicyTerm") = EbiInput.Term
            .Rows(0).Item("MaritalStatus") = MaritalStatus
            .Rows(0).Item("Age") = Age
            .Rows(0).Item("Staff") = False
            .Rows(0).Item("AgeProof") = 0
            .Rows(0).Item("Term_1") = 20
            .Rows(0).Item("ErrorCode") = "E00"
            .Rows(0).Item("ErrorMessage") = "Success"
        End With
        ' Example of the split: a modal premium of 100000 sends 40000 to the cash-advantage
        ' projection and 60000 to the easy-retirement projection.
        EbiInput.AnnualPremium = EbiInput.ModalPremium
        modalPremiumCA = EbiInput.ModalPremium * 0.4
        modalPremiumER = EbiInput.ModalPremium * 0.6

        ' Passing payType 10 and policyTerm 20 sizes EbiOutputCA to 20 entries, which is why index
        ' 19 below is the final year.
        generateEBI_CashAdvantage(modalPremiumCA, EbiInput, 10, 20)
        generateEBI_EasyRetirement(modalPremiumER, EbiInput)
        ' Each lump sum is one third of the easy-retirement year-20 fund plus the cash-advantage
        ' maturity total. For example, a fund of 300000 and a wealth booster of 150000 give
        ' 250000.
        lumpSum8 = 0.3333333333333333 * EbiOutputER(19).TotalFMCScene1 + EbiOutputCA(0).wealthBoosterYearly_Scene1
        lumpSum4 = 0.3333333333333333 * EbiOutputER(19).TotalFMCScene2 + EbiOutputCA(0).wealthBoosterYearly_Scene2
        ' The remaining two thirds are converted by calculateAnnuityAmount. The second argument is
        ' 8 for scene 1 and 4 for scene 2, matching the field suffixes.
        annuity8Amount = (0.6666666666666666 * EbiOutputER(19).TotalFMCScene1)
        annuity4Amount = (0.6666666666666666 * EbiOutputER(19).TotalFMCScene2)
        annuity8 = calculateAnnuityAmount(annuity8Amount, 8)
        annuity4 = calculateAnnuityAmount(annuity4Amount, 4)
        ' The nominee lump sum equals the same two-thirds amount used for the annuity purchase.
        lumpSumPaidtoNominee8 = 0.6666666666666666 * EbiOutputER(19).TotalFMCScene1
        lumpSumPaidtoNominee4 = 0.6666666666666666 * EbiOutputER(19).TotalFMCScene2
        ' Commits the added rows so they reach CreatePDF in the unchanged state.
        ds.AcceptChanges()
        Dim strpath As String
        Cursor = Cursors.WaitCursor
        strpath = CreatePDF(ds, EbiInput)
        ' Opens the generated PDF with the application that the operating system associates with
        ' the file.
        Process.Start(strpath)
        Cursor = Cursors.Default
    End Sub
    ''' <summary>
    ''' Overwrites Term and PremiumPaymentTerm on the EbiInput it receives, then projects each
    ''' policy year into EbiOutputCA. Plan-wide totals are kept on EbiOutputCA(0), and the rows are
    ''' copied into BenefitDetails.
    ''' </summary>
    Sub generateEBI_CashAdvantage(ByVal modalPremium As Double, ByVal EbiInput As EBIInputParameters, ByVal payType As Integer, ByVal policyTerm As Integer)
        Try
            EbiInput.Term = policyTerm
            EbiInput.PremiumPaymentTerm = payType
            Dim leadingTwoRate As Double, leadingTwoAssumedAge As Integer, factor As Double
            Dim objOutputCA As TraditionalOutputParameters = New TraditionalOutputParameters
            Dim survivalBenefit As Double = 0.0
            Dim totalMaturityBenefit As Double = 0.0
            Dim premiumPayingTerm As Integer
            Dim assumedAgeLIC As Integer, year As Integer
            Dim yearlyPremiums() As Double, discounting_rate_sa As Double
            Dim interest_rate_sa As Double
            Dim totalGCB As Double, cashBacks As Double, presentValueFactor As Double, pptSAMatrixFactor As Short
            Dim survendervalueFactor As Double
            Dim NGSV10 As Double, NGSV6 As Double, NGSV7_10 As Double, NGSV7_6 As Double
            Dim i As Integer = 0
            Dim AccumulatedbonusScene1 As Double = 0.0
            Dim AccumulatedbonusScene2 As Double = 0.0
            ' VB ReDim takes an upper bound, so these arrays hold Term + 1 elements (0..Term),
            ' while EbiOutputCA holds Term elements (0..Term-1).
            ReDim yearlyPremiums(EbiInput.Term)
            Dim totalPremium As Double = 0.0, totalPremium_US As Double = 0.0
            Dim interest_rate_earlier As Double = 0.034
            Dim interest_rate_prem As Double = 0.0
            Dim maxAccumulatedBonusScene1 As Double = 0.0
            Dim maxAccumulatedBonusScene2 As Double = 0.0
            Dim splitRate As Object = 0.2758, splitRate2 As Object = 0.3257
            '------------------------------------
            Dim clsEBIParameters As EBIParameters = New EBIParameters
            Dim annualPremiumEndOfYear() As Double, fundValueEndOfYear() As Double
            ReDim annualPremiumEndOfYear(EbiInput.Term), fundValueEndOfYear(EbiInput.Term)
            Dim temp_accBonusScene1, temp_accBonusScene2 As Double
            ReDim EbiOutputCA(EbiInput.Term - 1)
            ' Maps the premium term to a lookup column: 5 gives 1, 7 gives 2, and any other term,
            ' such as the 10 passed by EBI_Generate, gives 3.
            Select Case EbiInput.PremiumPaymentTerm
                Case "5"
                    premiumPayingTerm = 1
                Case "7"
                    premiumPayingTerm = 2
                Case Else
                    premiumPayingTerm = 3
            End Select
            ' Any gender other than "Male" is rated two years younger.
            If Gender = "Male" Then
                assumedAgeLIC = Age
            Else
                assumedAgeLIC = Age - 2
            End If
            ' With SAOption 7, the GMB6 row is the age above 45, floored at 0. Otherwise the GMB10
            ' row is the age itself, floored at 3, 1 or 0 for terms 5, 7 and others; e.g. term 10
            ' at age 30 reads row 30.
            If EbiInput.SAOption = 7 Then
                gmb = clsEBIParameters.getValueForDArray("CADV_GMB6", CShort(Math.Max(45, assumedAgeLIC) - 45), premiumPayingTerm)
            Else
                gmb = clsEBIParameters.getValueForDArray("CADV_GMB10", CShort(IIf(EbiInput.PremiumPaymentTerm = "5", Math.Max(assumedAgeLIC, 3), IIf(EbiInput.PremiumPaymentTerm = "7", Math.Max(assumedAgeLIC, 1), Math.Max(assumedAgeLIC, 0)))), premiumPayingTerm)
            End If
            ' The sum assured is the annual premium times SAOption, e.g. 40000 × 10 = 400000.
            objOutputCA.AnnualPremium = modalPremium * intPremiumFrequency
            EbiInput.DeathBenefit = objOutputCA.AnnualPremium * EbiInput.SAOption
            ' Selects which surrender-factor ladder is used below: under 45 uses the higher
            ' factors.
            If EbiInput.Age < 45 Then
                pptSAMatrixFactor = 1
            Else
                pptSAMatrixFactor = 2
            End If
            ' ServiceTax applies to the first premium and ServiceTax_US to later ones.
            ' NoServiceTax zeroes both the taxes and the premium totals rather than leaving the
            ' bare premium.
            If NoServiceTax = True Then
                objOutputCA.ServiceTax = 0.0
                objOutputCA.TotalFirstPremium = 0.0
            Else
                objOutputCA.ServiceTax = 0.0309 * modalPremium
                objOutputCA.TotalFirstPremium = objOutputCA.ServiceTax + modalPremium
            End If

            If NoServiceTax = True Then
                objOutputCA.ServiceTax_US = 0.0
                objOutputCA.TotalPremium = 0.0
            Else
                objOutputCA.ServiceTax_US = 0.01545 * modalPremium
                objOutputCA.TotalPremium = objOutputCA.ServiceTax_US + modalPremium
            End If
            ' Both arrays are indexed by policy year. Element 0 supplies the terminal bonus in the
            ' final year, and elements 1..Term are added into the death benefits.
            fundValueEndOfYear = Projection_ASENDIF(EbiInput, 4)
            annualPremiumEndOfYear = Projection_ASENDIF(EbiInput, 8)
            For year = 1 To EbiInput.Term
                EbiOutputCA(year - 1) = New TraditionalOutputParameters
                EbiOutputCA(year - 1).Year = year
                EbiOutputCA(year - 1).Age = EbiInput.Age + year - 1
                'Now calculate premium paid and premium paying status
                If year <= EbiInput.PremiumPaymentTerm Then
                    EbiOutputCA(year - 1).AnnualPremium = objOutputCA.AnnualPremium
                Else
                    EbiOutputCA(year - 1).AnnualPremium = 0
                End If
                totalPremium = totalPremium + EbiOutputCA(year - 1).AnnualPremium
                '2.Calculate guaranteed maturity benefit = guaranteed maturity money back + guaranteed addition
                leadingTwoRate = gmb
                ' The same value is produced every year. For example, an annual premium of 40000,
                ' a gmb of 300000 and a dblMode of 0 give 40000 × 300000 / 100000 = 120000.
                survivalBenefit = objOutputCA.AnnualPremium * leadingTwoRate / (1.0# + dblMode) / 100000
                'Now calculate interest rate and discounting rate for Sum assured
                interest_rate_sa = 0.12
                interest_rate_sa = 0.115
                ' The 0.115 assignment is the one in effect. With a survivalBenefit of 120000 the
                ' yearly cash benefit is 13800, paid only in years after the premium term and
                ' summed into totalPremium_US.
                discounting_rate_sa = survivalBenefit * interest_rate_sa
                If year > EbiInput.PremiumPaymentTerm Then
                    EbiOutputCA(year - 1).AnnualPremium_US = discounting_rate_sa
                Else
                    EbiOutputCA(year - 1).AnnualPremium_US = 0
                End If
                totalPremium_US = totalPremium_US + EbiOutputCA(year - 1).AnnualPremium_US
                ' The guaranteed addition appears only in the final policy year.
                If year = EbiInput.Term Then
                    EbiOutputCA(year - 1).GuaranteeAddition = survivalBenefit

                Else
                    EbiOutputCA(year - 1).GuaranteeAddition = 0
                End If
                ' No guaranteed surrender value in year 1, nor in year 2 when the premium term is
                ' 10.
                If year < 2 Then
                    EbiOutputCA(year - 1).GuaranteedSurrenderValue1 = 0
                ElseIf year < 3 And EbiInput.PremiumPaymentTerm = 10 Then
                    EbiOutputCA(year - 1).GuaranteedSurrenderValue1 = 0
                Else
                    '3a. Calculate guaranteed surrender value - both scenario
                    If pptSAMatrixFactor = 1 Then
                        If year = 1 Then
                            survendervalueFactor = 0.0
                        ElseIf year <= 3 Then
                            survendervalueFactor = 0.45
                        ElseIf year <= 5 Then
                            survendervalueFactor = 0.55
                        ElseIf year <= 7 Then
                            survendervalueFactor = 0.65
                        Else
                            survendervalueFactor = 0.75
                        End If
                    Else
                        If year = 1 Then
                            survendervalueFactor = 0.0
                        ElseIf year <= 3 Then
                            survendervalueFactor = 0.4
                        ElseIf year <= 5 Then
                            survendervalueFactor = 0.5
                        ElseIf year <= 7 Then
                            survendervalueFactor = 0.6
                        Else
                            survendervalueFactor = 0.65
                        End If

                    End If
                    ' Factor times premiums paid, less cash benefits already paid. For example,
                    ' under 45 in year 4 with 160000 paid and no benefits yet: 0.55 × 160000 =
                    ' 88000.
                    EbiOutputCA(year - 1).GuaranteedSurrenderValue1 = (survendervalueFactor * totalPremium) - totalPremium_US
                End If


                'calculate Estimated accumulated bonus ( cumulative till the year)
                If year = 1 Then
                    ' Year 1 is the survival benefit times the rate; later years add the rate
                    ' times (benefit + previous bonus). With 120000: year 1 is 4080, and year 2 is
                    ' 4080 + 0.034 × 124080 = 8298.72. Scene 2 uses interest_rate_prem, which is
                    ' 0, so it stays 0.
                    EbiOutputCA(year - 1).EstimatedAccumulatedBonusScene1 = survivalBenefit * interest_rate_earlier
                    EbiOutputCA(year - 1).EstimatedAccumulatedBonusScene2 = survivalBenefit * interest_rate_prem

                Else
                    EbiOutputCA(year - 1).EstimatedAccumulatedBonusScene1 = (interest_rate_earlier) * (survivalBenefit + EbiOutputCA(year - 2).EstimatedAccumulatedBonusScene1) + EbiOutputCA(year - 2).EstimatedAccumulatedBonusScene1
                    EbiOutputCA(year - 1).EstimatedAccumulatedBonusScene2 = (interest_rate_prem) * (survivalBenefit + EbiOutputCA(year - 2).EstimatedAccumulatedBonusScene2) + EbiOutputCA(year - 2).EstimatedAccumulatedBonusScene2
                End If
                ' Tracks the largest accumulated bonus seen; it feeds the maturity totals and the
                ' Est_acc_rev columns.
                maxAccumulatedBonusScene1 = Math.Max(maxAccumulatedBonusScene1, EbiOutputCA(year - 1).EstimatedAccumulatedBonusScene1)
                maxAccumulatedBonusScene2 = Math.Max(maxAccumulatedBonusScene2, EbiOutputCA(year - 1).EstimatedAccumulatedBonusScene2)
                If year = EbiInput.Term Then
                    Dim terminalBonusScene1 As Double, terminalBonusScene2 As Double
                    ' Scene 1 takes element 0 of the array projected with 8, and scene 2 takes
                    ' element 0 of the one projected with 4.
                    terminalBonusScene1 = annualPremiumEndOfYear(0)
                    terminalBonusScene2 = fundValueEndOfYear(0)
                    EbiOutputCA(year - 1).EstimatedTerminalBonus1 = terminalBonusScene1
                    EbiOutputCA(year - 1).EstimatedTerminalBonus2 = terminalBonusScene2
                Else
                    EbiOutputCA(year - 1).EstimatedTerminalBonus1 = 0
                    EbiOutputCA(year - 1).EstimatedTerminalBonus2 = 0
                End If

                'calculate Death benefit for scene 1 and scene 2
                EbiOutputCA(year - 1).DeathBenefit10 = Math.Max(1.05 * totalPremium, EbiInput.DeathBenefit + EbiOutputCA(year - 1).EstimatedAccumulatedBonusScene1 + annualPremiumEndOfYear(year))
                EbiOutputCA(year - 1).DeathBenefit6 = Math.Max(1.05 * totalPremium, EbiInput.DeathBenefit + EbiOutputCA(year - 1).EstimatedAccumulatedBonusScene2 + fundValueEndOfYear(year))

                If Gender = "Male" Then
                    ' iAge is recomputed from Age each year, so the floors below never compound
                    ' across iterations.
                    iAge = Age
                Else
                    iAge = Age - 2
                End If
                '3.Calculate surender value at 10% 
                Dim pvfIndex As Integer
                ' With SAOption 10 the age is floored at 3, 1 or 0 by premium term; with any other
                ' option it is floored at 45.
                iAge = IIf(EbiInput.SAOption = 10, IIf(EbiInput.PremiumPaymentTerm = "5", Math.Max(iAge, 3), IIf(EbiInput.PremiumPaymentTerm = "7", Math.Max(iAge, 1), Math.Max(iAge, 0))), Math.Max(iAge, 45)) 'changed on 270410

                ' cvfFactor stacks the three premium terms in one table: rows start at iAge - 3,
                ' 52 + iAge - 1 and 106 + iAge, and the column is the years remaining. If the term
                ' is none of 5, 7 or 10, both presentValueFactor and pvfIndex keep their previous
                ' values.
                If EbiInput.PremiumPaymentTerm = 5 Then
                    presentValueFactor = clsEBIParameters.getValueForDArray("cvfFactor", iAge - 3, EbiInput.Term - year)
                    pvfIndex = IIf(EbiInput.SAOption = 10, iAge - 3, iAge - 45)
                ElseIf EbiInput.PremiumPaymentTerm = 7 Then
                    presentValueFactor = clsEBIParameters.getValueForDArray("cvfFactor", 52 + iAge - 1, EbiInput.Term - year)
                    pvfIndex = IIf(EbiInput.SAOption = 10, 52 + iAge - 1, iAge - 45 + 16)
                ElseIf EbiInput.PremiumPaymentTerm = 10 Then
                    presentValueFactor = clsEBIParameters.getValueForDArray("cvfFactor", iAge + 106, EbiInput.Term - year)
                    pvfIndex = IIf(EbiInput.SAOption = 10, 106 + iAge, iAge - 45 + 32)
                End If
                ' All four NGSV tables are read every year; only the pair matching SAOption is
                ' used below.
                NGSV10 = clsEBIParameters.getValueForDArray("CADV_NGSV10_10", pvfIndex, year - 1)
                NGSV6 = clsEBIParameters.getValueForDArray("CADV_NGSV10_6", pvfIndex, year - 1)

                NGSV7_10 = clsEBIParameters.getValueForDArray("CADV_NGSV7_10", pvfIndex, year - 1)
                NGSV7_6 = clsEBIParameters.getValueForDArray("CADV_NGSV7_6", pvfIndex, year - 1)

                ' VB's And binds tighter than Or, so the zero case is year < 2, or term 10 with
                ' year < 3. Up to year 5 the value is GSV plus discounted bonus; later it is the
                ' table value per 1000 of annual premium, e.g. 500 × 40000 / 1000 = 20000. IIf
                ' evaluates every branch each time.
                EbiOutputCA(year - 1).NonGuaranteedSurrenderValue1 = IIf(year < 2 Or EbiInput.PremiumPaymentTerm = 10 And year < 3, 0, IIf(year <= 5, EbiOutputCA(year - 1).GuaranteedSurrenderValue1 + presentValueFactor * EbiOutputCA(year - 1).EstimatedAccumulatedBonusScene1, (IIf(EbiInput.SAOption = 10, NGSV10, NGSV7_10) * objOutputCA.AnnualPremium) / 1000))
                EbiOutputCA(year - 1).NonGuaranteedSurrenderValue2 = IIf(year < 2 Or EbiInput.PremiumPaymentTerm = 10 And year < 3, 0, IIf(year <= 5, EbiOutputCA(year - 1).GuaranteedSurrenderValue1 + presentValueFactor * EbiOutputCA(year - 1).EstimatedAccumulatedBonusScene2, (IIf(EbiInput.SAOption = 10, NGSV6, NGSV7_6) * objOutputCA.AnnualPremium) / 1000))

            Next

            Dim totalMaturityBenefit1, totalMaturityBenefit2 As Double

            totalMaturityBenefit1 = EbiOutputCA(EbiInput.Term - 1).EstimatedTerminalBonus1 + maxAccumulatedBonusScene1 + survivalBenefit

            totalMaturityBenefit2 = EbiOutputCA(EbiInput.Term - 1).EstimatedTerminalBonus2 + maxAccumulatedBonusScene2 + survivalBenefit

            ' Plan-level figures are stored once, on the first year's entry, rounded to whole
            ' units.
            EbiOutputCA(0).ServiceTax = Math.Round(objOutputCA.ServiceTax)
            EbiOutputCA(0).ServiceTax_US = Math.Round(objOutputCA.ServiceTax_US)
            EbiOutputCA(0).TotalFirstPremium = Math.Round(objOutputCA.TotalFirstPremium)
            EbiOutputCA(0).TotalPremium = Math.Round(objOutputCA.TotalPremium)

            ' Index 19 is the final year only because EBI_Generate passes a policy term of 20.
            EbiOutputCA(0).TotalMaturityBenefit1 = Math.Round(EbiOutputCA(19).EstimatedTerminalBonus1 + maxAccumulatedBonusScene1 + survivalBenefit)
            EbiOutputCA(0).TotalMaturityBenefit2 = Math.Round(EbiOutputCA(19).EstimatedTerminalBonus2 + maxAccumulatedBonusScene2 + survivalBenefit)

            ' This equals the maturity total; EBI_Generate reads it for lumpSum8 and lumpSum4.
            EbiOutputCA(0).wealthBoosterYearly_Scene1 = Math.Round(EbiOutputCA(19).EstimatedTerminalBonus1 + maxAccumulatedBonusScene1 + survivalBenefit)

            EbiOutputCA(0).wealthBoosterYearly_Scene2 = Math.Round(EbiOutputCA(19).EstimatedTerminalBonus2 + maxAccumulatedBonusScene2 + survivalBenefit)

            Dim dr As DataRow
            ' Rows(year - 1) addresses the row just added, which holds only while BenefitDetails
            ' was empty on entry, as the cloned table is.
            For year = 1 To EbiInput.Term

                With ds.Tables("BenefitDetails")
                    dr = ds.Tables("BenefitDetails").NewRow
                    ds.Tables("BenefitDetails").Rows.Add(dr)
                    .Rows(year - 1).Item("AnnualPremium_1") = Math.Round(EbiOutputCA(year - 1).AnnualPremium)
                    .Rows(year - 1).Item("PremiumPaymentTerm") = Math.Round(CDec(EbiInput.PremiumPaymentTerm))
                    .Rows(year - 1).Item("SumAssured_1") = Math.Round(EbiInput.DeathBenefit)
                    ' discounting_rate_sa holds the final loop value, which is the same in every
                    ' year.
                    .Rows(year - 1).Item("AnnualisedGuaranteedCashBenefit_1") = Math.Round(discounting_rate_sa)
                    .Rows(year - 1).Item("MonthlyGuaranteedCashBenefit_1") = Math.Round(discounting_rate_sa / 12)
                    .Rows(year - 1).Item("GuaranteedMaturityBenefit_1") = Math.Round(survivalBenefit)
                    ' Surrender values are shown as 0 in the maturity year.
                    .Rows(year - 1).Item("GuaranteedSurrenderValue_1") = IIf(year = EbiInput.Term, 0, Math.Round(EbiOutputCA(year - 1).GuaranteedSurrenderValue1))

                    .Rows(year - 1).Item("Est_acc_reversionary6_1") = Math.Round(EbiOutputCA(year - 1).EstimatedAccumulatedBonusScene2)
                    .Rows(year - 1).Item("Est_acc_reversionary10_1") = Math.Round(EbiOutputCA(year - 1).EstimatedAccumulatedBonusScene1)
                    .Rows(year - 1).Item("Est_terminal6_1") = Math.Round(EbiOutputCA(year - 1).EstimatedTerminalBonus2)
                    .Rows(year - 1).Item("Est_terminal10_1") = Math.Round(EbiOutputCA(year - 1).EstimatedTerminalBonus1)

                    .Rows(year - 1).Item("Est_death_benefit6_1") = Math.Round(EbiOutputCA(year - 1).DeathBenefit6)
                    .Rows(year - 1).Item("Est_death_benefit10_1") = Math.Round(EbiOutputCA(year - 1).DeathBenefit10)
                    .Rows(year - 1).Item("Non_Guaranteed_Surrender6_1") = IIf(year = EbiInput.Term, 0, Math.Round(EbiOutputCA(year - 1).NonGuaranteedSurrenderValue2))
                    .Rows(year - 1).Item("Non_Guaranteed_Surrender10_1") = IIf(year = EbiInput.Term, 0, Math.Round(EbiOutputCA(year - 1).NonGuaranteedSurrenderValue1))

                    ' These summary columns repeat the same plan-wide value on every yearly row.
                    .Rows(year - 1).Item("TotalGCB_1") = Math.Round(totalPremium_US)
                    .Rows(year - 1).Item("Est_acc_rev6_1") = Math.Round(maxAccumulatedBonusScene2)
                    .Rows(year - 1).Item("Est_acc_rev10_1") = Math.Round(maxAccumulatedBonusScene1)

                    .Rows(year - 1).Item("Terminal_bonus6_1") = Math.Round(EbiOutputCA(EbiInput.Term - 1).EstimatedTerminalBonus2)
                    .Rows(year - 1).Item("Terminal_bonus10_1") = Math.Round(EbiOutputCA(EbiInput.Term - 1).EstimatedTerminalBonus1)
                    .Rows(year - 1).Item("ModalPremium_1") = Math.Round(modalPremiumCA)
                    .Rows(year - 1).Item("ServiceTax_1") = Math.Round(objOutputCA.ServiceTax)
                    .Rows(year - 1).Item("ServiceTax2_1") = Math.Round(objOutputCA.ServiceTax_US)
                    .Rows(year - 1).Item("EduCess_1") = 0
                    .Rows(year - 1).Item("EduCess2_1") = 0
                    .Rows(year - 1).Item("PremiumInstallment_1") = Math.Round(objOutputCA.TotalFirstPremium)
                    .Rows(year - 1).Item("PremiumInstallment2_1") = Math.Round(objOutputCA.TotalPremium)
                    .Rows(year - 1).Item("EstimatedTotalMaturityBenefit10_1") = Math.Round(EbiOutputCA(EbiInput.Term - 1).EstimatedTerminalBonus1 + maxAccumulatedBonusScene1 + survivalBenefit)
                    .Rows(year - 1).Item("EstimatedTotalMaturityBenefit6_1") = Math.Round(EbiOutputCA(EbiInput.Term - 1).EstimatedTerminalBonus2 + maxAccumulatedBonusScene2 + survivalBenefit)

                End With
            Next
        Catch ex As Exception
            Throw ex

        End Try
    End Sub

    ''' <summary>
    ''' Empty illustration tables that EBI_Generate clones and fills (those of the traditional plans).
    ''' </summary>
    Function create_dataSet() As DataSet
        Return SaveProductRows.TradEbiTables()
    End Function
End Class
