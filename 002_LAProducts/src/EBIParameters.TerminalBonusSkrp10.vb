' Projects, month by month over the premium payment term, the asset share of one policy cohort
' starting at a count of 1. Each month follows survivors through a mortality table and applies
' premiums at the chosen frequency, expenses, commission, investment growth, yearly reversionary
' bonuses, shareholder transfers, tax and scheduled survival payouts. A year-by-month grid holds
' each month's figures, and each month reads the previous month's cells, so months must be filled
' strictly in order. In the final year the surplus left after the survival payout and the vested
' bonus is taxed and shared. What remains per policy, less the vested bonus, is returned as the
' terminal bonus.
Imports System.Data.SqlClient

Partial Public Class EBIParameters

    ''' <summary>
    ''' Returns the per-policy terminal bonus at the end of the last premium year, and throws if any
    ''' step fails. Frequency is the number of premium payments a year, BasePremium is the amount of
    ''' each payment, and option1 picks one of two survival payout schedules (1 or 2).
    ''' </summary>
    Public Shared Function SKRP_GetTerminalBonus10(ByVal PremiumPaymentTerm As Integer, ByVal Age1 As Integer, ByVal GenderID As Integer, ByVal Frequency As Integer, ByVal BasePremium As Double, ByVal SumAssured As Double, ByVal option1 As Integer) As Double

        ' The first index is the year minus 1 and the second is the month from 1 to 12, so slot 0
        ' of each row stays empty. The first month of a year reads slot (pp - 2, 12), the last
        ' month of the year before. The second array holds one row per year and carries the
        ' final-year results.
        Dim TraditionalOutput(PremiumPaymentTerm - 1, 12) As TraditionalOutputParameters
        Dim TraditionalOutput2(PremiumPaymentTerm - 1) As TraditionalOutputParameters
        Dim objLAProducts As New EBIParameters
        Dim ASRecurPremium As Double
        Dim pp, j, k As Integer
        ' Counts months from the start of the policy across all years, and drives premium timing
        ' and the first-year expense rules.
        Dim MonthCount As Double = 0
        Dim yy As Integer
        Dim Policy_Year1 As Integer = 1
        Dim expense1, expense2, expenseinfl1 As Double
        Dim comm1 As Double
        Dim taxER As Double = 0.1352
        Dim r_Bonus_pre3 As Double
        Dim expense10 As Double
        Dim expense11 As Double
        Dim expense12 As Double
        Dim expense13 As Double
        Dim Bonus3 As Double
        Dim terminalBonusFactor As Double
        Dim Sum As Double
        Dim Yr_countPercentage As Double
        Dim servicebonus As Double
        Dim inflation As Double
        Dim frequencyAdj As Double
        Dim servicebonusFactor As Double
        Dim i3 As Double
        Dim wl As Double
        Try

            Yr_countPercentage = 0.7
            Sum = 0.1
            r_Bonus_pre3 = 0.096
            expense13 = 2690
            expense11 = 0.0002
            expense10 = 0.3301
            expense12 = 0
            expense1 = 0
            servicebonus = 0.0142
            inflation = 0.00612287377157017
            i3 = 0.056299999999999996
            ' Months between premiums, for example 12 for yearly, 3 for quarterly and 1 for
            ' monthly payments.
            frequencyAdj = 12 / Frequency
            terminalBonusFactor = 0
            For pp = 1 To PremiumPaymentTerm
                TraditionalOutput2(pp - 1) = New TraditionalOutputParameters
                TraditionalOutput2(pp - 1).Year = pp
                TraditionalOutput2(pp - 1).Age = pp + Age1 - 1
                yy = TraditionalOutput2(pp - 1).Age
                For j = 1 To 12
                    MonthCount += 1
                    TraditionalOutput(pp - 1, j) = New TraditionalOutputParameters
                    ' The cohort starts at 1, and each later month starts with the count the
                    ' previous month ended with.
                    If pp = 1 And j = 1 Then
                        TraditionalOutput(pp - 1, j).PolicyIFstarts = Policy_Year1
                    ElseIf j = 1 Then
                        TraditionalOutput(pp - 1, j).PolicyIFstarts = TraditionalOutput(pp - 2, 12).PolicyIFend
                    Else
                        TraditionalOutput(pp - 1, j).PolicyIFstarts = TraditionalOutput(pp - 1, j - 1).PolicyIFend
                    End If

                    ' The table mortality is scaled by 0.6 above age 30 (0.7 - 0.1) and by 0.7 at
                    ' age 30 or below.
                    If TraditionalOutput2(pp - 1).Age > 30 Then
                        TraditionalOutput(pp - 1, j).ExpQ_PC = Yr_countPercentage - Sum
                    Else
                        TraditionalOutput(pp - 1, j).ExpQ_PC = Yr_countPercentage
                    End If

                    Dim Age1Index As Integer
                    ' GenderID 0 reads the table at the attained age plus 1 and any other value at
                    ' the age minus 1. The lookup then adds 1 more to the row.
                    If GenderID = 0 Then
                        Age1Index = yy + 1
                    Else
                        Age1Index = yy - 1
                    End If

                    wl = objLAProducts.getValueForDArray("WL_lic94-96", Age1Index + 1, 1)

                    ' Turns the scaled yearly rate into a monthly one. For example, 0.002 × 0.6 =
                    ' 0.0012 a year gives 1 - (0.9988)^(1/12), about 0.0001 a month.
                    TraditionalOutput(pp - 1, j).DeathRate = 1 - (1 - wl * TraditionalOutput(pp - 1, j).ExpQ_PC) ^ (1 / 12)
                    TraditionalOutput(pp - 1, j).DeathNumbers = TraditionalOutput(pp - 1, j).PolicyIFstarts * TraditionalOutput(pp - 1, j).DeathRate
                    TraditionalOutput(pp - 1, j).PolicyIFend = TraditionalOutput(pp - 1, j).PolicyIFstarts - TraditionalOutput(pp - 1, j).DeathNumbers
                    If pp = 1 And j = 1 Then
                        TraditionalOutput(pp - 1, j).Accumulated_Deaths = TraditionalOutput(pp - 1, j).DeathNumbers
                    ElseIf j = 1 Then
                        ' Running total of deaths since month 1. PolicyIFend plus
                        ' Accumulated_Deaths therefore stays at the starting count of 1, and the
                        ' per-policy figures below rely on that.
                        TraditionalOutput(pp - 1, j).Accumulated_Deaths = TraditionalOutput(pp - 2, 12).Accumulated_Deaths + TraditionalOutput(pp - 1, j).DeathNumbers
                    Else
                        TraditionalOutput(pp - 1, j).Accumulated_Deaths = TraditionalOutput(pp - 1, j - 1).Accumulated_Deaths + TraditionalOutput(pp - 1, j).DeathNumbers
                    End If
                    ' A premium falls in month 1 and then every frequencyAdj months. Quarterly
                    ' payment (Frequency 4, frequencyAdj 3) gives months 1, 4, 7, 10, 13 and so
                    ' on, and each premium is paid by the policies in force at the start of that
                    ' month.
                    If (MonthCount - 1) Mod frequencyAdj = 0 Then
                        TraditionalOutput(pp - 1, j).PremiumIncome = BasePremium * (TraditionalOutput(pp - 1, j).PolicyIFstarts)
                    Else
                        TraditionalOutput(pp - 1, j).PremiumIncome = 0
                    End If
                    ASRecurPremium = ASRecurPremium + TraditionalOutput(pp - 1, j).PremiumIncome
                    If pp = 1 And j = 1 Then
                        ' A fixed setup charge taken once, in the first month. For example, a sum
                        ' assured of 1,000,000 gives 2690 + 200 = 2890.
                        TraditionalOutput(pp - 1, j).InitialFixedExp = expense13 + (SumAssured * expense11)
                    Else
                        TraditionalOutput(pp - 1, j).InitialFixedExp = 0
                    End If
                    If MonthCount > 12 Then
                        TraditionalOutput(pp - 1, j).InitialPremRelatedExp = 0
                    ElseIf MonthCount = 1 Then
                        ' Only the first month bears the premium-related initial charge: 33.01% of
                        ' one year's premium (Frequency × BasePremium). With expense1 at 0, every
                        ' other month in year 1 adds nothing.
                        TraditionalOutput(pp - 1, j).InitialPremRelatedExp = (Frequency * BasePremium * (expense10 + expense12)) + (TraditionalOutput(pp - 1, j).PremiumIncome * expense1)
                    Else
                        TraditionalOutput(pp - 1, j).InitialPremRelatedExp = (TraditionalOutput(pp - 1, j).PremiumIncome * expense1)
                    End If

                    If pp = 1 And j = 1 Then
                        TraditionalOutput(pp - 1, j).Inflation = 1
                    ElseIf j = 1 Then
                        ' A monthly compounding index that starts at 1 and is carried across year
                        ' boundaries from the previous December.
                        TraditionalOutput(pp - 1, j).Inflation = TraditionalOutput(pp - 2, 12).Inflation * (1 + inflation)
                    Else
                        TraditionalOutput(pp - 1, j).Inflation = TraditionalOutput(pp - 1, j - 1).Inflation * (1 + inflation)
                    End If
                    ' The yearly renewal charge of 255 and the service charge below apply only in
                    ' policy years 1 to 3.
                    If pp > 3 Then
                        expense2 = 0
                    Else
                        expense2 = 255
                    End If
                    ' Adding the earlier deaths back to the policies in force gives the starting
                    ' count of 1, so the charge is per original policy. For example, an annual
                    ' premium of 12,000 gives 0.0142 × 12,000 / 12 = 14.2 a month.
                    If pp = 1 And j = 1 Then
                        expenseinfl1 = ((TraditionalOutput(pp - 1, j).PolicyIFstarts * servicebonus) * (Frequency * BasePremium)) / 12
                    ElseIf j = 1 Then
                        expenseinfl1 = ((TraditionalOutput(pp - 1, j).PolicyIFstarts + TraditionalOutput(pp - 2, 12).Accumulated_Deaths) * servicebonus * (Frequency * BasePremium)) / 12
                    Else
                        expenseinfl1 = ((TraditionalOutput(pp - 1, j).PolicyIFstarts + TraditionalOutput(pp - 1, j - 1).Accumulated_Deaths) * servicebonus * (Frequency * BasePremium)) / 12
                    End If
                    If pp > 3 Then
                        expenseinfl1 = 0
                    End If


                    If pp = 1 And j = 1 Then
                        ' For example, in the first month with an annual premium of 12,000, the
                        ' charge is 1 × 1 × 255 / 12 + 14.2 = 35.45.
                        TraditionalOutput(pp - 1, j).RenewalFixedExp = TraditionalOutput(pp - 1, j).PolicyIFstarts * TraditionalOutput(pp - 1, j).Inflation * expense2 / 12 + expenseinfl1
                    ElseIf j = 1 Then
                        TraditionalOutput(pp - 1, j).RenewalFixedExp = (TraditionalOutput(pp - 1, j).PolicyIFstarts + TraditionalOutput(pp - 2, 12).Accumulated_Deaths) * TraditionalOutput(pp - 1, j).Inflation * expense2 / 12 + expenseinfl1
                    Else
                        TraditionalOutput(pp - 1, j).RenewalFixedExp = (TraditionalOutput(pp - 1, j).PolicyIFstarts + TraditionalOutput(pp - 1, j - 1).Accumulated_Deaths) * TraditionalOutput(pp - 1, j).Inflation * expense2 / 12 + expenseinfl1
                    End If


                    If pp > 10 Then
                        k = 10
                    Else
                        k = pp
                    End If

                    ' Years over 10 match no branch, so comm1 keeps the 0.05 set in year 10.
                    If pp = 1 Then
                        comm1 = 0.28
                    ElseIf pp = 2 Or pp = 3 Then
                        comm1 = 0.075
                    ElseIf pp > 3 And pp <= 10 Then
                        comm1 = 0.05
                    End If

                    ' Terms under 15 years take 22.5% instead of 28% in the first year.
                    If pp = 1 And PremiumPaymentTerm < 15 Then
                        comm1 = 0.225
                    End If

                    TraditionalOutput(pp - 1, j).Commission = comm1 * TraditionalOutput(pp - 1, j).PremiumIncome

                    TraditionalOutput(pp - 1, j).TotExpAndCommission = TraditionalOutput(pp - 1, j).InitialFixedExp + TraditionalOutput(pp - 1, j).InitialPremRelatedExp + TraditionalOutput(pp - 1, j).RenewalFixedExp + TraditionalOutput(pp - 1, j).Commission

                    '---- AS before
                    If pp = 1 And j = 1 Then
                        ' The asset share rolls forward: last month's closing value plus this
                        ' month's premium, less expenses and commission.
                        TraditionalOutput(pp - 1, j).ASBeforeGrowth = TraditionalOutput(pp - 1, j).PremiumIncome - TraditionalOutput(pp - 1, j).TotExpAndCommission
                    ElseIf j = 1 Then
                        TraditionalOutput(pp - 1, j).ASBeforeGrowth = TraditionalOutput(pp - 2, 12).AsAtEnd + TraditionalOutput(pp - 1, j).PremiumIncome - TraditionalOutput(pp - 1, j).TotExpAndCommission
                    Else
                        TraditionalOutput(pp - 1, j).ASBeforeGrowth = TraditionalOutput(pp - 1, j - 1).AsAtEnd + TraditionalOutput(pp - 1, j).PremiumIncome - TraditionalOutput(pp - 1, j).TotExpAndCommission
                    End If

                    If j > PremiumPaymentTerm * 12 Then
                        TraditionalOutput(pp - 1, j).MonthlyFER = 0

                    Else
                        ' j is at most 12 and the term is at least 1 whenever the loop runs, so
                        ' each month grows by (1.096)^(1/12) - 1, about 0.767%.
                        TraditionalOutput(pp - 1, j).MonthlyFER = (1 + r_Bonus_pre3) ^ (1 / 12) - 1
                    End If

                    TraditionalOutput(pp - 1, j).ASAfterGrowth = TraditionalOutput(pp - 1, j).ASBeforeGrowth * (1 + TraditionalOutput(pp - 1, j).MonthlyFER)

                    If IsError(TraditionalOutput(pp - 1, j).ASAfterGrowth / (TraditionalOutput(pp - 1, j).PolicyIFstarts + TraditionalOutput(pp - 1, j).Accumulated_Deaths)) Then
                        TraditionalOutput(pp - 1, j).ASPPAfterGrowth = 0
                    Else
                        ' The divisor is the policies in force at the start plus all deaths
                        ' including this month's, which is 1 plus this month's deaths.
                        TraditionalOutput(pp - 1, j).ASPPAfterGrowth = TraditionalOutput(pp - 1, j).ASAfterGrowth / (TraditionalOutput(pp - 1, j).PolicyIFstarts + TraditionalOutput(pp - 1, j).Accumulated_Deaths)
                    End If

                    If MonthCount > PremiumPaymentTerm * 12 + 1 Then
                        TraditionalOutput(pp - 1, j).VestedBonusAtStart = 0
                    ElseIf pp = 1 And j = 1 Then
                        TraditionalOutput(pp - 1, j).VestedBonusAtStart = 0
                    ElseIf j = 1 Then
                        ' The vested bonus is the sum of all reversionary bonuses declared in
                        ' earlier months, carried forward one month at a time.
                        TraditionalOutput(pp - 1, j).VestedBonusAtStart = TraditionalOutput(pp - 2, 12).ReversionaryBonus + TraditionalOutput(pp - 2, 12).VestedBonusAtStart
                    Else
                        TraditionalOutput(pp - 1, j).VestedBonusAtStart = TraditionalOutput(pp - 1, j - 1).ReversionaryBonus + TraditionalOutput(pp - 1, j - 1).VestedBonusAtStart
                    End If

                    If j Mod 12 = 0 Then
                        If pp > 4 Then
                            Bonus3 = 0.025
                        Else
                            Bonus3 = 0.035
                        End If
                        ' The bonus is declared only in month 12 and compounds on the sum assured
                        ' plus the vested bonus. For example, with a sum assured of 100,000, year
                        ' 1 gives 3,500 and year 2 gives 103,500 × 0.035 = 3,622.5.
                        TraditionalOutput(pp - 1, j).ReversionaryBonus = (SumAssured + TraditionalOutput(pp - 1, j).VestedBonusAtStart) * Bonus3
                    Else
                        TraditionalOutput(pp - 1, j).ReversionaryBonus = 0
                    End If
                    '---- death outgo
                    TraditionalOutput(pp - 1, j).DeathOutgo = SumAssured * TraditionalOutput(pp - 1, j).DeathNumbers
                    ' Each death in the month pays the sum assured out of the fund.
                    TraditionalOutput(pp - 1, j).ASAfterExitsBeforeSHtransfer = TraditionalOutput(pp - 1, j).ASAfterGrowth - TraditionalOutput(pp - 1, j).DeathOutgo

                    Dim aux_Age_x As Integer
                    ' The bonus cost factor is read at the next age in month 12, when the bonus is
                    ' declared.
                    If j Mod 12 = 0 Then
                        aux_Age_x = yy + 1
                    Else
                        aux_Age_x = yy
                    End If

                    If GenderID = 0 Then
                        ' The factor is read by age and by years remaining in the term, counting
                        ' the current year.
                        TraditionalOutput(pp - 1, j).ABARCostofBonus = objLAProducts.getValueForDArray("SKRP_ABARCostofBonusMale10", aux_Age_x, PremiumPaymentTerm - pp + 1)
                    Else
                        TraditionalOutput(pp - 1, j).ABARCostofBonus = objLAProducts.getValueForDArray("SKRP_ABARCostofBonusFemale10", aux_Age_x, PremiumPaymentTerm - pp + 1)
                    End If

                    TraditionalOutput(pp - 1, j).CostofBonusPP = TraditionalOutput(pp - 1, j).ABARCostofBonus * TraditionalOutput(pp - 1, j).ReversionaryBonus

                    If pp > 4 And j = 12 Then
                        ' From year 5 on, the shareholders take 10% of the grossed-up total, so a
                        ' bonus cost of 900 gives 900 / 0.9 × 0.1 = 100.
                        TraditionalOutput(pp - 1, j).SHTransferPP = TraditionalOutput(pp - 1, j).CostofBonusPP / (1 - 0.1) * 0.1
                    End If

                    If pp > 4 And j = 12 Then
                        ' Tax is grossed up on the bonus cost plus the transfer. For example,
                        ' 1,000 / (1 - 0.1352) × 0.1352 ≈ 156.34.
                        TraditionalOutput(pp - 1, j).TaxReversionaryBonus = (TraditionalOutput(pp - 1, j).CostofBonusPP + TraditionalOutput(pp - 1, j).SHTransferPP) / (1 - taxER) * taxER
                    End If

                    ' The multiplier is the starting count of 1, so the per-policy charges above
                    ' come straight off the fund.
                    TraditionalOutput(pp - 1, j).ASAfterRevBonus = TraditionalOutput(pp - 1, j).ASAfterExitsBeforeSHtransfer - (TraditionalOutput(pp - 1, j).SHTransferPP + TraditionalOutput(pp - 1, j).TaxReversionaryBonus) * (TraditionalOutput(pp - 1, j).PolicyIFend + TraditionalOutput(pp - 1, j).Accumulated_Deaths)
                    TraditionalOutput(pp - 1, j).SurplusASOutgo = 0
                    TraditionalOutput(pp - 1, j).SurplusAfterReserveELCComponent = 0

                    TraditionalOutput(pp - 1, j).Tax = 0
                    TraditionalOutput(pp - 1, j).SurplusAfterTax = 0
                    If j = 12 Then

                        ' For example, a 10-year term with option1 = 1 pays 20% of the sum assured
                        ' in year 3, 25% in years 5 and 8, and 30% in year 10. With option1 = 2 it
                        ' pays 25% in year 6 and 20% in years 7 to 10. Any other year or option
                        ' pays nothing.
                        If pp = PremiumPaymentTerm - 7 And option1 = 1 Then
                            terminalBonusFactor = 0.2
                        ElseIf (pp = PremiumPaymentTerm - 5 Or pp = PremiumPaymentTerm - 2) And option1 = 1 Then
                            terminalBonusFactor = 0.25
                        ElseIf pp = PremiumPaymentTerm And option1 = 1 Then
                            terminalBonusFactor = 0.3
                        ElseIf pp = PremiumPaymentTerm - 4 And option1 = 2 Then
                            terminalBonusFactor = 0.25
                        ElseIf (pp = PremiumPaymentTerm - 3 Or pp = PremiumPaymentTerm - 2 Or pp = PremiumPaymentTerm - 1 Or pp = PremiumPaymentTerm) And option1 = 2 Then
                            terminalBonusFactor = 0.2
                        Else
                            terminalBonusFactor = 0
                        End If

                        ' The factor times the sum assured, per original policy.
                        TraditionalOutput(pp - 1, j).SurvivalBenifitsyear = (terminalBonusFactor * SumAssured) * (TraditionalOutput(pp - 1, j).PolicyIFend + TraditionalOutput(pp - 1, j).Accumulated_Deaths)
                        If terminalBonusFactor = 0 Then
                            terminalBonusFactor = servicebonusFactor
                        End If
                    Else
                        TraditionalOutput(pp - 1, j).SurvivalBenifitsyear = 0
                    End If

                    ' SHTransferTerminalBonus is assigned only in the final-year block below. That
                    ' block then recomputes AsAtEnd for the last month.
                    TraditionalOutput(pp - 1, j).AsAtEnd = TraditionalOutput(pp - 1, j).ASAfterRevBonus - TraditionalOutput(pp - 1, j).SurvivalBenifitsyear - TraditionalOutput(pp - 1, j).Tax - TraditionalOutput(pp - 1, j).SHTransferTerminalBonus
                    If IsError(TraditionalOutput(pp - 1, j).AsAtEnd / (TraditionalOutput(pp - 1, j).PolicyIFend + TraditionalOutput(pp - 1, j).Accumulated_Deaths)) Then
                        TraditionalOutput(pp - 1, j).AsAtEndPP = 0
                    Else
                        TraditionalOutput(pp - 1, j).AsAtEndPP = TraditionalOutput(pp - 1, j).AsAtEnd / (TraditionalOutput(pp - 1, j).PolicyIFend + TraditionalOutput(pp - 1, j).Accumulated_Deaths)
                    End If
                    TraditionalOutput(pp - 1, j).TerminalBonus = 0

                Next


                'Code added for the Tab Output
                If pp = PremiumPaymentTerm And j = 13 Then
                    ' After the month loop j is 13, so j - 1 points at month 12. This stores the
                    ' total vested bonus at the end of the term.
                    TraditionalOutput2(pp - 1).VestedBonusAtStart = TraditionalOutput(pp - 1, j - 1).ReversionaryBonus + TraditionalOutput(pp - 1, j - 1).VestedBonusAtStart
                End If

                If pp = PremiumPaymentTerm Then
                    ' terminalBonusFactor still holds the month-12 value of the final year: 0.3
                    ' for option1 = 1 and 0.2 for option1 = 2. The surplus is the fund left after
                    ' paying that survival amount and the vested bonus.
                    TraditionalOutput2(pp - 1).SurplusASOutgo = TraditionalOutput(pp - 1, j - 1).ASAfterRevBonus - ((terminalBonusFactor * SumAssured) + TraditionalOutput2(pp - 1).VestedBonusAtStart) * (TraditionalOutput(pp - 1, j - 1).PolicyIFend + TraditionalOutput(pp - 1, j - 1).Accumulated_Deaths)
                    TraditionalOutput(pp - 1, j - 1).SurplusAfterReserveELCComponent = TraditionalOutput2(pp - 1).SurplusASOutgo - TraditionalOutput(pp - 1, j - 1).ReserveELCComponent
                    ' For example, a fund of 150,000 with a 30,000 payout and 40,000 of vested
                    ' bonus leaves a surplus of 80,000 and tax of 10,816.
                    TraditionalOutput(pp - 1, j - 1).Tax = TraditionalOutput2(pp - 1).SurplusASOutgo * taxER
                    ' The shareholders' 10% of the surplus after tax, for example (80,000 -
                    ' 10,816) × 0.1 = 6,918.4.
                    TraditionalOutput(pp - 1, j - 1).SurplusAfterTax = (TraditionalOutput2(pp - 1).SurplusASOutgo - TraditionalOutput(pp - 1, j - 1).Tax) * 0.1
                    TraditionalOutput(pp - 1, j - 1).SHTransferTerminalBonus = (TraditionalOutput(pp - 1, j - 1).SurplusAfterReserveELCComponent - TraditionalOutput(pp - 1, j - 1).Tax) * 0.1
                    ' Continuing the example: 150,000 - 6,918.4 - 10,816 - 30,000 = 102,265.6 is
                    ' left per policy.
                    TraditionalOutput(pp - 1, j - 1).AsAtEnd = TraditionalOutput(pp - 1, j - 1).ASAfterRevBonus - TraditionalOutput(pp - 1, j - 1).SurplusAfterTax - TraditionalOutput(pp - 1, j - 1).Tax - TraditionalOutput(pp - 1, j - 1).SurvivalBenifitsyear
                    If IsError(TraditionalOutput(pp - 1, j - 1).AsAtEnd / (TraditionalOutput(pp - 1, j - 1).PolicyIFend + TraditionalOutput(pp - 1, j - 1).Accumulated_Deaths)) Then
                        TraditionalOutput(pp - 1, j - 1).AsAtEndPP = 0
                    Else
                        TraditionalOutput(pp - 1, j - 1).AsAtEndPP = TraditionalOutput(pp - 1, j - 1).AsAtEnd / (TraditionalOutput(pp - 1, j - 1).PolicyIFend + TraditionalOutput(pp - 1, j - 1).Accumulated_Deaths)
                    End If
                    ' The terminal bonus is what remains per policy beyond the vested bonus, for
                    ' example 102,265.6 - 40,000 = 62,265.6.
                    TraditionalOutput2(pp - 1).TerminalBonus = TraditionalOutput(pp - 1, j - 1).AsAtEndPP - TraditionalOutput2(pp - 1).VestedBonusAtStart
                End If

            Next

            ' After the year loop pp equals PremiumPaymentTerm + 1, so pp - 2 points at the final
            ' year's row, the only one whose TerminalBonus is set.
            Return TraditionalOutput2(pp - 2).TerminalBonus


        Catch ex As Exception
            Throw ex
        End Try


    End Function


End Class
