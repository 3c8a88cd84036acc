' Builds a year-by-year benefit illustration table for this product, stores it in the SKRP
' database table, and handles the form events that feed its premium and life-assured inputs.
' EBI_Generate_Scenario_SKRP runs once per scenario. Each run fills dTempEBI_SKRP with one row per
' policy year and works out a yield with IRR. Scenario 0 keeps its table in dEBIof10_SKRP. A later
' scenario-1 run merges its own columns into that same table and inserts one row per year, so
' scenario 0 has to run first. The remaining handlers fill the premium text boxes, annualise the
' premium, copy life-assured details across products and toggle the PAN, Form 60 and NRI
' checkboxes.
Option Strict Off
Option Explicit On


Partial Public Class SmartKidRegularPremium
    Inherits Product

    ''' <summary>
    ''' iScenario 0 fills the ...10 variables (EST10, dYield10, dIRREBI10_SKRP, column 7) and any
    ''' other value fills the ...6 variables. The parameter is never changed here, although it is
    ''' passed ByRef.
    ''' </summary>
    Public Sub EBI_Generate_Scenario_SKRP(ByRef iScenario As Short)

        ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        '''' PURPOSE:  To Generate EBI For SmartkidRegularPremium
        ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''

        Dim dGuaranteedMaturityBenefit_SKRP, dAccGuarantAdd_SKRP, dEndYearAccGuarantAdd_SKRP, dAnnualGuarantAdd_SKRP, dAnnualEstBonusAdd_SKRP As Double
        Dim dTotalAnnualEstBonusAdd_SKRP, dEndYearAvgGuarantAdd_SKRP, dEndYearAvgAnnualEstBonusAdd_SKRP, dTotAnnualGuarantAdd, dTotAccumGuarantAdd, dTotAnnualEstBonusAdd, dTotalAnnualEstBonusAdd6, dTotalAnnualEstBonusAdd10 As Double
        Dim dTotTermBenefit As Double ' For Total of all Benefits
        Dim dBonusPercentage30, dBonusPercentage As Double
        Dim iListCount, iTotBenefitCount As Integer

        Dim colEBIParam As New EBIParameters
        Dim j, rowEBI, colEBI As Integer
        Dim dHEMaturityBenefit, SumAssuredPearAgeArray, STEAB30, dLoyaltyAdd As Double
        Dim objRegPrem_EBIParam As EBIParameters
        Dim objSingPrem_EBIParam As EBIParameters

        Dim GuaranteedPayOut As Double

        Dim EaredOnDeath, dTotalRegularPremium As Double
        Dim EndYearAvgEaredOnDeath_SKRP, EndYearAvgTotalRegularPremium_SKRP As Double
        Dim TotalEAB, AGA As Double


        Dim selectedPayMode As Integer
        Dim dFundValueLA_SKRP As Double


        'added
        Dim dTotalPremiumPaid As Double
        Dim dTerminalBonus_SKRP, dTerminalBonusRate_SKRP As Double
        Dim iLoops, iAge1 As Integer
        Dim iAccountValueFactor_SKRP As Double
        Dim dFundValueOfTheYear, dActualPremium, dYieldForTheYear_SKRP As Double
        Dim RefundOfPremium_SKRP As EBIParameters

        Dim dDeathBenefitOfTheYear As Double
        Dim LoyaltyAddition_SKRP As Double

        Dim dTotTermBenefit_TotLoyalty As Double


        Dim ex As Exception

        Dim i As Integer
        Dim j1 As Integer
        Dim upperBound As Integer

        Dim RidersCount As Integer

        Dim iNewListRownum As Integer


        Dim objSMartKidRegularPremList As EBIParameters


        ' These running values are class fields carried from one policy year to the next, so they
        ' are cleared on every call. dTotal_EstAccumBonusAdd and dTotal_EstAccumBonusAdd6 are only
        ' ever added to in this method, so each call adds onto whatever value they hold on entry.
        dLoyaltyAdd = 0
        dAnnualGuarantAdd_Prev = 0
        dAnnualGuarantAdd = 0
        dAnnualEstBonusAdd_Prev = 0
        dAnnualEstBonusAdd = 0
        dAccumGuarantAdd_Prev = 0
        dAccumGuarantAdd = 0

        ' Rows 0 to iTerm_SKRP and columns 0 to 22, with year n in row n-1. ReDim creates a new
        ' array, so a table that dEBIof10_SKRP kept from an earlier scenario-0 run is not
        ' overwritten.
        ReDim dTempEBI_SKRP(iTerm_SKRP, 22)


        Dim objEBIParameters As New EBIParameters

        sProductCode = objEBIParameters.getValueForString("SKRP_ProductCode")


        If iScenario = 1 Then
            dBonusPercentage = objEBIParameters.getValueForSArray("SKRP_RB6", 0) / 100
        Else
            dBonusPercentage = objEBIParameters.getValueForSArray("SKRP_RB10", 0) / 100
        End If


        ' Counts loyalty payouts starting from 1. It selects which payout percentage applies next
        ' and caps the number of payouts at 4 or 5.
        iTotBenefitCount = 1


        ' RidersCount is an offset back from the end of the term: a payout falls in the year
        ' iTerm_SKRP - RidersCount. Illustration 0 starts at 7 and then moves to 5, 2 and 0, so a
        ' 15-year term pays in years 8, 10, 13 and 15. Any other illustration starts at 4 and
        ' counts down by one, which for 15 years gives years 11 to 15. A term shorter than the
        ' first offset never matches a year, so no payouts happen at all.
        If iBenefitIllustration_SKRP = 0 Then
            RidersCount = 7
        Else
            RidersCount = 4
        End If


        ' Each pass handles one policy year, iLoops = 1 to iTerm_SKRP, and writes row iLoops - 1
        ' of dTempEBI_SKRP.
        For iLoops = 1 To iTerm_SKRP

            ' For Non Guaranteed Payout
            '------------------------------
            objSingPrem_EBIParam = New EBIParameters
            ' The factor is looked up by policy year (row) and term (column). Later it is divided
            ' by 100 and used as a percentage in the death and surrender values.
            iAccountValueFactor_SKRP = objSingPrem_EBIParam.getValueByRowColLookup("SnPM_SVFactors", iLoops, iTerm_SKRP)

            '----------------------------------------
            'Bifurcation of Premium
            '-------------------------------------
            dDeathBenefit_SKRP = dSumAssuredAmt

            '----------------------------------------
            RefundOfPremium_SKRP = New EBIParameters

            ' The text is compared case-sensitively here. Any mode other than the two exact
            ' strings, including an empty one, is treated as monthly (12).
            If cmbPODPaymentMode.Text = "Yearly" Then
                selectedPayMode = 1
            ElseIf cmbPODPaymentMode.Text = "Half-Yearly" Then
                selectedPayMode = 2
            Else
                selectedPayMode = 12
            End If


            ' The terminal bonus is looked up only in the final year. The age passed for a female
            ' life is reduced by 2. In every other year EST10 or EST6 is set to 0, so after the
            ' loop these fields hold the final-year terminal bonus, which the maturity totals and
            ' STEAB30 use.
            If iLoops = iTerm_SKRP Then
                dActualPremium = System.Math.Round(dPremiumAmount)

                If Gender.ToUpper = "FEMALE" Then
                    iAge1 = Age - 2
                Else
                    iAge1 = Age
                End If

                If iScenario = 0 Then
                    EST10 = EBIParameters.SKRP_GetTerminalBonus10(iTerm_SKRP, iAge1, iGender_SKRP - 1, selectedPayMode, _
                                                    dActualPremium, dSumAssuredAmt, cmbPODBenefitofIllustration.SelectedIndex + 1)

                Else
                    EST6 = EBIParameters.SKRP_GetTerminalBonus6(iTerm_SKRP, iAge1, iGender_SKRP - 1, selectedPayMode, _
                                                   dActualPremium, dSumAssuredAmt, cmbPODBenefitofIllustration.SelectedIndex + 1)

                End If
            Else
                If iScenario = 0 Then
                    EST10 = 0.0
                Else
                    EST6 = 0.0
                End If

            End If


            Dim TerminalBonusSKRP As Double
            If iScenario = 0 Then
                TerminalBonusSKRP = EST10
            Else
                TerminalBonusSKRP = EST6
            End If

            '----------------------------------------
            'Bifurcation of Premium
            '----------------------------------------

            If iScenario = 0 Then
                ' This compounding rate applies only from year 5 onward, to the previous bonus
                ' plus the sum assured: 2.5% in scenario 0 and 1% otherwise.
                dTerminalBonusRate_SKRP = 2.5 / 100
            Else
                dTerminalBonusRate_SKRP = 1 / 100
            End If

            ' Years 1 to 4 build the guaranteed part. dGuaranteedMaturityBenefit_SKRP is (1 +
            ' SKRP_GA)^year - 1. After year 4 it is not reassigned, so column 3 keeps the year-4
            ' factor for every later row.
            If iLoops <= 4 Then
                'Guaranteed Payout.
                objSingPrem_EBIParam = New EBIParameters


                'Guaranteed Addition is applied in the form of a rate.
                dGuaranteedMaturityBenefit_SKRP = (((1 + objSingPrem_EBIParam.getValueForSArray("SKRP_GA", 0)) ^ iLoops) - 1)
                dAccumGuarantAdd = dGuaranteedMaturityBenefit_SKRP * dSumAssuredAmt
                ' The bonus compounds at a fixed 3.5% on (previous bonus + sum assured). With a
                ' sum assured of 100000, year 1 gives 3500 and year 2 gives 103500 * 1.035 -
                ' 100000 = 7122.5, so the annual addition is 3622.5.
                dAnnualEstBonusAdd = ((dAnnualEstBonusAdd_Prev + dSumAssuredAmt) * (1 + 0.035) - dSumAssuredAmt)
                dAnnualGuarantAdd = (dAnnualEstBonusAdd - dAnnualEstBonusAdd_Prev)
                dTotal_AccumGuarantAdd = dAccumGuarantAdd


                'Terminal bonus is not counted in the Annual Guaranteed Addition,
                'it is added to the Annual Estimated Bonus Addition instead.

            Else
                ' From year 5 onward, the previous bonus plus the sum assured compounds at the
                ' scenario rate, and the terminal bonus is added on top. With a sum assured of
                ' 100000, a year-4 bonus of 14752.3 and the 1% rate, year 5 gives 15899.82 and an
                ' annual addition of 1147.52. The annual addition excludes the terminal bonus, so
                ' only the yearly increments go into the scenario totals.
                dAccumGuarantAdd = 0
                dAnnualEstBonusAdd = ((dAnnualEstBonusAdd_Prev + dSumAssuredAmt) * (1 + dTerminalBonusRate_SKRP) - dSumAssuredAmt) + TerminalBonusSKRP
                dAnnualGuarantAdd = dAnnualEstBonusAdd - dAnnualEstBonusAdd_Prev - TerminalBonusSKRP
                If iScenario = 0 Then
                    dTotal_EstAccumBonusAdd += dAnnualGuarantAdd
                Else
                    dTotal_EstAccumBonusAdd6 += dAnnualGuarantAdd
                End If
                TotalEAB += dAnnualGuarantAdd
            End If
            If dAccumGuarantAdd > 0 Then
                AGA = dAccumGuarantAdd
            Else
                AGA = AGA
            End If


            ' These become the "previous" values for the next year's compounding. The values from
            ' year 4 seed year 5, so the two formulas join without a gap.
            dAnnualGuarantAdd_Prev = dAnnualGuarantAdd
            dAnnualEstBonusAdd_Prev = dAnnualEstBonusAdd
            dAccumGuarantAdd_Prev = dAccumGuarantAdd
            'End of Non-Guaranteed Payout
            '------------------------------------------------------------------------

            '*****************************************************************************
            'Populating dTempEBI array
            '--------------------------


            '=================================================================
            ' For LOYALTY BENEFIT AND MATURITY BENEFIT
            '''=================================================================


            If iLoops < 3 Then
                EaredOnDeath = 0
                dTotalRegularPremium = 0
                EndYearAvgEaredOnDeath_SKRP = 0
                EndYearAvgTotalRegularPremium_SKRP = 0
            Else
                EaredOnDeath = 0.35 * (iLoops - 1) * System.Math.Round(dPremiumAmount_SKRP) + (iAccountValueFactor_SKRP / 100) * (dAnnualEstBonusAdd - TerminalBonusSKRP) - dLoyaltyAdd
                dTotalRegularPremium = ((iAccountValueFactor_SKRP / 100) * dSumAssuredAmt * iLoops / iTerm_SKRP) + _
                    (dAnnualEstBonusAdd - TerminalBonusSKRP) - dLoyaltyAdd
                EndYearAvgEaredOnDeath_SKRP = Math.Max(dTotalRegularPremium, EaredOnDeath)
                ' Column 16 takes the larger of the two values and column 17 takes 80% of that
                ' maximum.
                EndYearAvgTotalRegularPremium_SKRP = 0.8 * EndYearAvgEaredOnDeath_SKRP
            End If


            ' The condition on iTermStart_SKRP + j is true exactly when j equals the current year.
            ' When it holds, the next payout slot is recorded in dTermBenefit1: column 0 holds
            ' iTermStart_SKRP + j, column 1 the year and column 2 the amount. The amount is also
            ' added to dLoyaltyAdd.
            j = iTerm_SKRP - RidersCount
            If iBenefitIllustration_SKRP = 0 And iTermStart_SKRP + j = iTermStart_SKRP + iLoops And iTotBenefitCount <= 4 Then
                ' Illustration 0 pays 20%, 25%, 25% and 30% of the sum assured, 100% in total.
                ' Each branch also sets the offset to the next payout year.
                If iTotBenefitCount = 1 Then
                    dTermBenefit1(0, 1) = iLoops
                    dTermBenefit1(0, 0) = iTermStart_SKRP + j

                    dTermBenefit1(0, 2) = dSumAssuredAmt * 0.2
                    dLoyaltyAdd += dSumAssuredAmt * 0.2
                    dTermBenefit = dSumAssuredAmt * 0.2


                    RidersCount = 5
                ElseIf iTotBenefitCount = 2 Then
                    dTermBenefit1(1, 1) = iLoops
                    dTermBenefit1(1, 0) = iTermStart_SKRP + j

                    dTermBenefit1(1, 2) = dSumAssuredAmt * 0.25
                    dLoyaltyAdd += dSumAssuredAmt * 0.25
                    dTermBenefit = dSumAssuredAmt * 0.25

                    RidersCount = 2

                ElseIf iTotBenefitCount = 3 Then
                    dTermBenefit1(2, 1) = iLoops
                    dTermBenefit1(2, 0) = iTermStart_SKRP + j

                    dTermBenefit1(2, 2) = dSumAssuredAmt * 0.25
                    dLoyaltyAdd += dSumAssuredAmt * 0.25
                    dTermBenefit = dSumAssuredAmt * 0.25

                    RidersCount = 0
                ElseIf iTotBenefitCount = 4 Then
                    dTermBenefit1(3, 1) = iLoops
                    dTermBenefit1(3, 0) = iTermStart_SKRP + j
                    dTermBenefit1(3, 2) = dSumAssuredAmt * 0.3
                    dLoyaltyAdd += dSumAssuredAmt * 0.3
                    dTermBenefit = dSumAssuredAmt * 0.3

                End If

                iTotBenefitCount = iTotBenefitCount + 1


            ElseIf iBenefitIllustration_SKRP = 1 And iTermStart_SKRP + j = iTermStart_SKRP + iLoops And iTotBenefitCount <= 5 Then
                ' Illustration 1 pays 25% at the first payout and 20% at each of the next four,
                ' 105% of the sum assured over five years. Any illustration value other than 0 or
                ' 1 produces no payouts.
                If iTotBenefitCount = 1 Then

                    dTermBenefit1(iTotBenefitCount - 1, 1) = iLoops
                    dTermBenefit1(iTotBenefitCount - 1, 0) = iTermStart_SKRP + j
                    dTermBenefit1(iTotBenefitCount - 1, 2) = dSumAssuredAmt * 0.25
                    dLoyaltyAdd += dSumAssuredAmt * 0.25
                    dTermBenefit = dSumAssuredAmt * 0.25


                ElseIf iTotBenefitCount >= 2 And j = iLoops Then


                    dTermBenefit1(iTotBenefitCount - 1, 1) = iLoops
                    dTermBenefit1(iTotBenefitCount - 1, 0) = iTermStart_SKRP + j
                    dTermBenefit1(iTotBenefitCount - 1, 2) = dSumAssuredAmt * 0.2
                    dLoyaltyAdd += dSumAssuredAmt * 0.2
                    dTermBenefit = dSumAssuredAmt * 0.2


                End If

                RidersCount = RidersCount - 1

                iTotBenefitCount = iTotBenefitCount + 1
            Else
                ' Years without a payout carry 0, so column 11 shows only the payout years.
                dTermBenefit = 0
            End If


            ' Columns 2 and 11 both hold the payout. Column 11 is the one the IRR cash flows read
            ' from the previous row.
            dTempEBI_SKRP(iLoops - 1, 11) = dTermBenefit

            dTempEBI_SKRP(iLoops - 1, 0) = CStr(iLoops)

            dTempEBI_SKRP(iLoops - 1, 1) = dSumAssuredAmt
            dTempEBI_SKRP(iLoops - 1, 2) = dTermBenefit

            dTempEBI_SKRP(iLoops - 1, 3) = dGuaranteedMaturityBenefit_SKRP


            dTempEBI_SKRP(iLoops - 1, 4) = dAccumGuarantAdd
            dTempEBI_SKRP(iLoops - 1, 5) = dAnnualGuarantAdd
            dTempEBI_SKRP(iLoops - 1, 6) = dAnnualEstBonusAdd
            ' Negative values are stored as 0. The final year's row is forced to 0 after that.
            dTempEBI_SKRP(iLoops - 1, 9) = Math.Max(0, EaredOnDeath)

            If iLoops = iTerm_SKRP Then
                dTempEBI_SKRP(iLoops - 1, 9) = 0
            End If

            ' The death benefit goes into column 7 for scenario 0 and column 21 otherwise. This
            ' lets the merge step below keep both scenarios in one row.
            If iScenario = 0 Then
                dTempEBI_SKRP(iLoops - 1, 7) = dDeathBenefit_SKRP
            Else
                dTempEBI_SKRP(iLoops - 1, 21) = dDeathBenefit_SKRP
            End If


            dTempEBI_SKRP(iLoops - 1, 15) = dTotalRegularPremium
            dTempEBI_SKRP(iLoops - 1, 16) = EndYearAvgEaredOnDeath_SKRP
            dTempEBI_SKRP(iLoops - 1, 17) = EndYearAvgTotalRegularPremium_SKRP

            ' Year 1's cash flow is minus the premium. Each later year is minus the premium plus
            ' the previous year's payout, so a payout counts as received alongside the next
            ' premium. Element iTerm_SKRP, filled after the loop, closes the series.
            If iLoops = 1 Then
                If iScenario = 0 Then
                    dIRREBI10_SKRP(iLoops - 1) = (-1) * dPremiumAmount_SKRP
                Else
                    dIRREBI6_SKRP(iLoops - 1) = (-1) * dPremiumAmount_SKRP
                End If
            Else
                If iScenario = 0 Then
                    dIRREBI10_SKRP(iLoops - 1) = (-1) * dPremiumAmount_SKRP + dTempEBI_SKRP(iLoops - 2, 11)
                Else
                    dIRREBI6_SKRP(iLoops - 1) = (-1) * dPremiumAmount_SKRP + dTempEBI_SKRP(iLoops - 2, 11)
                End If
            End If

        Next iLoops

        Try

            If iScenario = 0 Then
                ' After the loop iLoops is iTerm_SKRP + 1, so iLoops - 2 is the final year's row.
                ' The last cash flow is that year's bonus, terminal bonus included, plus its
                ' payout. IRR throws when it cannot converge or the flows never change sign; the
                ' Catch then sets that scenario's yield to 0.
                dIRREBI10_SKRP(iTerm_SKRP) = dTempEBI_SKRP(iLoops - 2, 6) + dTempEBI_SKRP(iLoops - 2, 11)
                dYield10 = IRR(dIRREBI10_SKRP, 0.1)
            Else
                dIRREBI6_SKRP(iTerm_SKRP) = dTempEBI_SKRP(iLoops - 2, 6) + dTempEBI_SKRP(iLoops - 2, 11)
                dYield6 = IRR(dIRREBI6_SKRP, 0.1)
            End If

        Catch ex
            If iScenario = 0 Then dYield10 = 0 Else dYield6 = 0
        End Try

        'Code For Showing New Rows Added On EBI Grid
        Dim dPVSumEBICalc_SKRP As Double

        ' Both scenarios use the same fixed multiple of the sum assured. Index 0 of each of these
        ' arrays belongs to the ...6 scenario and index 1 to the ...10 scenario.
        dAccumulated_Guaranteed_Addition(0) = 0.14752300062499968 * dSumAssuredAmt
        dAccumulated_Guaranteed_Addition(1) = 0.14752300062499968 * dSumAssuredAmt
        dEstimated_Accumulated_Bonus_Non_guaranteed(0) = dTotal_EstAccumBonusAdd6
        dEstimated_Accumulated_Bonus_Non_guaranteed(1) = dTotal_EstAccumBonusAdd

        ' dTermBenefit and EST6/EST10 still hold the final year's values here. The final year's
        ' payout and terminal bonus are therefore added onto the guaranteed and bonus totals.
        dEstimated_Total_Maturity_Benefit(0) = dAccumulated_Guaranteed_Addition(0) + _
                                                dEstimated_Accumulated_Bonus_Non_guaranteed(0) + dTermBenefit + EST6
        dEstimated_Total_Maturity_Benefit(1) = dAccumulated_Guaranteed_Addition(1) + _
                                                dEstimated_Accumulated_Bonus_Non_guaranteed(1) + dTermBenefit + EST10

        If iScenario = 0 Then

            ' Array assignment copies the reference only. Scenario 0's rows stay reachable through
            ' dEBIof10_SKRP after the next run re-dimensions dTempEBI_SKRP.
            dEBIof10_SKRP = dTempEBI_SKRP

            InsertProdToCombo()

        Else
            ' Scenario 1's values go into the spare columns of scenario 0's table: 6 to 8, 9 to
            ' 10, 15 to 18, 16 to 19 and 17 to 20. Columns 4 and 21 are copied across at the same
            ' index, so column 4 of the merged table now holds this run's value.
            For i = 1 To iTerm_SKRP
                dEBIof10_SKRP(i - 1, 8) = dTempEBI_SKRP(i - 1, 6)
                dEBIof10_SKRP(i - 1, 10) = dTempEBI_SKRP(i - 1, 9)
                dEBIof10_SKRP(i - 1, 4) = dTempEBI_SKRP(i - 1, 4)
                dEBIof10_SKRP(i - 1, 18) = dTempEBI_SKRP(i - 1, 15)
                dEBIof10_SKRP(i - 1, 19) = dTempEBI_SKRP(i - 1, 16)
                dEBIof10_SKRP(i - 1, 20) = dTempEBI_SKRP(i - 1, 17)
                dEBIof10_SKRP(i - 1, 21) = dTempEBI_SKRP(i - 1, 21)


                ' The annual addition column is cleared for the first four years in both tables.
                ' Those years hold only the guaranteed accumulation.
                If i <= 4 Then
                    dTempEBI_SKRP(i - 1, 5) = 0
                    dEBIof10_SKRP(i - 1, 5) = 0
                End If

                ' STEAB30 and SumAssuredPearAgeArray start at 0 and are only set on the last row.
                ' Every earlier row's insert therefore writes 0 for both, and only the final
                ' year's row carries the rounded terminal bonuses.
                If i = iTerm_SKRP Then
                    STEAB30 = System.Math.Round(EST6)
                    SumAssuredPearAgeArray = System.Math.Round(EST10)
                End If


                ' Builds one positional INSERT for this year, so its values must follow the SKRP
                ' table's column order. Text values are quoted, with embedded single quotes
                ' doubled. Numeric values are appended unquoted. Both yields are multiplied by
                ' 100, and the four summary amounts are formatted with "#,##0". Each year's
                ' statement is executed on its own, giving one database row per policy year.
                sarrdbsql(0) = ""
                sarrdbsql(0) = "Insert into SKRP"
                sarrdbsql(0) = sarrdbsql(0) & " values('" & dEBIof10_SKRP(i - 1, 0) & "','" & _
                            dEBIof10_SKRP(i - 1, 1) & "','" & _
                            dEBIof10_SKRP(i - 1, 2) & "','" & _
                            dEBIof10_SKRP(i - 1, 21) & "','" & _
                            dEBIof10_SKRP(i - 1, 8) & "','" & _
                            dEBIof10_SKRP(i - 1, 6) & "','" & _
                            Replace(sName_SKRP, "'", "''") & "',"

                sarrdbsql(0) = sarrdbsql(0) & " '" & iAge_SKRP & "','" & iTerm_SKRP & "','" & Replace(CStr(Gender), "'", "''") & "','" & dDeathBenefit_SKRP & "','" & dPremiumAmount_SKRP & "',"

                sarrdbsql(0) = sarrdbsql(0) + " '" & dADBRSA_SKRP & "',"
                sarrdbsql(0) = sarrdbsql(0) + " '" & dADBRAmount_SKRP & "','" & dABRSA_SKRP & "','" & dABRAmount_SKRP & "','" & dIBRSA_SKRP & "','" & dIBRAmount_SKRP & "',"

                sarrdbsql(0) = sarrdbsql(0) + " '" & Format(dAccumulated_Guaranteed_Addition(0), "#,##0") & "','" & Format(dAccumulated_Guaranteed_Addition(1), "#,##0") & "','" & Format(dEstimated_Accumulated_Bonus_Non_guaranteed(0), "#,##0") & "','" & Format(dEstimated_Accumulated_Bonus_Non_guaranteed(1), "#,##0") & "','" & Format(dEstimated_Total_Maturity_Benefit(0), "#,##0") & "',"

                sarrdbsql(0) = sarrdbsql(0) + " '" & Format(dEstimated_Total_Maturity_Benefit(1), "#,##0") & "'," & dYield6 * 100 _
                    & "," & dYield10 * 100 & " ," & dEBIof10_SKRP(i - 1, 10) & "," & dEBIof10_SKRP(i - 1, 9) & "," & dTotFirstPremium & "," & dPremiumInstallment & "," & _
                       dServiceTax & "," & dEduCess & "," & EBIAnnualPremium & ",'" & Replace(strSalesChannel, "'", "''") & "'," & dEBIof10_SKRP(i - 1, 15) & ","
                sarrdbsql(0) = sarrdbsql(0) & dEBIof10_SKRP(i - 1, 18) & "," & dEBIof10_SKRP(i - 1, 16) & "," & dEBIof10_SKRP(i - 1, 19) & "," & dEBIof10_SKRP(i - 1, 17) & "," & dEBIof10_SKRP(i - 1, 20) & ","

                sarrdbsql(0) = sarrdbsql(0) & dTempEBI_SKRP(i - 1, 4) & "," & dTempEBI_SKRP(i - 1, 5) & "," & dEBIof10_SKRP(i - 1, 4) & "," & dEBIof10_SKRP(i - 1, 5) & "," & dEBIof10_SKRP(i - 1, 7) & "," _
                          & STEAB30 & "," & SumAssuredPearAgeArray & ",'" & Replace(cmbPODPaymentMode.Text, "'", "''") & "','" & Replace(cmbPODBenefitofIllustration.Text, "'", "''") & "')"

                objDB.ExecuteNonSql(sarrdbsql)

            Next
        End If

    End Sub


    ''' <summary>
    ''' Returns 0 for any year and fund type.
    ''' </summary>
    Private Function TheTopUpAmountForTheYear_SKRP(ByVal YearNo As Integer, ByVal FundType As String) As Double

        Dim TempTopUp As Double
        TempTopUp = 0
        Return TempTopUp

    End Function

    ''' <summary>
    ''' Returns 0 for any year and fund type.
    ''' </summary>
    Private Function TheWithDrawlForTheYear_SKRP(ByVal YearNo As Integer, ByVal FundType As String) As Double

        Dim TempWithDrawl As Double
        TempWithDrawl = 0
        Return TempWithDrawl

    End Function


    ''' <summary>
    ''' Combo is cleared first. Nothing is generated if validation fails. If ShowPopUp returns True,
    ''' focus moves to the product form's popup and generation is skipped. Otherwise the
    ''' illustration is generated, then the "SKRP" report is produced under a wait cursor.
    ''' </summary>
    Private Sub btnGenerateEBI_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnGenerateEBI.Click
        Combo = False
        If ValidateInputData() = True Then
            If ShowPopUp() = True Then
                objFrmProduct.ComboShowPopUpFocus()
            Else
                Me.Cursor = System.Windows.Forms.Cursors.WaitCursor
                Call EBI_Generate()
                CReport("SKRP")
                Me.Cursor = System.Windows.Forms.Cursors.Default
            End If
        End If
    End Sub

    ''' <summary>
    ''' Any change in the life-assured section clears blnSetData, re-reads the details and pushes
    ''' them to every product form through objFrmProduct.
    ''' </summary>
    Private Sub ChangeInLASection()
        blnSetData = False
        SetLADetails()
        objFrmProduct.UpdateLADataINALLPRODUCT()
    End Sub
    ''' <summary>
    ''' Each of the following life-assured control handlers just runs ChangeInLASection.
    ''' </summary>
    Private Sub cmbLAAddressProof_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmbLAAddressProof.SelectedIndexChanged
        ChangeInLASection()
    End Sub

    Private Sub cmbLAIdentityProof_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmbLAIdentityProof.SelectedIndexChanged
        ChangeInLASection()
    End Sub

    Private Sub cmbLAIncomeProof_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmbLAIncomeProof.SelectedIndexChanged
        ChangeInLASection()
    End Sub
    Private Sub txtLAMICRCode_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtLAMICRCode.TextChanged
        ChangeInLASection()
    End Sub
    Private Sub txtLAPinCode_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtLAPinCode.TextChanged
        ChangeInLASection()
    End Sub
    Private Sub chkLAEBIProofProvided_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles chkLAEBIProofProvided.CheckedChanged
        ChangeInLASection()
    End Sub

    Private Sub chkLAHtWt_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles chkLAHtWt.CheckedChanged
        ChangeInLASection()
    End Sub

    Private Sub chkLANomProposerAppointee_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles chkLANomProposerAppointee.CheckedChanged
        ChangeInLASection()
    End Sub

    ''' <summary>
    ''' Copies the shared life-assured values into this form and disables each control, so the
    ''' section becomes read-only here. Setting a combo box's SelectedIndex to a different value
    ''' raises its SelectedIndexChanged handler above, which runs ChangeInLASection.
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
        chkLAEBIProofProvided.Enabled = False
        MicrCode = strMICRCode
        txtLAMICRCode.Enabled = False
        PinCode = strPINCode
        txtLAPinCode.Enabled = False
        IsHtWtSubmitted = blnHTWT
        chkLAHtWt.Enabled = False
        IsNomPropAppointee = blnNominee

        chkLANomProposerAppointee.Enabled = False
    End Sub

    ''' <summary>
    ''' Runs only after loading has finished. ValidateInputData is called for its side effects and
    ''' its result is ignored before the values are allocated.
    ''' </summary>
    Public Overrides Sub PopulateUpfront()
        If LoadComplete = True Then
            ValidateInputData()
            AllocateUpfrontValues()
        End If
    End Sub

    ''' <summary>
    ''' Returns no value; it works only by filling the text boxes and fields. When
    ''' AgeProofType(AgeProof) is true, the NSAP charge is shown and added to the instalment, and
    ''' the total first premium uses the XRT figure.
    ''' </summary>
    Private Function AllocateUpfrontValues()

        txtSmartKidPremInst.Text = System.Math.Round(dPremiumAmount)
        txtADBR.Text = dAdbrAmount
        txtABR.Text = dAbrAmount
        txtIBR.Text = dIbrAmount
        If AgeProofType(AgeProof) Then
            txtNSAPExtra.Text = dNSAPCharges
            txtPremInst.Text = System.Math.Round(dFinalPremium + dNSAPCharges)
        Else
            txtNSAPExtra.Text = "0"
            txtPremInst.Text = System.Math.Round(dFinalPremium)
        End If
        txtServiceTax.Text = dServiceTax
        txtEduCess.Text = dEduCess
        txtPremArrear.Text = dPremiumArrear
        txtStdEduCessArrears.Text = dSTEduCessArrear
        txtInterestAmt.Text = dInterestAmount
        If AgeProofType(AgeProof) Then
            txtTotFirstPrem.Text = System.Math.Round(dTotalFirstPremXRT)
        Else
            txtTotFirstPrem.Text = System.Math.Round(dTotalFirstPremWOXRT)
        End If
        ' These two fields are read back from the rounded text box values, not taken from the
        ' unrounded doubles.
        dTotFirstPremium = txtTotFirstPrem.Text
        dPremiumInstallment = txtPremInst.Text
        ' The instalment plus taxes is annualised as ×1 for yearly, ×2 for half-yearly and ×12 for
        ' any other mode text. The comparison is upper-cased, so letter case does not matter here.
        If cmbPODPaymentMode.Text.ToUpper = "YEARLY" Then
            EBIAnnualPremium = dPremiumInstallment + dServiceTax + dEduCess
        ElseIf cmbPODPaymentMode.Text.ToUpper = "HALF-YEARLY" Then
            EBIAnnualPremium = (dPremiumInstallment + dServiceTax + dEduCess) * 2
        Else
            EBIAnnualPremium = (dPremiumInstallment + dServiceTax + dEduCess) * 12
        End If
        ' Exact multiples of 0.5 are rounded up with Ceiling, so 1234.5 becomes 1235 and whole
        ' numbers stay unchanged. Every other value goes to Math.Round. That can never meet a .5
        ' midpoint, so the to-even rule never applies.
        If EBIAnnualPremium Mod 0.5 = 0 Then
            EBIAnnualPremium = System.Math.Ceiling(EBIAnnualPremium)
        Else
            EBIAnnualPremium = System.Math.Round(EBIAnnualPremium)
        End If


    End Function

    ''' <summary>
    ''' A change of parent gender recalculates the upfront premium values. The load check is
    ''' repeated inside PopulateUpfront.
    ''' </summary>
    Private Sub cmbPODParentsGender_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmbPODParentsGender.SelectedIndexChanged
        If LoadComplete = True Then
            PopulateUpfront()
        End If
    End Sub


    Private Sub txtLACollectedFirstPremium_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtLACollectedFirstPremium.TextChanged
        'Enable and Disable Pan for First Premium Collection
        Call Enable_PAn()
    End Sub


    Private Sub cmbLAPayModeFPD_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmbLAPayModeFPD.SelectedIndexChanged
        'Enable and Disable Pan for First Premium Collection
        Call Enable_PAn()
    End Sub

    ''' <summary>
    ''' An empty TotalFPD leaves the checkboxes as they are. The first payment mode (index 0) with
    ''' at least 45000 enables PAN, Form 60 and NRI; 44999.99 or any other mode disables them and
    ''' clears all three flags. Double.Parse throws if TotalFPD is not numeric.
    ''' </summary>
    Sub Enable_PAn()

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
    ''' Keeps the declarations mutually exclusive: once PAN is set, the Form 60 and NRI flags are
    ''' cleared.
    ''' </summary>
    Private Sub ChkPan_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ChkPan.CheckedChanged

        If IsPan = True Then


            IsForm60 = False
            IsPanDeclarationNRI = False

        End If

    End Sub

    ''' <summary>
    ''' Setting Form 60 clears the PAN and NRI flags, the mirror image of the PAN handler.
    ''' </summary>
    Private Sub chkFrm60_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles chkFrm60.CheckedChanged

        If IsForm60 = True Then
            IsPan = False
            IsPanDeclarationNRI = False
        End If

    End Sub



End Class
