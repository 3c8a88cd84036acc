' Projects one savings policy with guaranteed additions, reversionary bonus and terminal bonus
' month by month, then turns the projection into one illustration row per policy year. It first
' fixes product assumptions and derives the sum assured from rate-table lookups. A first monthly
' pass then builds in-force counts, premiums, commission, guaranteed additions, guaranteed
' surrender values and expenses. A second monthly pass reads those arrays to roll an asset share
' forward, declare compound reversionary bonuses and size terminal bonus at maturity. Every
' twelfth month it fills an output row with surrender values, loan amounts and benefits. Many
' working values are not declared in the method and are reset here by ReDim or assignment on every
' call, so the second pass depends on the first having filled them.
Partial Public Class macro


    ''' <summary>
    ''' Takes the illustrated yield as a whole percent: 4, 6 and 8 map to those rates and any other
    ''' value maps to 10% further down. Only 4 and 8 write the scenario-specific output fields.
    ''' Returns one row per policy year, so ebiInput.Term sets the array length; a Term of 0 gives
    ''' an empty array and no projection months.
    ''' </summary>
    Public Function getMacroCalculation_SS_2(ByVal [yield] As Integer, ByVal ebiInput As TradInputParameter) As TraditionalOutputParameters()
        Dim ebiParams As New EBIParameters
        Dim traditionalop(ebiInput.Term - 1) As TraditionalOutputParameters
        Dim age_at_entry_cvf As Integer
        ' Held as a Double so the If chain further down can compare it with 4, 6, 8, 8.62 and 10
        ' to choose the valuation interest basis.
        Dim basePolicy As Double = [yield]

        ' Any gender other than "male" (case-insensitive) is treated as female and has two years
        ' taken off the age used for the surrender-factor table, e.g. age 30 is looked up as 28.
        If ebiInput.Gender.ToLower = "male" Then
            age_at_entry_cvf = ebiInput.Age
        Else
            age_at_entry_cvf = ebiInput.Age - 2
        End If

        saMultiple = ebiInput.saMultiple
        ' Annualised premium from the instalment, e.g. 10,000 paid monthly (frequency 12) gives
        ' 120,000.
        ape_input = ebiInput.ModalPremium * ebiInput.premiumFrequency
        Dim ppt As Integer

        Dim premiumBasedFee As Double
        Dim distributionChannel As String

        ppt = ebiInput.PremiumPaymentTerm
        sex = ebiInput.Gender

        ' Used only to scale the NGSV table value: PPT 5–6 uses 40,000, PPT 7–9 uses 35,000, and
        ' any other PPT, including one below 5, uses 15,000.
        If ppt >= 5 And ppt < 7 Then
            premiumBasedFee = 40000
        ElseIf ppt >= 7 And ppt < 10 Then
            premiumBasedFee = 35000
        Else
            premiumBasedFee = 15000
        End If
        distributionChannel = "TIED"
        policyTerm = ebiInput.Term
        premiumFrequency = ebiInput.premiumFrequency
        ageAtEntry = ebiInput.Age
        Dim riderCost As Double
        ' Loading taken out of the sum assured later: 0 for annual, 2.5% for half-yearly, and 4.5%
        ' for every other frequency.
        riderCost = IIf(premiumFrequency = 1, 0, IIf(premiumFrequency = 2, 0.025, 0.045))

        ' Fixed switches for this product; Set_GMB 0, Stochastic 0 and IRDA_FIN 0 decide several
        ' branches below, such as the commission index, the death sum assured and which
        ' initial-expense rates apply.
        Stochastic = 0
        Pft_Test = 1
        Sv_scale = 0
        Set_GMB = 0
        VALN_RESET_FREQ = 1
        TALNERIX_COC = 1
        IRDA_FIN = 0
        Lapse_Switch = 0
        PUP_SWITCH = 0
        PWdl_Switch = 0
        Dth_Switch = 1
        Surr_Switch = 0
        Age_At_Entry = ageAtEntry
        ' The projection runs in months up to exactly the policy term, e.g. a 20-year term gives
        ' 240 months.
        Pol_TERM_M = policyTerm * 12
        Proj_Prd = Pol_TERM_M
        Dim Policy_TERM As Integer
        Policy_TERM = policyTerm
        Dim PPT_Ref As Integer
        PPT_Ref = ppt
        ppt_m = PPT_Ref * 12
        ' Provisional death sum assured; it is replaced further down by the larger of this value
        ' and SA.
        Dth_SA = saMultiple * ape_input
        Cmpd_GA_Flag = 0.0
        GA_SA_PC = 0.05
        first_bonyr = 1
        GA_YRS = 5
        Earning_Yield = 0.05614823133071309
        Prem_freq = premiumFrequency
        BE_FME = 0.001
        VAL_FME = 0.0025
        SH_SHARE = 0.1
        Tax_rate = 0.1352
        Mpt_st = 1
        MPT_End = 1
        SALES_CHNL = distributionChannel
        ' Mpt_st equals MPT_End, so the loop below runs once, with m equal to the current
        ' modelPoint.
        If Mpt_st = MPT_End Then
            m_index = modelPoint
        Else
            m_index = Mpt_st
        End If

        ReDim NEW_PUP_RES_PP(Proj_Prd)
        ReDim PREM_RES(Proj_Prd)
        ReDim Cash_Disc_Arr(16000, Proj_Prd)
        Dim n As Integer
        Dim age, ITEM As Double
        Dim VAL_INT_YA As Double

        For m = m_index To (m_index + MPT_End - Mpt_st) Step 1
            modelPoint = m

            ' Share of bonus cost lost to tax and shareholder transfer: 0.1352 + 0.8648 × 0.1 =
            ' 0.22168. It grosses up terminal bonus and bonus tax in the second pass.
            TAX_TRNF_RATE = Tax_rate + (1 - Tax_rate) / (1 / SH_SHARE)
            TARGET_TB_PC = 0.05
            mort_sens = 0
            TB_FACTOR_PC = TARGET_TB_PC / (1 - TARGET_TB_PC) / (1 - TAX_TRNF_RATE)
            GTB_RATE = TARGET_TB_PC / (1 - TAX_TRNF_RATE)
            BE_Real_Rt = 0.0133
            VAL_Real_Rt = 0.0029
            basis = 0
            AS_COC_rate = 0.003
            AS_COG_rate = 0
            GMB_FER = 0.029
            MORT_FER = 0.064
            GMB_Mort_Basis = 1



            ' With Set_GMB 0 the inner choice applies: PPT 5 gives index 2, PPT 7 gives 3, PPT 10
            ' gives 4, and every other PPT gives 5. The index selects the first-year commission
            ' rate.
            Comm_Ind = IIf(Set_GMB = 1, IIf(ppt = 5, 2, IIf(ppt = 7, 3, IIf(ppt = 10, 4, IIf(ppt = 11, 5, 6)))), IIf(ppt = 5, 2, IIf(ppt = 7, 3, IIf(ppt = 10, 4, 5))))
            DUR_IF = 0
            Prem_Utilisation = 0
            Prem_load = 0
            RB_on_GA = 0
            MAD_PC = 0.1
            SALES_CHNL = distributionChannel
            Bon_Smth_Target = 7.5 / 1000
            SMFAC1 = 0.045
            SMFAC2 = 0.0045
            RDR = 0.1397
            ' Converts the annual discount rate to a monthly rate by compounding; 13.97% a year is
            ' about 1.096% a month.
            RDR_M = (1 + RDR) ^ (1 / 12) - 1
            ELC_SA_PC = 1
            EXP_MAD_PC = 0.1


            ' Per-year result arrays are rebuilt on each call, so nothing carries over from an
            ' earlier policy. The monthly arrays below are sized Proj_Prd and used from index 1.
            ReDim annualisedPremium(policyTerm)
            ReDim guaranteedAddition(policyTerm)
            ReDim guaranteedSurrenderValue(policyTerm)
            ReDim estAccumulatedRevBonus(policyTerm)
            ReDim estDeathBenefit(policyTerm)
            ReDim ngsv(policyTerm)
            ReDim estLoanAvailable(policyTerm)

            ReDim Pol_yr(Proj_Prd)
            ReDim Curr_mth(Proj_Prd)
            ReDim BE_POL_ST(Proj_Prd)
            ReDim VAL_POL_ST(Proj_Prd)

            ReDim BE_RE_NFIXED_M_PP(Proj_Prd)
            ReDim PREM_INC_PP(Proj_Prd)
            ReDim PH_NGIRR_CF(Proj_Prd)
            ReDim PH_GIRR_CF(Proj_Prd)
            ReDim PH_CF_DT(Proj_Prd)
            ReDim G_PREM_INC_PP(Proj_Prd)

            ReDim Acc_Prem_PL(Proj_Prd)

            ReDim BE_NO_DEATHS(Proj_Prd)
            ReDim BE_POL_END(Proj_Prd)
            ReDim VAL_NO_DEATHS(Proj_Prd)
            ReDim VAL_POL_END(Proj_Prd)
            ReDim COMM_PP(Proj_Prd) 'current
            ReDim G_COMM_PP(Proj_Prd) 'current
            ReDim ACRD_GA_PP(Proj_Prd)
            ReDim Min_Dth_SA(Proj_Prd)

            ReDim VAL_ENDFAC_POLS(Proj_Prd)
            ReDim VAL_ENDFAC_BONUS_POLS(Proj_Prd)

            ReDim BE_ENDFAC_POLS(Proj_Prd)
            ReDim G_BE_NO_DEATHS(Proj_Prd)
            ReDim BE_ENDFAC_BONUS_POLS(Proj_Prd)


            ReDim PREM_INC_IF(Proj_Prd)
            ReDim VAL_PREM_INC_IF(Proj_Prd)
            ReDim BE_TOT_EXREN_EXP_PP(Proj_Prd) 'current
            ReDim G_SB_OUT(Proj_Prd)
            ReDim VAL_MAT_POLS(Proj_Prd)
            ReDim G_BE_POL_END(Proj_Prd)
            ReDim BE_MAT_POLS(Proj_Prd)
            ReDim BE_TOT_EXP_PP(Proj_Prd)
            ReDim AS_ST_IF(Proj_Prd)
            ReDim BE_POL_ST(Proj_Prd)
            ReDim BE_PUP_ST(Proj_Prd)
            ReDim BE_TOT_EXP_IF(Proj_Prd)
            ReDim AS_TOT_EXP_IF(Proj_Prd)
            ReDim gas_val_endfac_bonus_pp(Proj_Prd)
            ReDim AS_DTH_OUT(Proj_Prd)

            ReDim AS_OP_BAL(Proj_Prd)
            ReDim AS_INV_INC_IF(Proj_Prd)
            ReDim AS_CHG_IF(Proj_Prd)
            ReDim AS_SH_BE_IF(Proj_Prd)
            ReDim AS_AD_IF(Proj_Prd)

            ReDim VAL_Dep_DTH_MPCA(Proj_Prd)
            ReDim G_BE_POL_ST(Proj_Prd)


            ReDim VAL_PREM_INC_PP(Proj_Prd)
            ReDim VAL_PREM_INC_PP(Proj_Prd)
            ReDim VAL_COMM_PP(Proj_Prd) 'current
            ReDim ACRD_GA_PP(Proj_Prd)
            ReDim SA_WITH_GA(Proj_Prd)
            ReDim GMB_Dth_Outgo(Proj_Prd)
            ReDim GSV_SA(Proj_Prd)
            ReDim VAL_DTH_POLS(Proj_Prd)
            ReDim VAL_NO_DEATHS(Proj_Prd) 'current
            ReDim BE_DTH_POLS(Proj_Prd)
            ReDim VAL_RE_NFIXED_M_PP(Proj_Prd)

            ReDim VAL_TOT_EXREN_EXP_PP(Proj_Prd) 'current
            ReDim VAL_TOT_EXREN_EXP_IF(Proj_Prd) 'current
            ReDim ELC_BE_RE_NFIXED_M_PP(Proj_Prd)
            ReDim ELC_VAL_RE_NFIXED_M_PP(Proj_Prd)
            ReDim VAL_RENF_NEXP_IF(Proj_Prd)
            ReDim BE_RE_NFIXED_M_IF(Proj_Prd)
            ReDim BE_INF_M(Proj_Prd)
            ReDim VAL_INF_M(Proj_Prd)

            ReDim DTH_BEN_PP(Proj_Prd)
            ReDim Min_DTH_BEN_PP(Proj_Prd)
            ReDim NET_MORT_RES(Proj_Prd)
            ReDim AS_INV_INC_IF(Proj_Prd)
            ReDim AS_SH_BE_PP(Proj_Prd)
            ReDim AS_SH_BE_PP(Proj_Prd)
            ReDim AS_DTH_TB_PP(Proj_Prd)

            ReDim REVBON_SA_PC(Proj_Prd)
            ReDim ACCD_RB_PP(Proj_Prd)
            ReDim AS_TRFR_IF(Proj_Prd)
            ReDim AS_TAX_IF(Proj_Prd)
            ReDim TB_OUTGO_PP(Proj_Prd)
            ReDim AS_END_IF(Proj_Prd)
            ReDim AS_END_PP(Proj_Prd)
            ReDim DTH_OUTGO(Proj_Prd)
            ReDim MAT_OUTGO(Proj_Prd)
            ReDim SUMREVBON_SA_PC(Proj_Prd)
            ReDim VALN_RESET(Proj_Prd)
            ReDim Cash_Disc_Fac(Proj_Prd)
            ReDim SUM_AS_INV_INC(Proj_Prd)
            ReDim SUM_AS_OP_BAL(Proj_Prd)

            ReDim BE_NO_Surr(Proj_Prd)
            ReDim AS_SURR_OUT(Proj_Prd)
            ReDim AS_LAP_OUT(Proj_Prd)
            ReDim SUM_AS_INV_INC(Proj_Prd)
            ReDim SUM_AS_OP_BAL(Proj_Prd)
            ReDim GSV_BEN_PP(Proj_Prd)
            ReDim NGSV_PP(Proj_Prd)

            ReDim AS_AD_PP(Proj_Prd)

            ReDim AS_ELC_CHG_IF(Proj_Prd)

            ReDim BE_TOT_EXP_PUP_PP(Proj_Prd) 'current
            ReDim gas_val_endfac_bonus_pp(Proj_Prd)
            ReDim AS_CHG_PRICE(Proj_Prd)
            ReDim AS_TOT_EXP_IF(Proj_Prd)
            ReDim VAL_RENP_NEXP_PUP_IF(Proj_Prd)

            ReDim G_ELC_BE_RE_NFIXED_M_IF(Proj_Prd)
            ReDim ELC_VAL_RENF_NEXP_IF(Proj_Prd)

            ReDim VAL_PUPMAT_POLS(Proj_Prd)
            ReDim VAL_PUPMAT_POLS(Proj_Prd)
            ReDim VAL_ELC_SA_OUT(Proj_Prd)
            ReDim G_BE_ELC_SA_OUT(Proj_Prd)

            ReDim ELC_CHG_POLS(Proj_Prd)
            ReDim VAL_ELC_CHG_POLS(Proj_Prd)


            Dim dsCVF_ss As New DataSet
            ' Surrender-factor table, read at each year end by attained age and by remaining term
            ' as the column name.
            dsCVF_ss = getCVFValues_ss()

            Dim gender As String
            ' AGE_ADJ shifts the age used for the mortality lookup by +1 for males and −1
            ' otherwise. gender is normalised to the casing passed to the rate-table lookups.
            If sex.ToUpper = "MALE" Then
                AGE_ADJ = 1
                gender = "Male"
            Else
                AGE_ADJ = -1
                gender = "Female"
            End If

            ' Month before which no guaranteed surrender value or bonus surrender factor applies:
            ' 36 for PPT 10 or more, otherwise 24.
            If ppt >= 10 Then
                NIL_SUR_PM = 36
            Else
                NIL_SUR_PM = 24
            End If


            ' The three calls differ only in their last argument, 0 or 1. The 0 result feeds both
            ' Imp_Gtee_Rate and SA.
            Imp_Gtee_Rate = GMB_TableOutput_ss(saMultiple, gender, ageAtEntry, ppt, policyTerm, 0)
            Priced_Premium = GMB_TableOutput_ss(saMultiple, gender, ageAtEntry, ppt, policyTerm, 1)
            ' Sum assured per 100,000 of annual premium, net of the rider loading; e.g. ape_input
            ' 200,000, table value R and half-yearly payment give SA = 2 × R / 1.025.
            SA = ape_input / 100000 * (GMB_TableOutput_ss(saMultiple, gender, ageAtEntry, ppt, policyTerm, 0)) / (1 + riderCost)

            BE_RE_FIXED = 261
            BE_RE_PREM_PC = 0.015
            VAL_RE_PREM_PC = 0.017
            VAL_RE_FIXED = 303
            p = 1
            ' ape adds the premium load for p = 1 to the annualised premium. Premium income,
            ' expenses and the maturity floor all use ape, while SA and Dth_SA use ape_input.
            ape = ape_input + Curr_Prem_Load(p) * ape_input
            If Set_GMB <> 1 Then
                ' Death cover is the larger of the premium multiple and SA, e.g. saMultiple 10 and
                ' ape_input 50,000 give at least 500,000.
                Dth_SA = Math.Max(ape_input * saMultiple, SA)
            End If

            SD_EXP_PP = 0.0002 * Dth_SA
            ' Both switches are 0 here, so the second set of initial expense rates applies, with
            ' its premium-related part based on ape.
            If IRDA_FIN = 1 Or Set_GMB = 1 Then
                IE_FIXED_PP = 1400
                IE_PREM_PP = 0.2155 * ape
            Else
                IE_FIXED_PP = 2618
                IE_PREM_PP = 0.322 * ape
            End If

            Dim expenseScale As Double
            expenseScale = 1
            VAL_RE_FIXED = 303
            BE_RE_FIXED = 261 * expenseScale

            ' Renewal premium-related expense is charged only in the first 36 months.
            RenPremExp_endmth = 36

            Dim ELC_VAL_RE_FIX As Double

            ' First pass over months 1..Proj_Prd. PP values are per policy, and IF values are
            ' those same values scaled by the in-force count at the start of the month.
            For a = 1 To Proj_Prd
                ' Policy year by ceiling: months 1–12 are year 1, and month 13 starts year 2.
                Pol_yr(a) = Math.Ceiling(a / 12)
                Curr_mth(a) = a
                Pol_Dur = Math.Ceiling(a / 12)
                Pol_Dur_Next = Math.Ceiling((a + 1) / 12)
                ' Attained age for the mortality lookup, including the gender adjustment.
                Current_Age = Age_At_Entry + AGE_ADJ + Pol_Dur - 1

                lic = ebiParams.getValueLookUp("ss_lic", 1, Current_Age)


                ' Mortality multipliers are 100% (best estimate) and 110% (valuation) in year 1,
                ' then 75% and 85% afterwards. Each annual rate becomes a monthly one as 1 − (1 −
                ' q × multiplier)^(1/12).
                BE_EXP_Q = IIf(Math.Min(Pol_Dur, 2) = 1, 1 + mort_sens, 0.75 + mort_sens)
                VAL_EXP_Q = IIf(Math.Min(Pol_Dur, 2) = 1, 1.1 + mort_sens, 0.85 + mort_sens)
                BE_Dep_DTH_MPC = (1 - (1 - lic * BE_EXP_Q) ^ (1 / 12)) * Dth_Switch
                VAL_Dep_DTH_MPC = (1 - (1 - lic * VAL_EXP_Q) ^ (1 / 12)) * Dth_Switch
                VAL_Dep_DTH_MPCA(a) = VAL_Dep_DTH_MPC

                ' In-force counts start at 1 and chain from the previous month's end count, so the
                ' months must be computed in order.
                If a = 1 Then
                    BE_POL_ST(a) = 1 * 1
                    VAL_POL_ST(a) = 1 * 1
                    G_BE_POL_ST(a) = 1 * 1
                Else
                    BE_POL_ST(a) = BE_POL_END(a - 1)
                    VAL_POL_ST(a) = VAL_POL_END(a - 1)
                    G_BE_POL_ST(a) = G_BE_POL_END(a - 1)
                End If

                ' A premium falls in the first month of each instalment period within the PPT:
                ' annual at months 1, 13, 25…, half-yearly at 1, 7, 13…, quarterly at 1, 4, 7….
                ' For monthly payment a Mod 1 is always 0, so the Prem_freq = 12 test is what
                ' makes every month due.
                Prem_Due = IIf((a Mod (12 / Prem_freq) = 1 Or Prem_freq = 12) And a <= ppt_m, 1, 0)
                ' The instalment is ape split evenly, e.g. ape 120,000 paid quarterly gives
                ' 30,000.
                PREM_INC_PP(a) = ape / Prem_freq * Prem_Due
                G_PREM_INC_PP(a) = ape / Prem_freq * Prem_Due
                ' Running total of premiums paid; it drives the guaranteed surrender value and the
                ' 105% minimum death benefit.
                If a = 1 Then
                    Acc_Prem_PL(a) = G_PREM_INC_PP(a)
                Else
                    Acc_Prem_PL(a) = G_PREM_INC_PP(a) + Acc_Prem_PL(a - 1)
                End If

                Lapse_IND = IIf(a Mod (12 / Prem_freq) = 0 And a < ppt_m, 1, 0)
                Lapse_Timing = 1

                ' Lapse_Timing is 1, so the bracket equals 1 and deaths are simply the start count
                ' × the monthly death rate.
                BE_NO_DEATHS(a) = BE_POL_ST(a) * BE_Dep_DTH_MPC * (1 - (1 - Lapse_Timing) * BE_Dep_Surr_MPC)
                BE_POL_END(a) = BE_POL_ST(a) - BE_NO_DEATHS(a)
                VAL_NO_DEATHS(a) = VAL_POL_ST(a) * VAL_Dep_DTH_MPC
                VAL_POL_END(a) = VAL_POL_ST(a) - VAL_NO_DEATHS(a)

                ' The channel is "TIED", so this block always runs. Only policy year 1 gets the
                ' index-specific rate (14%, 19%, 28% or 30% for index 2 to 5); every later year
                ' gets 5%.
                If SALES_CHNL.ToUpper = "CA" Or SALES_CHNL.ToUpper = "BR" Or SALES_CHNL.ToUpper = "TIED" Then
                    If Math.Min(Pol_Dur, 5) = 1 And Comm_Ind = 2 Then
                        commision = 0.14
                    ElseIf Math.Min(Pol_Dur, 5) = 1 And Comm_Ind = 3 Then
                        commision = 0.19
                    ElseIf Math.Min(Pol_Dur, 5) = 1 And Comm_Ind = 4 Then
                        commision = 0.28
                    ElseIf Math.Min(Pol_Dur, 5) = 1 And Comm_Ind = 5 Then
                        commision = 0.3
                    Else
                        commision = 0.05
                    End If
                End If

                COMM_PP(a) = commision * PREM_INC_PP(a)
                G_COMM_PP(a) = commision * ape / Prem_freq * Prem_Due
                VAL_COMM_PP(a) = commision * VAL_PREM_INC_PP(a)
                G_BE_NO_DEATHS(a) = G_BE_POL_ST(a) * BE_Dep_DTH_MPC

                G_BE_POL_END(a) = G_BE_POL_ST(a) - G_BE_NO_DEATHS(a)
                '----------------
                'Guaranteed Addition and Vesting Amount
                '----------------
                If (a = 1 And GA_YRS <> 0) Then
                    ACRD_GA_PP(a) = SA * GA_SA_PC
                    SA_WITH_GA(a) = SA + ACRD_GA_PP(a)
                ElseIf (a = 1 And GA_YRS = 0) Then
                    ACRD_GA_PP(a) = 0
                    SA_WITH_GA(a) = SA + ACRD_GA_PP(a)
                ElseIf (a Mod 12 = 1 And Pol_yr(a) <= GA_YRS) Then
                    ACRD_GA_PP(a) = ACRD_GA_PP(a - 1) + SA * GA_SA_PC + ACRD_GA_PP(a - 1) * GA_SA_PC * Cmpd_GA_Flag
                    SA_WITH_GA(a) = SA + ACRD_GA_PP(a)
                Else
                    ACRD_GA_PP(a) = ACRD_GA_PP(a - 1)
                    SA_WITH_GA(a) = SA_WITH_GA(a - 1)
                End If
                Min_Dth_SA(a) = Dth_SA
                GMB_Dth_Outgo(a) = Min_Dth_SA(a) * BE_NO_DEATHS(a)

                ' No guaranteed surrender value before NIL_SUR_PM or in the final month. Otherwise
                ' it is the table factor for the policy year and entry age times premiums paid so
                ' far.
                If a < NIL_SUR_PM Or a > Pol_TERM_M - 1 Then
                    GSV_SA(a) = 0
                Else
                    GSV_SA(a) = gsv_table(Pol_Dur, Age_At_Entry) * Acc_Prem_PL(a)
                    GSV_SA(a) = gsv_table(Pol_Dur, Age_At_Entry) * Acc_Prem_PL(a)
                End If

                ' Deaths are weighted by (Min_Dth_SA + additions − SA) / Dth_SA. In the maturity
                ' month, survivors are added to the bonus weights so the end factor also covers
                ' maturing policies.
                If a = Pol_TERM_M And Set_GMB <> 1 Then
                    VAL_DTH_POLS(a) = VAL_NO_DEATHS(a) * (Min_Dth_SA(a) + SA_WITH_GA(a) - SA) / Dth_SA
                    VAL_ENDFAC_BONUS_POLS(a) = VAL_NO_DEATHS(a) + VAL_POL_END(a)
                    VAL_MAT_POLS(a) = VAL_POL_END(a) * SA_WITH_GA(a) / SA
                    VAL_PUPMAT_POLS(a) = VAL_POL_END(a)
                    VAL_ELC_SA_OUT(a) = 0
                    BE_DTH_POLS(a) = G_BE_NO_DEATHS(a) * (Min_Dth_SA(a) + SA_WITH_GA(a) - SA) / Dth_SA
                    BE_ENDFAC_BONUS_POLS(a) = G_BE_NO_DEATHS(a) + G_BE_POL_END(a)
                    G_BE_ELC_SA_OUT(a) = 0
                    BE_MAT_POLS(a) = BE_POL_END(a) * SA_WITH_GA(a) / SA
                    ELC_CHG_POLS(a) = G_BE_POL_ST(a)
                    VAL_ELC_CHG_POLS(a) = VAL_POL_ST(a)
                ElseIf a < Pol_TERM_M And Set_GMB <> 1 Then
                    VAL_DTH_POLS(a) = VAL_NO_DEATHS(a) * (Min_Dth_SA(a) + SA_WITH_GA(a) - SA) / Dth_SA
                    VAL_ENDFAC_BONUS_POLS(a) = VAL_NO_DEATHS(a)
                    VAL_ELC_SA_OUT(a) = 0
                    BE_DTH_POLS(a) = G_BE_NO_DEATHS(a) * (Min_Dth_SA(a) + SA_WITH_GA(a) - SA) / Dth_SA
                    BE_ENDFAC_BONUS_POLS(a) = G_BE_NO_DEATHS(a)
                    G_BE_ELC_SA_OUT(a) = 0
                    ELC_CHG_POLS(a) = G_BE_POL_ST(a)
                    VAL_ELC_CHG_POLS(a) = VAL_POL_ST(a)
                Else
                    VAL_DTH_POLS(a) = 0
                    VAL_ENDFAC_BONUS_POLS(a) = 0
                    VAL_ELC_SA_OUT(a) = Min_Dth_SA(a) * ELC_SA_PC * VAL_NO_DEATHS(a)
                    VAL_ELC_RISA_OUT(a) = RI_DTH_SA(a) * VAL_NO_DEATHS(a) * RI_ELC_ON
                    BE_DTH_POLS(a) = 0
                    BE_ENDFAC_BONUS_POLS(a) = 0
                    G_RI_PREM_INC_IF(a) = (RI_PREM_PM * G_BE_POL_ST(a)) * RI_DTH_SA(a) * RI_ELC_ON
                    G_BE_ELC_SA_OUT(a) = Min_Dth_SA(a) * ELC_SA_PC * G_BE_NO_DEATHS(a)
                    G_BE_ELC_RISA_OUT(a) = RI_DTH_SA(a) * G_BE_NO_DEATHS(a) * RI_ELC_ON
                    VAL_ELC_CHG_POLS(a) = 0
                End If
                ' In-force premium income is the per-policy premium × the policies at the start of
                ' the month.
                PREM_INC_IF(a) = PREM_INC_PP(a) * BE_POL_ST(a)
                VAL_PREM_INC_IF(a) = VAL_PREM_INC_PP(a) * VAL_POL_ST(a)

                '---As of now keeping conventional expenses for modified E1=======

                If (a <= RenPremExp_endmth) Then
                    BE_RE_PREM_EXP_PP = BE_RE_PREM_PC / 12 * ape
                    VAL_RE_PREM_EXP_PP = VAL_RE_PREM_PC / 12 * ape
                Else
                    BE_RE_PREM_EXP_PP = 0
                    VAL_RE_PREM_EXP_PP = 0
                End If

                '--Renewal expense dtn below is based on the reference model
                If Math.Min(Pol_yr(a), 4) = 1 Then
                    REN_EXP_GP = 261
                ElseIf Math.Min(Pol_yr(a), 4) = 2 Then
                    REN_EXP_GP = 227
                ElseIf Math.Min(Pol_yr(a), 4) = 3 Or Math.Min(Pol_yr(a), 4) = 4 Then
                    REN_EXP_GP = 199
                Else
                    REN_EXP_GP = 0
                End If
                BE_RE_NFIXED_M_PP(a) = REN_EXP_GP / 12
                VAL_RE_NFIXED_M_PP(a) = VAL_RE_FIXED / 12
                ELC_BE_RE_FIX = BE_RE_FIXED

                ' ELC_BE_RE_FIX has just been set to BE_RE_FIXED, so the first choice applies and
                ' the valuation fixed expense is used.
                ELC_VAL_RE_FIX = IIf(ELC_BE_RE_FIX = BE_RE_FIXED, VAL_RE_FIXED, ELC_BE_RE_FIX * 1.1)
                ELC_BE_RE_NFIXED_M_PP(a) = ELC_BE_RE_FIX / 12 * DIFF_ELC_EXP + BE_RE_NFIXED_M_PP(a) * (1 - DIFF_ELC_EXP)
                ELC_VAL_RE_NFIXED_M_PP(a) = ELC_VAL_RE_FIX / 12 * DIFF_ELC_EXP + VAL_RE_NFIXED_M_PP(a) * (1 - DIFF_ELC_EXP)

                ' Month 1 carries IE_FIXED_PP, IE_PREM_PP and SD_EXP_PP once, plus commission and
                ' renewal premium expense. Later months within the term carry only commission and
                ' renewal premium expense.
                If a = 1 Then
                    BE_TOT_EXREN_EXP_PP(a) = (IE_FIXED_PP + IE_PREM_PP + SD_EXP_PP + COMM_PP(a) + BE_RE_PREM_EXP_PP)
                    VAL_TOT_EXREN_EXP_PP(a) = (IE_FIXED_PP + IE_PREM_PP + SD_EXP_PP + VAL_COMM_PP(a) + VAL_RE_PREM_EXP_PP)
                    VAL_RENP_NEXP_PUP_IF(a) = VAL_RE_PREM_EXP_PP * VAL_POL_ST(a)  'Valuation_Liabs_BONUS
                    VAL_TOT_EXREN_EXP_IF(a) = VAL_TOT_EXREN_EXP_PP(a) * VAL_POL_ST(a)
                    VAL_RENF_NEXP_IF(a) = VAL_RE_NFIXED_M_PP(a) * VAL_POL_ST(a)
                    BE_RE_NFIXED_M_IF(a) = BE_RE_NFIXED_M_PP(a) * BE_POL_ST(a)
                ElseIf a <= Pol_TERM_M Then
                    BE_TOT_EXREN_EXP_PP(a) = (COMM_PP(a) + BE_RE_PREM_EXP_PP)
                    VAL_TOT_EXREN_EXP_PP(a) = (VAL_COMM_PP(a) + VAL_RE_PREM_EXP_PP)
                    VAL_RENP_NEXP_PUP_IF(a) = VAL_RE_PREM_EXP_PP * VAL_POL_ST(a)  'Valuation_Liabs_BONUS
                    VAL_TOT_EXREN_EXP_IF(a) = VAL_TOT_EXREN_EXP_PP(a) * VAL_POL_ST(a)
                    VAL_RENF_NEXP_IF(a) = VAL_RE_NFIXED_M_PP(a) * VAL_POL_ST(a)
                    BE_RE_NFIXED_M_IF(a) = BE_RE_NFIXED_M_PP(a) * BE_POL_ST(a)
                Else
                    ELC_VAL_RENF_NEXP_IF(a) = ELC_VAL_RE_NFIXED_M_PP(a) * VAL_POL_ST(a)
                    G_ELC_BE_RE_NFIXED_M_IF(a) = ELC_BE_RE_NFIXED_M_PP(a) * G_BE_POL_ST(a)
                End If

            Next a

            Dim yieldRate As Double
            ' Illustrated yield 4, 6 or 8 maps to 4%, 6% or 8%; any other value becomes 10%.
            yieldRate = IIf([yield] = 4, 0.04, IIf([yield] = 6, 0.06, IIf([yield] = 8, 0.08, 0.1)))
            Dim Attrib_FER_Y As Double
            Attrib_FER_Y = 0
            Dim Scn_Assump_Asset_Grp(4), BE_Asset_Grp(4) As Double

            ' All five asset groups earn the same scenario rate, and the weights below add up to 1
            ' (0.10 + 0.45 + 0.22 + 0.03 + 0.20).
            Scn_Assump_Asset_Grp(0) = yieldRate
            Scn_Assump_Asset_Grp(1) = yieldRate
            Scn_Assump_Asset_Grp(2) = yieldRate
            Scn_Assump_Asset_Grp(3) = yieldRate
            Scn_Assump_Asset_Grp(4) = yieldRate



                BE_Asset_Grp(0) = 0.1
                BE_Asset_Grp(1) = 0.45
                BE_Asset_Grp(2) = 0.22
                BE_Asset_Grp(3) = 0.03
                BE_Asset_Grp(4) = 0.2




            BE_FME = 0.001
            ' Annual best-estimate earned rate, less the 0.1% fund expense.
            BE_FER_Y = SumProduct(Scn_Assump_Asset_Grp, BE_Asset_Grp) - BE_FME + Attrib_FER_Y
            ' Converted to monthly by (1 + y)^(1/12) − 1; a 7.9% annual rate gives about 0.636% a
            ' month.
            BE_FER_M = ((1 + BE_FER_Y) ^ (1 / 12)) - 1


            Debt_Ret = IIf([yield] = 4, 0.04, IIf([yield] = 6, 0.06, IIf([yield] = 8, 0.08, 0.1)))
            ' Expense inflation is the debt return less the 1.33% real rate, floored at 0; e.g.
            ' yield 8 gives 6.67%.
            BE_INF_Y = Math.Max(Debt_Ret - BE_Real_Rt, 0)
            ' Valuation interest blends 70% and 20% of the yield, weighted by EBR. Yield 8 gives
            ' 0.8 × 0.7 × 8% + 0.2 × 0.2 × 8% = 4.8%, and yields 4 and 6 use EBR 0 and give 2.8%
            ' and 4.2%. A basePolicy not listed leaves VAL_INT_YA at 0.
            If basePolicy = 4 Then
                EBR = 0
                VAL_INT_YA = (1 - EBR) * 0.7 * basePolicy / 100 + EBR * 0.2 * basePolicy / 100
            ElseIf basePolicy = 6 Then
                EBR = 0
                VAL_INT_YA = (1 - EBR) * 0.7 * basePolicy / 100 + EBR * 0.2 * basePolicy / 100
            ElseIf basePolicy = 8 Then
                EBR = 0.2
                VAL_INT_YA = (1 - EBR) * 0.7 * basePolicy / 100 + EBR * 0.2 * basePolicy / 100
            ElseIf basePolicy = 8.62 Then
                EBR = 0.2
                VAL_INT_YA = 0.0572557170129141
            ElseIf basePolicy = 10 Then
                EBR = 0.2
                VAL_INT_YA = (1 - EBR) * 0.7 * basePolicy / 100 + EBR * 0.2 * basePolicy / 100
            End If
            ' Net of the 0.25% valuation fund expense: for yield 8 this is 4.55%, and valuation
            ' inflation below is then 4.55% − 0.29% = 4.26%.
            VAL_INT_Y = VAL_INT_YA - VAL_FME - IIf(yieldRate = 0.0862, 1, 0) * (-0.000144282987085902)
            VAL_INT_M = ((1 + VAL_INT_Y) ^ (1 / 12)) - 1
            VAL_INF_Y = Math.Max(VAL_INT_Y - VAL_Real_Rt, 0)
            VAL_INF_MTH_TEMP = ((1 + VAL_INF_Y) ^ (1 / 12)) - 1

            ' Monthly real valuation rate, (i − f) / (1 + f), from the monthly interest and
            ' inflation rates.
            VAL_Real_Rt_m = (VAL_INT_M - VAL_INF_MTH_TEMP) / (1 + VAL_INF_MTH_TEMP)


            ' Second pass: reads the first-pass arrays to roll the asset share forward, declare
            ' bonuses and build benefits and output rows month by month.
            For c = 1 To Proj_Prd
                If Set_GMB = 0 Then
                    ' With Stochastic 0, BE_Reset is 1 only at month 1, so the bonus-factor table
                    ' and bonus rate are set once per call. VALN_RESET_FREQ is 1, so c Mod 1 is 0
                    ' and every month but the last is flagged.
                    BE_Reset = IIf((c Mod 12 = 1 And Stochastic = 1) Or (c = 1), 1, 0)
                    VALN_RESET(c) = IIf(((c Mod VALN_RESET_FREQ = 0 Or c = 1) And Stochastic = 0) And c < Proj_Prd, 1, 0)
                Else
                    BE_Reset = 0
                    VALN_RESET(c) = 0
                End If

                ' Calculate COC / COG
                AS_dedns_m = (1 - (1 - AS_COC_rate - AS_COG_rate) ^ (1 / 12))

                ' Inflation indices start at 1 in month 1 and grow monthly, and month 1 has no
                ' opening asset share.
                If c = 1 Then
                    BE_INF_M(c) = 1 * 1
                    VAL_INF_M(c) = 1 * 1
                    BE_RE_FIXED_M_PP = BE_RE_NFIXED_M_PP(c) * BE_INF_M(c)
                    BE_TOT_EXP_PP(c) = BE_TOT_EXREN_EXP_PP(c) + BE_RE_FIXED_M_PP
                    AS_ST_IF(c) = 0


                ElseIf c <= Pol_TERM_M Then
                    BE_INF_M(c) = BE_INF_M(c - 1) * (1 + ((1 + BE_INF_Y) ^ (1 / 12) - 1))
                    VAL_INF_M(c) = VAL_INF_M(c - 1) * (1 + ((1 + VAL_INF_Y) ^ (1 / 12) - 1))
                    BE_RE_FIXED_M_PP = BE_RE_NFIXED_M_PP(c) * BE_INF_M(c)
                    BE_TOT_EXP_PP(c) = BE_TOT_EXREN_EXP_PP(c) + BE_RE_FIXED_M_PP
                    ' The opening asset share is the previous month's closing one, so AS_END_IF(c
                    ' − 1) must already be set when this month runs.
                    AS_ST_IF(c) = AS_END_IF(c - 1)
                Else
                    BE_FER_M = ELC_BE_FER_M
                    VAL_INT_M = ELC_VAL_FER_M
                    BE_INF_M(c) = BE_INF_M(c - 1) * (1 + ELC_BE_INF_M)
                    VAL_INF_M(c) = VAL_INF_M(c - 1) * (1 + ELC_VAL_INF_M)
                    BE_RE_FIXED_M_PP = ELC_BE_RE_NFIXED_M_PP(c) * BE_INF_M(c)
                    BE_TOT_EXP_PP(c) = BE_RE_FIXED_M_PP
                    BE_TOT_EXP_PUP_PP(c) = BE_RE_FIXED_M_PP
                End If

                BE_TOT_EXP_IF(c) = BE_TOT_EXP_PP(c) * BE_POL_ST(c) + BE_TOT_EXP_PUP_PP(c) * BE_PUP_ST(c)
                AS_TOT_EXP_IF(c) = BE_TOT_EXP_PP(c) * BE_POL_ST(c)
                AS_CHG_PRICE(c) = 0

                'sheet 13- Targeted bonus Increase using Gross bonus
                If (BE_Reset = 1) Then
                    For e = c To Pol_TERM_M
                        If e < Pol_TERM_M Then
                            gas_val_endfac_bonus_pp(e) = Res(VAL_ENDFAC_BONUS_POLS, e, Pol_TERM_M, "EOP", VAL_INT_M) / VAL_POL_END(e)
                        ElseIf e = Pol_TERM_M Then
                            gas_val_endfac_bonus_pp(e) = 1
                        Else
                            gas_val_endfac_bonus_pp(e) = 0
                        End If
                    Next e

                    '---using FSA Method
                    If PPT_Ref <> policyTerm Then
                        REVBON_SA_PC_RESULT = IIf([yield] = 4, 0, 2)
                    ElseIf PPT_Ref = policyTerm Then
                        REVBON_SA_PC_RESULT = IIf([yield] = 4, 0, 1.15)
                    End If
                End If

                ' Death benefit is the death sum assured plus guaranteed additions plus bonus
                ' declared up to last month, never below 105% of premiums paid.
                If c = 1 Then
                    DTH_BEN_PP(c) = Min_Dth_SA(c) + ACRD_GA_PP(c)
                    Min_DTH_BEN_PP(c) = Math.Max(DTH_BEN_PP(c), 1.05 * Acc_Prem_PL(c))
                    DECLRD_BD_PP = 0
                ElseIf c <= Pol_TERM_M Then
                    DTH_BEN_PP(c) = Min_Dth_SA(c) + ACRD_GA_PP(c) + ACCD_RB_PP(c - 1)
                    Min_DTH_BEN_PP(c) = Math.Max(DTH_BEN_PP(c), 1.05 * Acc_Prem_PL(c))
                Else
                    DTH_BEN_PP(c) = Min_Dth_SA(c) * ELC_SA_PC
                    Min_DTH_BEN_PP(c) = Math.Max(DTH_BEN_PP(c), 1.05 * Acc_Prem_PL(c))
                End If


                If (c <= Pol_TERM_M) Then
                    'Asset Shares & Terminal Bonus
                    PREM_INC_IF(c) = PREM_INC_PP(c) * BE_POL_ST(c)
                    ' Opening asset share is the start balance plus this month's premiums, less
                    ' expenses and other outgo.
                    AS_OP_BAL(c) = AS_ST_IF(c) + AS_CHG_PRICE(c) + PREM_INC_IF(c) - AS_TOT_EXP_IF(c) - AS_ELC_CHG_IF(c) - G_SB_OUT(c)

                    AS_INV_INC_IF(c) = (AS_OP_BAL(c) - NET_MORT_RES(c)) * BE_FER_M + NET_MORT_RES(c) * MORT_FER_M * GMB_Mort_Basis
                    ' Charges are taken after investment income, and what remains is the share
                    ' before deaths. Dividing by BE_POL_ST gives the per-policy share.
                    AS_CHG_IF(c) = (AS_OP_BAL(c) + AS_INV_INC_IF(c)) * AS_dedns_m
                    AS_SH_BE_IF(c) = AS_OP_BAL(c) + AS_INV_INC_IF(c) - AS_CHG_IF(c)
                    AS_SH_BE_PP(c) = AS_SH_BE_IF(c) / (BE_POL_ST(c))
                    ' Death terminal bonus is any excess of the per-policy share over the death
                    ' benefit, after the 22.168% tax-and-transfer rate. From month 2 it is added
                    ' into the death benefit.
                    AS_DTH_TB_PP(c) = (IIf(AS_SH_BE_PP(c) - DTH_BEN_PP(c) < 0, 0, AS_SH_BE_PP(c) - DTH_BEN_PP(c))) * (1 - TAX_TRNF_RATE)
                    If c <> 1 Then
                        DTH_BEN_PP(c) = Min_Dth_SA(c) + ACRD_GA_PP(c) + ACCD_RB_PP(c - 1) + AS_DTH_TB_PP(c)
                        Min_DTH_BEN_PP(c) = Math.Max(DTH_BEN_PP(c), 1.05 * Acc_Prem_PL(c))
                    End If
                    ' Adds back tax and transfer on the death terminal bonus as TB × t / (1 − t).
                    ' With t = 0.22168, a net TB of 7,783.2 carries 2,216.8, giving 10,000 gross.
                    AS_DTH_OUT(c) = (DTH_BEN_PP(c) + AS_DTH_TB_PP(c) / (1 - TAX_TRNF_RATE) * TAX_TRNF_RATE) * (BE_NO_DEATHS(c))
                    AS_AD_IF(c) = AS_SH_BE_IF(c) - AS_DTH_OUT(c)

                    ' Share per surviving policy, used at maturity to size the terminal bonus.
                    AS_AD_PP(c) = AS_AD_IF(c) / ((BE_POL_ST(c)) - (BE_NO_DEATHS(c)))   'Asset share Maturity
                End If

                'Revisionary Bonus
                Bon_Dec_Ind = IIf((c Mod 12 = 0 And c <= Pol_TERM_M And c / 12 >= first_bonyr), 1, 0)
                If Bon_Dec_Ind = 1 Then
                    REVBON_SA_PC(c) = REVBON_SA_PC_RESULT
                    SUMREVBON_SA_PC(Pol_yr(c)) = REVBON_SA_PC(c)
                End If
                If ((c < 12)) Then
                    DECLRD_BD_PP = 0
                    CURR_RB_PP = 0
                Else
                    ' Compound reversionary bonus on SA plus bonus already declared; e.g. SA
                    ' 100,000 at 2% gives 2,000 at month 12 and 2,040 at month 24, 4,040 in total.
                    ' DECLRD_BD_PP keeps the running total between iterations, so the months must
                    ' run in order.
                    CURR_RB_PP = ((SA + ACCD_RB_PP(c - 1)) * REVBON_SA_PC(c) / 100) * Bon_Dec_Ind
                    DECLRD_BD_PP = DECLRD_BD_PP + CURR_RB_PP
                End If

                ACCD_RB_PP(c) = DECLRD_BD_PP
                ' Tax and shareholder transfer on this month's bonus, grossed up by the bonus
                ' factor and applied to the policies remaining after deaths and surrenders.
                AS_TAX_IF(c) = CURR_RB_PP * gas_val_endfac_bonus_pp(c) / (1 - TAX_TRNF_RATE) * Tax_rate * ((BE_POL_ST(c) - BE_NO_DEATHS(c)) - BE_NO_Surr(c))
                AS_TRFR_IF(c) = CURR_RB_PP * gas_val_endfac_bonus_pp(c) / (1 - SH_SHARE) * SH_SHARE * ((BE_POL_ST(c) - BE_NO_DEATHS(c)) - BE_NO_Surr(c))
                AS_TAX_PP = AS_TAX_IF(c) / ((BE_POL_ST(c) - BE_NO_DEATHS(c)) - BE_NO_Surr(c))
                AS_TRFR_PP = AS_TRFR_IF(c) / ((BE_POL_ST(c) - BE_NO_DEATHS(c)) - BE_NO_Surr(c))
                ' At maturity, the asset share per survivor above guaranteed benefits, bonus and
                ' their tax and transfer is the gross surplus, floored at 0. Its tax and
                ' shareholder share are charged to the asset share.
                If c = Pol_TERM_M Then
                    MAT_GROSS_SUR_PP = Math.Max(0, AS_AD_PP(c) - SA_WITH_GA(c) - ACCD_RB_PP(c) - AS_TAX_PP - AS_TRFR_PP)
                    AS_TAX_IF(c) = AS_TAX_IF(c) + MAT_GROSS_SUR_PP * Tax_rate * (BE_POL_ST(c) - (BE_NO_DEATHS(c)))
                    AS_TRFR_IF(c) = AS_TRFR_IF(c) + MAT_GROSS_SUR_PP * (1 - Tax_rate) * SH_SHARE * ((BE_POL_ST(c) - (BE_NO_DEATHS(c))))
                End If

                ' Closing asset share, carried into the next month as AS_ST_IF.
                AS_END_IF(c) = AS_AD_IF(c) - AS_SURR_OUT(c) - AS_LAP_OUT(c) - AS_TAX_IF(c) - AS_TRFR_IF(c)
                AS_END_PP(c) = AS_END_IF(c) / BE_POL_END(c)
                GSV_VAL_INT_Y = 0.1498
                GSV_VAL_INT_M = (1 + GSV_VAL_INT_Y) ^ (1 / 12) - 1
                ' Surrender factor for declared bonus and additions: 0 before NIL_SUR_PM, 1 at
                ' maturity, otherwise Res over the best-estimate bonus weights at 14.98% a year,
                ' divided by survivors.
                If c < NIL_SUR_PM Then
                    SV_ENDFAC_BONUS_PP = 0
                ElseIf c = Pol_TERM_M Then
                    SV_ENDFAC_BONUS_PP = 1

                Else

                    SV_ENDFAC_BONUS_PP = Res(BE_ENDFAC_BONUS_POLS, c, Pol_TERM_M, "EOP", GSV_VAL_INT_M) / G_BE_POL_END(c)

                End If

                If c > 1 Then
                    VAL_GSV_DECRB_BD = ACCD_RB_PP(c - 1) * SV_ENDFAC_BONUS_PP
                Else
                    VAL_GSV_DECRB_BD = 0
                End If
                VAL_GSV_DECGA = ACRD_GA_PP(c) * SV_ENDFAC_BONUS_PP
                ' Guaranteed surrender benefit is the table GSV (not below 0) plus the factored
                ' bonus and additions, paid only from NIL_SUR_PM up to the month before maturity.
                If (c = Pol_TERM_M) Then
                    GSV_BEN_PP(c) = 0
                Else
                    If (c < Pol_TERM_M And c >= NIL_SUR_PM) Then
                        GSV_BEN_PP(c) = Math.Max(GSV_SA(c), 0) + VAL_GSV_DECRB_BD + VAL_GSV_DECGA
                    Else
                        GSV_BEN_PP(c) = 0
                    End If
                End If



                ' Terminal bonus is the gross surplus after tax and shareholder share. Total
                ' maturity payout is floored at 1.001 × PPT × ape, and the terminal bonus is
                ' raised to fill any gap; e.g. PPT 10 and ape 100,000 give a floor of 1,001,000.
                If c = Pol_TERM_M Then
                    TB_OUTGO_PP(c) = MAT_GROSS_SUR_PP * (1 - Tax_rate) * (1 - SH_SHARE)
                    MAT_OUTGO(c) = SA_WITH_GA(c) + ACCD_RB_PP(c) + TB_OUTGO_PP(c)
                    If MAT_OUTGO(c) < 1.001 * PPT_Ref * ape Then
                        MAT_OUTGO(c) = 1.001 * PPT_Ref * ape
                        TB_OUTGO_PP(c) = MAT_OUTGO(c) - (SA_WITH_GA(c) + ACCD_RB_PP(c))
                    End If
                    ' These two values are set only in the maturity month.
                    estTerminalBonus = TB_OUTGO_PP(c)
                    estTotalMaturityBonus = MAT_OUTGO(c)

                    If (MAT_OUTGO(c) = 0) Then
                        IMP_TB_RATE = 0
                    Else
                        ' Implied terminal bonus rate as a percent of the maturity payout,
                        ' weighted by surviving policies; 0 when there is no payout.
                        IMP_TB_RATE = (TB_OUTGO_PP(c) * BE_POL_END(c) / MAT_OUTGO(c)) * 100
                    End If

                ElseIf c = Pol_TERM_M Then
                    TB_OUTGO_PP(c) = 0
                    MAT_OUTGO(c) = AS_END_IF(c)
                Else

                    TB_OUTGO_PP(c) = 0
                    MAT_OUTGO(c) = 0

                End If

                'non_guaranteed component of the illustration
                If c < Pol_TERM_M Then
                    PH_NGIRR_CF(c) = -PREM_INC_PP(c)
                    PH_GIRR_CF(c) = -PREM_INC_PP(c)
                ElseIf c = Pol_TERM_M Then
                    PH_NGIRR_CF(c) = -PREM_INC_PP(c) + (SA_WITH_GA(c) + ACCD_RB_PP(c) + TB_OUTGO_PP(c))
                    PH_GIRR_CF(c) = -PREM_INC_PP(c) + SA_WITH_GA(c)

                End If

                ' Cash-flow dates count from today: month 1 is today, month c falls c − 1 months
                ' on, and the maturity flow falls a full c months on.
                If c = 1 Then
                    PH_CF_DT(c) = Today.Date
                ElseIf (c = Pol_TERM_M) Then
                    PH_CF_DT(c) = DateAdd("m", c, Today.Date)
                Else
                    PH_CF_DT(c) = DateAdd("m", c - 1, Today.Date)
                End If


                ' A fresh row object is assigned at index n every month, but n moves on only in a
                ' twelfth month. The row kept at each index is therefore the one created and
                ' filled at that year end.
                traditionalop(n) = New TraditionalOutputParameters
                If c Mod 12 = 0 Then
                    If c <= 12 Then
                        ' ITEM counts policy years from 1 and drives the surrender-factor lookup.
                        age = 21
                        ITEM = 1
                    Else
                        age += 1
                        ITEM += 1
                    End If

                    If n <= ppt_m Then
                        annualisedPremium(n) = ape
                    Else
                        annualisedPremium(n) = 0
                    End If
                    Loan_avail = 0.8 * Math.Max(NGSV_PP(c), GSV_BEN_PP(c))
                    guaranteedAddition(n) = ACRD_GA_PP(c)
                    guaranteedSurrenderValue(n) = GSV_SA(c)
                    estAccumulatedRevBonus(n) = (ACCD_RB_PP(c))
                    estDeathBenefit(n) = Min_DTH_BEN_PP(c)
                    traditionalop(n).EstimatedTerminalBonus1 = estTerminalBonus
                    traditionalop(n).EstimatedTotalVestingAmtScene1 = estTotalMaturityBonus
                    traditionalop(n).GuaranteeMaturityBanefit = Math.Floor(SA)
                    traditionalop(n).DeathBenefit = estDeathBenefit(n)
                    traditionalop(n).EstimatedAccumulatedBonusScene1 = System.Math.Round((estAccumulatedRevBonus(n)))
                    traditionalop(n).GuaranteedSurrenderValue1 = System.Math.Round((guaranteedSurrenderValue(n)))
                    traditionalop(n).GuaranteeAddition = System.Math.Round(guaranteedAddition(n))

                    ' Surrender factor is looked up by row Age = adjusted entry age + policy year
                    ' and by remaining term as the column name; 29 or more years remaining use 0.
                    ' E.g. female entry age 30, year 3, term 20 reads Age=31, column "17". A
                    ' missing row makes the (0) index throw.
                    If ebiInput.Term - ITEM >= 29 Then
                        cvfFactor = 0
                    Else
                        cvfFactor = dsCVF_ss.Tables(0).Select("Age=" & (age_at_entry_cvf + ITEM))(0)((ebiInput.Term - ITEM).ToString())
                        cvfFactor = Math.Round(cvfFactor, 5)
                    End If

                    Dim NGSV_At_Mid_Age As Double
                    ' Table value scaled by premium over premiumBasedFee; e.g. PPT 7 and ape_input
                    ' 70,000 multiply it by 2. The policy year passed is n + 1.
                    NGSV_At_Mid_Age = getNGSVValues_ss(saMultiple, ageAtEntry, PPT_Ref, policyTerm, basePolicy, n + 1) * (ape_input / premiumBasedFee)
                    ' For policy year y = n + 1, the value is 0 in year 1 for PPT 5 or 7, and in
                    ' years 1–2 for PPT above 7. Otherwise years up to 5 use rounded GSV + factor
                    ' × (rounded bonus + additions), and later years use the scaled table value.
                    ' PPT 6 meets neither zero clause.
                    ngsv(n) = IIf((n + 1 < 2 And (ebiInput.PremiumPaymentTerm = 5 Or ebiInput.PremiumPaymentTerm = 7)) Or (ebiInput.PremiumPaymentTerm > 7 And n + 1 < 3), 0, IIf((n + 1) <= 5 _
                                                        , traditionalop(n).GuaranteedSurrenderValue1 + cvfFactor * (traditionalop(n).EstimatedAccumulatedBonusScene1 + traditionalop(n).GuaranteeAddition), NGSV_At_Mid_Age))
                    ' Loan is 80% of the larger of the non-guaranteed and guaranteed surrender
                    ' values.
                    estLoanAvailable(n) = Math.Max(ngsv(n), guaranteedSurrenderValue(n)) * 0.8
                    traditionalop(n).NonGuaranteedSurrenderValue1 = System.Math.Round(ngsv(n))
                    traditionalop(n).EstLoanAvailable = System.Math.Round(estLoanAvailable(n))
                    ' Premium is shown only for year indexes below PPT, e.g. rows 0–6 for PPT 7.
                    If (n) < PPT_Ref Then
                        traditionalop(n).AnnualPremium = System.Math.Round((annualisedPremium(n)))
                    Else
                        traditionalop(n).AnnualPremium = 0
                    End If


                    traditionalop(n).GuaranteedMaturityBenefit = Math.Floor(SA)
                    traditionalop(n).GuaranteedSurrenderValue = System.Math.Round(guaranteedSurrenderValue(n))
                    ' Yield 8 fills the Scene1 summary fields and yield 4 the Scene2 ones; any
                    ' other yield leaves both sets unset.
                    If basePolicy = 8 Then
                        traditionalop(n).BenefitSummary_TerminalBonus_Scene1 = System.Math.Round(estTerminalBonus)
                        traditionalop(n).BenefitSummary_GuaranteedAddition_Scene1 = System.Math.Round(guaranteedAddition(n))
                        traditionalop(n).BenefitSummary_EstimatedAccumulatedReversionaryBonus_Scene1 = System.Math.Round(estAccumulatedRevBonus(n))
                        traditionalop(n).BenefitSummary_TotalMaturityBenefit_Scene1 = System.Math.Round(estTotalMaturityBonus)
                        traditionalop(n).EstimatedAccumulatedReversionaryBonus_Scene1 = System.Math.Round(estAccumulatedRevBonus(n))
                        traditionalop(n).EstimatedDeathBenefit_Scene1 = System.Math.Round(estDeathBenefit(n))
                        traditionalop(n).NonGuaranteedSurrenderValue_Scene1 = System.Math.Round(ngsv(n))
                        traditionalop(n).EstimatedLoanAvailable_Scene1 = System.Math.Round(estLoanAvailable(n))
                    ElseIf basePolicy = 4 Then
                        traditionalop(n).BenefitSummary_TerminalBonus_Scene2 = System.Math.Round(estTerminalBonus)
                        traditionalop(n).BenefitSummary_GuaranteedAddition_Scene2 = System.Math.Round(guaranteedAddition(n))
                        traditionalop(n).BenefitSummary_EstimatedAccumulatedReversionaryBonus_Scene2 = System.Math.Round(estAccumulatedRevBonus(n))
                        traditionalop(n).BenefitSummary_TotalMaturityBenefit_Scene2 = System.Math.Round(estTotalMaturityBonus)
                        traditionalop(n).EstimatedAccumulatedReversionaryBonus_Scene2 = System.Math.Round(estAccumulatedRevBonus(n))
                        traditionalop(n).EstimatedDeathBenefit_Scene2 = System.Math.Round(estDeathBenefit(n))
                        traditionalop(n).NonGuaranteedSurrenderValue_Scene2 = System.Math.Round(ngsv(n))
                        traditionalop(n).EstimatedLoanAvailable_Scene2 = System.Math.Round(estLoanAvailable(n))
                    End If
                    ' n advances only at a year end, giving Term rows over Term × 12 months.
                    n += 1

                End If

            Next c
        Next

        Dim ebiOutputs As TraditionalOutputParameters() = traditionalop
        ' Calls Round on each row of the returned array before it goes back to the caller.
        For Each ebiObject As TraditionalOutputParameters In ebiOutputs
            ebiObject.Round()
        Next

        Return ebiOutputs
    End Function

End Class
