' Projects one policy month by month over its whole term under a chosen investment scenario and
' returns a per-year array of excess fund values. Projection_ASENDIF makes two passes over the
' same monthly arrays. The first builds survivorship, premiums, commission, expenses and survival
' benefits; the second rolls the fund forward, applies reversionary and terminal bonuses and takes
' transfers out. The second pass reads arrays filled by the first, and its reserve factors come
' from Res, which discounts the first pass's reserving benefit stream. COMM supplies commission
' rates, sumProduct weights scenario returns by a fixed mix, and ExcelRound1 turns a month count
' into a policy year.
Imports System.Math

Partial Public Class EarlyCashSolution
    Inherits Product

    Public Function Projection_ASENDIF(ByVal EBIInput As TradInputParameter, ByVal iscenario As Integer) As Double()
        Dim sa_mult As Double, x_sa_mult As Double
        Dim prem_mult As Double = 1, prem_mult2 As Double = 1
        Dim start_mult As Double
        Dim ret_prem_ind As Short

        Dim pol_yr As Integer
        Dim pol_term As Double, pol_term_mths As Double
        Dim terms As Integer, prem_pay_term As Integer, prem_pay_term1 As Integer
        Dim premium_paid As Double, Pre_prem As Double, Premium As Double
        Dim invest_rate As Double, investment_inc As Double, prem_pay_mode As Double
        Dim Guar_prof_part_rate As Double, reserve_rate As Double, nmin_anny_rate As Double, annu_fac As Double, nmin_com As Double
        Dim solvency As Double, expense_charges As Double, csr As Double, Surrender_Charges As Double
        Dim Bonus As Double, prem_disc_rate As Double, pwf As Double, ppt_band As Double
        Dim Sales_chnl As String
        Dim Guar_prof_part_rate_prem As Double, TermI As Double
        Dim elem As Integer

        Dim sa_multiply1 As Short
        Dim cs_mort As Integer, cs_mort_scaler As Integer, mort_age As Integer
        Dim GMB_rate As Double, c_DeathBenefit As Double, NSLP As Double, queryMaxBenefit As Double
        Dim ProjAcqCost As Double, ProjMainteCost As Double, riskPremium As Double, CstLoanDbt As Double
        Dim ProjIntrestOnLoan As Double, ProjOpCost As Double, RemPaidPrem As Double, RemPaidPrem1 As Double, ProjIntrOnDthAmnt As Double
        Dim ProjIntrestOnLoan_Mth As Double, ProjOpCost_Mth As Double

        Dim t_year As Integer, PolicyYears As Integer, PolicyYrsNext As Integer
        Dim MortalityRateYr As Double, Mortality_Rate As Double, Mortality_Rate1 As Double
        Dim pol_fee_pp As Double, prem_due_ind As Integer

        Dim m_scenario As Integer
        Dim sum_product_arr As Double(), sum_product_mix As Double()
        Dim invest_inc_rate As Double, invest_inc_rate_mth As Double, Guar_int_rate As Double, inflation_rate As Double
        Dim other_inc As Double, annuity_factor As Double, annuity_rate As Double
        Dim blended_yield As Object, gilt_yield As Object
        Dim disc_adj As Double, disc_rate As Double, disc_rate_mth As Double
        Dim mth As Integer, first_mth As Integer, res_mth As Integer
        Dim charge_rate_mth As Double, infl_factor As Double, pol_fee_infl As Double
        Dim bonus_rate As Double, bonus_ind As Double, bonus_amt As Double, bonus_cum As Double
        Dim terminal_bonus As Double, terminal_bonus_net As Double, terminal_bonus_pct As Double

        Dim PolicyMaturityYears As Double()
        Dim DurYear As Double(), MthNo As Double()
        Dim InForceBOP As Double(), InForceBOP_Res As Double()
        Dim Pol_fee_mth As Double()
        Dim Premium_Due As Double(), premium_allo As Double(), Cum_Premium As Double()
        Dim Deaths As Double(), InForceEOP As Double(), Deaths_Res As Double(), InForceEOP_Res As Double()
        Dim Commission As Double(), Commission_pp As Double(), Coupon_Due As Double()
        Dim SumAssured As Double()
        Dim Death_Outgo_Res_SA As Double(), Benefit_Outgo_Res As Double(), Maturity_Outgo_Res As Double()
        Dim Death_Outgo_SA As Double(), Death_Outgo As Double(), Benefit_Outgo As Double(), Surrender_Outgo As Double(), Maturity_Outgo As Double()
        Dim Premium_Income As Double(), Expense_pp As Double()
        Dim Survival_Benefit As Double(), Survival_Benefit_pp As Double(), Cum_Survival_Benefit As Double()
        Dim Total_Exp_pp As Double(), Total_Exp As Double(), Expense_Outgo As Double()
        Dim Fund_BOP As Double(), Res_Factor As Double(), Death_Claim As Double()
        Dim Fund_Before_Int As Double(), Inv_fund_income_BB As Double(), Fund_Charges As Double(), Fund_After_Chg As Double(), Fund_After_Death As Double()
        Dim Declared_Bonus As Double(), Acc_Bonus As Double()
        Dim Shareholder_Transfer As Double(), Other_Transfer As Double(), Shareholder_Transfer_pp As Double(), Other_Transfer_pp As Double()
        Dim Fund_EOP As Double(), Fund_EOP_pp As Double()
        Dim Maturity_Benefit As Double()
        Dim Net_CF_NonGuar As Double(), Net_CF_Guar As Double(), Net_CF_Total As Double()
        Dim DeathBenefit_BK As Double(), Asset_Share As Double(), SA_Plus_Bonus As Double(), Fund_pp As Double(), Excess_Fund As Double()

        ' Both multipliers start at 1, so start_mult is 1 and the loop below covers only the value
        ' 1; the Return at the end of its body leaves the function on that first pass.
        If prem_mult = prem_mult2 Then
            start_mult = 1
        Else
            start_mult = prem_mult
        End If

        For ret_prem_ind = start_mult To start_mult + prem_mult2 - prem_mult

            sa_mult = 1.0
            x_sa_mult = 1.0
            elem = CInt(Convert.ToDouble(cmbSAMult.Text))
            pol_yr = EBIInput.Age
            ' pol_term is in months, so the monthly array bounds and every later comparison
            ' against pol_term count months; a 10-year term gives 120.
            pol_term = EBIInput.Term * 12
            pol_term_mths = pol_term
            terms = EBIInput.Term
            prem_pay_term = EBIInput.PremiumPaymentTerm
            prem_pay_term1 = prem_pay_term * 12
            ' Pre_prem is the annualised premium, modal premium times payments per year, e.g. 3000
            ' quarterly gives 12000. Premium scales it by the cmbSAMult value and is used as the
            ' sum assured in every month.
            premium_paid = modalPremium * intPremiumFrequency
            Pre_prem = modalPremium * intPremiumFrequency
            Premium = Convert.ToDouble(cmbSAMult.Text) * modalPremium * intPremiumFrequency
            invest_rate = 1.0
            investment_inc = 0.2
            prem_pay_mode = intPremiumFrequency
            Guar_prof_part_rate = 0.001
            reserve_rate = 0.0025
            nmin_anny_rate = 0.1352
            annu_fac = 0.1
            ' nmin_com blends the two rates: 0.1352 + (1 − 0.1352) × 0.1 = 0.22168, the share
            ' withheld from the excess fund in Excess_Fund and added back in Death_Claim.
            nmin_com = nmin_anny_rate + (1 - nmin_anny_rate) / (1 / annu_fac)
            solvency = 0.0133
            expense_charges = 0.0029
            csr = 0.003
            Surrender_Charges = 0
            Bonus = 0.029
            prem_disc_rate = 0.064
            pwf = 1

            If (prem_pay_term = 5) Then
                ppt_band = 2
            ElseIf (prem_pay_term = 7) Then
                ppt_band = 3
            ElseIf (prem_pay_term = 10) Then
                ppt_band = 4
            Else
                ppt_band = 5
            End If

            Sales_chnl = "TIED"
            Guar_prof_part_rate_prem = 0.01
            TermI = prem_pay_term

            ' Arrays start at index 0, but the loops fill only 1 to pol_term_mths, so element 0 of
            ' every monthly array stays zero; PolicyMaturityYears has one slot per policy year
            ' plus slot 0.
            ReDim PolicyMaturityYears(EBIInput.Term)
            ReDim DurYear(pol_term_mths)
            ReDim MthNo(pol_term_mths)
            ReDim InForceBOP(pol_term_mths)
            ReDim InForceBOP_Res(pol_term_mths)
            ReDim Pol_fee_mth(pol_term_mths)
            ReDim Premium_Due(pol_term_mths)
            ReDim premium_allo(pol_term_mths)
            ReDim Cum_Premium(pol_term_mths)
            ReDim Deaths(pol_term_mths)
            ReDim InForceEOP(pol_term_mths)
            ReDim Deaths_Res(pol_term_mths)
            ReDim InForceEOP_Res(pol_term_mths)
            ReDim Commission(pol_term_mths)
            ReDim Commission_pp(pol_term_mths)
            ReDim Coupon_Due(pol_term_mths)
            ReDim SumAssured(pol_term_mths)
            ReDim Death_Outgo_Res_SA(pol_term_mths)
            ReDim Benefit_Outgo_Res(pol_term_mths)
            ReDim Death_Outgo_SA(pol_term_mths)
            ReDim Death_Outgo(pol_term_mths)
            ReDim Benefit_Outgo(pol_term_mths)
            ReDim Premium_Income(pol_term_mths)
            ReDim Expense_pp(pol_term_mths)
            ReDim Survival_Benefit(pol_term_mths)
            ReDim Maturity_Outgo_Res(pol_term_mths)
            ReDim Surrender_Outgo(pol_term_mths)
            ReDim Maturity_Outgo(pol_term_mths)
            ReDim Total_Exp_pp(pol_term_mths)
            ReDim Fund_BOP(pol_term_mths)
            ReDim Total_Exp(pol_term_mths)
            ReDim Expense_Outgo(pol_term_mths)
            ReDim Res_Factor(pol_term_mths)
            ReDim Death_Claim(pol_term_mths)
            ReDim Fund_Before_Int(pol_term_mths)
            ReDim Inv_fund_income_BB(pol_term_mths)
            ReDim Fund_Charges(pol_term_mths)
            ReDim Fund_After_Chg(pol_term_mths)
            ReDim Fund_After_Death(pol_term_mths)
            ReDim Declared_Bonus(pol_term_mths)
            ReDim Acc_Bonus(pol_term_mths)
            ReDim Cum_Survival_Benefit(pol_term_mths)
            ReDim Shareholder_Transfer(pol_term_mths)
            ReDim Other_Transfer(pol_term_mths)
            ReDim Fund_EOP(pol_term_mths)
            ReDim Fund_EOP_pp(pol_term_mths)
            ReDim Maturity_Benefit(pol_term_mths)
            ReDim Net_CF_NonGuar(pol_term_mths)
            ReDim Net_CF_Guar(pol_term_mths)
            ReDim Net_CF_Total(pol_term_mths)
            ReDim Survival_Benefit_pp(pol_term_mths)
            ReDim DeathBenefit_BK(pol_term_mths)
            ReDim Asset_Share(pol_term_mths)
            ReDim Shareholder_Transfer_pp(pol_term_mths)
            ReDim Other_Transfer_pp(pol_term_mths)
            ReDim SA_Plus_Bonus(pol_term_mths)
            ReDim Fund_pp(pol_term_mths)
            ReDim Excess_Fund(pol_term_mths)

            If (EBIInput.Gender.ToUpper = "MALE") Then
                sa_multiply1 = 1
            Else
                sa_multiply1 = -1
            End If

            ' Female lives are rated two years younger. The SAOption and premium-term branches
            ' then floor the rated age and shift it into a row index for CADV_ImpGMBRateTab, each
            ' band with its own block of rows. The floored cs_mort is also the base age for the
            ' mortality lookups below. If SAOption is neither 10 nor 7, cs_mort_scaler keeps its
            ' default of 0.
            If (EBIInput.Gender.ToUpper = "MALE") Then
                cs_mort = EBIInput.Age
            Else
                cs_mort = EBIInput.Age - 2
            End If
            If (EBIInput.SAOption = 10) Then
                If (EBIInput.PremiumPaymentTerm = "5") Then
                    cs_mort = IIf(cs_mort < 3, 3, cs_mort)
                    cs_mort_scaler = cs_mort - 3
                ElseIf (EBIInput.PremiumPaymentTerm = "7") Then
                    cs_mort = IIf(cs_mort < 1, 1, cs_mort)
                    cs_mort_scaler = cs_mort + 51
                Else
                    cs_mort = IIf(cs_mort < 0, 0, cs_mort)
                    cs_mort_scaler = cs_mort + 106
                End If
            ElseIf (EBIInput.SAOption = 7) Then
                If (EBIInput.PremiumPaymentTerm = "5") Then
                    cs_mort = IIf(cs_mort <= 45, 45, cs_mort)
                    cs_mort_scaler = cs_mort - 45 + 161
                ElseIf (EBIInput.PremiumPaymentTerm = "7") Then
                    cs_mort = IIf(cs_mort <= 45, 45, cs_mort)
                    cs_mort_scaler = cs_mort - 45 + 161 + 16
                Else
                    cs_mort = IIf(cs_mort <= 45, 45, cs_mort)
                    cs_mort_scaler = cs_mort - 45 + 161 + 32
                End If
            End If

            ' Column 9 of the looked-up row is the GMB rate; times the annual premium it gives
            ' c_DeathBenefit, the guaranteed amount behind survival benefits, bonus accrual and
            ' the maturity payout.
            Dim traditional_life As New EBIParameters
            GMB_rate = traditional_life.getValueForDArray("CADV_ImpGMBRateTab", cs_mort_scaler, 9)
            c_DeathBenefit = GMB_rate * Pre_prem
            NSLP = traditional_life.getValueForDArray("CADV_ImpGMBRateTab", cs_mort_scaler, 13)

            If (prem_pay_term = 5) Then
                queryMaxBenefit = 40000
            ElseIf (prem_pay_term = 7) Then
                queryMaxBenefit = 35000
            Else
                queryMaxBenefit = 15000
            End If

            ' ProjAcqCost, ProjMainteCost and riskPremium enter only the first month's expense;
            ' ProjIntrestOnLoan is an annual rate charged monthly on the annual premium for the
            ' first ProjIntrOnDthAmnt months.
            ProjAcqCost = 2618
            ProjMainteCost = 0.322 * Pre_prem
            riskPremium = 0.0002 * Premium
            CstLoanDbt = 280.593742285467
            ProjIntrestOnLoan = 0.015
            ProjOpCost = 0.017
            RemPaidPrem = 303
            RemPaidPrem1 = RemPaidPrem / 12
            ProjIntrOnDthAmnt = 36

            ' First pass: t_year counts months from 1 to pol_term_mths and fills survivorship,
            ' premiums, commission, per-policy expense and survival benefit for each.
            For t_year = 1 To pol_term_mths
                ' ExcelRound1 rounds up, so months 1–12 are policy year 1, months 13–24 are year
                ' 2, and so on.
                DurYear(t_year) = ExcelRound1(t_year / 12)
                MthNo(t_year) = t_year
                PolicyYears = ExcelRound1(t_year / 12)
                PolicyYrsNext = ExcelRound1((t_year + 1) / 12)
                mort_age = cs_mort + PolicyYears

                ' mort_age advances only with the policy year, so all 12 months of a year share
                ' one annual rate from CADV_MORTALITY.
                MortalityRateYr = traditional_life.getValueForDArray("CADV_MORTALITY", mort_age, 1)

                If (PolicyYears = 1) Then
                    ' The annual rate q is scaled, then turned monthly with 1 − (1 − q)^(1/12) so
                    ' that twelve months compound back to the scaled annual rate; q = 0.002 gives
                    ' about 0.0001668. The second rate uses heavier factors (1.1 and 0.85 against
                    ' 1 and 0.75) and feeds only the reserving basis.
                    Mortality_Rate = (1 - (1 - MortalityRateYr * 1) ^ (1 / 12)) * x_sa_mult
                    Mortality_Rate1 = (1 - (1 - MortalityRateYr * 1.1) ^ (1 / 12)) * x_sa_mult
                Else
                    Mortality_Rate = (1 - (1 - MortalityRateYr * 0.75) ^ (1 / 12)) * x_sa_mult
                    Mortality_Rate1 = (1 - (1 - MortalityRateYr * 0.85) ^ (1 / 12)) * x_sa_mult
                End If

                ' Both in-force series start at 1 and chain from the previous month's end, so they
                ' hold survival probabilities, not policy counts.
                If (t_year = 1) Then
                    InForceBOP(t_year) = 1
                    InForceBOP_Res(t_year) = 1
                Else
                    InForceBOP(t_year) = InForceEOP(t_year - 1)
                    InForceBOP_Res(t_year) = InForceEOP_Res(t_year - 1)
                End If

                ' The annual policy fee steps down over the first three policy years and stays
                ' flat from year 4; its monthly twelfth is inflated in the second pass.
                Select Case DurYear(t_year)
                    Case 1
                        pol_fee_pp = 280.593742285467
                    Case 2
                        pol_fee_pp = 269.164921865611
                    Case 3
                        pol_fee_pp = 251.547600917222
                    Case Else
                        pol_fee_pp = 236.887022556857
                End Select

                Pol_fee_mth(t_year) = pol_fee_pp / 12

                ' 12 / prem_pay_mode is the gap between payments in months, so a premium falls
                ' where t Mod gap = 1 and t is below the paying term in months. Annual with a
                ' 5-year term pays at months 1, 13, 25, 37 and 49; quarterly pays at 1, 4, 7 and
                ' so on. Monthly gives a gap of 1, where Mod never returns 1, so the second clause
                ' pays every month up to and including the last.
                If (t_year Mod (12 / prem_pay_mode) = 1 And t_year < prem_pay_term1) Or (prem_pay_mode = 12 And t_year <= prem_pay_term1) Then
                    prem_due_ind = 1
                Else
                    prem_due_ind = 0
                End If

                ' Each payment is the annual premium split by frequency, e.g. 12000 quarterly
                ' gives 3000; Cum_Premium accumulates these for the 105% death benefit floor in
                ' the second pass.
                Premium_Due(t_year) = Pre_prem / prem_pay_mode * prem_due_ind
                premium_allo(t_year) = Pre_prem / prem_pay_mode * prem_due_ind

                If (t_year = 1) Then
                    Cum_Premium(t_year) = premium_allo(t_year)
                Else
                    Cum_Premium(t_year) = premium_allo(t_year) + Cum_Premium(t_year - 1)
                End If

                ' Two decrement streams run side by side: Deaths and InForceEOP on the lighter
                ' rates drive cash flows and the fund, while the _Res pair on the heavier rates
                ' drives only reserving.
                Deaths(t_year) = InForceBOP(t_year) * Mortality_Rate
                InForceEOP(t_year) = InForceBOP(t_year) - Deaths(t_year)
                Deaths_Res(t_year) = InForceBOP_Res(t_year) * Mortality_Rate1
                InForceEOP_Res(t_year) = InForceBOP_Res(t_year) - Deaths_Res(t_year)

                ' COMM distinguishes only policy year 1 from later years, so capping the year at 5
                ' leaves the rate unchanged.
                Commission(t_year) = COMM(Sales_chnl, prem_pay_term, Math.Min(PolicyYears, 5)) * Premium_Due(t_year)
                Commission_pp(t_year) = COMM(Sales_chnl, prem_pay_term, Math.Min(PolicyYears, 5)) * Pre_prem / prem_pay_mode * prem_due_ind

                SumAssured(t_year) = Premium

                ' At the final month Benefit_Outgo_Res adds the survivors to that month's deaths,
                ' so the reserving stream pays one unit on death or on reaching maturity; before
                ' then it holds deaths only. Res discounts this stream to build Res_Factor.
                If (t_year = pol_term) Then
                    Death_Outgo_Res_SA(t_year) = Deaths_Res(t_year) * SumAssured(t_year) / Premium
                    Benefit_Outgo_Res(t_year) = Deaths_Res(t_year) + InForceEOP_Res(t_year)
                    Maturity_Outgo_Res(t_year) = InForceEOP_Res(t_year)
                    Death_Outgo_SA(t_year) = Death_Outgo(t_year) * SumAssured(t_year) / Premium
                    Benefit_Outgo(t_year) = Death_Outgo(t_year) + Surrender_Outgo(t_year)
                    Maturity_Outgo(t_year) = InForceEOP(t_year)
                ElseIf (t_year < pol_term) Then
                    Death_Outgo_Res_SA(t_year) = Deaths_Res(t_year) * SumAssured(t_year) / Premium
                    Benefit_Outgo_Res(t_year) = Deaths_Res(t_year)
                    Death_Outgo_SA(t_year) = Death_Outgo(t_year) * SumAssured(t_year) / Premium
                    Benefit_Outgo(t_year) = Death_Outgo(t_year)
                End If

                Premium_Income(t_year) = Premium_Due(t_year) * InForceBOP(t_year)

                ' For the first 36 months, a twelfth of 1.5% of the annual premium is charged each
                ' month; afterwards the charge is zero.
                If (t_year <= ProjIntrOnDthAmnt) Then
                    ProjIntrestOnLoan_Mth = ProjIntrestOnLoan / 12 * Pre_prem
                    ProjOpCost_Mth = ProjOpCost / 12 * Pre_prem
                Else
                    ProjIntrestOnLoan_Mth = 0
                    ProjOpCost_Mth = 0
                End If

                ' Month 1 carries the one-off acquisition, maintenance and risk costs on top of
                ' commission; later months carry commission and loan interest only. The policy fee
                ' is added in the second pass.
                If (t_year = 1) Then
                    Expense_pp(t_year) = ProjAcqCost + ProjMainteCost + riskPremium + Commission(t_year) + ProjIntrestOnLoan_Mth
                ElseIf (t_year <= pol_term) Then
                    Expense_pp(t_year) = Commission(t_year) + ProjIntrestOnLoan_Mth
                End If

                ' Once the policy year passes the premium paying term, each surviving policy gets
                ' 1% of c_DeathBenefit every month. With c_DeathBenefit at 100000 that is 1000 a
                ' month per policy, weighted by InForceBOP in the aggregate series.
                If DurYear(t_year) > TermI Then
                    Survival_Benefit(t_year) = c_DeathBenefit * Guar_prof_part_rate_prem * InForceBOP(t_year)
                    Survival_Benefit_pp(t_year) = Survival_Benefit(t_year) / InForceBOP(t_year)
                Else
                    Survival_Benefit(t_year) = 0
                    Survival_Benefit_pp(t_year) = 0
                End If
            Next

            m_scenario = iscenario
            ReDim sum_product_arr(4)
            sum_product_mix = New Double() {0.1, 0.45, 0.22, 0.03, 0.2}

            ' Scenario 10 uses a separate return in each of the five slots; any other scenario
            ' puts iscenario / 100 in all five, e.g. 8 gives 0.08 throughout.
            If (m_scenario = 10) Then
                sum_product_arr(0) = 0.0862
                sum_product_arr(1) = 0.0912
                sum_product_arr(2) = 0.0957
                sum_product_arr(3) = 0.0722
                sum_product_arr(4) = sum_product_arr(0) + 0.0535
            Else
                sum_product_arr(0) = m_scenario / 100
                sum_product_arr(1) = m_scenario / 100
                sum_product_arr(2) = m_scenario / 100
                sum_product_arr(3) = m_scenario / 100
                sum_product_arr(4) = m_scenario / 100
            End If

            ' The mix weights sum to 1, so a flat 0.08 gives 0.08 − 0.001 = 0.079 a year, about
            ' 0.00636 a month once converted by compounding.
            invest_inc_rate = sumProduct(sum_product_arr, sum_product_mix) - Guar_prof_part_rate
            invest_inc_rate_mth = (1 + invest_inc_rate) ^ (1 / 12) - 1
            Guar_int_rate = sum_product_arr(0)
            ' The first slot's return less solvency, floored at 0: 0.08 − 0.0133 = 0.0667 for
            ' scenario 8.
            inflation_rate = Math.Max(Guar_int_rate - solvency, 0)
            other_inc = 0
            annuity_factor = 17.81
            annuity_rate = 1 / annuity_factor
            gilt_yield = sum_product_arr(0) * 0.7
            ' gilt_yield and blended_yield are Object, so this arithmetic and the CDbl below are
            ' resolved late-bound. For scenario 10 it gives 0.2 × 0.8 / 17.81 + 0.8 × 0.0862 × 0.7
            ' ≈ 0.0573.
            blended_yield = investment_inc * 0.8 * annuity_rate + (1 - investment_inc) * gilt_yield
            disc_adj = -0.000144282987085902

            ' Second pass: inflated expenses, fund roll-forward, bonuses, transfers and maturity
            ' values, built on the first pass's arrays. Fund_BOP for month m reads Fund_EOP of
            ' month m − 1, so months must run in order.
            For mth = 1 To pol_term_mths
                If (mth = 1) Then
                    first_mth = 1
                Else
                    first_mth = 0
                End If

                ' Turns annual csr into a monthly deduction: 1 − 0.997^(1/12) ≈ 0.00025 of the
                ' fund after interest.
                charge_rate_mth = 1 - (1 - csr - Surrender_Charges) ^ (1 / 12)

                ' The first and last slots are equal only in the flat scenarios, which take a
                ' fixed discount rate for 8, 6 or 4. Scenario 10 derives it from blended_yield
                ' instead: about 0.0573 − 0.0025 + 0.000144 ≈ 0.0549.
                If (sum_product_arr(0) = sum_product_arr(4)) Then
                    If (m_scenario = 8) Then
                        disc_rate = 0.0455
                    ElseIf (m_scenario = 6) Then
                        disc_rate = 0.0395
                    ElseIf (m_scenario = 4) Then
                        disc_rate = 0.0255
                    End If
                Else
                    disc_rate = CDbl(blended_yield - reserve_rate - disc_adj)
                End If

                disc_rate_mth = (1 + disc_rate) ^ (1 / 12) - 1
                inflation_rate = Math.Max(Guar_int_rate - solvency, 0)

                ' infl_factor compounds by (1 + inflation_rate)^(1/12) each month, so at 6.67%
                ' month 13 carries 1.0667 and the policy fee grows with it.
                If (mth = 1) Then
                    infl_factor = 1
                    pol_fee_infl = Pol_fee_mth(mth) * infl_factor
                    Total_Exp_pp(mth) = Expense_pp(mth) + pol_fee_infl
                    Fund_BOP(mth) = 0
                ElseIf (mth <= pol_term) Then
                    infl_factor *= 1 + ((1 + inflation_rate) ^ (1 / 12) - 1)
                    pol_fee_infl = Pol_fee_mth(mth) * infl_factor
                    Total_Exp_pp(mth) = Expense_pp(mth) + pol_fee_infl
                    Fund_BOP(mth) = Fund_EOP(mth - 1)
                End If

                Total_Exp(mth) = Total_Exp_pp(mth) * InForceBOP(mth)
                Expense_Outgo(mth) = Total_Exp_pp(mth) * InForceBOP(mth)

                ' Only on month 1, Res_Factor is filled for every month. Each value is the present
                ' value, at the monthly discount rate, of the remaining reserving benefit stream,
                ' divided by that month's survivors on the reserving basis. That makes it a
                ' per-policy reserve for a unit benefit, and it is exactly 1 at maturity.
                If (first_mth = 1 And mth <= pol_term) Then
                    For res_mth = mth To pol_term
                        If (res_mth < pol_term) Then
                            Res_Factor(res_mth) = Res(Benefit_Outgo_Res, res_mth, pol_term, "EOP", disc_rate_mth) / InForceEOP_Res(res_mth)
                        ElseIf (res_mth = pol_term) Then
                            Res_Factor(res_mth) = 1
                        Else
                            Res_Factor(res_mth) = 0
                        End If
                    Next
                End If

                ' Annual reversionary bonus percentage by scenario; only 10, 6, 8 and 4 set a
                ' value.
                If (iscenario = 10) Then
                    bonus_rate = 5.25
                ElseIf (iscenario = 6) Then
                    bonus_rate = 0.125
                ElseIf (iscenario = 8) Then
                    bonus_rate = 3.4000000000000004
                ElseIf (iscenario = 4) Then
                    bonus_rate = 0
                End If

                ' SA_Plus_Bonus starts as the sum assured plus bonus accrued to the previous
                ' month, and the death benefit is the larger of that and 105% of premiums paid so
                ' far.
                If (mth = 1) Then
                    SA_Plus_Bonus(mth) = SumAssured(mth)
                    DeathBenefit_BK(mth) = Math.Max(SA_Plus_Bonus(mth), 1.05 * Cum_Premium(mth))
                    bonus_cum = 0
                ElseIf (mth <= pol_term) Then
                    SA_Plus_Bonus(mth) = SumAssured(mth) + Acc_Bonus(mth - 1)
                    DeathBenefit_BK(mth) = Math.Max(SA_Plus_Bonus(mth), 1.05 * Cum_Premium(mth))
                End If

                ' The opening fund plus premium income, less expenses and survival benefits, earns
                ' one month's investment income and then pays the fund charge. Divided by
                ' InForceBOP this gives a per-policy fund. Any excess over SA_Plus_Bonus, less the
                ' nmin_com share, is Excess_Fund: 110000 against 100000 gives 10000 × 0.77832 =
                ' 7783.2.
                If (mth <= pol_term) Then
                    Premium_Income(mth) = Premium_Due(mth) * InForceBOP(mth)
                    Fund_Before_Int(mth) = Fund_BOP(mth) + Premium_Income(mth) - Expense_Outgo(mth) - Survival_Benefit(mth)
                    Inv_fund_income_BB(mth) = Fund_Before_Int(mth) * invest_inc_rate_mth + other_inc * pwf
                    Fund_Charges(mth) = (Fund_Before_Int(mth) + Inv_fund_income_BB(mth)) * charge_rate_mth
                    Fund_After_Chg(mth) = Fund_Before_Int(mth) + Inv_fund_income_BB(mth) - Fund_Charges(mth)
                    Fund_pp(mth) = Fund_After_Chg(mth) / InForceBOP(mth)
                    Excess_Fund(mth) = Math.Max(Fund_pp(mth) - SA_Plus_Bonus(mth), 0) * (1 - nmin_com)
                    ' At each year end the per-policy excess fund is stored as that policy year's
                    ' result.
                    If (mth Mod 12 = 0) Then
                        PolicyMaturityYears(CInt(mth / 12)) = Excess_Fund(mth)
                    End If
                    ' After month 1 the excess fund is added into SA_Plus_Bonus and the death
                    ' benefit is recomputed, so deaths share in it.
                    If Not (mth = 1) Then
                        SA_Plus_Bonus(mth) = SumAssured(mth) + Acc_Bonus(mth - 1) + Excess_Fund(mth)
                        DeathBenefit_BK(mth) = Math.Max(SA_Plus_Bonus(mth), 1.05 * Cum_Premium(mth))
                    End If
                    ' Excess_Fund / (1 − nmin_com) × nmin_com restores the withheld share of the
                    ' excess, which is added to DeathBenefit_BK for each death. Asset_Share is the
                    ' fund left per policy surviving this month.
                    Death_Claim(mth) = (DeathBenefit_BK(mth) + Excess_Fund(mth) / (1 - nmin_com) * nmin_com) * Deaths(mth)
                    Fund_After_Death(mth) = Fund_After_Chg(mth) - Death_Claim(mth)
                    Asset_Share(mth) = Fund_After_Death(mth) / (InForceBOP(mth) - Deaths(mth))
                End If

                ' With invest_rate at 1.0, a bonus is declared at every year end from the first
                ' year on.
                If (mth Mod 12 = 0 And mth <= pol_term And mth / 12 >= invest_rate) Then
                    bonus_ind = 1
                Else
                    bonus_ind = 0
                End If

                If (bonus_ind = 1) Then
                    Declared_Bonus(mth) = bonus_rate
                End If

                ' bonus_amt is nonzero only in declaration months and compounds on c_DeathBenefit
                ' plus bonus already accrued. With 100000 at 3.4%, year 1 adds 3400 and year 2
                ' adds 103400 × 0.034 = 3515.6. Acc_Bonus carries the running total across months.
                If (mth < 12) Then
                    bonus_cum = 0
                    bonus_amt = 0
                Else
                    bonus_amt = (c_DeathBenefit + Acc_Bonus(mth - 1)) * Declared_Bonus(mth) / 100 * bonus_ind
                    bonus_cum += bonus_amt
                End If

                Acc_Bonus(mth) = bonus_cum

                ' Stays 0 through the premium paying term, then sums the per-policy survival
                ' benefit paid each month.
                If (mth <= TermI * 12) Then
                    Cum_Survival_Benefit(mth) = 0
                Else
                    Cum_Survival_Benefit(mth) = Cum_Survival_Benefit(mth - 1) + Survival_Benefit(mth) / InForceBOP(mth)
                End If

                ' Transfers arise only in bonus months. Each one grosses up the reserved value of
                ' the new bonus by its own divisor, takes nmin_anny_rate or annu_fac of it, and
                ' applies it to survivors after this month's deaths. The _pp versions divide back
                ' to a per-policy amount.
                Shareholder_Transfer(mth) = bonus_amt * Res_Factor(mth) / (1 - nmin_com) * nmin_anny_rate * (InForceBOP(mth) - Deaths(mth))
                Other_Transfer(mth) = bonus_amt * Res_Factor(mth) / (1 - annu_fac) * annu_fac * (InForceBOP(mth) - Deaths(mth))
                Shareholder_Transfer_pp(mth) = Shareholder_Transfer(mth) / (InForceBOP(mth) - Deaths(mth))
                Other_Transfer_pp(mth) = Other_Transfer(mth) / (InForceBOP(mth) - Deaths(mth))

                ' At maturity, any asset share per policy above the guaranteed benefit, accrued
                ' bonus and this month's per-policy transfers becomes terminal_bonus, floored at
                ' 0. Shareholders take nmin_anny_rate of it, and the other transfer takes annu_fac
                ' of the remainder.
                If (mth = pol_term) Then
                    terminal_bonus = Math.Max(0, Asset_Share(mth) - c_DeathBenefit - Acc_Bonus(mth) - Shareholder_Transfer_pp(mth) - Other_Transfer_pp(mth))
                    Shareholder_Transfer(mth) = Shareholder_Transfer(mth) + terminal_bonus * nmin_anny_rate * (InForceBOP(mth) - Deaths(mth))
                    Other_Transfer(mth) = Other_Transfer(mth) + terminal_bonus * (1 - nmin_anny_rate) * annu_fac * (InForceBOP(mth) - Deaths(mth))
                End If

                Fund_EOP(mth) = Fund_After_Death(mth) - Shareholder_Transfer(mth) - Other_Transfer(mth)
                Fund_EOP_pp(mth) = Fund_EOP(mth) / InForceEOP(mth)

                ' The policyholder keeps terminal_bonus × (1 − 0.1352) × (1 − 0.1) = 0.77832 of
                ' it, so 1000 gives 778.32. A zero Maturity_Benefit gives a percentage of 0
                ' instead of a division by zero.
                If (mth = pol_term) Then
                    terminal_bonus_net = terminal_bonus * (1 - nmin_anny_rate) * (1 - annu_fac)
                    Maturity_Benefit(mth) = (c_DeathBenefit + Acc_Bonus(mth) + terminal_bonus_net) * InForceEOP(mth)
                    If (Maturity_Benefit(mth) = 0) Then
                        terminal_bonus_pct = 0
                    Else
                        terminal_bonus_pct = terminal_bonus_net * InForceEOP(mth) / Maturity_Benefit(mth) * 100
                    End If
                Else
                    terminal_bonus_net = 0
                    Maturity_Benefit(mth) = 0
                End If

                ' Per-policy cash flows from the policyholder's side: premiums are negative and
                ' survival benefits positive. At maturity the non-guaranteed series adds bonuses
                ' and the net terminal bonus, while the guaranteed one adds only c_DeathBenefit.
                If (mth < pol_term) Then
                    Net_CF_NonGuar(mth) = -Premium_Due(mth) + Survival_Benefit_pp(mth)
                    Net_CF_Guar(mth) = -Premium_Due(mth) + Survival_Benefit_pp(mth)
                ElseIf (mth = pol_term) Then
                    Net_CF_NonGuar(mth) = -Premium_Due(mth) + (c_DeathBenefit + Acc_Bonus(mth) + terminal_bonus_net) + Survival_Benefit_pp(mth)
                    Net_CF_Guar(mth) = -Premium_Due(mth) + c_DeathBenefit + Survival_Benefit_pp(mth)
                End If
            Next

            ' Slot 0 never gets a year-end value, so it carries the net terminal bonus from the
            ' final month.
            PolicyMaturityYears(0) = terminal_bonus_net
            Return PolicyMaturityYears
        Next

    End Function

#Region "Promulgate products"

    ''' <summary>
    ''' Present value at st of the entries in arr after index st up to prd, discounting the i-th by
    ''' (1 + intr)^i. "EOP" treats flows as end-of-month; any other cf_occ multiplies by (1 + intr),
    ''' moving them one period earlier. Returns 0 when st is not before prd. Example: flows 1 and 1
    ''' at 0.01 give 1/1.01 + 1/1.0201 ≈ 1.9704.
    ''' </summary>
    Public Shared Function Res(ByVal arr() As Double, ByVal st As Integer, ByVal prd As Double, ByVal cf_occ As String, ByVal intr As Double) As Double
        Dim arr1(), arr2() As Double
        Dim i As Short

        If st < prd Then
            ReDim arr1(prd - st)
            ReDim arr2(prd - st)
            For i = 1 To prd - st
                arr1(i) = arr(st + i)
                arr2(i) = 1 / (1 + intr) ^ i
            Next

            If cf_occ = "EOP" Then
                Return sumProduct(arr1, arr2)
            Else
                Return sumProduct(arr1, arr2) * (1 + intr)
            End If
        Else
            Return 0
        End If
    End Function

    ''' <summary>
    ''' Commission rate as a fraction of premium. The first policy year pays 0.1351, 0.1892 or
    ''' 0.2705 for premium terms 5, 7 or 10, and every later year pays 0.05; any other term pays
    ''' 0.05 throughout. Each channel branch returns the same rates, so "TIED" gets the same result
    ''' as "CA" or "BR".
    ''' </summary>
    Public Shared Function COMM(ByVal SALES_CHNL As String, ByVal iPPT As Integer, ByVal iYEAR As Integer) As Double

        If (iPPT = 5) Then
            If (SALES_CHNL = "CA") Then
                If (iYEAR = 1) Then
                    COMM = 0.1351
                Else
                    COMM = 0.05
                End If
            ElseIf (SALES_CHNL = "BR") Then
                If (iYEAR = 1) Then
                    COMM = 0.1351
                Else
                    COMM = 0.05
                End If
            Else
                If (iYEAR = 1) Then
                    COMM = 0.1351
                Else
                    COMM = 0.05
                End If
            End If
        ElseIf (iPPT = 7) Then
            If (SALES_CHNL = "CA") Then
                If (iYEAR = 1) Then
                    COMM = 0.1892
                Else
                    COMM = 0.05
                End If
            ElseIf (SALES_CHNL = "BR") Then
                If (iYEAR = 1) Then
                    COMM = 0.1892
                Else
                    COMM = 0.05
                End If
            Else
                If (iYEAR = 1) Then
                    COMM = 0.1892
                Else
                    COMM = 0.05
                End If
            End If
        ElseIf (iPPT = 10) Then
            If (SALES_CHNL = "CA") Then
                If (iYEAR = 1) Then
                    COMM = 0.2705
                Else
                    COMM = 0.05
                End If
            ElseIf (SALES_CHNL = "BR") Then
                If (iYEAR = 1) Then
                    COMM = 0.2705
                Else
                    COMM = 0.05
                End If
            Else
                If (iYEAR = 1) Then
                    COMM = 0.2705
                Else
                    COMM = 0.05
                End If
            End If
        Else
            If (SALES_CHNL = "CA") Then
                If (iYEAR = 1) Then
                    COMM = 0.05
                Else
                    COMM = 0.05
                End If
            ElseIf (SALES_CHNL = "BR") Then
                If (iYEAR = 1) Then
                    COMM = 0.05
                Else
                    COMM = 0.05
                End If
            Else
                If (iYEAR = 1) Then
                    COMM = 0.05
                Else
                    COMM = 0.05
                End If
            End If
        End If

        COMM = COMM

    End Function

    ''' <summary>
    ''' Dot product over the length of BE_VAL; ASS_MIX must be at least as long, or indexing it
    ''' throws.
    ''' </summary>
    Public Shared Function sumProduct(ByVal BE_VAL() As Double, ByVal ASS_MIX() As Double) As Double

        Dim i As Short, temp As Double

        sumProduct = 0

        For i = 0 To BE_VAL.Length - 1
            temp = BE_VAL(i) * ASS_MIX(i)
            sumProduct += temp
        Next

    End Function

    ''' <summary>
    ''' Rounds up to the next integer. Math.Round gives the nearest value with halves to even, and
    ''' one is added whenever that fell below the input: 1.4 → 2, 2.5 → 3, 1.6 → 2, and whole
    ''' numbers are unchanged.
    ''' </summary>
    Public Function ExcelRound1(ByVal dblAmount As Double) As Integer
        ExcelRound1 = Math.Round(dblAmount)
        If dblAmount > ExcelRound1 Then
            ExcelRound1 += 1
        End If
    End Function

#End Region

End Class
