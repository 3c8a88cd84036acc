' Projects a policy month by month to produce its guaranteed maturity benefit and terminal bonus,
' using a companion helper that discounts a slice of a cash-flow array. getMacroCalculation_AB
' reads the inputs, gets maturity-benefit values from getGMBTableValue, commission rates from
' COMM_AB and yearly mortality rates from getLICValue. A first loop fills per-month arrays with
' lives in force, premiums, expenses and survival-benefit payments. A second loop rolls a fund
' forward through premiums, expenses, interest, charges, death claims, compound bonuses and
' transfers out, calling Res once to build reserve factors. Every per-month array is sized to the
' term in months, using indexes 1 to term, so month k reads month k-1 values written in the
' previous pass.
Partial Public Class macro

    ''' <summary>
    ''' Returns a two-element array in which only element 0 is filled, with
    ''' GuaranteedMaturityBenefit and TerminalBonus. iscenario is a whole-number percentage that is
    ''' divided by 100 before use. bonusRate is a fraction that becomes a percentage at bonus_pct.
    ''' SB_ST_YR is the first policy year in which a survival benefit can be flagged or paid.
    ''' </summary>
    Function getMacroCalculation_AB(ByVal productID As String, _
                        ByVal iscenario As Integer, ByVal ebiInput As EBIInputParameters, ByVal SB_ST_YR As Double, ByVal bonusRate As Double) As TraditionalOutputParameters()
        ' AB calculation for Macro 

        Dim GUMA As Double
        Dim GMB As Double  'greater of SAOption * AnnualPremium or guaranteed maturity benefit
        Dim age As Integer
        Dim term As Double
        ' PPterm_month (N * 12) bounds the months in which a premium can fall due.
        Dim N As Integer 'premium payment term
        Dim P As Double
        Dim prem_AB_B As Double 'annual basic premium
        Dim UL As Double
        Dim KK As Double
        Dim B1 As Double
        Dim Terminal_Bonus As Double
        Dim QQ As Double
        Dim HH As Double
        Dim m As Double
        Dim pp_fq As Double
        Dim act_int As Double
        Dim EXP_MULT As Double 'Expense Multiplier
        Dim vol_disc_prem As Double
        Dim Free_Loot As Double
        Dim SAOption As Integer

        '--------------------------------------------------------------
        ' Variable declaration Block
        '-----------------------------------------------------------------
        Dim i2 As Double
        Dim int_occ As Double
        Dim int_accuUW As Double
        Dim guaranteed_MB As Double
        Dim guaranteedMB_Macro As Double
        Dim lic As Double
        Dim Salch As String
        Dim SAGMB As Double
        Dim StrID As String
        Dim arrGMBTableValue As Double()
        Dim update_policy_effect As Int16
        Dim i As Integer 'simple counter variable
        Dim k, t As Integer

        ' Declares indexes 0 and 1. Only index 0 is created and filled below.
        Dim outputParams(1) As TraditionalOutputParameters
        Dim TBOptionFac As Double
        Dim TBoptionFac_Old As Double
        Dim TB_Ageing_factor As Double ' TB ageing factor
        Dim Uwg_pf As Double

        Dim loading_flag As Integer
        Dim age_rating As Int16
        Dim SB_Factor As Double
        Dim init_exp As Double
        Dim init_prem_exp As Double
        Dim init_sa_exp As Double
        Dim ren_exp As Double
        Dim ren_exp_P As Double
        Dim prem_exp_rate As Double
        Dim prem_exp_rate_P As Double
        Dim prem_exp As Double
        Dim prem_exp_P As Double
        Dim prem_exp_months As Double
        Dim PolicyFee As Double
        Dim exp_mult_int As Integer
        Dim exp_pa As Double
        Dim pol_year As Integer
        Dim next_pol_year As Integer
        Dim mort_age As Integer
        Dim att_age As Integer
        Dim mort_mult As Double
        Dim mort_mult_P As Double
        Dim mort_mth As Double
        Dim mort_mth_P As Double
        Dim prem_due As Integer

        Dim scenario As Integer
        Dim ScenarioRate() As Double
        Dim AssetMix() As Double
        Dim net_return As Double
        Dim int_mth As Double
        Dim equity_rate As Double
        Dim infl_rate As Double
        Dim int_add As Double
        Dim adj_rate As Double
        Dim annuity_fac As Double
        Dim annuity_rate As Double
        Dim eq_yield As Object
        Dim blended_yield As Object
        Dim first_mth As Integer
        Dim charge_mth As Double
        Dim scen_rate As Double
        Dim fund_rate As Double
        Dim fund_rate_net As Double
        Dim fund_rate_mth As Double
        Dim exp_infl_fac As Double
        Dim ren_exp_infl As Double
        Dim bonus_pct As Double
        Dim bonus_flag As Double
        Dim AggregateBonus As Double
        Dim Excess_AS As Double
        Dim TB_Rate As Double

        Dim SB_Flag() As Double
        Dim PolYear() As Double
        Dim MonthNo() As Double
        Dim InForce() As Double
        Dim InForce_P() As Double
        Dim PolicyExp() As Double
        Dim ModalPrem() As Double
        Dim PremPaid() As Double
        Dim CumPrem() As Double
        Dim Deaths() As Double
        Dim Survivors() As Double
        Dim Deaths_P() As Double
        Dim Survivors_P() As Double
        Dim Commission() As Double
        Dim Commission_1() As Double
        Dim UnPaidClm() As Double
        Dim GMB_Arr() As Double
        Dim DeathClaims_P() As Double
        Dim Outgo_P() As Double
        Dim DeathClaims() As Double
        Dim Deaths_Res() As Double
        Dim Outgo() As Double
        Dim premium_earned() As Double
        Dim Expenses_pp() As Double
        Dim SB_Paid() As Double
        Dim Maturity_P() As Double
        Dim Maturity_Res() As Double
        Dim Maturity() As Double
        Dim TotalExp_pp() As Double
        Dim OpeningFund() As Double
        Dim TotalExp() As Double
        Dim Expenses() As Double
        Dim ResFactor() As Double
        Dim Mortality_Claims() As Double
        Dim ReserveBOM() As Double
        Dim Protfund_Interest() As Double
        Dim FundCharge() As Double
        Dim FundBeforeClaims() As Double
        Dim FundAfterClaims() As Double
        Dim BonusRate_Arr() As Double
        Dim AccBonus() As Double
        Dim CumSB() As Double
        Dim SH_Transfer() As Double
        Dim Tax_Transfer() As Double
        Dim ReserveEOM() As Double
        Dim ReserveEOM_pp() As Double
        Dim MaturityPayout() As Double
        Dim CashFlow_Bonus() As Double
        Dim CashFlow_Guar() As Double
        Dim UDiscInt() As Double
        Dim SB_pp() As Double
        Dim DeathBenefit_Min() As Double
        Dim FundAfterClaims_pp() As Double
        Dim SH_Transfer_pp() As Double
        Dim Tax_Transfer_pp() As Double
        Dim DeathBenefit() As Double
        Dim FundBeforeClaims_pp() As Double
        Dim ExcessFund() As Double
        Dim Term_TB() As Double

        outputParams(0) = New TraditionalOutputParameters()

        ' Both factors are fixed at 1.0, so the check below always sets TB_Ageing_factor to 1.
        TBOptionFac = 1.0#
        TBoptionFac_Old = 1.0#
        If TBOptionFac = TBoptionFac_Old Then
            TB_Ageing_factor = 1.0#
        Else
            TB_Ageing_factor = TBOptionFac
        End If

        ' With both factors at 1.0 the loop runs from 1 to 1, and the Exit For at the end leaves
        ' after the first pass in any case.
        For update_policy_effect = TB_Ageing_factor To TB_Ageing_factor + TBoptionFac_Old - TBOptionFac

            Dim prem_ageing_factor As Double = 1.0#  ' PREM AGEING FACTOR
            Uwg_pf = 1.0#

            Dim prem_occ As Double, term_occ As Double, Bonuscalc As Double
            SAOption = ebiInput.SAOption
            age = ebiInput.Age
            ' The term is counted in months from here on. For example, a 10-year term gives 120,
            ' so each array below gets indexes 0 to 120 and index 0 is never filled.
            term = ebiInput.Term * 12
            term_occ = term
            Dim basisocc As Integer

            basisocc = ebiInput.Term 'Basicterm           
            N = ebiInput.PremiumPaymentTerm 'PremiumPaymentTerm
            Dim PPterm_month As Integer
            PPterm_month = N * 12
            GUMA = ebiInput.AnnualPremium
            prem_AB_B = ebiInput.AnnualPremium
            P = 1.0
            UL = 0.2
            prem_occ = ebiInput.PremiumPaymentFrequency
            m = 0.001
            QQ = 0.0025
            KK = 0.1352
            HH = 0.1
            ' Equals KK + (1 - KK) * HH = 0.1352 + 0.8648 * 0.1 = 0.22168. ExcessFund keeps the
            ' remaining 0.77832 share, and the death claim adds the 0.22168 share back.
            pp_fq = KK + ((1 - KK) / (1 / HH))
            ' Both IIf branches give the same value in each of these three lines, so the rates do
            ' not depend on the premium payment term.
            int_occ = IIf(ebiInput.PremiumPaymentTerm = 1, 0.015, 0.015)
            int_accuUW = IIf(ebiInput.PremiumPaymentTerm = 1, 0.0045, 0.0045)
            i2 = IIf(ebiInput.PremiumPaymentTerm = 1, 0.0025, 0.0025)
            act_int = 0.0
            Free_Loot = 0.029
            vol_disc_prem = 0.064
            B1 = 1.0
            EXP_MULT = IIf(N = 5, 2, IIf(N = 10, 4, 5))
            Salch = ebiInput.SalesChannel

            loading_flag = 0
            ' ReDim zero-fills every array. Any month a branch skips therefore reads as 0, which
            ' SB_pp and the bonus arrays rely on.
            ReDim SB_Flag(term_occ)
            ReDim PolYear(term_occ)
            ReDim MonthNo(term_occ)
            ReDim InForce(term_occ)
            ReDim InForce_P(term_occ)
            ReDim PolicyExp(term_occ)
            ReDim ModalPrem(term_occ)
            ReDim PremPaid(term_occ)
            ReDim CumPrem(term_occ)
            ReDim Deaths(term_occ)
            ReDim Survivors(term_occ)
            ReDim Deaths_P(term_occ)
            ReDim Survivors_P(term_occ)
            ReDim Commission(term_occ)
            ReDim Commission_1(term_occ)
            ReDim UnPaidClm(term_occ)
            ReDim GMB_Arr(term_occ)
            ReDim DeathClaims_P(term_occ)
            ReDim Outgo_P(term_occ)
            ReDim DeathClaims(term_occ)
            ReDim Deaths_Res(term_occ)
            ReDim Outgo(term_occ)
            ReDim premium_earned(term_occ)
            ReDim Expenses_pp(term_occ)
            ReDim SB_Paid(term_occ)
            ReDim Maturity_P(term_occ)
            ReDim Maturity_Res(term_occ)
            ReDim Maturity(term_occ)
            ReDim TotalExp_pp(term_occ)
            ReDim OpeningFund(term_occ)
            ReDim TotalExp(term_occ)
            ReDim Expenses(term_occ)
            ReDim ResFactor(term_occ)
            ReDim Mortality_Claims(term_occ)
            ReDim ReserveBOM(term_occ)
            ReDim Protfund_Interest(term_occ)
            ReDim FundCharge(term_occ)
            ReDim FundBeforeClaims(term_occ)
            ReDim FundAfterClaims(term_occ)
            ReDim BonusRate_Arr(term_occ)
            ReDim AccBonus(term_occ)
            ReDim CumSB(term_occ)
            ReDim SH_Transfer(term_occ)
            ReDim Tax_Transfer(term_occ)
            ReDim ReserveEOM(term_occ)
            ReDim ReserveEOM_pp(term_occ)
            ReDim MaturityPayout(term_occ)
            ReDim CashFlow_Bonus(term_occ)
            ReDim CashFlow_Guar(term_occ)
            ReDim UDiscInt(term_occ)
            ReDim SB_pp(term_occ)
            ReDim DeathBenefit_Min(term_occ)
            ReDim FundAfterClaims_pp(term_occ)
            ReDim SH_Transfer_pp(term_occ)
            ReDim Tax_Transfer_pp(term_occ)
            ReDim DeathBenefit(term_occ)
            ReDim FundBeforeClaims_pp(term_occ)
            ReDim ExcessFund(term_occ)
            ReDim Term_TB(term_occ)

            ' The age addition applies to mortality only. ToUpper makes the match
            ' case-insensitive, and any other value, including Nothing-free text such as "Female",
            ' gets 4.
            If ebiInput.Gender.ToUpper() = "MALE" Then
                age_rating = 6
            Else
                age_rating = 4
            End If

            ' Builds the table key from four zero-padded two-digit fields. For example, option 10,
            ' age 35, N 5 and term 10 give "10350510". A value of 100 or more widens its field.
            StrID = SAOption.ToString("00") & age.ToString("00") & N.ToString("00") & basisocc.ToString("00")
            arrGMBTableValue = getGMBTableValue(productID, StrID, N, ebiInput.Age, ebiInput.AnnualPremium, ebiInput.Gender, ebiInput.Term, ebiInput.PremiumPaymentFrequency)
            ' Element 3 of the table result is the guaranteed maturity benefit. Elements 0 and 1
            ' are read into SAGMB and guaranteedMB_Macro.
            guaranteed_MB = arrGMBTableValue(3)
            outputParams(0).GuaranteedMaturityBenefit = guaranteed_MB
            ' For example, an option of 10 on a 50,000 premium gives 500,000, which is used unless
            ' the table benefit is larger.
            GMB = Math.Max(ebiInput.SAOption * ebiInput.AnnualPremium, guaranteed_MB)
            SAGMB = arrGMBTableValue(0)
            guaranteedMB_Macro = arrGMBTableValue(1)
            SB_Factor = IIf(N = 1, 0, IIf(N = 5, 0, 1 / arrGMBTableValue(3))) * prem_AB_B
            init_exp = 37
            init_prem_exp = IIf(N = 1, 0.00508, 0.0508) * prem_AB_B
            init_sa_exp = 0.0002 * GMB
            ren_exp = 20
            prem_exp_rate = 0.0021
            prem_exp_rate_P = 0.00231
            ren_exp_P = 22
            ' Per-premium expense applies only in months 1 to 36.
            prem_exp_months = 36
            PolicyFee = 194
            exp_mult_int = 1

            ' First pass fills the decrement, premium, commission, expense and survival-benefit
            ' arrays that the fund loop below reads.
            For i = 1 To term_occ
                PolYear(i) = ExcelRound1(i / 12)
                MonthNo(i) = i
                pol_year = ExcelRound1(i / 12)
                next_pol_year = ExcelRound1((i + 1) / 12)
                ' Overwritten by the branch below. The gender addition applies only while the
                ' attained age is under 99. For example, a male aged 40 in policy year 1 uses
                ' mortality age 46.
                mort_age = age + age_rating + pol_year - 1
                att_age = age + pol_year - 1
                If age + pol_year - 1 < 99 Then
                    mort_age = age + age_rating + pol_year - 1
                Else
                    mort_age = age + pol_year - 1
                End If

                If mort_age = 100 Then
                    mort_mult = 1
                Else
                    mort_mult = IIf(Math.Min(pol_year, 2) = 1, IIf(loading_flag = 1, 2, 1.5), IIf(loading_flag = 1, 2, 1.5))
                End If
                If mort_age = 100 Then
                    mort_mult_P = 1
                Else
                    mort_mult_P = IIf(Math.Min(pol_year, 2) = 1, IIf(loading_flag = 1, 2, 1.5), IIf(loading_flag = 1, 2, 1.5)) * 1.1
                End If

                lic = getLICValue(productID, mort_age, N)
                ' Turns the yearly rate into a monthly one: 1 - (1 - q * mult)^(1/12). For
                ' example, lic 0.002 and mult 1.5 give q 0.003, or about 0.00025 per month. If q *
                ' mult exceeds 1, the base is negative and ^ returns NaN.
                mort_mth = (1 - (1 - lic * mort_mult) ^ (1 / 12)) * Uwg_pf
                mort_mth_P = (1 - (1 - lic * mort_mult_P) ^ (1 / 12)) * Uwg_pf

                ' Each stream starts with one life and carries the previous month's survivors
                ' forward.
                If i = 1 Then
                    InForce(i) = 1
                    InForce_P(i) = 1
                Else
                    InForce(i) = Survivors(i - 1)
                    InForce_P(i) = Survivors_P(i - 1)
                End If

                ' Every case gives 20 per year, so PolicyExp is 20 / 12, about 1.667, each month
                ' before inflation.
                Select Case PolYear(i)
                    Case 1
                        exp_pa = 20 * exp_mult_int
                    Case 2
                        exp_pa = 20 * exp_mult_int
                    Case 3
                        exp_pa = 20 * exp_mult_int
                    Case Else
                        exp_pa = 20 * exp_mult_int
                End Select
                PolicyExp(i) = exp_pa / 12

                ' And binds tighter than Or. Annual premiums (prem_occ 1) fall due in months 1,
                ' 13, 25 and so on below PPterm_month. Quarterly premiums use months 1, 4, 7 and
                ' so on. For monthly premiums, i Mod 1 is never 1, so only the second clause
                ' applies, covering months 1 to PPterm_month.
                If i Mod (12 / prem_occ) = 1 And i < PPterm_month Or prem_occ = 12 And i <= PPterm_month Then
                    prem_due = 1
                Else
                    prem_due = 0
                End If
                ' Each instalment is the annual premium divided by the frequency. For example,
                ' 50,000 paid quarterly gives 12,500 in each due month.
                ModalPrem(i) = prem_AB_B / prem_occ * prem_due
                PremPaid(i) = prem_AB_B / prem_occ * prem_due

                ' Counted per policy, not weighted by lives in force. It feeds the
                ' 105%-of-premiums floor on the death benefit.
                If i = 1 Then
                    CumPrem(i) = PremPaid(i)
                Else
                    CumPrem(i) = PremPaid(i) + CumPrem(i - 1)
                End If

                ' Flags are set only in months 1, 13, 25 and so on, from year SB_ST_YR. Terms
                ' other than 5, 10 or 15 leave every flag at 0.
                If PolYear(i) >= SB_ST_YR And i Mod 12 = 1 Then
                    If basisocc = 5 Then
                        SB_Flag(i) = IIf(PolYear(i) = 5, 1, 0)
                    ElseIf basisocc = 10 Then
                        SB_Flag(i) = IIf(PolYear(i) = 6 Or PolYear(i) = 9 Or PolYear(i) = 10, 1, 0)
                    ElseIf basisocc = 15 Then
                        SB_Flag(i) = IIf(PolYear(i) = 7 Or PolYear(i) = 10 Or PolYear(i) = 13 Or PolYear(i) = 15, 1, 0)
                    End If
                End If

                ' Deaths in each stream are the lives in force times that stream's monthly rate.
                Deaths(i) = InForce(i) * mort_mth
                Survivors(i) = InForce(i) - Deaths(i)
                Deaths_P(i) = InForce_P(i) * mort_mth_P
                Survivors_P(i) = InForce_P(i) - Deaths_P(i)
                ' The commission rate comes from the sales channel, the premium term and the
                ' policy year capped at 5. It is applied only in months when a premium is due.
                Commission(i) = COMM_AB(Salch, N, Math.Min(pol_year, 5)) * ModalPrem(i)
                Commission_1(i) = COMM_AB(Salch, N, Math.Min(pol_year, 5)) * prem_AB_B / prem_occ * prem_due
                GMB_Arr(i) = GMB

                If i = term Then
                    ' GMB_Arr holds GMB in every month, so the ratio is 1 unless GMB is 0.
                    DeathClaims_P(i) = Deaths_P(i) * GMB_Arr(i) / GMB
                    Outgo_P(i) = Deaths_P(i) + Survivors_P(i)
                    Maturity_P(i) = Survivors_P(i)
                    DeathClaims(i) = Deaths_Res(i) * GMB_Arr(i) / GMB
                    Outgo(i) = Deaths_Res(i) + Maturity_Res(i)
                    Maturity(i) = Survivors(i)
                ElseIf i < term Then
                    DeathClaims_P(i) = Deaths_P(i) * GMB_Arr(i) / GMB
                    Outgo_P(i) = Deaths_P(i)
                    DeathClaims(i) = Deaths_Res(i) * GMB_Arr(i) / GMB
                    Outgo(i) = Deaths_Res(i)
                End If

                premium_earned(i) = ModalPrem(i) * InForce(i)

                ' For example, a 50,000 premium gives 0.0021 / 12 * 50,000 = 8.75 per month.
                If i <= prem_exp_months Then
                    prem_exp = prem_exp_rate / 12 * prem_AB_B
                    prem_exp_P = prem_exp_rate_P / 12 * prem_AB_B
                Else
                    prem_exp = 0
                    prem_exp_P = 0
                End If

                If i = 1 Then
                    Expenses_pp(i) = init_exp + init_prem_exp + init_sa_exp + Commission(i) + prem_exp
                ElseIf i <= term Then
                    Expenses_pp(i) = Commission(i) + prem_exp
                End If

                ' Requires PolYear(i) < basisocc, so a flag in the final policy year, such as year
                ' 10 on a 10-year term, produces no payment. SB_Paid is weighted by lives in
                ' force, while SB_pp is per policy.
                If PolYear(i) >= SB_ST_YR And PolYear(i) < basisocc And i Mod 12 = 1 And loading_flag = 0 Then
                    SB_Paid(i) = guaranteed_MB * SB_Factor * InForce(i) * SB_Flag(i)
                    SB_pp(i) = guaranteed_MB * SB_Factor * SB_Flag(i)
                Else
                    SB_Paid(i) = 0
                End If
            Next

            scenario = iscenario
            ReDim ScenarioRate(4)
            ' The five weights sum to 1.0, and every scenario rate is iscenario / 100.
            AssetMix = New Double() {0.1, 0.45, 0.22, 0.03, 0.2}
            ScenarioRate(0) = iscenario / 100
            ScenarioRate(1) = iscenario / 100
            ScenarioRate(2) = iscenario / 100
            ScenarioRate(3) = iscenario / 100
            ScenarioRate(4) = iscenario / 100
            net_return = SumProduct(ScenarioRate, AssetMix) - m
            ' Converts the yearly net return into a compound monthly rate. For example, 0.079
            ' gives about 0.00636.
            int_mth = (1 + net_return) ^ (1 / 12) - 1
            equity_rate = ScenarioRate(0)
            ' Renewal expense inflation is the equity rate less int_occ, floored at 0. Scenario 8
            ' gives 0.065, and scenario 4 gives 0.025.
            infl_rate = Math.Max(equity_rate - int_occ, 0)
            int_add = 0
            annuity_fac = 17.81
            annuity_rate = 1 / annuity_fac
            eq_yield = ScenarioRate(0) * 0.7
            blended_yield = UL * 0.8 * annuity_rate + (1 - UL) * eq_yield
            adj_rate = -0.000144282987085902

            ' Second pass rolls the fund month by month. Each month starts from the previous
            ' month's ReserveEOM.
            For k = 1 To term_occ
                If k = 1 Then
                    first_mth = 1
                Else
                    first_mth = 0
                End If

                ' About 0.000209 per month, the monthly equivalent of a yearly charge of i2 +
                ' act_int (0.0025).
                charge_mth = 1 - (1 - i2 - act_int) ^ (1 / 12)
                scen_rate = IIf(iscenario = 4, 0.04, IIf(iscenario = 6, 0.06, IIf(iscenario = 8, 0.08, 0.1)))
                ' UL is 0 for N = 1 when the term is 5 or the scenario is 4 or 6, and 0.2
                ' otherwise.
                UL = IIf(N = 1, IIf(basisocc = 5 Or iscenario = 4 Or iscenario = 6, 0, 0.2), 0.2)

                If N = 1 Then
                    If iscenario = 4 Then
                        fund_rate = IIf(UL = 0, (1 - UL) * 0.7 * iscenario / 100 + UL * 0.2 * iscenario / 100, 0)
                    ElseIf iscenario = 6 Then
                        fund_rate = IIf(UL = 0, (1 - UL) * 0.7 * iscenario / 100 + UL * 0.2 * iscenario / 100, 0)
                    ElseIf iscenario = 8 Then
                        fund_rate = (1 - UL) * 0.7 * iscenario / 100 + UL * 0.2 * iscenario / 100
                    ElseIf iscenario = 8.35 Then
                        fund_rate = IIf(UL = 0, 0.056839999999999995, 0.0593)
                    ElseIf iscenario = 10 Then
                        fund_rate = (1 - UL) * 0.7 * iscenario / 100 + UL * 0.2 * iscenario / 100
                    End If
                Else
                    If iscenario = 4 Then
                        ' Blend of 0.7 and 0.2 multiples of the scenario rate. For example,
                        ' scenario 8 with UL 0.2 gives 0.8 * 0.7 * 0.08 + 0.2 * 0.2 * 0.08 =
                        ' 0.048. A scenario not listed leaves fund_rate at its earlier value,
                        ' which starts at 0.
                        fund_rate = (1 - UL) * 0.7 * iscenario / 100 + UL * 0.2 * iscenario / 100
                    ElseIf iscenario = 6 Then
                        fund_rate = (1 - UL) * 0.7 * iscenario / 100 + UL * 0.2 * iscenario / 100
                    ElseIf iscenario = 8 Then
                        fund_rate = (1 - UL) * 0.7 * iscenario / 100 + UL * 0.2 * iscenario / 100
                    ElseIf iscenario = 8.62 Then
                        fund_rate = 0.0572557170129141
                    ElseIf iscenario = 10 Then
                        fund_rate = (1 - UL) * 0.7 * iscenario / 100 + UL * 0.2 * iscenario / 100
                    End If
                End If

                ' scen_rate takes only 0.04, 0.06, 0.08 or 0.1, so the last term is 0 and only
                ' 0.0025 is taken off. For example, 0.048 becomes 0.0455, about 0.00371 a month on
                ' the next line.
                fund_rate_net = fund_rate - 0.0025 - IIf(scen_rate = 0.0862, 1, 0) * -0.000144282987085902
                fund_rate_mth = (1 + fund_rate_net) ^ (1 / 12) - 1
                infl_rate = Math.Max(equity_rate - int_occ, 0)

                ' exp_infl_fac persists across months. It is reset to 1 here and then grows by the
                ' monthly equivalent of infl_rate, so each 12 months compound to 1 + infl_rate.
                If k = 1 Then
                    exp_infl_fac = 1
                    ren_exp_infl = PolicyExp(k) * exp_infl_fac
                    TotalExp_pp(k) = Expenses_pp(k) + ren_exp_infl
                    OpeningFund(k) = 0
                ElseIf k <= term Then
                    exp_infl_fac *= 1 + ((1 + infl_rate) ^ (1 / 12) - 1)
                    ren_exp_infl = PolicyExp(k) * exp_infl_fac
                    TotalExp_pp(k) = Expenses_pp(k) + ren_exp_infl
                    OpeningFund(k) = ReserveEOM(k - 1)
                End If

                TotalExp(k) = TotalExp_pp(k) * InForce(k)
                Expenses(k) = TotalExp_pp(k) * InForce(k)

                If first_mth = 1 And k <= term Then
                    For t = k To term
                        If t < term Then
                            ' Res starts at month t + 1. For example, at t = term - 1 it uses only
                            ' Outgo_P(term), which equals Survivors_P(term - 1), times 1 / (1 +
                            ' fund_rate_mth). The factor is therefore about 0.9963 at 0.00371.
                            ResFactor(t) = Res(Outgo_P, t, term, "EOP", fund_rate_mth) / Survivors_P(t)
                        ElseIf t = term Then
                            ResFactor(t) = 1
                        Else
                            ResFactor(t) = 0
                        End If
                    Next
                End If

                bonus_pct = bonusRate * 100

                If k = 1 Then
                    DeathBenefit(k) = GMB_Arr(k)
                    ' The death benefit is floored at 105% of premiums paid to date. For example,
                    ' 200,000 paid gives a floor of 210,000.
                    DeathBenefit_Min(k) = Math.Max(DeathBenefit(k), 1.05 * CumPrem(k))
                    AggregateBonus = 0
                ElseIf k <= term Then
                    DeathBenefit(k) = GMB_Arr(k) + AccBonus(k - 1)
                    DeathBenefit_Min(k) = Math.Max(DeathBenefit(k), 1.05 * CumPrem(k))
                End If

                If k <= term Then
                    premium_earned(k) = ModalPrem(k) * InForce(k)
                    ' The opening fund plus premiums received, less expenses and survival benefits
                    ' paid. All are totals over lives in force.
                    ReserveBOM(k) = OpeningFund(k) + premium_earned(k) - Expenses(k) - SB_Paid(k)
                    Protfund_Interest(k) = ReserveBOM(k) * int_mth + int_add * B1
                    FundCharge(k) = (ReserveBOM(k) + Protfund_Interest(k)) * charge_mth
                    FundBeforeClaims(k) = ReserveBOM(k) + Protfund_Interest(k) - FundCharge(k)
                    FundBeforeClaims_pp(k) = FundBeforeClaims(k) / InForce(k)
                    ' The per-policy fund above the current death benefit plus PolicyFee, floored
                    ' at 0, with the 0.77832 share kept. DeathBenefit(k) still holds GMB plus the
                    ' prior bonus at this point.
                    ExcessFund(k) = Math.Max(FundBeforeClaims_pp(k) - DeathBenefit(k) - PolicyFee, 0) * (1 - pp_fq)
                    If Not (k = 1) Then
                        DeathBenefit(k) = GMB_Arr(k) + AccBonus(k - 1) + ExcessFund(k)
                        DeathBenefit_Min(k) = Math.Max(DeathBenefit(k), 1.05 * CumPrem(k))
                    End If
                    ' ExcessFund / (1 - pp_fq) * pp_fq restores the 0.22168 share of the raw
                    ' excess. Each death therefore pays the floored benefit, the fee and that
                    ' share, on top of the 0.77832 share already in DeathBenefit after month 1.
                    Mortality_Claims(k) = (DeathBenefit_Min(k) + PolicyFee + ExcessFund(k) / (1 - pp_fq) * pp_fq) * Deaths(k)
                    FundAfterClaims(k) = FundBeforeClaims(k) - Mortality_Claims(k)
                    ' Per-policy fund of the lives still in force after this month's deaths.
                    FundAfterClaims_pp(k) = FundAfterClaims(k) / (InForce(k) - Deaths(k))
                End If

                ' True only in months 12, 24, 36 and so on up to the term, because P is 1.
                If k Mod 12 = 0 And k <= term And k / 12 >= P Then
                    bonus_flag = 1
                Else
                    bonus_flag = 0
                End If

                If bonus_flag = 1 Then
                    BonusRate_Arr(k) = bonus_pct
                End If

                If k < 12 Then
                    AggregateBonus = 0
                    Bonuscalc = 0
                Else
                    ' Compound bonus on the guaranteed maturity benefit plus earlier bonuses. For
                    ' example, with 100,000 at 3%, year 1 adds 3,000 and year 2 adds 103,000 * 3%
                    ' = 3,090, giving 6,090.
                    Bonuscalc = (guaranteed_MB + AccBonus(k - 1)) * BonusRate_Arr(k) / 100 * bonus_flag
                    AggregateBonus += Bonuscalc
                End If
                AccBonus(k) = AggregateBonus

                ' Per-policy running total of survival benefits, held at 0 through month SB_ST_YR
                ' * 12.
                If k <= SB_ST_YR * 12 Then
                    CumSB(k) = 0
                Else
                    CumSB(k) = CumSB(k - 1) + SB_Paid(k) / InForce(k)
                End If

                SH_Transfer(k) = Bonuscalc * ResFactor(k) / (1 - pp_fq) * KK * (InForce(k) - Deaths(k))
                Tax_Transfer(k) = Bonuscalc * ResFactor(k) / (1 - HH) * HH * (InForce(k) - Deaths(k))
                SH_Transfer_pp(k) = SH_Transfer(k) / (InForce(k) - Deaths(k))
                Tax_Transfer_pp(k) = Tax_Transfer(k) / (InForce(k) - Deaths(k))

                If k = term Then
                    ' Per-policy fund left at maturity after the guaranteed benefit, bonuses and
                    ' this month's transfers, floored at 0. It is split 0.1352 to SH_Transfer,
                    ' 0.8648 * 0.1 = 0.08648 to Tax_Transfer and 0.77832 to the terminal bonus,
                    ' and these three shares sum to 1.
                    Excess_AS = Math.Max(0, FundAfterClaims_pp(k) - guaranteed_MB - AccBonus(k) - SH_Transfer_pp(k) - Tax_Transfer_pp(k))
                    SH_Transfer(k) = SH_Transfer(k) + Excess_AS * KK * (InForce(k) - Deaths(k))
                    Tax_Transfer(k) = Tax_Transfer(k) + Excess_AS * (1 - KK) * HH * (InForce(k) - Deaths(k))
                End If

                ReserveEOM(k) = FundAfterClaims(k) - SH_Transfer(k) - Tax_Transfer(k)
                ReserveEOM_pp(k) = ReserveEOM(k) / Survivors(k)

                If k = term Then
                    ' For example, an excess of 10,000 gives a terminal bonus of 7,783.2 per
                    ' policy.
                    Terminal_Bonus = Excess_AS * (1 - KK) * (1 - HH)
                    MaturityPayout(k) = (guaranteed_MB + AccBonus(k) + Terminal_Bonus) * Survivors(k)
                    ' The zero check prevents a 0 / 0 when no payout remains. TB_Rate is the
                    ' terminal bonus as a percentage of the total maturity payout.
                    If MaturityPayout(k) = 0 Then
                        TB_Rate = 0
                    Else
                        TB_Rate = Terminal_Bonus * Survivors(k) / MaturityPayout(k) * 100
                    End If
                Else
                    Terminal_Bonus = 0
                    MaturityPayout(k) = 0
                End If

                If k < term Then
                    ' Per-policy cash flow: premium paid out as a negative, survival benefit
                    ' received as a positive.
                    CashFlow_Bonus(k) = -ModalPrem(k) + SB_pp(k)
                    CashFlow_Guar(k) = -ModalPrem(k) + SB_pp(k)
                ElseIf k = term Then
                    CashFlow_Bonus(k) = -ModalPrem(k) + (Term_TB(k) + AccBonus(k) + Terminal_Bonus)
                    CashFlow_Guar(k) = -ModalPrem(k) + Term_TB(k)
                End If
            Next

            outputParams(0).TerminalBonus = Terminal_Bonus
            ' Assigning to the function name sets the value returned by the Return below, after
            ' Exit For leaves the loop.
            getMacroCalculation_AB = outputParams
            Exit For
        Next
        Return getMacroCalculation_AB
    End Function

    ''' <summary>
    ''' Returns the sum of arr(st + 1) to arr(prd), each paired with a factor of 1 / (1 + intr)^idx.
    ''' The result is raised by one more period of interest unless cf_occ is "EOP". The Object
    ''' parameters are bound at run time.
    ''' </summary>
    Public Shared Function Res(ByVal arr() As Double, ByVal st As Object, ByVal prd As Object, ByVal cf_occ As Object, ByVal intr As Object) As Double
        Dim cf_amt() As Double
        Dim disc_fac() As Double
        Dim idx As Int16

        ' When st is at or past prd there are no later flows, so 0 is returned.
        If st < prd Then
            ' Index 0 of both arrays stays 0. Filled items start at 1, so the first flow is
            ' discounted one full period.
            ReDim cf_amt(prd - st)
            ReDim disc_fac(prd - st)
            ' idx is Int16, so a gap (prd - st) above 32767 overflows.
            For idx = 1 To prd - st
                cf_amt(idx) = arr(st + idx)
                ' For example, intr 0.01 gives factors 0.990099 and 0.980296 for the first two
                ' flows.
                disc_fac(idx) = 1 / (1 + intr) ^ idx
            Next
            If cf_occ = "EOP" Then
                Return SumProduct(cf_amt, disc_fac)
            Else
                Return SumProduct(cf_amt, disc_fac) * (1 + intr)
            End If
        Else
            Return 0
        End If
    End Function

End Class
