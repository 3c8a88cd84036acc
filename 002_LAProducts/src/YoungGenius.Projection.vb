' Projects a policy month by month over its full term and returns the per-survivor remainder of
' any final-month excess. Projection_ASENDIF first fills survivorship chains, premiums, expenses
' and post-term payouts in one monthly pass. A second pass rolls a fund forward at a scenario
' return, grants compound bonuses on each anniversary and, in the last month, splits any excess
' over the base amount and bonuses. The second pass reads arrays filled by the first, so that
' order must hold. Res, COMM, sumProduct and ExcelRound1 supply discounting, commission rates,
' weighted sums and the month-to-year mapping.
Imports System.Data.SqlClient
Imports CrystalDecisions.Shared
Imports CrystalDecisions.CrystalReports.Engine
Partial Public Class YoungGenius
    Inherits Product

    Public Function Projection_ASENDIF(ByVal EBIInput As TradInputParameter, ByVal iscenario As Integer) As Double

        ' Start and end are both 1, so FirstProjYear is 1 and the outer loop makes a single pass;
        ' the Return at its end exits the function during that pass.
        Dim StartProjYear As Double = 1.0
        Dim EndProjYear As Double = 1.0
        Dim FirstProjYear As Double
        If StartProjYear = EndProjYear Then
            FirstProjYear = 1.0
        Else
            FirstProjYear = StartProjYear
        End If

        For FirstYear As Short = FirstProjYear To FirstProjYear + EndProjYear - StartProjYear
            Dim InflPrempay As Double = 1.0
            Dim PersLap As Double = 1.0
            Dim Original_Age As Integer = EBIInput.Age

            ' Term is in years but the projection runs in months, so a 10-year term gives 120
            ' steps and every array below spans indices 0 to 120, with index 0 left unused.
            Dim PolicyTerm As Double = EBIInput.Term * 12
            Dim iLoopVariable As Double = PolicyTerm
            Dim PolicyTermY, PremPayTerm As Integer
            PolicyTermY = EBIInput.Term
            PremPayTerm = EBIInput.PremiumPaymentTerm
            Dim GenPayTerm As Integer = PremPayTerm * 12

            Dim InitProd As Double = EBIInput.ModalPremium
            Dim CurModalPrem As Double = EBIInput.ModalPremium

            Dim SA As Double = Convert.ToDouble(cmbSAMult.Text) * EBIInput.ModalPremium
            Dim PolicyFees As Double = 1.0
            Dim NPDInflFact_Surr As Double = 0.2


            Dim PremFreq As Double = intPremiumFrequency
            Dim Expected_Inflation As Double = 0.001

            Dim AnnualSBepsBonus_MortPct6 As Double = 0.0025
            Dim Schedule_1_Commission As Double = 0.1352
            Dim Schedule_2_Commission As Double = 0.1
            ' With the two schedule rates this is 0.1352 + 0.8648 × 0.1 = 0.22168, the combined
            ' share of both schedules; it serves as a gross-up divisor in the bonus charges.
            Dim Maximum_1_Commisson As Double = Schedule_1_Commission + (1.0 - Schedule_1_Commission) / (1.0 / Schedule_2_Commission)

            Dim RetentionSBepsAnnualBonusAmtPerK As Double = 0.0133

            Dim ProjAveBnssAnbyAmt4_PerK As Double = 0.0029
            Dim AnnRetSapAmtPerK As Double = 0.003
            Dim MatureExp3_PerK As Double = 0
            Dim Infl_BaseFixExp As Double = 0.029
            Dim CPIGrossRetMonth As Double = 0.064
            Dim ProjYrNumber As Double = 1
            Dim Comm_STNB_FREQ As Double
            If PremPayTerm = 5 Then
                Comm_STNB_FREQ = 2
            ElseIf PremPayTerm = 7 Then
                Comm_STNB_FREQ = 3
            ElseIf PremPayTerm = 10 Then
                Comm_STNB_FREQ = 4
            Else : Comm_STNB_FREQ = 5
            End If

            Dim Commission_commType As String = "TIED"
            Dim Commission_Race As Double = 0.01

            Dim AnnPayProdExp As Double = PremPayTerm
            Dim Year((iLoopVariable)) As Double
            Dim TotalMonths((iLoopVariable)) As Double
            Dim InterestNPd((iLoopVariable)) As Double
            Dim TotalNPdeductions((iLoopVariable)) As Double
            Dim BegMatTable((iLoopVariable)) As Double
            Dim Prem((iLoopVariable)) As Double
            Dim ann_PP((iLoopVariable)) As Double
            Dim CumPp_PY((iLoopVariable)) As Double
            Dim BEG_BR_LH((iLoopVariable)) As Double
            Dim END_BR_LH((iLoopVariable)) As Double
            Dim GIO((iLoopVariable)) As Double
            Dim END_BR((iLoopVariable)) As Double
            Dim Initial_Expense((iLoopVariable)) As Double
            Dim Commission((iLoopVariable)) As Double
            Dim MthComm((iLoopVariable)) As Double
            Dim Inflated_Prem_Pay_Test((iLoopVariable)) As Double
            Dim MatDeath((iLoopVariable)) As Double
            Dim MatComm((iLoopVariable)) As Double
            Dim GrossPremReserve((iLoopVariable)) As Double
            Dim BStartBR_Test((iLoopVariable)) As Double
            Dim TotAcqExp((iLoopVariable)) As Double
            Dim ExpDeathLapse((iLoopVariable)) As Double
            Dim MaintenanceFunds((iLoopVariable)) As Double
            Dim ProdFees_Und_Income((iLoopVariable)) As Double
            Dim MatTerm((iLoopVariable)) As Double
            Dim EndBR_Test((iLoopVariable)) As Double
            Dim GrossRetNP((iLoopVariable)) As Double
            Dim Infl_Fix_Prd((iLoopVariable)) As Double
            Dim Balance_Forward_GIO((iLoopVariable)) As Double
            Dim BF_PP_Insts((iLoopVariable)) As Double
            Dim Balance_Forward((iLoopVariable)) As Double
            Dim ExpectedSurvivorsPct((iLoopVariable)) As Double
            Dim Death_Outgo((iLoopVariable)) As Double
            Dim Invest_Inc_Comm((iLoopVariable)) As Double
            Dim Inv_Inc_Due((iLoopVariable)) As Double
            Dim InvIncDue((iLoopVariable)) As Double
            Dim NPD_Infl((iLoopVariable)) As Double
            Dim ProfitsSurplus((iLoopVariable)) As Double
            Dim SBeps((iLoopVariable)) As Double
            Dim Cum_SBeps((iLoopVariable)) As Double
            Dim Cum_ProdFees_PP((iLoopVariable)) As Double
            Dim Comm_Commision((iLoopVariable)) As Double
            Dim Comm_Commision1((iLoopVariable)) As Double
            Dim NPD_Profits((iLoopVariable)) As Double
            Dim Profits_Surplus_NP((iLoopVariable)) As Double
            Dim Reconciliation((iLoopVariable)) As Double

            Dim sex As Short
            If EBIInput.Gender.ToUpper = "MALE" Then
                sex = 1
            Else : sex = -1
            End If

            Dim col As Integer

            ' The table column starts from the class's Age, two lower for any gender other than
            ' MALE; the input is upper-cased first, so "male" also counts.
            If EBIInput.Gender.ToUpper = "MALE" Then
                col = Age
            Else : col = Age - 2
            End If

            Dim GMBRow As Integer

            ' Picks the CADV_ImpGMBRateTab row from the option and the premium term, which is read
            ' from txtPPTerm text rather than EBIInput. Option 10 blocks start at rows 0, 52 and
            ' 106 for terms 5, 7 and other. Option 7 blocks start at 161, 177 and 193, with ages
            ' up to 45 treated as 45. For option 10, term 5 and col 28 the row is 25. Any other
            ' option leaves GMBRow at 0.
            If EBIInput.SAOption = 10 Then
                If txtPPTerm.Text = "5" Then
                    col = IIf(col < 3, 3, col)
                    GMBRow = col - 3
                ElseIf txtPPTerm.Text = "7" Then
                    col = IIf(col < 1, 1, col)
                    GMBRow = col + 51
                Else
                    col = IIf(col < 0, 0, col)
                    GMBRow = col + 106
                End If
            ElseIf EBIInput.SAOption = 7 Then
                If txtPPTerm.Text = "5" Then
                    col = IIf(col <= 45, 45, col)
                    GMBRow = col - 45 + 161
                ElseIf txtPPTerm.Text = "7" Then
                    col = IIf(col <= 45, 45, col)
                    GMBRow = col - 45 + 161 + 16
                Else
                    col = IIf(col <= 45, 45, col)
                    GMBRow = col - 45 + 161 + 32
                End If
            End If

            Dim GMB_RATE As Double
            Dim ImpGMBRateTabArray As EBIParameters = New EBIParameters
            ' Column 9 of the chosen row times the modal premium gives PrmRtWthSkImpct_Inv_Inc,
            ' the base amount behind the post-term payouts, the anniversary bonuses and the
            ' final-month split.
            GMB_RATE = ImpGMBRateTabArray.getValueForDArray("CADV_ImpGMBRateTab", GMBRow, 9)
            Dim PrmRtWthSkImpct_Inv_Inc As Double
            Dim GMB_RP As Double
            PrmRtWthSkImpct_Inv_Inc = GMB_RATE * CurModalPrem
            GMB_RP = ImpGMBRateTabArray.getValueForDArray("CADV_ImpGMBRateTab", GMBRow, 13)
            Dim Pol_Fees_Acq_Phase5 As Double
            If PremPayTerm = 5 Then
                Pol_Fees_Acq_Phase5 = 40000
            ElseIf PremPayTerm = 7 Then
                Pol_Fees_Acq_Phase5 = 35000
            Else
                Pol_Fees_Acq_Phase5 = 15000
            End If

            Dim CommissionDisb As Double = 2618
            ' These three amounts are charged only in month 1, where they are added to
            ' MaintenanceFunds.
            Dim Initial_Comm_Grouped_Rate As Double = 0.322 * CurModalPrem
            Dim Prem_Pay_Tax As Double = 0.0002 * SA


            Dim Infl_NPD_InvIncDue As Double = 280.593742285467
            Dim InvIncDueFact As Double = 0.015
            Dim NAARLoanInvFact_OLD As Double = 0.017

            Dim Infl_NPD_InvIncDuePerMth_OLD As Double = 303
            Dim Infl_NPD_InvIncDuePerYrMth_OLD As Double = Infl_NPD_InvIncDuePerMth_OLD / 12
            Dim Infl_NPD_InvIncDuePerMth1_OLD As Double = 36

            '---------------------------------------------------
            For ProjYr As Integer = 1 To iLoopVariable
                ' ExcelRound1 acts as a ceiling, so months 1-12 map to policy year 1 and 13-24 to
                ' year 2; the same value drives the mortality row, the commission year and the
                ' rate select below.
                Year(ProjYr) = ExcelRound1((ProjYr) / 12)
                TotalMonths(ProjYr) = ProjYr
                Dim proj_yr_int As Integer = CInt(ExcelRound1((ProjYr) / 12))
                Dim proj_yr_int_next As Integer = CInt(ExcelRound1((ProjYr + 1) / 12))
                Dim lastCol As Integer = col + proj_yr_int

                Dim MortRate As Double
                ' The mortality lookup row moves one step per policy year from the col found
                ' above.
                MortRate = ImpGMBRateTabArray.getValueForDArray("CADV_MORTALITY", lastCol, 1)

                Dim MonthlyMortRate As Double
                Dim MonthlyMortRateNext As Double
                If proj_yr_int = 1 Then
                    ' Annual rate q becomes monthly 1 − (1 − q)^(1/12). Year 1 uses multipliers
                    ' 1.0 and 1.1 and later years 0.75 and 0.85, giving a lighter chain for
                    ' InterestNPd and a heavier one for TotalNPdeductions. For example, q = 0.0012
                    ' at multiplier 1.0 gives about 0.0001.
                    MonthlyMortRate = (1 - ((1 - MortRate * 1.0) ^ (1 / 12))) * PersLap
                    MonthlyMortRateNext = (1 - ((1 - MortRate * 1.1) ^ (1 / 12))) * PersLap
                Else
                    MonthlyMortRate = (1 - ((1 - MortRate * 0.75) ^ (1 / 12))) * PersLap
                    MonthlyMortRateNext = (1 - ((1 - MortRate * 0.85) ^ (1 / 12))) * PersLap
                End If

                ' Both chains start at 1 per policy in month 1 and then take the previous month's
                ' survivors, so each array holds the in-force fraction at the start of its month.
                If ProjYr = 1 Then
                    InterestNPd(ProjYr) = 1.0
                    TotalNPdeductions(ProjYr) = 1.0
                Else
                    InterestNPd(ProjYr) = END_BR_LH(ProjYr - 1)
                    TotalNPdeductions(ProjYr) = END_BR(ProjYr - 1)
                End If

                Dim BegMatRate As Double
                ' Years past 3 share the last rate, and each annual figure is spread evenly over
                ' its 12 months.
                Select Case Year(ProjYr)
                    Case 1
                        BegMatRate = 280.593742285467
                    Case 2
                        BegMatRate = 269.164921865611
                    Case 3
                        BegMatRate = 251.547600917222
                    Case Else
                        BegMatRate = 236.887022556857
                End Select
                BegMatTable(ProjYr) = BegMatRate / 12.0

                Dim ModalPrem As Integer
                ' And binds tighter than Or, so a premium falls due in the first month of each
                ' payment interval before GenPayTerm, or in every month up to GenPayTerm for
                ' monthly mode, where Mod 1 is never 1. Annual mode with term 5 gives months 1,
                ' 13, 25, 37 and 49; half-yearly gives 1, 7, 13 and so on.
                If (ProjYr Mod (12.0 / PremFreq)) = 1 And ProjYr < GenPayTerm Or (PremFreq = 12 And ProjYr <= GenPayTerm) Then
                    ModalPrem = 1
                Else
                    ModalPrem = 0
                End If


                Prem(ProjYr) = CurModalPrem / PremFreq * ModalPrem
                ann_PP(ProjYr) = CurModalPrem / PremFreq * ModalPrem
                ' Running total of premiums paid per policy, which feeds the 105% test on the
                ' death benefit.
                If ProjYr = 1 Then
                    CumPp_PY(ProjYr) = ann_PP(ProjYr)
                Else : CumPp_PY(ProjYr) = ann_PP(ProjYr) + CumPp_PY(ProjYr - 1)
                End If


                ' Deaths this month and the resulting survivors on the lighter chain; GIO and
                ' END_BR do the same on the heavier chain, which feeds MatComm and the reserve
                ' factor.
                BEG_BR_LH(ProjYr) = InterestNPd(ProjYr) * MonthlyMortRate
                END_BR_LH(ProjYr) = InterestNPd(ProjYr) - BEG_BR_LH(ProjYr)

                GIO(ProjYr) = TotalNPdeductions(ProjYr) * MonthlyMortRateNext
                END_BR(ProjYr) = TotalNPdeductions(ProjYr) - GIO(ProjYr)

                ' The commission year is capped at 5, and COMM only distinguishes year 1, so only
                ' premiums in the first 12 months get the term's higher rate.
                Initial_Expense(ProjYr) = COMM(Commission_commType, PremPayTerm, Math.Min(proj_yr_int, 5)) * Prem(ProjYr)
                Commission((ProjYr)) = COMM(Commission_commType, PremPayTerm, Math.Min(proj_yr_int, 5)) * CurModalPrem / PremFreq * ModalPrem
                ' The death benefit base is the larger of SA and 105% of premiums paid so far; SA
                ' 100000 with 110000 paid gives 115500.
                Inflated_Prem_Pay_Test((ProjYr)) = Math.Max(SA, 1.05 * CumPp_PY((ProjYr)))

                ' In the last month MatComm adds the heavier chain's survivors to its deaths, so
                ' Res later values one unit paid on death or at maturity.
                If ProjYr = PolicyTerm Then
                    MatDeath((ProjYr)) = GIO((ProjYr)) * Inflated_Prem_Pay_Test((ProjYr)) / SA
                    MatComm((ProjYr)) = GIO((ProjYr)) + END_BR((ProjYr))
                    MatTerm((ProjYr)) = END_BR((ProjYr))
                    GrossPremReserve((ProjYr)) = BStartBR_Test((ProjYr)) * Inflated_Prem_Pay_Test((ProjYr)) / SA
                    TotAcqExp((ProjYr)) = BStartBR_Test((ProjYr)) + EndBR_Test((ProjYr))
                    GrossRetNP((ProjYr)) = END_BR_LH((ProjYr))
                ElseIf ProjYr < PolicyTerm Then
                    MatDeath((ProjYr)) = GIO((ProjYr)) * Inflated_Prem_Pay_Test((ProjYr)) / SA
                    MatComm((ProjYr)) = GIO((ProjYr))

                    GrossPremReserve((ProjYr)) = BStartBR_Test((ProjYr)) * Inflated_Prem_Pay_Test((ProjYr)) / SA
                    TotAcqExp((ProjYr)) = BStartBR_Test((ProjYr))
                End If

                ' Expected premium income per original policy; the second pass recomputes the same
                ' value.
                ExpDeathLapse((ProjYr)) = Prem((ProjYr)) * InterestNPd((ProjYr))
                Dim BegMat_PRf_Waive As Double
                Dim Lapse_Part_Comm_CHB_PW As Double
                ' For the first 36 months an amount of 1.5% a year of the modal premium is added
                ' each month; from month 37 it is zero.
                If ProjYr <= Infl_NPD_InvIncDuePerMth1_OLD Then
                    BegMat_PRf_Waive = InvIncDueFact / 12.0 * CurModalPrem
                    Lapse_Part_Comm_CHB_PW = NAARLoanInvFact_OLD / 12.0 * CurModalPrem
                Else
                    BegMat_PRf_Waive = 0.0
                    Lapse_Part_Comm_CHB_PW = 0.0
                End If

                ' Month 1 carries the fixed, premium-based and SA-based one-off amounts on top of
                ' commission; later months carry only commission and the first-36-month amount.
                If ProjYr = 1 Then
                    MaintenanceFunds((ProjYr)) = CommissionDisb + Initial_Comm_Grouped_Rate + Prem_Pay_Tax + Initial_Expense((ProjYr)) + BegMat_PRf_Waive
                ElseIf ProjYr <= PolicyTerm Then
                    MaintenanceFunds((ProjYr)) = Initial_Expense((ProjYr)) + BegMat_PRf_Waive
                End If
                ' After the premium term the policy pays 1% of PrmRtWthSkImpct_Inv_Inc each month,
                ' weighted by the in-force fraction; with term 5 this starts in month 61.
                If Year(ProjYr) > AnnPayProdExp Then
                    ProdFees_Und_Income((ProjYr)) = PrmRtWthSkImpct_Inv_Inc * Commission_Race * InterestNPd((ProjYr))
                Else : ProdFees_Und_Income((ProjYr)) = 0.0
                End If

            Next

            Dim cf_inc As Integer = iscenario
            Dim cf(4) As Double

            Dim ConfAllocFact(4), AssetAlloc() As Double

            ConfAllocFact(0) = 0.1
            ConfAllocFact(1) = 0.45
            ConfAllocFact(2) = 0.22
            ConfAllocFact(3) = 0.03
            ConfAllocFact(4) = 0.2
            AssetAlloc = ConfAllocFact

            ' Scenario 10 gives each of five asset classes its own return, the last 5.35 points
            ' above the first. Any other value is a flat percentage, so 8 sets all five to 0.08.
            If cf_inc = 10 Then
                cf(0) = 0.0862
                cf(1) = 0.0912
                cf(2) = 0.0957
                cf(3) = 0.0722
                cf(4) = cf(0) + 0.0535
            Else
                cf(0) = cf_inc / 100
                cf(1) = cf_inc / 100
                cf(2) = cf_inc / 100
                cf(3) = cf_inc / 100
                cf(4) = cf_inc / 100
            End If

            ' The weights sum to 1, so a flat scenario returns its own rate: scenario 8 gives 0.08
            ' − 0.001 = 0.079 a year, about 0.00636 a month.
            Dim CFOVR As Double = sumProduct(cf, AssetAlloc) - Expected_Inflation
            Dim UDR_CFOVR_MNTHLY As Double = (1 + CFOVR) ^ (1 / 12) - 1.0

            Dim ER_R_MON4_new As Double = cf(0)
            ' Growth rate for the accumulation factor below, floored at zero: scenario 8 gives
            ' 0.08 − 0.0133 = 0.0667, and any first rate under 0.0133 gives 0.
            Dim NAARLoanInvestNMKtExpkt6 As Double = Math.Max(ER_R_MON4_new - RetentionSBepsAnnualBonusAmtPerK, 0)

            Dim UD_DR As Double = 0.0
            Dim MVA_LH1 As Double = 17.81
            Dim MVAR_LH As Double = 1 / MVA_LH1

            Dim MVA_MV_Ratio_MV_Ratio As Double = cf(0) * (0.7)
            ' Blends 20% of a fixed yield (0.8 / 17.81) with 80% of 70% of the first return; it is
            ' used only when the five returns differ, that is, scenario 10.
            Dim NAARLoan_OUTSIDE_BAND As Double = NPDInflFact_Surr * 0.8 * MVAR_LH + (1 - NPDInflFact_Surr) * MVA_MV_Ratio_MV_Ratio
            Dim CYReturnY As Double = -0.000144282987085902

            Dim LastYrDiff As Double

            For ProjYr As Integer = 1 To iLoopVariable
                Dim EOP_IND As Integer
                If ProjYr = 1 Then
                    EOP_IND = 1
                Else : EOP_IND = 0
                End If

                ' A constant monthly deduction from the fund, 1 − 0.997^(1/12), about 0.00025.
                Dim monthlyMortRate As Double = 1 - (1 - AnnRetSapAmtPerK - MatureExp3_PerK) ^ (1 / 12)

                Dim UDR_CFOVR_ANNUAL As Double
                ' Flat scenarios make all five rates equal and pick a fixed annual discount rate
                ' for 8, 6 or 4; any other flat value sets nothing and leaves 0. Scenario 10 takes
                ' the blend above with a small adjustment.
                If cf(0) = cf(4) Then
                    If cf_inc = 8 Then
                        Dim daysBetweenPayments As Integer

                        UDR_CFOVR_ANNUAL = 0.0455


                    ElseIf cf_inc = 6 Then

                        UDR_CFOVR_ANNUAL = 0.0395
                    ElseIf cf_inc = 4 Then

                        UDR_CFOVR_ANNUAL = 0.0255

                    End If
                Else : UDR_CFOVR_ANNUAL = NAARLoan_OUTSIDE_BAND - AnnualSBepsBonus_MortPct6 - CYReturnY

                End If

                ' The monthly equivalent of that annual rate is used only as the discount rate for
                ' Res in month 1.
                Dim CFOVR_Aft_Taxes_CREDR As Double = (1 + UDR_CFOVR_ANNUAL) ^ (1 / 12) - 1.0
                NAARLoanInvestNMKtExpkt6 = Math.Max(ER_R_MON4_new - RetentionSBepsAnnualBonusAmtPerK, 0)
                Dim NAARLoan_Total_4_Inv_Inc_BAND_Balance_Forward As Double
                Dim Inv_Inc_GMIR_ANN_ANDBAL_Forward As Double
                ' A local declared inside a VB loop without an initializer keeps its value between
                ' iterations, so this factor starts at 1 in month 1 and compounds monthly; at
                ' 0.0667 a year it reaches about 1.0667 by month 13.
                If ProjYr = 1 Then
                    NAARLoan_Total_4_Inv_Inc_BAND_Balance_Forward = 1
                    Inv_Inc_GMIR_ANN_ANDBAL_Forward = BegMatTable(ProjYr) * NAARLoan_Total_4_Inv_Inc_BAND_Balance_Forward
                    Infl_Fix_Prd(ProjYr) = MaintenanceFunds(ProjYr) + Inv_Inc_GMIR_ANN_ANDBAL_Forward
                    Balance_Forward_GIO((ProjYr)) = 0.0
                ElseIf ProjYr <= PolicyTerm Then
                    NAARLoan_Total_4_Inv_Inc_BAND_Balance_Forward = NAARLoan_Total_4_Inv_Inc_BAND_Balance_Forward * (1 + ((1 + NAARLoanInvestNMKtExpkt6) ^ (1 / 12) - 1))
                    Inv_Inc_GMIR_ANN_ANDBAL_Forward = BegMatTable(ProjYr) * NAARLoan_Total_4_Inv_Inc_BAND_Balance_Forward
                    Infl_Fix_Prd(ProjYr) = MaintenanceFunds(ProjYr) + Inv_Inc_GMIR_ANN_ANDBAL_Forward
                    ' The fund opens each month with the previous month's closing amount after
                    ' bonus charges; month 1 opens at zero.
                    Balance_Forward_GIO((ProjYr)) = NPD_Profits((ProjYr - 1))
                End If


                ' Monthly outgo per original policy: expenses plus the monthly table amount scaled
                ' by the factor, weighted by the in-force fraction.
                BF_PP_Insts((ProjYr)) = Infl_Fix_Prd(ProjYr) * InterestNPd((ProjYr))
                Balance_Forward((ProjYr)) = Infl_Fix_Prd(ProjYr) * InterestNPd((ProjYr))

                ' Runs once, in month 1, and fills ExpectedSurvivorsPct for every month before any
                ' of it is read: the month-1-rate present value of future MatComm per survivor on
                ' the heavier chain, and 1.0 in the final month.
                If EOP_IND = 1 And ProjYr <= PolicyTerm Then
                    For ResYr As Integer = ProjYr To PolicyTerm
                        If ResYr < PolicyTerm Then
                            ExpectedSurvivorsPct(ResYr) = Res(MatComm, ResYr, PolicyTerm, "EOP", CFOVR_Aft_Taxes_CREDR) / END_BR(ResYr)
                        ElseIf ResYr = PolicyTerm Then
                            ExpectedSurvivorsPct(ResYr) = 1.0
                        Else
                            ExpectedSurvivorsPct(ResYr) = 0.0
                        End If
                    Next
                End If

                Dim SBepsRate As Double
                ' Anniversary bonus rate in percent by scenario; any other scenario never sets it,
                ' so it stays 0 in every month.
                If iscenario = 10 Then
                    SBepsRate = 5.25
                ElseIf iscenario = 6 Then
                    SBepsRate = 0.125
                ElseIf iscenario = 8 Then
                    SBepsRate = 3.4000000000000004
                ElseIf iscenario = 4 Then
                    SBepsRate = 0.0
                End If

                Dim DeathBenefit As Double
                Dim CumSBepsAmt As Double
                ' The death benefit adds bonuses accrued to the previous month onto the 105% base;
                ' CumSBepsAmt is reset here and again in months before 12.
                If ProjYr = 1 Then
                    DeathBenefit = Inflated_Prem_Pay_Test((ProjYr))
                    CumSBepsAmt = 0.0
                ElseIf ProjYr <= PolicyTerm Then
                    DeathBenefit = Inflated_Prem_Pay_Test((ProjYr)) + Cum_SBeps((ProjYr - 1))
                End If

                Dim ProfitsSurplusPerPol As Double
                ' Rolls the fund: opening amount plus premium income, less outgo and post-term
                ' payouts, plus interest at the monthly scenario rate, less the constant
                ' deduction, less death claims. The condition always holds, since the loop ends at
                ' PolicyTerm.
                If ProjYr <= PolicyTerm Then
                    ExpDeathLapse((ProjYr)) = Prem((ProjYr)) * InterestNPd((ProjYr))
                    Death_Outgo((ProjYr)) = DeathBenefit * BEG_BR_LH((ProjYr))
                    Invest_Inc_Comm((ProjYr)) = Balance_Forward_GIO((ProjYr)) + ExpDeathLapse((ProjYr)) - Balance_Forward((ProjYr)) - ProdFees_Und_Income((ProjYr))
                    Inv_Inc_Due((ProjYr)) = Invest_Inc_Comm((ProjYr)) * UDR_CFOVR_MNTHLY + UD_DR * ProjYrNumber
                    InvIncDue((ProjYr)) = (Invest_Inc_Comm((ProjYr)) + Inv_Inc_Due((ProjYr))) * monthlyMortRate
                    NPD_Infl((ProjYr)) = Invest_Inc_Comm((ProjYr)) + Inv_Inc_Due((ProjYr)) - InvIncDue((ProjYr))
                    If ProjYr <= PolicyTerm Then
                        Death_Outgo((ProjYr)) = DeathBenefit * BEG_BR_LH((ProjYr))
                    End If
                    ProfitsSurplus((ProjYr)) = NPD_Infl((ProjYr)) - Death_Outgo((ProjYr))
                    ' Divides by month-end survivors on the lighter chain; a zero count gives
                    ' Infinity or NaN.
                    ProfitsSurplusPerPol = ProfitsSurplus((ProjYr)) / (InterestNPd((ProjYr)) - BEG_BR_LH((ProjYr)))
                End If

                Dim SBepsInd As Double
                ' Because PolicyFees is 1, a bonus is declared only in months 12, 24 and so on, up
                ' to the term.
                If ProjYr Mod 12 = 0 And ProjYr <= PolicyTerm And ProjYr / 12 >= PolicyFees Then
                    SBepsInd = 1.0
                Else
                    SBepsInd = 0.0
                End If
                If SBepsInd = 1.0 Then
                    SBeps(ProjYr) = SBepsRate
                End If

                Dim SBepsTempUdrNpd As Double
                ' Bonuses compound on the base amount plus bonuses already granted, and
                ' CumSBepsAmt carries across iterations. With a base of 100000 at scenario 8
                ' (3.4%), month 12 adds 3400 and month 24 adds 103400 × 0.034 = 3515.6, for a
                ' total of 6915.6.
                If ProjYr < 12 Then
                    CumSBepsAmt = 0.0
                    SBepsTempUdrNpd = 0.0
                Else
                    SBepsTempUdrNpd = (PrmRtWthSkImpct_Inv_Inc + Cum_SBeps((ProjYr - 1))) * SBeps(ProjYr) / 100.0 * SBepsInd
                    CumSBepsAmt = CumSBepsAmt + SBepsTempUdrNpd
                End If
                Cum_SBeps((ProjYr)) = CumSBepsAmt

                ' Post-term payouts per policy accumulate only after the premium term, in step
                ' with ProdFees_Und_Income.
                If ProjYr <= AnnPayProdExp * 12 Then
                    Cum_ProdFees_PP((ProjYr)) = 0.0
                Else
                    Cum_ProdFees_PP((ProjYr)) = Cum_ProdFees_PP((ProjYr - 1)) + ProdFees_Und_Income((ProjYr)) / InterestNPd((ProjYr))
                End If

                ' Each declared bonus is charged to the fund: grossed up by its reserve factor,
                ' taken at 0.1352 over (1 − 0.22168) and at 0.1 over 0.9, then scaled by month-end
                ' survivors. Both charges are zero in non-anniversary months.
                Comm_Commision((ProjYr)) = SBepsTempUdrNpd * ExpectedSurvivorsPct((ProjYr)) / (1.0 - Maximum_1_Commisson) * Schedule_1_Commission * (InterestNPd((ProjYr)) - BEG_BR_LH((ProjYr)))
                Comm_Commision1((ProjYr)) = SBepsTempUdrNpd * ExpectedSurvivorsPct((ProjYr)) / (1.0 - Schedule_2_Commission) * Schedule_2_Commission * (InterestNPd((ProjYr)) - BEG_BR_LH((ProjYr)))

                Dim Comm_Race_Comm_Commision As Double = Comm_Commision((ProjYr)) / (InterestNPd((ProjYr)) - BEG_BR_LH((ProjYr)))
                Dim Comm_Race_Comm_Commision1 As Double = Comm_Commision1((ProjYr)) / (InterestNPd((ProjYr)) - BEG_BR_LH((ProjYr)))

                Dim diff As Double
                ' In the final month any per-survivor excess over the base amount, cumulative
                ' bonuses and this month's charges is split: 13.52% goes to the first charge and
                ' 86.48% × 10% to the second. An excess of 1000 gives 135.2 and 86.48.
                If ProjYr = PolicyTerm Then
                    diff = Math.Max(0, ProfitsSurplusPerPol - PrmRtWthSkImpct_Inv_Inc - Cum_SBeps((ProjYr)) - Comm_Race_Comm_Commision - Comm_Race_Comm_Commision1)
                    Comm_Commision((ProjYr)) = Comm_Commision((ProjYr)) + diff * Schedule_1_Commission * (InterestNPd((ProjYr)) - BEG_BR_LH((ProjYr)))
                    Comm_Commision1((ProjYr)) = Comm_Commision1((ProjYr)) + diff * (1 - Schedule_1_Commission) * Schedule_2_Commission * (InterestNPd((ProjYr)) - BEG_BR_LH((ProjYr)))
                End If

                ' Closing fund after both charges; it opens the next month through
                ' Balance_Forward_GIO.
                NPD_Profits((ProjYr)) = ProfitsSurplus((ProjYr)) - Comm_Commision((ProjYr)) - Comm_Commision1((ProjYr))
                Profits_Surplus_NP((ProjYr)) = NPD_Profits((ProjYr)) / END_BR_LH((ProjYr))

                If ProjYr = PolicyTerm Then
                    ' The policy keeps 1 − 0.1352 − 0.08648 = 0.77832 of the excess, so 1000
                    ' leaves 778.32. Reconciliation totals the base amount, bonuses and that
                    ' remainder over survivors, with a zero guard before taking the remainder's
                    ' percentage.
                    LastYrDiff = diff * (1 - Schedule_1_Commission) * (1 - Schedule_2_Commission)
                    Reconciliation((ProjYr)) = (PrmRtWthSkImpct_Inv_Inc + Cum_SBeps((ProjYr)) + LastYrDiff) * END_BR_LH((ProjYr))
                    Dim Surv_Pct As Double
                    If Reconciliation((ProjYr)) = 0 Then
                        Surv_Pct = 0
                    Else : Surv_Pct = LastYrDiff * END_BR_LH((ProjYr)) / Reconciliation((ProjYr)) * 100.0
                    End If
                Else
                    LastYrDiff = 0.0
                    Reconciliation((ProjYr)) = 0.0
                End If

            Next

            ' Returns the final month's per-survivor remainder, or 0 when the excess is negative
            ' or the term has no months.
            Return LastYrDiff
        Next
    End Function

    ''' <summary>
    ''' Returns the present value of arr(st+1) through arr(prd), discounting entry st+i by (1 +
    ''' intr)^i; "EOP" keeps that sum, and any other flag multiplies it by 1 + intr. Index 0 of both
    ''' work arrays stays 0 and adds nothing. For st = 10 and prd = 12 the result is arr(11)/(1+r) +
    ''' arr(12)/(1+r)^2, and st at or past prd gives 0.
    ''' </summary>
    Public Shared Function Res(ByVal arr As Double(), ByVal st As Integer, ByVal prd As Double, ByVal cf_occ As String, ByVal intr As Double) As Double

        If st < prd Then
            Dim ary((prd - st)), ase((prd - st)) As Double
            For i As Short = 1 To prd - st
                ary(i) = arr(st + i)
                ase(i) = 1 / (1 + intr) ^ (i)
            Next
            If cf_occ = "EOP" Then
                Return sumProduct(ary, ase)
            Else : Return sumProduct(ary, ase) * (1 + intr)
            End If
        Else : Return 0.0
        End If

    End Function

    ''' <summary>
    ''' Every sales channel returns the same rates and the comparisons are case-sensitive, so "TIED"
    ''' takes the last branch with the same outcome. Year 1 uses the term's rate, and 0.05 for any term
    ''' other than 5, 7 or 10. Any other year returns 0.05.
    ''' </summary>
    Public Shared Function COMM(ByVal SALES_CHNL As String, ByVal iPPT As Integer, ByVal iYEAR As Integer) As Double

        ' The result is returned through the function name, and every branch assigns it, so no
        ' path falls back to 0.
        If iPPT = 5 Then
            If SALES_CHNL = "CA" Then
                If iYEAR = 1 Then
                    COMM = 0.1351
                Else : COMM = 0.05
                End If
            ElseIf SALES_CHNL = "BR" Then
                If iYEAR = 1 Then
                    COMM = 0.1351
                Else : COMM = 0.05
                End If
            Else
                If iYEAR = 1 Then
                    COMM = 0.1351
                Else : COMM = 0.05
                End If
            End If
        ElseIf iPPT = 7 Then
            If SALES_CHNL = "CA" Then
                If iYEAR = 1 Then
                    COMM = 0.1892
                Else : COMM = 0.05
                End If
            ElseIf SALES_CHNL = "BR" Then
                If iYEAR = 1 Then
                    COMM = 0.1892
                Else : COMM = 0.05
                End If
            Else
                If iYEAR = 1 Then
                    COMM = 0.1892
                Else : COMM = 0.05
                End If
            End If
        ElseIf iPPT = 10 Then
            If SALES_CHNL = "CA" Then
                If iYEAR = 1 Then
                    COMM = 0.2705
                Else : COMM = 0.05
                End If
            ElseIf SALES_CHNL = "BR" Then
                If iYEAR = 1 Then
                    COMM = 0.2705
                Else : COMM = 0.05
                End If
            Else
                If iYEAR = 1 Then
                    COMM = 0.2705
                Else : COMM = 0.05
                End If
            End If
        Else
            If SALES_CHNL = "CA" Then
                If iYEAR = 1 Then
                    COMM = 0.05
                Else : COMM = 0.05
                End If
            ElseIf SALES_CHNL = "BR" Then
                If iYEAR = 1 Then
                    COMM = 0.05
                Else : COMM = 0.05
                End If
            Else
                If iYEAR = 1 Then
                    COMM = 0.05
                Else : COMM = 0.05
                End If
            End If
        End If
        COMM = COMM

    End Function

    ''' <summary>
    ''' Sums pairwise products over the length of BE_VAL, so ASS_MIX must be at least as long; empty
    ''' arrays give 0.
    ''' </summary>
    Public Shared Function sumProduct(ByVal BE_VAL As Double(), ByVal ASS_MIX As Double()) As Double
        Dim s As Short
        Dim temp As Double
        sumProduct = 0.0
        For s = 0 To BE_VAL.Length - 1
            temp = BE_VAL(s) * ASS_MIX(s)
            sumProduct = sumProduct + temp
        Next
    End Function

    ''' <summary>
    ''' Acts as a ceiling: Math.Round rounds halves to even, and the value rises by one whenever the
    ''' input exceeds the rounded result. So 0.5 rounds to 0 and becomes 1, 1.5 rounds to 2 and
    ''' stays, and 13/12 rounds to 1 and becomes 2.
    ''' </summary>
    Public Function ExcelRound1(ByVal dblAmount As Double) As Integer
        ExcelRound1 = CInt(Math.Round(dblAmount))
        If dblAmount > ExcelRound1 Then
            ExcelRound1 = ExcelRound1 + 1
        End If
    End Function

End Class
