' Solves for the reversionary bonus rate that brings the projected surplus at term to zero, on
' either the BE basis (be_flg 1 with valn_flg 0) or the valuation basis (be_flg 0 with valn_flg
' 1). Each branch first rolls a fund forward month by month with premiums, expenses, charges,
' investment return and deductions. It then runs the bonus, death-benefit and tax-transfer
' recurrences at a 3.5% seed rate to get GAS_SURP. A secant iteration reruns only the
' bonus-dependent recurrences at new rates until the surplus is zero or stops changing, and stores
' the rate as a percentage. The valuation branch then replays the solved rate to build the
' future-bonus arrays. None of the arrays it uses are declared in the method, so they keep their
' values between calls, and the second pass depends on values left by the first.
Partial Public Class macro


    Sub gs(ByVal be_flg As Integer, ByVal valn_flg As Integer, ByVal c As Integer, ByVal term As Integer)

        If be_flg = 1 And valn_flg = 0 Then

            If BE_Reset = 1 And c <= Pol_TERM_M Then

                ' Compounds the annual rate over c - 1 months; for example, 2% at c = 13 gives
                ' 1.02.
                G_BE_INF_M(c) = (1 + BE_INF_Y) ^ ((c - 1) / 12)

                ' Takes the per-policy value on the BE_POL_ST count and scales it to the
                ' G_BE_POL_ST count, so the projection starts from the same value per policy.
                GAS_ST_IF(c) = ((AS_ST_IF(c) + AS_CHG_PRICE(c)) / BE_POL_ST(c)) * G_BE_POL_ST(c)

                ' Allocates a fresh zero-filled array with indexes 0 to term.
                SUM_ACC_NO_DTHS = New Double(term) {}

                For e = c To Pol_TERM_M

                    If e = c And e <> 1 Then
                        ' When the projection starts after month 1, the month before c takes its
                        ' accrued bonus from ACCD_RB_PP, because the recurrence at e = c reads
                        ' GACCD_RB_PP(c - 1).
                        GACCD_RB_PP(c - 1) = ACCD_RB_PP(c - 1)
                    End If

                    ' The monthly earned rate stays at BE_FER_M within the starting policy year,
                    ' for non-stochastic runs, or while Pol_yr(c) is within DUR_IF.
                    If Pol_yr(c) = Pol_yr(e) Or Stochastic = 0 Or Pol_yr(c) <= DUR_IF Then
                        G_BE_FER_M = BE_FER_M
                    Else
                        G_BE_FER_Y = Debt_Ret - BE_FME
                        ' Turns the annual rate into a monthly one; for example, 4% a year gives
                        ' about 0.3274% a month.
                        G_BE_FER_M = (1 + G_BE_FER_Y) ^ (1 / 12) - 1

                    End If

                    ' The annual renewal premium expense percentage is spread over 12 months of
                    ' ape, and it is charged only up to RenPremExp_endmth.
                    If e <= RenPremExp_endmth Then G_BE_RE_PREM_EXP_PP = BE_RE_PREM_PC / 12 * ape Else G_BE_RE_PREM_EXP_PP = 0


                    If e = 1 Then
                        G_BE_INF_M(e) = 1
                        G_BE_RE_FIXED_M_PP = BE_RE_NFIXED_M_PP(e) * G_BE_INF_M(e)
                        ' Only month 1 carries IE_FIXED_PP, IE_PREM_PP and SD_EXP_PP on top of
                        ' commission and renewal expenses.
                        G_BE_TOT_EXP_PP(e) = IE_FIXED_PP + IE_PREM_PP + SD_EXP_PP + G_COMM_PP(e) + G_BE_RE_PREM_EXP_PP + G_BE_RE_FIXED_M_PP

                    ElseIf e <= Pol_TERM_M Then

                        ' Inflation is recomputed each month as the gap between Debt_Ret and the
                        ' real rate, with a floor of zero, so a real rate above Debt_Ret means no
                        ' inflation.
                        BE_INF_Y = Math.Max(Debt_Ret - BE_Real_Rt, 0.0)
                        G_BE_INF_M(e) = G_BE_INF_M(e - 1) * (1 + (((1 + BE_INF_Y) ^ (1 / 12)) - 1))
                        G_BE_RE_FIXED_M_PP = BE_RE_NFIXED_M_PP(e) * G_BE_INF_M(e)
                        G_BE_TOT_EXP_PP(e) = G_COMM_PP(e) + G_BE_RE_PREM_EXP_PP + G_BE_RE_FIXED_M_PP

                        BE_INF_MTH_TEMP = (1 + BE_INF_Y) ^ (1 / 12) - 1

                        ' Monthly real rate, equal to (1 + i) / (1 + inflation) - 1 written as (i
                        ' - inflation) / (1 + inflation).
                        BE_Real_Rt_m = (G_BE_FER_M - BE_INF_MTH_TEMP) / (1 + BE_INF_MTH_TEMP)

                    End If

                    G_BE_TOT_EXP_IF(e) = G_BE_TOT_EXP_PP(e) * G_BE_POL_ST(e)
                    G_ELC_CHG_IF(e) = ELC_CHG_PM(Q) * G_BE_POL_ST(e)

                    G_PREM_INC_IF(e) = G_PREM_INC_PP(e) * G_BE_POL_ST(e)
                    ' Investment income is earned on the start value after premium, expenses and
                    ' charges have passed through in the same month.
                    GAS_INV_INC_IF(e) = (GAS_ST_IF(e) + G_PREM_INC_IF(e) - G_BE_TOT_EXP_IF(e) - G_ELC_CHG_IF(e)) * G_BE_FER_M
                    ' Deductions are taken after investment income, so the end value works out to
                    ' (start + premium - expenses - charges) * (1 + r) * (1 - AS_dedns_m).
                    GAS_Chg_IF(e) = (GAS_ST_IF(e) + G_PREM_INC_IF(e) - G_BE_TOT_EXP_IF(e) - G_ELC_CHG_IF(e) + GAS_INV_INC_IF(e)) * AS_dedns_m
                    GAS_END_IF(e) = GAS_ST_IF(e) + G_PREM_INC_IF(e) - G_BE_TOT_EXP_IF(e) - G_ELC_CHG_IF(e) + GAS_INV_INC_IF(e) - GAS_Chg_IF(e)


                    ' Chains each month's end value into the next month's start, up to the last
                    ' month of term.
                    If e < Pol_TERM_M Then GAS_ST_IF(e + 1) = GAS_END_IF(e)

                    ' Warning - this uses BE at Pol_TERM_M value and not Ben payment date
                    If e Mod 12 = 0 And e <= Pol_TERM_M And e / 12 >= first_bonyr Then
                        Bon_Dec_Ind = 1
                    Else
                        Bon_Dec_Ind = 0 ' Calculate from purchase
                    End If

                    If e < Pol_TERM_M Then
                        ' The per-policy factor is the value returned by Res from month e to term,
                        ' divided by VAL_POL_END(e); at term it is 1.
                        gas_val_endfac_bonus_pp(e) = Res(VAL_ENDFAC_BONUS_POLS, e, Pol_TERM_M, "EOP", VAL_INT_M) / VAL_POL_END(e)
                    ElseIf e = Pol_TERM_M Then
                        gas_val_endfac_bonus_pp(e) = 1
                    Else
                        gas_val_endfac_bonus_pp(e) = 0
                    End If


                    GAS_ACC_FAC_M = (1 + G_BE_FER_M) * (1 - AS_dedns_m)

                    ACC_NO_DTHS(e) = G_BE_NO_DEATHS(e)

                    ' Tax transfer per unit of declared bonus across surviving policies; for
                    ' example, with TAX_TRNF_RATE = 0.1 and a factor of 1, each unit costs 1 / 0.9
                    ' * 0.1, about 0.111, per survivor.
                    ACC_TAX_TRFR(e) = (gas_val_endfac_bonus_pp(e) / (1 - TAX_TRNF_RATE)) * TAX_TRNF_RATE * (G_BE_POL_ST(e) - G_BE_NO_DEATHS(e))

                    If e = Pol_TERM_M And Proj_Prd > Pol_TERM_M Then
                        ' When the projection runs past term, the reserve deducted in the surplus
                        ' at term is zero; otherwise the field keeps its earlier value.
                        G_ELC_BERES_PP_POL_TERM = 0

                    End If

                    ' Seed bonus rate for the first pass and the secant iteration.
                    SEED_VAL_BON = 0.035

                    If e = 1 Then
                        GACCD_RB_PP(e) = 0
                        GDTH_BEN_PP(e) = Min_Dth_SA(e) + ACRD_GA_PP(e)

                        G_Dth_Outgo(e) = GDTH_BEN_PP(e) * ACC_NO_DTHS(e)

                        G_Tot_Dth_Outgo(e) = G_Dth_Outgo(e)

                        G_DEC_RB_PP(e) = 0

                        G_TAXNTRFR(e) = G_DEC_RB_PP(e) * ACC_TAX_TRFR(e)

                        G_TOT_TAXNTRFR(e) = G_TAXNTRFR(e)

                    Else

                        ' Compound bonus: each declaration adds the rate times SA plus the bonus
                        ' accrued so far; for example, with SA = 10000 and 3.5%, the first
                        ' declaration adds 350 and the next adds 362.25.
                        GACCD_RB_PP(e) = GACCD_RB_PP(e - 1) + ((GACCD_RB_PP(e - 1) + SA) * Math.Max(SEED_VAL_BON, 0.0) * Bon_Dec_Ind)

                        ' Per-policy value left after subtracting the death and tax outgo to date,
                        ' rolled forward one month.
                        GAS_BE_PP(e) = (GAS_END_IF(e) - (G_Tot_Dth_Outgo(e - 1) + G_TOT_TAXNTRFR(e - 1)) * GAS_ACC_FAC_M) / G_BE_POL_ST(e)

                        ' Any excess of that value over the guaranteed death benefit is paid as a
                        ' top-up, with a floor of zero.
                        GAS_DTH_TB_PP(e) = Math.Max(GAS_BE_PP(e) - (Min_Dth_SA(e) + GACCD_RB_PP(e - 1) + ACRD_GA_PP(e)), 0.0)

                        ' The death benefit uses the bonus accrued to e - 1, so a bonus declared
                        ' in month e counts only from month e + 1.
                        GDTH_BEN_PP(e) = Min_Dth_SA(e) + GACCD_RB_PP(e - 1) + ACRD_GA_PP(e) + GAS_DTH_TB_PP(e)

                        G_Dth_Outgo(e) = GDTH_BEN_PP(e) * ACC_NO_DTHS(e)

                        ' Past outgo is rolled forward at GAS_ACC_FAC_M each month, so that at
                        ' term it is on the same footing as GAS_END_IF.
                        G_Tot_Dth_Outgo(e) = G_Dth_Outgo(e) + (G_Tot_Dth_Outgo(e - 1) * GAS_ACC_FAC_M)

                        ' The bonus declared this month is the step in accrued bonus, which is
                        ' zero in any month where Bon_Dec_Ind is 0.
                        G_DEC_RB_PP(e) = GACCD_RB_PP(e) - GACCD_RB_PP(e - 1)

                        G_TAXNTRFR(e) = G_DEC_RB_PP(e) * ACC_TAX_TRFR(e)

                        G_TOT_TAXNTRFR(e) = G_TAXNTRFR(e) + (G_TOT_TAXNTRFR(e - 1) * GAS_ACC_FAC_M)

                    End If

                    If e = Pol_TERM_M Then
                        ' Surplus at term is the fund less the cumulative outgo, the reserve, and
                        ' the maturity value grossed up for the target terminal bonus and tax; for
                        ' example, with TARGET_TB_PC = 0.2 and a tax rate of 0.1, the multiplier
                        ' is 1 + 0.25 / 0.9, about 1.278.
                        GAS_SURP = GAS_END_IF(e) - G_Tot_Dth_Outgo(e) - G_TOT_TAXNTRFR(e) - G_ELC_BERES_PP_POL_TERM * G_BE_POL_END(e) - (SA_WITH_GA(e) + GACCD_RB_PP(e)) * (1 + TARGET_TB_PC / (1 - TARGET_TB_PC) / (1 - TAX_TRNF_RATE)) * G_BE_POL_END(e)
                    End If

                Next e
                ' Slot 1 of the iteration history holds the seed rate and its surplus.
                i = 1
                CURR_GAS_SURP(i) = GAS_SURP
                CURR_RB_PC(i) = SEED_VAL_BON
                i = 2



                Do While CURR_GAS_SURP(i - 1) <> 0

                    Surp_Gap = -CURR_GAS_SURP(i - 1)

                    ' A positive surplus means more bonus can be afforded, so the second trial is
                    ' the seed plus one percentage point; a negative surplus gives the seed minus
                    ' one point.
                    If i = 2 And CURR_GAS_SURP(i - 1) > 0.0 Then

                        CURR_RB_PC(i) = Math.Max(SEED_VAL_BON, 0.0) + 0.01

                    ElseIf i = 2 And CURR_GAS_SURP(i - 1) < 0.0 Then

                        CURR_RB_PC(i) = Math.Max(SEED_VAL_BON, 0.0) - 0.01

                    Else

                        ' Stops when the last two surpluses round to the same whole amount, which
                        ' also guards the secant division against a zero denominator.
                        If Math.Round(CURR_GAS_SURP(i - 2) - CURR_GAS_SURP(i - 1), 0) = 0 Then Exit Do

                        ' Secant step through the last two trials; for example, rate 0.035 with
                        ' surplus 100 and rate 0.045 with surplus -50 give 0.045 - 50 * 0.01 /
                        ' 150, about 0.04167.
                        CURR_RB_PC(i) = CURR_RB_PC(i - 1) + ((Surp_Gap * (CURR_RB_PC(i - 2) - CURR_RB_PC(i - 1))) / (CURR_GAS_SURP(i - 2) - CURR_GAS_SURP(i - 1)))

                    End If

                    ' The second pass reruns only the bonus-dependent recurrences. Asset share,
                    ' deaths and ACC_TAX_TRFR come from the first pass. GAS_ACC_FAC_M is
                    ' recomputed each month from that month's earned rate, as in the first pass.
                    For e = c To Pol_TERM_M

                        If Pol_yr(c) = Pol_yr(e) Or Stochastic = 0 Or Pol_yr(c) <= DUR_IF Then
                            G_BE_FER_M = BE_FER_M
                        Else
                            G_BE_FER_Y = Debt_Ret - BE_FME
                            G_BE_FER_M = (1 + G_BE_FER_Y) ^ (1 / 12) - 1
                        End If
                        ' Recomputed here because G_BE_FER_M can change from month to month in
                        ' this branch.
                        GAS_ACC_FAC_M = (1 + G_BE_FER_M) * (1 - AS_dedns_m)

                        ' Warning - this uses BE at Pol_TERM_M value and not Ben payment date
                        If e Mod 12 = 0 And e <= Pol_TERM_M And e / 12 >= first_bonyr Then
                            Bon_Dec_Ind = 1
                        Else
                            Bon_Dec_Ind = 0 ' Calculate from purchase
                        End If

                        If e = 1 Then
                            GACCD_RB_PP(e) = 0
                            GDTH_BEN_PP(e) = Min_Dth_SA(e) + ACRD_GA_PP(e)

                            G_Dth_Outgo(e) = GDTH_BEN_PP(e) * ACC_NO_DTHS(e)

                            G_Tot_Dth_Outgo(e) = G_Dth_Outgo(e)

                            G_DEC_RB_PP(e) = 0

                            G_TAXNTRFR(e) = G_DEC_RB_PP(e) * ACC_TAX_TRFR(e)

                            G_TOT_TAXNTRFR(e) = G_TAXNTRFR(e)
                        Else

                            ' Same compound bonus recurrence as in the first pass, but at the
                            ' current trial rate.
                            GACCD_RB_PP(e) = GACCD_RB_PP(e - 1) + ((GACCD_RB_PP(e - 1) + SA) * CURR_RB_PC(i) * Bon_Dec_Ind)

                            GAS_BE_PP(e) = (GAS_END_IF(e) - (G_Tot_Dth_Outgo(e - 1) + G_TOT_TAXNTRFR(e - 1)) * GAS_ACC_FAC_M) / G_BE_POL_ST(e)

                            GAS_DTH_TB_PP(e) = Math.Max(GAS_BE_PP(e) - (Min_Dth_SA(e) + GACCD_RB_PP(e - 1) + ACRD_GA_PP(e)), 0.0)


                            GDTH_BEN_PP(e) = Min_Dth_SA(e) + GACCD_RB_PP(e - 1) + ACRD_GA_PP(e) + GAS_DTH_TB_PP(e)


                            G_Dth_Outgo(e) = GDTH_BEN_PP(e) * ACC_NO_DTHS(e)

                            G_Tot_Dth_Outgo(e) = G_Dth_Outgo(e) + (G_Tot_Dth_Outgo(e - 1) * GAS_ACC_FAC_M)

                            G_DEC_RB_PP(e) = GACCD_RB_PP(e) - GACCD_RB_PP(e - 1)

                            G_TAXNTRFR(e) = G_DEC_RB_PP(e) * ACC_TAX_TRFR(e)

                            G_TOT_TAXNTRFR(e) = G_TAXNTRFR(e) + (G_TOT_TAXNTRFR(e - 1) * GAS_ACC_FAC_M)

                        End If

                        If e = Pol_TERM_M Then
                            GAS_SURP = GAS_END_IF(e) - G_Tot_Dth_Outgo(e) - G_TOT_TAXNTRFR(e) - G_ELC_BERES_PP_POL_TERM * G_BE_POL_END(e) - (SA_WITH_GA(e) + GACCD_RB_PP(e)) * (1 + TARGET_TB_PC / (1 - TARGET_TB_PC) / (1 - TAX_TRNF_RATE)) * G_BE_POL_END(e)
                        End If

                    Next e
                    ' Records this trial's surplus. i then moves on, so i - 1 always points to the
                    ' last rate whose surplus was computed.
                    CURR_GAS_SURP(i) = GAS_SURP
                    i = i + 1

                Loop

                ' Converts the last trial rate to a percentage with a floor of zero; for example,
                ' 0.04167 becomes 4.167.
                REVBON_SA_PC_RESULT = Math.Max(CURR_RB_PC(i - 1) * 100, 0.0)

                ' ReDim without Preserve resizes and zeroes these cumulative arrays, so they hold
                ' no totals from this run afterwards.
                ReDim G_Tot_Dth_Outgo(Pol_TERM_M)
                ReDim G_TOT_TAXNTRFR(Pol_TERM_M)

            End If

        ElseIf be_flg = 0 And valn_flg = 1 Then

            ' Sets the declared bonus for month c, which is zero beyond term.
            If c > Pol_TERM_M Then
                ACCD_RB_PP(c) = 0
            Else
                ACCD_RB_PP(c) = DECLRD_BD_PP
            End If

            Reb_Sw = 1

            'Add Declared bonus
            If VALN_RESET(c) = 1 And c < Pol_TERM_M Then

                If Reb_Sw = 0 Then
                    G_BE_INF_M(c) = (1 + VAL_INF_Y) ^ ((c - 1) / 12)
                Else
                    G_BE_INF_M(c) = (1 + BE_INF_Y) ^ ((c - 1) / 12)
                End If


                ' The valuation projection starts at month c + 1 on the BE policy count, with the
                ' fund set to the end value at c per policy times that count.
                G_VAL_POL_ST(c + 1) = BE_POL_ST(c + 1)
                GAS_ST_IF(c + 1) = (AS_END_IF(c) / BE_POL_ST(c + 1)) * G_VAL_POL_ST(c + 1)

                '' Start Valuation period
                VAL_PROJ_START = c + 1

                For e = VAL_PROJ_START To Pol_TERM_M

                    ' Deaths follow from the monthly decrement; for example, 1000 policies at
                    ' 0.001 give 1 death and leave 999 policies at the end of the month.
                    GVAL_NO_DEATHS(e) = G_VAL_POL_ST(e) * VAL_Dep_DTH_MPCA(e)
                    G_VAL_POL_END(e) = G_VAL_POL_ST(e) - GVAL_NO_DEATHS(e)
                    If e < Pol_TERM_M Then G_VAL_POL_ST(e + 1) = G_VAL_POL_END(e)
                    G_BE_FER_M = VAL_INT_M      ' Valuation Funds

                    If e <= RenPremExp_endmth Then G_BE_RE_PREM_EXP_PP = VAL_RE_PREM_PC / 12 * ape Else G_BE_RE_PREM_EXP_PP = 0

                    If c = 1 Or Reb_Sw = 0 Then
                        REB_FAC(e) = 1
                    ElseIf e = VAL_PROJ_START Then
                        ' The rescaling factor is fixed at the first valuation month and then
                        ' carried forward. For example, a BE-to-VAL expense ratio of 1.2 with
                        ' EXP_MAD_PC = 0.1 gives 1.32 when basis = 0 and 1.2 when basis = 1.
                        REB_FAC(e) = (BE_RE_NFIXED_M_PP(c) / VAL_RE_NFIXED_M_PP(c)) * (1 + EXP_MAD_PC * (1 - basis))
                    Else
                        REB_FAC(e) = REB_FAC(e - 1)
                    End If

                    If e = 1 Then

                        G_BE_INF_M(e) = 1
                        G_BE_RE_FIXED_M_PP = VAL_RE_NFIXED_M_PP(e) * G_BE_INF_M(e)
                        G_BE_TOT_EXP_PP(e) = IE_FIXED_PP + IE_PREM_PP + SD_EXP_PP + VAL_COMM_PP(e) + G_BE_RE_PREM_EXP_PP + G_BE_RE_FIXED_M_PP

                    ElseIf e <= Pol_TERM_M Then
                        G_BE_INF_M(e) = G_BE_INF_M(e - 1) * (1 + (((1 + VAL_INF_Y) ^ (1 / 12)) - 1))
                        G_BE_RE_FIXED_M_PP = VAL_RE_NFIXED_M_PP(e) * G_BE_INF_M(e) * REB_FAC(e)
                        G_BE_TOT_EXP_PP(e) = VAL_COMM_PP(e) + G_BE_RE_PREM_EXP_PP + G_BE_RE_FIXED_M_PP

                    End If
                    ' Keeps each month's fixed expense, since G_BE_RE_FIXED_M_PP is overwritten
                    ' every month.
                    G_BE_RE_FIXED_M_PPA(e) = G_BE_RE_FIXED_M_PP

                    G_BE_TOT_EXP_IF(e) = G_BE_TOT_EXP_PP(e) * G_VAL_POL_ST(e)
                    G_ELC_CHG_IF(e) = ELC_CHG_PM(Q) * G_VAL_POL_ST(e)

                    G_PREM_INC_IF(e) = G_PREM_INC_PP(e) * G_VAL_POL_ST(e)
                    GAS_INV_INC_IF(e) = (GAS_ST_IF(e) + G_PREM_INC_IF(e) - G_BE_TOT_EXP_IF(e) - G_ELC_CHG_IF(e)) * G_BE_FER_M
                    GAS_Chg_IF(e) = (GAS_ST_IF(e) + G_PREM_INC_IF(e) - G_BE_TOT_EXP_IF(e) - G_ELC_CHG_IF(e) + GAS_INV_INC_IF(e)) * AS_dedns_m
                    GAS_END_IF(e) = GAS_ST_IF(e) + G_PREM_INC_IF(e) - G_BE_TOT_EXP_IF(e) - G_ELC_CHG_IF(e) + GAS_INV_INC_IF(e) - GAS_Chg_IF(e)

                    If e = Pol_PERM_M Then uma = uma

                    If e < Pol_TERM_M Then GAS_ST_IF(e + 1) = GAS_END_IF(e)

                    If e Mod 12 = 0 And e <= Pol_TERM_M And e / 12 >= first_bonyr Then
                        Bon_Dec_Ind = 1
                    Else
                        Bon_Dec_Ind = 0 ' Calculate from purchase
                    End If

                    If e < Pol_TERM_M Then
                        gas_val_endfac_bonus_pp(e) = Res(VAL_ENDFAC_BONUS_POLS, e, Pol_TERM_M, "EOP", VAL_INT_M) / VAL_POL_END(e)
                    ElseIf e = Pol_TERM_M Then
                        gas_val_endfac_bonus_pp(e) = 1
                    Else
                        gas_val_endfac_bonus_pp(e) = 0
                    End If

                    GAS_ACC_FAC_M = (1 + G_BE_FER_M) * (1 - AS_dedns_m)
                    ' The deductions part of the roll factor; together with GAS_ACC_FAC_M it adds
                    ' up to 1 + G_BE_FER_M.
                    GAS_CHG_FAC_M = (1 + G_BE_FER_M) * AS_dedns_m

                    ACC_NO_DTHS(e) = GVAL_NO_DEATHS(e)

                    ' Unlike the BE branch, this applies the factor to G_VAL_POL_END(e) directly,
                    ' without subtracting deaths.
                    ACC_TAX_TRFR(e) = (gas_val_endfac_bonus_pp(e) / (1 - TAX_TRNF_RATE)) * TAX_TRNF_RATE * G_VAL_POL_END(e)

                    If e = Pol_TERM_M And Proj_Prd > Pol_TERM_M Then
                        G_ELC_RES_PP_POL_TERM = 0

                    End If

                    SEED_VAL_BON = 0.035

                    If e = 1 Then
                        GACCD_RB_PP(e) = 0
                        GDTH_BEN_PP(e) = Min_Dth_SA(e) + ACRD_GA_PP(e)

                        G_Dth_Outgo(e) = GDTH_BEN_PP(e) * ACC_NO_DTHS(e)

                        G_Tot_Dth_Outgo(e) = G_Dth_Outgo(e)

                        G_DEC_RB_PP(e) = 0

                        G_TAXNTRFR(e) = G_DEC_RB_PP(e) * ACC_TAX_TRFR(e)

                        G_TOT_TAXNTRFR(e) = G_TAXNTRFR(e)

                        GAS_NET_Chg_IF(e) = GAS_Chg_IF(e)

                    Else
                        If e = VAL_PROJ_START Then
                            ' VAL_PROJ_START - 1 is c, so this seeds the bonus recurrence with the
                            ' bonus already declared at c.
                            GACCD_RB_PP(e - 1) = ACCD_RB_PP(e - 1)
                        End If

                        GACCD_RB_PP(e) = GACCD_RB_PP(e - 1) + ((GACCD_RB_PP(e - 1) + SA) * Math.Max(SEED_VAL_BON, 0.0) * Bon_Dec_Ind) ' place holder bonus

                        ' The valuation death benefit has no top-up term, unlike the BE branch.
                        GDTH_BEN_PP(e) = Min_Dth_SA(e) + GACCD_RB_PP(e - 1) + ACRD_GA_PP(e)

                        G_Dth_Outgo(e) = GDTH_BEN_PP(e) * ACC_NO_DTHS(e)

                        G_Tot_Dth_Outgo(e) = G_Dth_Outgo(e) + (G_Tot_Dth_Outgo(e - 1) * GAS_ACC_FAC_M)

                        G_DEC_RB_PP(e) = GACCD_RB_PP(e) - GACCD_RB_PP(e - 1)

                        G_TAXNTRFR(e) = G_DEC_RB_PP(e) * ACC_TAX_TRFR(e)

                        G_TOT_TAXNTRFR(e) = G_TAXNTRFR(e) + (G_TOT_TAXNTRFR(e - 1) * GAS_ACC_FAC_M)

                        ' Net charge: the month's charge less the deductions that would have
                        ' fallen on the outgo paid to date.
                        GAS_NET_Chg_IF(e) = GAS_Chg_IF(e) - (G_Tot_Dth_Outgo(e - 1) + G_TOT_TAXNTRFR(e - 1)) * GAS_CHG_FAC_M


                    End If

                    If e = Pol_TERM_M Then
                        ' Same surplus test as the BE branch, but on valuation policy counts,
                        ' G_ELC_RES_PP_POL_TERM and VAL_TARGET_TB_PC.
                        GAS_SURP = GAS_END_IF(e) - G_Tot_Dth_Outgo(e) - G_TOT_TAXNTRFR(e) - G_ELC_RES_PP_POL_TERM * G_VAL_POL_END(e) - (SA_WITH_GA(e) + GACCD_RB_PP(e)) * (1 + VAL_TARGET_TB_PC / (1 - VAL_TARGET_TB_PC) / (1 - TAX_TRNF_RATE)) * G_VAL_POL_END(e)
                    End If

                Next e
                i = 1
                CURR_GAS_SURP(i) = GAS_SURP
                CURR_RB_PC(i) = SEED_VAL_BON
                i = 2

                Do While CURR_GAS_SURP(i - 1) <> 0

                    Surp_Gap = -CURR_GAS_SURP(i - 1)

                    If i = 2 And CURR_GAS_SURP(i - 1) > 0.0 Then

                        CURR_RB_PC(i) = Math.Max(SEED_VAL_BON, 0.0) + 0.01
                    ElseIf i = 2 And CURR_GAS_SURP(i - 1) < 0.0 Then

                        CURR_RB_PC(i) = Math.Max(SEED_VAL_BON, 0.0) - 0.01

                    Else

                        If Math.Round(CURR_GAS_SURP(i - 2) - CURR_GAS_SURP(i - 1), 0) = 0 Then Exit Do

                        CURR_RB_PC(i) = CURR_RB_PC(i - 1) + ((Surp_Gap * (CURR_RB_PC(i - 2) - CURR_RB_PC(i - 1))) / (CURR_GAS_SURP(i - 2) - CURR_GAS_SURP(i - 1)))

                    End If

                    ' GAS_ACC_FAC_M and GAS_CHG_FAC_M are not recomputed here. They keep the
                    ' values from the first pass, which do not vary by month because G_BE_FER_M is
                    ' always VAL_INT_M in this branch.
                    For e = VAL_PROJ_START To Pol_TERM_M

                        ' Warning - this uses BE at Pol_TERM_M value and not Ben payment date
                        If e Mod 12 = 0 And e <= Pol_TERM_M And e / 12 >= first_bonyr Then
                            Bon_Dec_Ind = 1
                        Else
                            Bon_Dec_Ind = 0 ' Calculate from purchase
                        End If

                        If e = 1 Then
                            GACCD_RB_PP(e) = 0
                            GDTH_BEN_PP(e) = Min_Dth_SA(e) + ACRD_GA_PP(e)

                            G_Dth_Outgo(e) = GDTH_BEN_PP(e) * ACC_NO_DTHS(e)

                            G_Tot_Dth_Outgo(e) = G_Dth_Outgo(e)

                            G_DEC_RB_PP(e) = 0

                            G_TAXNTRFR(e) = G_DEC_RB_PP(e) * ACC_TAX_TRFR(e)

                            G_TOT_TAXNTRFR(e) = G_TAXNTRFR(e)

                            GAS_NET_Chg_IF(e) = GAS_Chg_IF(e)
                        Else

                            GACCD_RB_PP(e) = GACCD_RB_PP(e - 1) + ((GACCD_RB_PP(e - 1) + SA) * CURR_RB_PC(i) * Bon_Dec_Ind)

                            GDTH_BEN_PP(e) = Min_Dth_SA(e) + GACCD_RB_PP(e - 1) + ACRD_GA_PP(e)

                            G_Dth_Outgo(e) = GDTH_BEN_PP(e) * ACC_NO_DTHS(e)

                            G_Tot_Dth_Outgo(e) = G_Dth_Outgo(e) + (G_Tot_Dth_Outgo(e - 1) * GAS_ACC_FAC_M)

                            G_DEC_RB_PP(e) = GACCD_RB_PP(e) - GACCD_RB_PP(e - 1)

                            G_TAXNTRFR(e) = G_DEC_RB_PP(e) * ACC_TAX_TRFR(e)

                            G_TOT_TAXNTRFR(e) = G_TAXNTRFR(e) + (G_TOT_TAXNTRFR(e - 1) * GAS_ACC_FAC_M)

                            GAS_NET_Chg_IF(e) = GAS_Chg_IF(e) - (G_Tot_Dth_Outgo(e - 1) + G_TOT_TAXNTRFR(e - 1)) * GAS_CHG_FAC_M
                        End If

                        If e = Pol_TERM_M Then
                            GAS_SURP = GAS_END_IF(e) - G_Tot_Dth_Outgo(e) - G_TOT_TAXNTRFR(e) - G_ELC_RES_PP_POL_TERM * G_VAL_POL_END(e) - (SA_WITH_GA(e) + GACCD_RB_PP(e)) * (1 + VAL_TARGET_TB_PC / (1 - VAL_TARGET_TB_PC) / (1 - TAX_TRNF_RATE)) * G_VAL_POL_END(e)
                        End If

                    Next e
                    CURR_GAS_SURP(i) = GAS_SURP
                    i = i + 1

                Loop

                ' The solved valuation rate, as a percentage with a floor of zero.
                VALREVBON_SA_PC_RESULT = Math.Max(CURR_RB_PC(i - 1) * 100, 0.0)

                ' The cumulative arrays are cleared, and the future-bonus arrays are allocated
                ' fresh as zero-filled arrays up to Proj_Prd before the replay below fills them.
                ReDim G_Tot_Dth_Outgo(Pol_TERM_M)
                ReDim G_TOT_TAXNTRFR(Pol_TERM_M)
                ReDim VAL_ACCRD_RB_PP(Proj_Prd)
                ReDim VAL_FUTBONTNT_OUT(Proj_Prd)
                ReDim VAL_FUTBON_OUT(Proj_Prd)

                ' Replays the solved rate to build the accrued bonus path, the tax on new bonus,
                ' and the future bonus paid out.
                For g = VAL_PROJ_START To Pol_TERM_M

                    If g Mod 12 = 0 And g <= Pol_TERM_M Then
                        Bon_Dec_Ind = 1
                    Else
                        Bon_Dec_Ind = 0 ' Calculate from purchase
                    End If

                    GMB_PP = SA

                    If g >= first_bonyr * 12 Then
                        VALREVBON_SA_PC(g) = VALREVBON_SA_PC_RESULT
                    Else
                        VALREVBON_SA_PC(g) = 0
                    End If

                    If g = 1 Then
                        VAL_ACCRD_RB_PP(g) = 0
                        ACC_FUT_Bon = 0
                    ElseIf g = VAL_PROJ_START And Bon_Dec_Ind = 0 Then
                        ' At the first valuation month with no declaration, the accrued bonus
                        ' simply equals the amount declared at c.
                        VAL_ACCRD_RB_PP(g - 1) = ACCD_RB_PP(c)
                        VAL_ACCRD_RB_PP(g) = ACCD_RB_PP(c)
                        ACC_FUT_Bon = 0
                    ElseIf g = VAL_PROJ_START And Bon_Dec_Ind = 1 Then
                        VAL_ACCRD_RB_PP(g - 1) = ACCD_RB_PP(c)

                        ' For example, with SA = 10000, 500 accrued and a 4% rate, the bonus added
                        ' is 420.
                        FUTBON_PP = (SA + VAL_ACCRD_RB_PP(g - 1)) * VALREVBON_SA_PC(g) / 100
                        VAL_ACCRD_RB_PP(g) = VAL_ACCRD_RB_PP(g - 1) + FUTBON_PP

                        ' Future bonus is measured as the excess over the bonus already declared
                        ' at c.
                        ACC_FUT_Bon = VAL_ACCRD_RB_PP(g) - ACCD_RB_PP(c)

                        ' Tax transfer on the newly declared bonus across survivors, scaled by the
                        ' end factor worked out earlier for month g.
                        VAL_FUTBONTNT_OUT(g) = (FUTBON_PP / (1 - TAX_TRNF_RATE)) * VAL_POL_END(g) * TAX_TRNF_RATE * gas_val_endfac_bonus_pp(g)
                    Else

                        If Bon_Dec_Ind = 1 Then
                            FUTBON_PP = (SA + VAL_ACCRD_RB_PP(g - 1)) * VALREVBON_SA_PC(g) / 100
                            VAL_ACCRD_RB_PP(g) = VAL_ACCRD_RB_PP(g - 1) + FUTBON_PP

                            ACC_FUT_Bon = VAL_ACCRD_RB_PP(g) - ACCD_RB_PP(c)

                            VAL_FUTBONTNT_OUT(g) = (FUTBON_PP / (1 - TAX_TRNF_RATE)) * VAL_POL_END(g) * TAX_TRNF_RATE * gas_val_endfac_bonus_pp(g)
                        Else
                            VAL_ACCRD_RB_PP(g) = VAL_ACCRD_RB_PP(g - 1)
                            ACC_FUT_Bon = VAL_ACCRD_RB_PP(g) - ACCD_RB_PP(c)
                        End If
                    End If
                    If g = Pol_TERM_M Then
                        ' At term, deaths receive the future bonus accrued to the prior month, and
                        ' survivors receive everything accrued, including that month's
                        ' declaration.
                        VAL_FUTBON_OUT(g) = (VAL_ACCRD_RB_PP(g - 1) - ACCD_RB_PP(c)) * VAL_NO_DEATHS(g) + (VAL_ACCRD_RB_PP(g) - ACCD_RB_PP(c)) * VAL_POL_END(g)
                    ElseIf g <> 1 Then
                        ' In other months only deaths are paid, at the prior month's accrued
                        ' future bonus.
                        VAL_FUTBON_OUT(g) = (VAL_ACCRD_RB_PP(g - 1) - ACCD_RB_PP(c)) * VAL_NO_DEATHS(g)
                    Else
                        VAL_FUTBON_OUT(g) = 0
                    End If

                Next g
            End If


        End If

    End Sub

End Class
