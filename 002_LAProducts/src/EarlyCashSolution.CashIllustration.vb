' Builds a year-by-year benefit illustration for a cash-benefit savings plan and writes it into
' the "BenefitDetails" table of the class dataset ds. Inputs come from the TradInputParameter
' argument and from class state such as Gender, Age, intPremiumFrequency, dblMode, NoServiceTax
' and the cmbCashBenefitMode control. Factors come from EBIParameters.getValueForDArray tables and
' from Projection_ASENDIF. A first pass fills one TraditionalOutputParameters per policy year, and
' a second pass copies those results into table rows. The second pass must run after the first
' because every row also carries final-year totals. The routine also overwrites the class fields
' gmb, modalPremium and iAge.
Partial Public Class EarlyCashSolution
    Inherits Product

    ''' <summary>
    ''' payType becomes the premium payment term and policyTerm becomes the number of illustrated
    ''' years. EbiInput is changed in place (Term, PremiumPaymentTerm, DeathBenefit), so the caller
    ''' sees those values afterwards. Rows are written only for four cashStartYear/payType pairs: 6
    ''' with 5 or 10, and 8 with 7 or 10.
    ''' </summary>
    Sub generateEBI_CashAdvantage(ByVal EbiInput As TradInputParameter, ByVal payType As Integer, ByVal policyTerm As Integer)
        Try
            ' Term is set before the arrays below, because their sizes are taken from it.
            EbiInput.Term = policyTerm
            EbiInput.PremiumPaymentTerm = payType

            '-----------Variables Initialisation------------
            Dim iComputationResult(EbiInput.Term - 1) As TraditionalOutputParameters
            ' Holds values that are the same for the whole policy, such as the annual premium and
            ' the tax amounts, rather than values for one year.
            Dim TraditionalOutputParameter As New TraditionalOutputParameters
            ' Running totals across the yearly loop. iTotalGCB_2year sums the cash benefits paid
            ' so far and is subtracted from the guaranteed surrender value.
            Dim iTotalPremiumPaid As Double = 0
            Dim iTotalGCB_2year As Double = 0
            Dim iEstimatedAccuBonus As Double = 0
            Dim iEstimatedAccuBonussceneB As Double = 0
            Dim iGAIbyGAO As Double
            Dim finalgmb As Double
            Dim GAfactor As Double
            Dim interest As Double
            Dim ear As Double
            Dim loopVar As Integer
            Dim i As Integer
            Dim ratedAge As Integer
            Dim intPayOption As Integer
            Dim B_TerminalBonusNeed1 As Double
            Dim B_TerminalBonusNeed2 As Double
            Dim ebiParams As New EBIParameters
            ' These arrays are replaced by the results of Projection_ASENDIF further down, so the
            ' sizes given here are not what is used.
            Dim TB1(EbiInput.Term) As Double
            Dim TB2(EbiInput.Term) As Double


            ' i picks the factor-table column: 1 for a 5-year payment term, 2 for 7, and 3 for any
            ' other term.
            If EbiInput.PremiumPaymentTerm = 5 Then
                i = 1
            ElseIf EbiInput.PremiumPaymentTerm = 7 Then
                i = 2
            Else
                i = 3
            End If


            ' Any gender other than "Male" is rated two years younger, e.g. a female aged 40 is
            ' looked up as 38.
            If Gender = "Male" Then
                ratedAge = CType(Age, Integer)
            Else
                ratedAge = Age - 2
            End If

            If EbiInput.SAOption = 7 Then
                ' The row is the rated age above 45, with anything younger clamped to row 0, e.g.
                ' rated age 52 reads row 7 and rated age 38 reads row 0.
                gmb = ebiParams.getValueForDArray("CADV_GMB6", Math.Max(45, ratedAge) - 45, i)

            Else
                ' The row is the rated age itself, raised to at least 3 for a 5-year term, 1 for a
                ' 7-year term and 0 otherwise.
                gmb = ebiParams.getValueForDArray("CADV_GMB10", IIf(EbiInput.PremiumPaymentTerm = 5, Math.Max(ratedAge, 3), IIf(EbiInput.PremiumPaymentTerm = 7, Math.Max(ratedAge, 1), Math.Max(ratedAge, 0))), i)

            End If

            ' Each pair sets a fraction of the input premium and a column set (1 or 2), e.g.
            ' ModalPremium 30000 with start year 6 and payType 5 gives 20000. If no pair matches,
            ' intPayOption stays 0 so the second pass writes nothing, and modalPremium keeps
            ' whatever value it already had.
            If EbiInput.cashStartYear = 6 And payType = 5 Then
                modalPremium = 2 / 3 * EbiInput.ModalPremium
                intPayOption = 1
                Dim drt As DataRow
                With ds.Tables("BenefitDetails")
                    ' Adds one row so that Rows(0) exists. The second pass writes by year index,
                    ' so this row becomes year 1's row.
                    drt = ds.Tables("BenefitDetails").NewRow
                    ds.Tables("BenefitDetails").Rows.Add(drt)

                    .Rows(0)("PremiumPaymentTerm") = 5

                End With

            ElseIf EbiInput.cashStartYear = 6 And payType = 10 Then
                modalPremium = 1 / 3 * EbiInput.ModalPremium
                intPayOption = 2

                Dim drt As DataRow
                With ds.Tables("BenefitDetails")
                    drt = ds.Tables("BenefitDetails").NewRow
                    ds.Tables("BenefitDetails").Rows.Add(drt)

                    ' PremiumPaymentTerm follows cashStartYear, not payType: 5 is written for both
                    ' start-year-6 cases and 7 for both start-year-8 cases.
                    .Rows(0)("PremiumPaymentTerm") = 5

                End With

            ElseIf EbiInput.cashStartYear = 8 And payType = 7 Then
                modalPremium = 1 / 2 * EbiInput.ModalPremium
                intPayOption = 1
                Dim drt As DataRow
                With ds.Tables("BenefitDetails")
                    drt = ds.Tables("BenefitDetails").NewRow
                    ds.Tables("BenefitDetails").Rows.Add(drt)

                    .Rows(0)("PremiumPaymentTerm") = 7

                End With

            ElseIf EbiInput.cashStartYear = 8 And payType = 10 Then
                modalPremium = 1 / 2 * EbiInput.ModalPremium
                intPayOption = 2
                Dim drt As DataRow
                With ds.Tables("BenefitDetails")
                    drt = ds.Tables("BenefitDetails").NewRow
                    ds.Tables("BenefitDetails").Rows.Add(drt)

                    .Rows(0)("PremiumPaymentTerm") = 7

                End With
            End If
            ' Annual premium is the modal premium times the number of payments per year.
            TraditionalOutputParameter.AnnualPremium = modalPremium * intPremiumFrequency
            ' The sum assured is a multiple of the annual premium, e.g. 10000 a year with SAOption
            ' 10 gives 100000.
            EbiInput.DeathBenefit = (TraditionalOutputParameter.AnnualPremium) * EbiInput.SAOption

            'Service Tax
            Dim totServiceTax As Int16

            ' Despite its name, this is an age band that selects which set of surrender factors is
            ' used below. It is based on EbiInput.Age, not the rated age.
            If EbiInput.Age < 45 Then
                totServiceTax = 1
            Else
                totServiceTax = 2
            End If

            ' With NoServiceTax set, the instalment totals are also zero rather than falling back
            ' to the plain premium.
            If NoServiceTax = True Then
                TraditionalOutputParameter.ServiceTax = 0
                TraditionalOutputParameter.TotalFirstPremium = 0
            Else
                ' The first-year rate is 3.09% and the later-year rate is 1.545%, e.g. a 10000
                ' premium gives 309 and 10309 first, then 154.5 and 10154.5.
                TraditionalOutputParameter.ServiceTax = 0.0309 * modalPremium
                TraditionalOutputParameter.TotalFirstPremium = TraditionalOutputParameter.ServiceTax + modalPremium
            End If
            If NoServiceTax = True Then
                TraditionalOutputParameter.ServiceTax_US = 0
                TraditionalOutputParameter.TotalPremium = 0
            Else
                TraditionalOutputParameter.ServiceTax_US = 0.01545 * modalPremium
                TraditionalOutputParameter.TotalPremium = TraditionalOutputParameter.ServiceTax_US + modalPremium
            End If

            ' TB1 (argument 8) feeds Scene1 and the "10" columns, and TB2 (argument 4) feeds
            ' Scene2 and the "6" columns. Both are read at index 0 and at indexes 1 to Term, so
            ' each must hold at least Term+1 elements.
            TB2 = Projection_ASENDIF(EbiInput, 4)
            TB1 = Projection_ASENDIF(EbiInput, 8)

            ' First pass: computes every year's figures into iComputationResult before anything is
            ' written to the table.
            For loopVar = 1 To EbiInput.Term
                iComputationResult(loopVar - 1) = New TraditionalOutputParameters
                iComputationResult(loopVar - 1).Year = loopVar
                iComputationResult(loopVar - 1).Age = EbiInput.Age + loopVar - 1
                ' Premium is charged only within the payment term. The running total then stays
                ' flat for the rest of the term.
                If loopVar <= (EbiInput.PremiumPaymentTerm) Then
                    iComputationResult(loopVar - 1).AnnualPremium = TraditionalOutputParameter.AnnualPremium
                Else
                    iComputationResult(loopVar - 1).AnnualPremium = 0
                End If
                iTotalPremiumPaid = iTotalPremiumPaid + iComputationResult(loopVar - 1).AnnualPremium
                finalgmb = gmb
                ' GAfactor does not change between years, since none of its inputs change in the
                ' loop, e.g. annual premium 20000, gmb 300000 and dblMode 0 give 60000.
                GAfactor = (TraditionalOutputParameter.AnnualPremium * finalgmb / (1 + dblMode)) / 100000

                ' The rate depends only on the text shown in the benefit-mode control: 12% for
                ' "Monthly" and 11.5% otherwise.
                If cmbCashBenefitMode.Text = "Monthly" Then
                    interest = 0.12
                Else
                    interest = 0.115
                End If

                iGAIbyGAO = GAfactor * interest
                ' The yearly cash benefit is stored in AnnualPremium_US and is paid only after the
                ' payment term, e.g. 60000 * 0.115 = 6900.
                If loopVar > EbiInput.PremiumPaymentTerm Then
                    iComputationResult(loopVar - 1).AnnualPremium_US = iGAIbyGAO
                Else
                    iComputationResult(loopVar - 1).AnnualPremium_US = 0
                End If
                iTotalGCB_2year = iTotalGCB_2year + iComputationResult(loopVar - 1).AnnualPremium_US
                ' The guaranteed addition appears only in the final policy year.
                If loopVar = EbiInput.Term Then
                    iComputationResult(loopVar - 1).GuaranteeAddition = GAfactor
                Else
                    iComputationResult(loopVar - 1).GuaranteeAddition = 0
                End If
                '-------------------------Guaranteed Surrender Value-----------------------
                If loopVar < 2 Then
                    ' The first year has no guaranteed surrender value, and neither does year 2
                    ' for a 10-year payment term.
                    iComputationResult(loopVar - 1).GuaranteedSurrenderValue1 = 0
                ElseIf loopVar < 3 And (EbiInput.PremiumPaymentTerm = 10) Then
                    iComputationResult(loopVar - 1).GuaranteedSurrenderValue1 = 0
                Else
                    ' The factor rises with policy year, and the under-45 band gets the higher
                    ' set. The loopVar = 1 branches cannot be reached here, because year 1 was
                    ' handled above.
                    If totServiceTax = 1 Then
                        If loopVar = 1 Then
                            ear = 0
                        ElseIf loopVar <= 3 Then
                            ear = 0.45
                        ElseIf loopVar <= 5 Then
                            ear = 0.55
                        ElseIf loopVar <= 7 Then
                            ear = 0.65
                        Else
                            ear = 0.75
                        End If
                    Else
                        If loopVar = 1 Then
                            ear = 0
                        ElseIf loopVar <= 3 Then
                            ear = 0.4
                        ElseIf loopVar <= 5 Then
                            ear = 0.5
                        ElseIf loopVar <= 7 Then
                            ear = 0.6
                        Else
                            ear = 0.65
                        End If

                    End If

                    ' Premiums paid times the factor, less cash benefits already paid, e.g. year
                    ' 7, 10000 a year over 5 years, under 45, with two 1200 benefits paid: 0.65 *
                    ' 50000 - 2400 = 30100. The result is not floored at zero.
                    iComputationResult(loopVar - 1).GuaranteedSurrenderValue1 = (ear * iTotalPremiumPaid) - iTotalGCB_2year
                End If

                If loopVar = 1 Then

                    ' Scene1 compounds at 3.4% on the guaranteed amount plus the bonus so far,
                    ' e.g. GAfactor 100000 gives 3400 in year 1 and 3400 + 0.034 * 103400 = 6915.6
                    ' in year 2.
                    iComputationResult(loopVar - 1).EstimatedAccumulatedBonusScene1 = GAfactor * (0.034)
                    ' The Scene2 rate is 0, so this bonus stays zero in every year.
                    iComputationResult(loopVar - 1).EstimatedAccumulatedBonusScene2 = GAfactor * (0)
                Else
                    iComputationResult(loopVar - 1).EstimatedAccumulatedBonusScene1 = (0.034) * (GAfactor + iComputationResult(loopVar - 2).EstimatedAccumulatedBonusScene1) + iComputationResult(loopVar - 2).EstimatedAccumulatedBonusScene1
                    iComputationResult(loopVar - 1).EstimatedAccumulatedBonusScene2 = (0) * (GAfactor + iComputationResult(loopVar - 2).EstimatedAccumulatedBonusScene2) + iComputationResult(loopVar - 2).EstimatedAccumulatedBonusScene2

                End If
                ' A running maximum, so after the loop it holds the largest yearly accumulated
                ' bonus. The second pass uses it in the maturity total.
                iEstimatedAccuBonus = Math.Max(iEstimatedAccuBonus, iComputationResult(loopVar - 1).EstimatedAccumulatedBonusScene1)
                iEstimatedAccuBonussceneB = Math.Max(iEstimatedAccuBonussceneB, iComputationResult(loopVar - 1).EstimatedAccumulatedBonusScene2)
                If loopVar = EbiInput.Term Then
                    ' The terminal bonus is taken from element 0 of each projection, and only in
                    ' the final year.
                    B_TerminalBonusNeed1 = TB1(0)
                    B_TerminalBonusNeed2 = TB2(0)

                    iComputationResult(loopVar - 1).EstimatedTerminalBonus1 = B_TerminalBonusNeed1
                    iComputationResult(loopVar - 1).EstimatedTerminalBonus2 = B_TerminalBonusNeed2
                Else
                    iComputationResult(loopVar - 1).EstimatedTerminalBonus1 = 0
                    iComputationResult(loopVar - 1).EstimatedTerminalBonus2 = 0
                End If
                ' Death benefit is the larger of 105% of premiums paid so far and the sum assured
                ' plus that year's bonus and projection value, e.g. paid 50000 and sum assured
                ' 100000 plus 6915.6 plus 0 gives 106915.6.
                iComputationResult(loopVar - 1).DeathBenefit10 = Math.Max(1.05 * iTotalPremiumPaid, EbiInput.DeathBenefit + iComputationResult(loopVar - 1).EstimatedAccumulatedBonusScene1 + TB1(loopVar))
                iComputationResult(loopVar - 1).DeathBenefit6 = Math.Max(1.05 * iTotalPremiumPaid, EbiInput.DeathBenefit + iComputationResult(loopVar - 1).EstimatedAccumulatedBonusScene2 + TB2(loopVar))

                '-------------------------Assured Payments-----------------------
                If Gender = "Male" Then
                    ' Recomputes the rated age into the class field iAge on every iteration. The
                    ' value is the same each year.
                    iAge = CType(Age, Integer)
                Else
                    iAge = Age - 2
                End If

                ' With SAOption 10, the age uses the same minimums as the GMB10 lookup. Otherwise
                ' it is raised to at least 45.
                iAge = IIf(EbiInput.SAOption = 10, IIf(EbiInput.PremiumPaymentTerm = 5, Math.Max(iAge, 3), IIf(EbiInput.PremiumPaymentTerm = 7, Math.Max(iAge, 1), Math.Max(iAge, 0))), Math.Max(iAge, 45))

                Dim guar As Double
                Dim ngsvAge As Integer
                ' The cvfFactor table stacks blocks by term: 5-year rows start at age - 3, 7-year
                ' at 52 + age - 1, and 10-year at 106 + age. The column is the number of years
                ' remaining, so it is 0 in the final year. E.g. rated age 48 with a 7-year term
                ' reads row 99. Any other term leaves guar and ngsvAge unassigned here.
                If EbiInput.PremiumPaymentTerm = 5 Then
                    guar = ebiParams.getValueForDArray("cvfFactor", CInt(iAge - 3), EbiInput.Term - loopVar)
                    ngsvAge = IIf(EbiInput.SAOption = 10, iAge - 3, iAge - 45)
                ElseIf EbiInput.PremiumPaymentTerm = 7 Then
                    guar = ebiParams.getValueForDArray("cvfFactor", CInt(52 + iAge - 1), EbiInput.Term - loopVar)
                    ngsvAge = IIf(EbiInput.SAOption = 10, 52 + iAge - 1, iAge - 45 + 16)
                ElseIf EbiInput.PremiumPaymentTerm = 10 Then
                    guar = ebiParams.getValueForDArray("cvfFactor", CInt(iAge + 106), EbiInput.Term - loopVar)

                    ngsvAge = IIf(EbiInput.SAOption = 10, 106 + iAge, iAge - 45 + 32)
                End If
                Dim ngsv10_10, ngsv10_6, ngsv7_10, ngsv7_6 As Double
                ' All four tables are read every year whichever one is used, so each must have
                ' entries for ngsvAge at columns 0 to Term-1.
                ngsv10_10 = ebiParams.getValueForDArray("CADV_NGSV10_10", ngsvAge, loopVar - 1)
                ngsv10_6 = ebiParams.getValueForDArray("CADV_NGSV10_6", ngsvAge, loopVar - 1)
                ngsv7_10 = ebiParams.getValueForDArray("CADV_NGSV7_10", ngsvAge, loopVar - 1)
                ngsv7_6 = ebiParams.getValueForDArray("CADV_NGSV7_6", ngsvAge, loopVar - 1)

                ' Zero in the years without a surrender value. Up to year 5 it is the guaranteed
                ' value plus the cvf factor times the Scene1 bonus. After that it is the table
                ' factor per 1000 of annual premium, e.g. factor 450 on 10000 gives 4500. IIf
                ' evaluates every branch before choosing, so all of these are computed each year.
                iComputationResult(loopVar - 1).NonGuaranteedSurrenderValue1 = IIf(loopVar < 2 Or (EbiInput.PremiumPaymentTerm = 10 And loopVar < 3), 0, IIf(loopVar <= 5, iComputationResult(loopVar - 1).GuaranteedSurrenderValue1 + guar * iComputationResult(loopVar - 1).EstimatedAccumulatedBonusScene1, IIf(EbiInput.SAOption = 10, ngsv10_10, ngsv7_10) * TraditionalOutputParameter.AnnualPremium / 1000))

                ' Same rule as above but with the Scene2 bonus and the "_6" tables.
                iComputationResult(loopVar - 1).NonGuaranteedSurrenderValue2 = IIf((loopVar < 2 Or (EbiInput.PremiumPaymentTerm = 10 And loopVar < 3)), 0, IIf(loopVar <= 5, iComputationResult(loopVar - 1).GuaranteedSurrenderValue1 + guar * iComputationResult(loopVar - 1).EstimatedAccumulatedBonusScene2, IIf(EbiInput.SAOption = 10, ngsv10_6, ngsv7_6) * TraditionalOutputParameter.AnnualPremium / 1000))
            Next

            ' Second pass: copies the computed years into table rows, using the _1 column set for
            ' option 1 and _2 for option 2.
            For loopVar = 1 To EbiInput.Term
                If intPayOption = 1 Then
                    With ds.Tables("BenefitDetails")


                        Dim drt As DataRow

                        drt = ds.Tables("BenefitDetails").NewRow
                        ' Adding a row each year keeps the row count one ahead of the index
                        ' written. Rows are addressed by year index from the top of the table, not
                        ' through the new row.
                        ds.Tables("BenefitDetails").Rows.Add(drt)


                        .Rows(loopVar - 1)("AnnualPremium_1") = Math.Round(iComputationResult(loopVar - 1).AnnualPremium)
                        .Rows(loopVar - 1)("SumAssured_1") = Math.Round(EbiInput.DeathBenefit)
                        ' The cash benefit, guaranteed maturity amount, GCB total and maximum
                        ' bonuses are policy-wide values repeated on every row, including
                        ' payment-term years. Monthly is the annual figure divided by 12.
                        ' Math.Round uses banker's rounding, so 2.5 becomes 2.
                        .Rows(loopVar - 1)("AnnualisedGuaranteedCashBenefit_1") = Math.Round(iGAIbyGAO)
                        .Rows(loopVar - 1)("MonthlyGuaranteedCashBenefit_1") = Math.Round(iGAIbyGAO / 12)
                        .Rows(loopVar - 1)("GuaranteedMaturityBenefit_1") = Math.Round(GAfactor)
                        .Rows(loopVar - 1)("GuaranteedSurrenderValue_1") = Math.Round(iComputationResult(loopVar - 1).GuaranteedSurrenderValue1)
                        .Rows(loopVar - 1)("Est_acc_reversionary6_1") = Math.Round(iComputationResult(loopVar - 1).EstimatedAccumulatedBonusScene2)
                        .Rows(loopVar - 1)("Est_acc_reversionary10_1") = Math.Round(iComputationResult(loopVar - 1).EstimatedAccumulatedBonusScene1)
                        .Rows(loopVar - 1)("Est_terminal6_1") = Math.Round(iComputationResult(loopVar - 1).EstimatedTerminalBonus2)
                        .Rows(loopVar - 1)("Est_terminal10_1") = Math.Round(iComputationResult(loopVar - 1).EstimatedTerminalBonus1)
                        .Rows(loopVar - 1)("Est_death_benefit6_1") = Math.Round(iComputationResult(loopVar - 1).DeathBenefit6)
                        .Rows(loopVar - 1)("Est_death_benefit10_1") = Math.Round(iComputationResult(loopVar - 1).DeathBenefit10)
                        .Rows(loopVar - 1)("Non_Guaranteed_Surrender6_1") = Math.Round(iComputationResult(loopVar - 1).NonGuaranteedSurrenderValue2)
                        .Rows(loopVar - 1)("Non_Guaranteed_Surrender10_1") = Math.Round(iComputationResult(loopVar - 1).NonGuaranteedSurrenderValue1)
                        .Rows(loopVar - 1)("TotalGCB_1") = Math.Round(iTotalGCB_2year)
                        .Rows(loopVar - 1)("Est_acc_rev6_1") = Math.Round(iEstimatedAccuBonussceneB)
                        .Rows(loopVar - 1)("Est_acc_rev10_1") = Math.Round(iEstimatedAccuBonus)
                        ' Every row shows the final year's terminal bonus, not its own year's
                        ' value.
                        .Rows(loopVar - 1)("Terminal_bonus6_1") = Math.Round(iComputationResult(EbiInput.Term - 1).EstimatedTerminalBonus2)
                        .Rows(loopVar - 1)("Terminal_bonus10_1") = Math.Round(iComputationResult(EbiInput.Term - 1).EstimatedTerminalBonus1)
                        .Rows(loopVar - 1)("ModalPremium_1") = Math.Round(modalPremium)
                        .Rows(loopVar - 1)("ServiceTax_1") = Math.Round(TraditionalOutputParameter.ServiceTax)
                        .Rows(loopVar - 1)("ServiceTax2_1") = Math.Round(TraditionalOutputParameter.ServiceTax_US)
                        .Rows(loopVar - 1)("EduCess_1") = 0
                        .Rows(loopVar - 1)("EduCess2_1") = 0

                        .Rows(loopVar - 1)("PremiumInstallment_1") = Math.Round(TraditionalOutputParameter.TotalFirstPremium)
                        .Rows(loopVar - 1)("PremiumInstallment2_1") = Math.Round(TraditionalOutputParameter.TotalPremium)

                        ' Maturity total is the final-year terminal bonus plus the largest
                        ' accumulated bonus plus the guaranteed amount.
                        .Rows(loopVar - 1)("EstimatedTotalMaturityBenefit10_1") = Math.Round(iComputationResult(EbiInput.Term - 1).EstimatedTerminalBonus1 + iEstimatedAccuBonus + GAfactor)
                        .Rows(loopVar - 1)("EstimatedTotalMaturityBenefit6_1") = Math.Round(iComputationResult(EbiInput.Term - 1).EstimatedTerminalBonus2 + iEstimatedAccuBonussceneB + GAfactor)

                    End With
                ElseIf intPayOption = 2 Then

                    With ds.Tables("BenefitDetails")

                        Dim drt As DataRow
                        drt = ds.Tables("BenefitDetails").NewRow
                        ds.Tables("BenefitDetails").Rows.Add(drt)
                        ' Only option 2 writes PolicyYear and Age.
                        .Rows(loopVar - 1)("PolicyYear") = iComputationResult(loopVar - 1).Year
                        .Rows(loopVar - 1)("Age") = iComputationResult(loopVar - 1).Age
                        .Rows(loopVar - 1)("AnnualPremium_2") = Math.Round(iComputationResult(loopVar - 1).AnnualPremium)
                        .Rows(loopVar - 1)("SumAssured_2") = Math.Round(EbiInput.DeathBenefit)
                        .Rows(loopVar - 1)("AnnualisedGuaranteedCashBenefit_2") = Math.Round(iGAIbyGAO)
                        .Rows(loopVar - 1)("MonthlyGuaranteedCashBenefit_2") = Math.Round(iGAIbyGAO / 12)
                        .Rows(loopVar - 1)("GuaranteedMaturityBenefit_2") = Math.Round(GAfactor)
                        .Rows(loopVar - 1)("GuaranteedSurrenderValue_2") = Math.Round(iComputationResult(loopVar - 1).GuaranteedSurrenderValue1)
                        .Rows(loopVar - 1)("Est_acc_reversionary6_2") = Math.Round(iComputationResult(loopVar - 1).EstimatedAccumulatedBonusScene2)
                        .Rows(loopVar - 1)("Est_acc_reversionary10_2") = Math.Round(iComputationResult(loopVar - 1).EstimatedAccumulatedBonusScene1)
                        .Rows(loopVar - 1)("Est_terminal6_2") = Math.Round(iComputationResult(loopVar - 1).EstimatedTerminalBonus2)
                        .Rows(loopVar - 1)("Est_terminal10_2") = Math.Round(iComputationResult(loopVar - 1).EstimatedTerminalBonus1)
                        .Rows(loopVar - 1)("Est_death_benefit6_2") = Math.Round(iComputationResult(loopVar - 1).DeathBenefit6)
                        .Rows(loopVar - 1)("Est_death_benefit10_2") = Math.Round(iComputationResult(loopVar - 1).DeathBenefit10)
                        .Rows(loopVar - 1)("Non_Guaranteed_Surrender6_2") = Math.Round(iComputationResult(loopVar - 1).NonGuaranteedSurrenderValue2)
                        .Rows(loopVar - 1)("Non_Guaranteed_Surrender10_2") = Math.Round(iComputationResult(loopVar - 1).NonGuaranteedSurrenderValue1)
                        .Rows(loopVar - 1)("TotalGCB_2") = Math.Round(iTotalGCB_2year)
                        .Rows(loopVar - 1)("Est_acc_rev6_2") = Math.Round(iEstimatedAccuBonussceneB)
                        .Rows(loopVar - 1)("Est_acc_rev10_2") = Math.Round(iEstimatedAccuBonus)
                        .Rows(loopVar - 1)("Terminal_bonus6_2") = Math.Round(iComputationResult(EbiInput.Term - 1).EstimatedTerminalBonus2)
                        .Rows(loopVar - 1)("Terminal_bonus10_2") = Math.Round(iComputationResult(EbiInput.Term - 1).EstimatedTerminalBonus1)
                        .Rows(loopVar - 1)("ModalPremium_2") = Math.Round(modalPremium)
                        .Rows(loopVar - 1)("ServiceTax_2") = Math.Round(TraditionalOutputParameter.ServiceTax)
                        .Rows(loopVar - 1)("ServiceTax2_2") = Math.Round(TraditionalOutputParameter.ServiceTax_US)
                        .Rows(loopVar - 1)("EduCess_2") = 0
                        .Rows(loopVar - 1)("EduCess2_2") = 0

                        .Rows(loopVar - 1)("PremiumInstallment_2") = Math.Round(TraditionalOutputParameter.TotalFirstPremium)
                        .Rows(loopVar - 1)("PremiumInstallment2_2") = Math.Round(TraditionalOutputParameter.TotalPremium)

                        .Rows(loopVar - 1)("EstimatedTotalMaturityBenefit10_2") = Math.Round(iComputationResult(EbiInput.Term - 1).EstimatedTerminalBonus1 + iEstimatedAccuBonus + GAfactor)
                        .Rows(loopVar - 1)("EstimatedTotalMaturityBenefit6_2") = Math.Round(iComputationResult(EbiInput.Term - 1).EstimatedTerminalBonus2 + iEstimatedAccuBonussceneB + GAfactor)
                    End With
                    ' From year 16 on, option 2 also zeroes that row's _1 columns and adds one
                    ' more row to the table.
                    If loopVar > 15 Then
                        With ds.Tables("BenefitDetails")
                            Dim drt As DataRow
                            drt = ds.Tables("BenefitDetails").NewRow
                            ds.Tables("BenefitDetails").Rows.Add(drt)
                            .Rows(loopVar - 1)("AnnualPremium_1") = 0
                            .Rows(loopVar - 1)("SumAssured_1") = 0
                            .Rows(loopVar - 1)("AnnualisedGuaranteedCashBenefit_1") = 0
                            .Rows(loopVar - 1)("MonthlyGuaranteedCashBenefit_1") = 0
                            .Rows(loopVar - 1)("GuaranteedMaturityBenefit_1") = 0
                            .Rows(loopVar - 1)("GuaranteedSurrenderValue_1") = 0
                            .Rows(loopVar - 1)("Est_acc_reversionary6_1") = 0
                            .Rows(loopVar - 1)("Est_acc_reversionary10_1") = 0
                            .Rows(loopVar - 1)("Est_terminal6_1") = 0
                            .Rows(loopVar - 1)("Est_terminal10_1") = 0
                            .Rows(loopVar - 1)("Est_death_benefit6_1") = 0
                            .Rows(loopVar - 1)("Est_death_benefit10_1") = 0
                            .Rows(loopVar - 1)("Non_Guaranteed_Surrender6_1") = 0
                            .Rows(loopVar - 1)("Non_Guaranteed_Surrender10_1") = 0
                            .Rows(loopVar - 1)("TotalGCB_1") = 0
                            .Rows(loopVar - 1)("Est_acc_rev6_1") = 0
                            .Rows(loopVar - 1)("Est_acc_rev10_1") = 0
                            .Rows(loopVar - 1)("Terminal_bonus6_1") = 0
                            .Rows(loopVar - 1)("Terminal_bonus10_1") = 0

                        End With
                    End If
                End If
            Next
            '-------------------------------------End of Code-----------------------------
        Catch exp As Exception
            ' Any failure is passed on to the caller unhandled. Rows already added to the table
            ' remain.
            Throw exp
        End Try

    End Sub

End Class
