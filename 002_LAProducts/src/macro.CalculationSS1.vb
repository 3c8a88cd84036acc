' Projects a traditional participating savings policy month by month and turns the result into one
' benefit-illustration row per policy year, for the single yield scenario passed in. Inputs are
' first copied into class-level fields and fixed assumptions, and the per-month arrays are
' re-dimensioned (which clears them). A first monthly loop builds decrements, premiums,
' commission, guaranteed additions, guaranteed surrender values and expenses. A second monthly
' loop reads those arrays to roll an asset share forward, declare reversionary bonus, size death,
' surrender and maturity benefits, and write an output row every twelfth month, so the two loops
' must run in this order.
Partial Public Class macro

    ''' <summary>
    ''' Yield is the scenario rate in percent; the branches below test 4, 6, 8 and 10. The result
    ''' holds Term rows, indexed 0 to Term-1, with row k describing policy year k+1.
    ''' </summary>
    Function getMacroCalculation_SS_1(ByVal yield As Integer, ByVal ebiInput As TradInputParameter) As TraditionalOutputParameters()
        Dim yearIndex As Integer
        Dim TEM_P0, TEM_P1, EBI As Double
        Dim mobj As New EBIParameters()
        Dim outputArray(ebiInput.Term - 1) As TraditionalOutputParameters
        Dim DISP_YIELD_SCENE As Double = yield
        Dim isMale As Boolean = ebiInput.Gender.ToLower() = "male"
        Dim Age_ As Integer
        Dim v As Double
        Dim ELC_VAL_RE_FIXED As Double
        Dim Call_FME As Double
        If (isMale) Then
            Age_ = ebiInput.Age
        Else
            Age_ = ebiInput.Age - 2
        End If
        '    Mpt_st, MPT_End, Sales_chnl
        saMultiple = ebiInput.saMultiple
        ' Annualised premium is the modal premium times payments per year, e.g. 5,000 paid monthly
        ' (frequency 12) gives 60,000.
        ape_input = ebiInput.ModalPremium * ebiInput.premiumFrequency
        Dim ppt As Integer = ebiInput.PremiumPaymentTerm
        sex = ebiInput.Gender

        Dim SUMASSURED_DEFAULT_ As Double

        If ppt >= 5 And ppt < 7 Then
            SUMASSURED_DEFAULT_ = 40000
        ElseIf ppt >= 7 And ppt < 10 Then
            SUMASSURED_DEFAULT_ = 35000
        Else
            SUMASSURED_DEFAULT_ = 15000
        End If
        ' sales_chnl
        Dim salesChannel As String = "TIED"
        policyTerm = ebiInput.Term
        premiumFrequency = ebiInput.premiumFrequency
        ageAtEntry = ebiInput.Age

        Dim PPF As Double
        PPF = IIf(premiumFrequency = 1, 0, IIf(premiumFrequency = 2, 0.025, 0.045))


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
        ' The projection runs monthly to maturity, so a 20-year term gives 240 months and Proj_Prd
        ' equals Pol_TERM_M.
        Pol_TERM_M = policyTerm * 12
        Proj_Prd = Pol_TERM_M
        Dim Pol_TERM As Integer
        Pol_TERM = policyTerm
        PPT = ppt

        ppt_m = PPT * 12
        Dth_SA = CLng(saMultiple * ape_input)


        Cmpd_GA_Flag = 0
        GA_SA_PC = 0.05
        first_bonyr = 1
        GA_YRS = 5
        Earning_Yield = 0.05614823133071309
        Prem_freq = premiumFrequency
        BE_FME = 0.001
        VAL_FME = 0.0025
        SH_SHARE = 0.1
        Tax_rate = 0.1352
        Mpt_st = 1 ' Start MP
        MPT_End = 1
        SALES_CHNL = salesChannel
        If Mpt_st = MPT_End Then
            m_index = modelPoint
        Else
            m_index = Mpt_st
        End If

        'Declaration of arrays
        ReDim NEW_PUP_RES_PP(Proj_Prd), PREM_RES(Proj_Prd), Cash_Disc_Arr(16000, Proj_Prd)
        For m = m_index To m_index + MPT_End - Mpt_st Step 1
            modelPoint = m
            ' Tax plus the shareholder share of the after-tax amount; 1/(1/0.1) is 0.1, so 0.1352
            ' + 0.8648 × 0.1 = 0.22168.
            TAX_TRNF_RATE = Tax_rate + (1 - Tax_rate) / (1 / SH_SHARE)
            TARGET_TB_PC = 0.05
            mort_sens = 0
            ' With a 5% target, TB_FACTOR_PC = 0.05 / 0.95 / 0.77832 ≈ 0.0676 and GTB_RATE = 0.05
            ' / 0.77832 ≈ 0.0642.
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
            Comm_Ind = IIf(Set_GMB = 1, IIf(PPT = 5, 2, IIf(PPT = 7, 3, IIf(PPT = 10, 4, IIf(PPT = 11, 5, 6)))), IIf(PPT = 5, 2, IIf(PPT = 7, 3, IIf(PPT = 10, 4, 5))))
            DUR_IF = 0
            Prem_Utilisation = 0
            Prem_load = 0
            RB_on_GA = 0
            MAD_PC = 0.1
            SALES_CHNL = salesChannel
            Bon_Smth_Target = 0.0075
            SMFAC1 = 0.045
            SMFAC2 = 0.0045
            RDR = 0.1397
            ' Monthly equivalent of the annual rate: 1.1397^(1/12) - 1 ≈ 0.0110.
            RDR_M = (1 + RDR) ^ (1 / 12) - 1
            ELC_SA_PC = 1
            EXP_MAD_PC = 0.1

            ' ReDim without Preserve discards old contents, so every call starts from zeroed
            ' arrays. Yearly arrays have slots 0 to policyTerm; monthly arrays have slots 0 to
            ' Proj_Prd, of which only 1 to Proj_Prd are used. Arrays such as BE_PUP_ST,
            ' NET_MORT_RES, AS_ELC_CHG_IF, G_SB_OUT, BE_NO_Surr, AS_SURR_OUT and AS_LAP_OUT are
            ' not written again in this function, so they add zero to the sums that use them.
            ReDim annualisedPremium(policyTerm), guaranteedAddition(policyTerm), guaranteedSurrenderValue(policyTerm), estAccumulatedRevBonus(policyTerm), estDeathBenefit(policyTerm), ngsv(policyTerm), estLoanAvailable(policyTerm)
            ReDim Pol_yr(Proj_Prd), Curr_mth(Proj_Prd), BE_POL_ST(Proj_Prd), VAL_POL_ST(Proj_Prd), BE_RE_NFIXED_M_PP(Proj_Prd), PREM_INC_PP(Proj_Prd), PH_NGIRR_CF(Proj_Prd)
            ReDim PH_GIRR_CF(Proj_Prd), PH_CF_DT(Proj_Prd), G_PREM_INC_PP(Proj_Prd), Acc_Prem_PL(Proj_Prd), BE_NO_DEATHS(Proj_Prd), BE_POL_END(Proj_Prd), VAL_NO_DEATHS(Proj_Prd), VAL_POL_END(Proj_Prd)
            ReDim COMM_PP(Proj_Prd), G_COMM_PP(Proj_Prd), ACRD_GA_PP(Proj_Prd)
            ReDim Min_Dth_SA(Proj_Prd), VAL_ENDFAC_POLS(Proj_Prd), VAL_ENDFAC_BONUS_POLS(Proj_Prd), BE_ENDFAC_POLS(Proj_Prd), G_BE_NO_DEATHS(Proj_Prd), BE_ENDFAC_BONUS_POLS(Proj_Prd), PREM_INC_IF(Proj_Prd), VAL_PREM_INC_IF(Proj_Prd), BE_TOT_EXREN_EXP_PP(Proj_Prd), G_SB_OUT(Proj_Prd), VAL_MAT_POLS(Proj_Prd), G_BE_POL_END(Proj_Prd), BE_MAT_POLS(Proj_Prd), BE_TOT_EXP_PP(Proj_Prd)
            ReDim AS_ST_IF(Proj_Prd), BE_POL_ST(Proj_Prd), BE_PUP_ST(Proj_Prd), BE_TOT_EXP_IF(Proj_Prd), AS_TOT_EXP_IF(Proj_Prd), gas_val_endfac_bonus_pp(Proj_Prd), AS_DTH_OUT(Proj_Prd), AS_OP_BAL(Proj_Prd), AS_INV_INC_IF(Proj_Prd), AS_CHG_IF(Proj_Prd), AS_SH_BE_IF(Proj_Prd), AS_AD_IF(Proj_Prd), VAL_Dep_DTH_MPCA(Proj_Prd), G_BE_POL_ST(Proj_Prd), VAL_PREM_INC_PP(Proj_Prd)
            ReDim VAL_PREM_INC_PP(Proj_Prd), VAL_COMM_PP(Proj_Prd), ACRD_GA_PP(Proj_Prd), SA_WITH_GA(Proj_Prd), GMB_Dth_Outgo(Proj_Prd), GSV_SA(Proj_Prd), VAL_DTH_POLS(Proj_Prd), VAL_NO_DEATHS(Proj_Prd), BE_DTH_POLS(Proj_Prd), VAL_RE_NFIXED_M_PP(Proj_Prd), VAL_TOT_EXREN_EXP_PP(Proj_Prd), VAL_TOT_EXREN_EXP_IF(Proj_Prd), ELC_BE_RE_NFIXED_M_PP(Proj_Prd)
            ReDim ELC_VAL_RE_NFIXED_M_PP(Proj_Prd), VAL_RENF_NEXP_IF(Proj_Prd), BE_RE_NFIXED_M_IF(Proj_Prd), BE_INF_M(Proj_Prd), VAL_INF_M(Proj_Prd), DTH_BEN_PP(Proj_Prd), Min_DTH_BEN_PP(Proj_Prd), NET_MORT_RES(Proj_Prd), AS_INV_INC_IF(Proj_Prd), AS_SH_BE_PP(Proj_Prd)
            ReDim AS_SH_BE_PP(Proj_Prd), AS_DTH_TB_PP(Proj_Prd), REVBON_SA_PC(Proj_Prd), ACCD_RB_PP(Proj_Prd), AS_TRFR_IF(Proj_Prd), AS_TAX_IF(Proj_Prd), TB_OUTGO_PP(Proj_Prd), AS_END_IF(Proj_Prd), AS_END_PP(Proj_Prd), DTH_OUTGO(Proj_Prd), MAT_OUTGO(Proj_Prd), SUMREVBON_SA_PC(Proj_Prd)
            ReDim VALN_RESET(Proj_Prd), Cash_Disc_Fac(Proj_Prd), SUM_AS_INV_INC(Proj_Prd), SUM_AS_OP_BAL(Proj_Prd), BE_NO_Surr(Proj_Prd), AS_SURR_OUT(Proj_Prd), AS_LAP_OUT(Proj_Prd), SUM_AS_INV_INC(Proj_Prd), SUM_AS_OP_BAL(Proj_Prd)
            ReDim GSV_BEN_PP(Proj_Prd), NGSV_PP(Proj_Prd), AS_AD_PP(Proj_Prd), AS_ELC_CHG_IF(Proj_Prd), BE_TOT_EXP_PUP_PP(Proj_Prd), gas_val_endfac_bonus_pp(Proj_Prd), AS_CHG_PRICE(Proj_Prd), AS_TOT_EXP_IF(Proj_Prd), VAL_RENP_NEXP_PUP_IF(Proj_Prd), G_ELC_BE_RE_NFIXED_M_IF(Proj_Prd), ELC_VAL_RENF_NEXP_IF(Proj_Prd)
            ReDim VAL_PUPMAT_POLS(Proj_Prd), VAL_PUPMAT_POLS(Proj_Prd), VAL_ELC_SA_OUT(Proj_Prd), G_BE_ELC_SA_OUT(Proj_Prd), ELC_CHG_POLS(Proj_Prd), VAL_ELC_CHG_POLS(Proj_Prd)

            Dim g As String
            If sex.ToUpper() = "MALE" Then
                AGE_ADJ = 1
                g = "Male"
            Else
                AGE_ADJ = -1
                g = "Female"
            End If

            If PPT >= 10 Then
                NIL_SUR_PM = 36
            Else
                NIL_SUR_PM = 24
            End If

            ' The same table is read with final argument 0 and 1, giving two values for the same
            ' saMultiple, gender, age and terms.
            Imp_Gtee_Rate = GMB_TableOutput_ss(saMultiple, g, ageAtEntry, PPT, policyTerm, 0)
            Priced_Premium = GMB_TableOutput_ss(saMultiple, g, ageAtEntry, PPT, policyTerm, 1)

            ' The sum assured scales the table value per 100,000 of premium and removes the
            ' frequency loading, e.g. 200,000 annual premium gives 2 × the table value.
            SA = (ape_input / 100000) * GMB_TableOutput_ss(saMultiple, g, ageAtEntry, PPT, policyTerm, 0) / (1 + PPF)
            BE_RE_FIXED = 261
            BE_RE_PREM_PC = 0.015
            VAL_RE_PREM_PC = 0.017
            VAL_RE_FIXED = 303
            p = 1
            ' Premium used in the projection adds the Curr_Prem_Load(1) share of the input
            ' premium.
            ape = ape_input + Curr_Prem_Load(p) * ape_input
            If Not Set_GMB = 1 Then
                ' The death sum assured is the larger of the premium multiple and the maturity sum
                ' assured.
                Dth_SA = Math.Max(ape_input * saMultiple, SA)
            End If

            SD_EXP_PP = 0.0002 * Dth_SA

            ' The lower initial-expense basis applies only when IRDA_FIN or Set_GMB is 1; with
            ' both 0 here, 2,618 plus 32.2% of premium is used.
            If IRDA_FIN = 1 Or Set_GMB = 1 Then
                IE_FIXED_PP = 1400
                IE_PREM_PP = 0.2155 * ape
            Else
                IE_FIXED_PP = 2618
                IE_PREM_PP = 0.322 * ape
            End If

            v = 1
            VAL_RE_FIXED = 303
            BE_RE_FIXED = 261 * v
            RenPremExp_endmth = 36
            For i = 1 To Proj_Prd
                ' Month to policy year by rounding up: months 1-12 give year 1 and month 13 gives
                ' year 2.
                Pol_yr(i) = Math.Ceiling(i / 12)
                Curr_mth(i) = i
                Pol_Dur = Math.Ceiling(i / 12)
                Pol_Dur_Next = Math.Ceiling((i + 1) / 12)
                Current_Age = Age_At_Entry + AGE_ADJ + Pol_Dur - 1
                lic = mobj.getValueLookUp("ss_lic", 1, Current_Age)
                ' Experience factors on the mortality table: best estimate 1 in year 1 and 0.75
                ' after, valuation 1.1 then 0.85, each shifted by mort_sens.
                BE_EXP_Q = IIf(Math.Min(Pol_Dur, 2) = 1, 1 + mort_sens, 0.75 + mort_sens)
                VAL_EXP_Q = IIf(Math.Min(Pol_Dur, 2) = 1, 1.1 + mort_sens, 0.85 + mort_sens)
                ' Annual to monthly decrement: 1 - (1 - q)^(1/12); with lic × factor = 0.002 the
                ' monthly rate is about 0.000167.
                BE_Dep_DTH_MPC = (1 - (1 - lic * BE_EXP_Q) ^ (1 / 12)) * Dth_Switch
                VAL_Dep_DTH_MPC = (1 - (1 - lic * VAL_EXP_Q) ^ (1 / 12)) * Dth_Switch
                VAL_Dep_DTH_MPCA(i) = VAL_Dep_DTH_MPC
                ' Each basis starts with one policy, and later months chain from the previous
                ' month's end count, so months must be processed in order.
                If i = 1 Then
                    BE_POL_ST(i) = 1
                    VAL_POL_ST(i) = 1
                    G_BE_POL_ST(i) = 1
                Else
                    BE_POL_ST(i) = BE_POL_END(i - 1)
                    VAL_POL_ST(i) = VAL_POL_END(i - 1)
                    G_BE_POL_ST(i) = G_BE_POL_END(i - 1)
                End If
                ' Premium falls due when the month is the first of an instalment period and within
                ' the premium term: annual gives months 1, 13, 25…, half-yearly (12/2 = 6) gives
                ' 1, 7, 13…, and monthly gives every month up to ppt_m.
                Prem_Due = IIf((i Mod (12 / Prem_freq) = 1 Or Prem_freq = 12) And i <= ppt_m, 1, 0)
                PREM_INC_PP(i) = ape / Prem_freq * Prem_Due
                G_PREM_INC_PP(i) = ape / Prem_freq * Prem_Due
                If i = 1 Then
                    Acc_Prem_PL(i) = G_PREM_INC_PP(i)
                Else
                    Acc_Prem_PL(i) = G_PREM_INC_PP(i) + Acc_Prem_PL(i - 1)
                End If
                Lapse_IND = IIf(i Mod (12 / Prem_freq) = 0 And i < ppt_m, 1, 0)
                Lapse_Timing = 1
                ' With Lapse_Timing 1 the surrender term is multiplied by zero, so deaths are
                ' simply policies at start times the monthly death rate.
                BE_NO_DEATHS(i) = BE_POL_ST(i) * BE_Dep_DTH_MPC * (1 - (1 - Lapse_Timing) * BE_Dep_Surr_MPC)
                BE_POL_END(i) = BE_POL_ST(i) - BE_NO_DEATHS(i)
                VAL_NO_DEATHS(i) = VAL_POL_ST(i) * VAL_Dep_DTH_MPC
                VAL_POL_END(i) = VAL_POL_ST(i) - VAL_NO_DEATHS(i)
                ' Min(Pol_Dur, 5) equals 1 only in policy year 1, so the 14%, 19%, 28% or 30% rate
                ' by Comm_Ind applies in year 1 and 5% in every later year.
                If SALES_CHNL.ToUpper() = "CA" Or SALES_CHNL.ToUpper() = "BR" Or SALES_CHNL.ToUpper() = "TIED" Then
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
                COMM_PP(i) = commision * PREM_INC_PP(i)
                G_COMM_PP(i) = commision * ape / Prem_freq * Prem_Due
                VAL_COMM_PP(i) = commision * VAL_PREM_INC_PP(i)
                G_BE_NO_DEATHS(i) = G_BE_POL_ST(i) * BE_Dep_DTH_MPC
                G_BE_POL_END(i) = G_BE_POL_ST(i) - G_BE_NO_DEATHS(i)

                ' Guaranteed additions accrue 5% of SA at month 1 and again at each year start
                ' while the policy year is at most GA_YRS; Cmpd_GA_Flag 0 keeps them simple. For
                ' SA 100,000 that gives 5,000 in year 1, 10,000 in year 2, up to 25,000 from year
                ' 5 onward.
                If i = 1 And Not GA_YRS = 0 Then
                    ACRD_GA_PP(i) = SA * GA_SA_PC
                    SA_WITH_GA(i) = SA + ACRD_GA_PP(i)
                ElseIf i = 1 And GA_YRS = 0 Then
                    ACRD_GA_PP(i) = 0
                    SA_WITH_GA(i) = SA + ACRD_GA_PP(i)
                ElseIf i Mod 12 = 1 And Pol_yr(i) <= GA_YRS Then
                    ACRD_GA_PP(i) = ACRD_GA_PP(i - 1) + SA * GA_SA_PC + ACRD_GA_PP(i - 1) * GA_SA_PC * Cmpd_GA_Flag
                    SA_WITH_GA(i) = SA + ACRD_GA_PP(i)
                Else
                    ACRD_GA_PP(i) = ACRD_GA_PP(i - 1)
                    SA_WITH_GA(i) = SA_WITH_GA(i - 1)
                End If
                Min_Dth_SA(i) = Dth_SA
                GMB_Dth_Outgo(i) = Min_Dth_SA(i) * BE_NO_DEATHS(i)

                ' No guaranteed surrender value before NIL_SUR_PM or in the maturity month;
                ' otherwise the gsv_table factor for the year and entry age times premiums paid so
                ' far.
                If i < NIL_SUR_PM Or i > Pol_TERM_M - 1 Then
                    GSV_SA(i) = 0
                Else
                    GSV_SA(i) = gsv_table(Pol_Dur, Age_At_Entry) * Acc_Prem_PL(i)
                    GSV_SA(i) = gsv_table(Pol_Dur, Age_At_Entry) * Acc_Prem_PL(i)
                End If

                If i = Pol_TERM_M And Not Set_GMB = 1 Then
                    VAL_DTH_POLS(i) = (VAL_NO_DEATHS(i) * (Min_Dth_SA(i) + SA_WITH_GA(i) - SA)) / Dth_SA
                    VAL_ENDFAC_BONUS_POLS(i) = VAL_NO_DEATHS(i) + VAL_POL_END(i)
                    ' Maturing policies are weighted by SA_WITH_GA / SA, e.g. 125,000 / 100,000
                    ' gives 1.25 per survivor.
                    VAL_MAT_POLS(i) = (VAL_POL_END(i) * SA_WITH_GA(i)) / SA
                    VAL_PUPMAT_POLS(i) = VAL_POL_END(i)
                    VAL_ELC_SA_OUT(i) = 0
                    BE_DTH_POLS(i) = (G_BE_NO_DEATHS(i) * (Min_Dth_SA(i) + SA_WITH_GA(i) - SA)) / Dth_SA
                    BE_ENDFAC_BONUS_POLS(i) = G_BE_NO_DEATHS(i) + G_BE_POL_END(i)
                    G_BE_ELC_SA_OUT(i) = 0
                    BE_MAT_POLS(i) = (BE_POL_END(i) * SA_WITH_GA(i)) / SA
                    ELC_CHG_POLS(i) = G_BE_POL_ST(i)
                    VAL_ELC_CHG_POLS(i) = VAL_POL_ST(i)
                ElseIf i < Pol_TERM_M And Not Set_GMB = 1 Then
                    VAL_DTH_POLS(i) = (VAL_NO_DEATHS(i) * (Min_Dth_SA(i) + SA_WITH_GA(i) - SA)) / Dth_SA
                    VAL_ENDFAC_BONUS_POLS(i) = VAL_NO_DEATHS(i)
                    VAL_ELC_SA_OUT(i) = 0
                    BE_DTH_POLS(i) = (G_BE_NO_DEATHS(i) * (Min_Dth_SA(i) + SA_WITH_GA(i) - SA)) / Dth_SA
                    BE_ENDFAC_BONUS_POLS(i) = G_BE_NO_DEATHS(i)
                    G_BE_ELC_SA_OUT(i) = 0
                    ELC_CHG_POLS(i) = G_BE_POL_ST(i)
                    VAL_ELC_CHG_POLS(i) = VAL_POL_ST(i)
                Else
                    VAL_DTH_POLS(i) = 0
                    VAL_ENDFAC_BONUS_POLS(i) = 0
                    VAL_ELC_SA_OUT(i) = Min_Dth_SA(i) * ELC_SA_PC * VAL_NO_DEATHS(i)
                    VAL_ELC_RISA_OUT(i) = RI_DTH_SA(i) * VAL_NO_DEATHS(i) * RI_ELC_ON

                    BE_DTH_POLS(i) = 0
                    BE_ENDFAC_BONUS_POLS(i) = 0
                    G_RI_PREM_INC_IF(i) = RI_PREM_PM * G_BE_POL_ST(i) * RI_DTH_SA(i) * RI_ELC_ON
                    G_BE_ELC_SA_OUT(i) = Min_Dth_SA(i) * ELC_SA_PC * G_BE_NO_DEATHS(i)
                    G_BE_ELC_RISA_OUT(i) = RI_DTH_SA(i) * G_BE_NO_DEATHS(i) * RI_ELC_ON

                    VAL_ELC_CHG_POLS(i) = 0
                End If
                PREM_INC_IF(i) = PREM_INC_PP(i) * BE_POL_ST(i)
                VAL_PREM_INC_IF(i) = VAL_PREM_INC_PP(i) * VAL_POL_ST(i)

                ' Monthly premium-related renewal expense, e.g. 1.5% / 12 of 100,000 gives 125 on
                ' best estimate, and 1.7% / 12 gives about 141.67 on valuation.
                If i <= RenPremExp_endmth Then
                    BE_RE_PREM_EXP_PP = (BE_RE_PREM_PC / 12) * ape
                    VAL_RE_PREM_EXP_PP = (VAL_RE_PREM_PC / 12) * ape
                Else
                    BE_RE_PREM_EXP_PP = 0
                    VAL_RE_PREM_EXP_PP = 0
                End If

                ' Fixed renewal expense per policy per year: 261 in year 1, 227 in year 2 and 199
                ' from year 3, since Min caps the year at 4.
                If Math.Min(Pol_yr(i), 4) = 1 Then
                    REN_EXP_GP = 261
                ElseIf Math.Min(Pol_yr(i), 4) = 2 Then
                    REN_EXP_GP = 227
                ElseIf Math.Min(Pol_yr(i), 4) = 3 Or Math.Min(Pol_yr(i), 4) = 4 Then
                    REN_EXP_GP = 199
                Else
                    REN_EXP_GP = 0
                End If
                BE_RE_NFIXED_M_PP(i) = REN_EXP_GP / 12
                VAL_RE_NFIXED_M_PP(i) = VAL_RE_FIXED / 12

                ELC_BE_RE_FIX = BE_RE_FIXED
                ' ELC_BE_RE_FIX was just set equal to BE_RE_FIXED, so the IIf picks VAL_RE_FIXED
                ' (303).
                ELC_VAL_RE_FIXED = IIf(ELC_BE_RE_FIX = BE_RE_FIXED, VAL_RE_FIXED, ELC_BE_RE_FIX * 1.1)

                ' Blends the fixed expense with this month's renewal expense by DIFF_ELC_EXP; with
                ' weight 0 the result is just the month's renewal expense.
                ELC_BE_RE_NFIXED_M_PP(i) = (ELC_BE_RE_FIX / 12) * DIFF_ELC_EXP + BE_RE_NFIXED_M_PP(i) * (1 - DIFF_ELC_EXP)
                ELC_VAL_RE_NFIXED_M_PP(i) = (ELC_VAL_RE_FIXED / 12) * DIFF_ELC_EXP + VAL_RE_NFIXED_M_PP(i) * (1 - DIFF_ELC_EXP)

                ' Month 1 carries initial, stamp, commission and premium-related costs; later
                ' months carry only commission and premium-related costs. Fixed per-policy renewal
                ' costs stay separate and are inflated in the second loop.
                If i = 1 Then
                    BE_TOT_EXREN_EXP_PP(i) = IE_FIXED_PP + IE_PREM_PP + SD_EXP_PP + COMM_PP(i) + BE_RE_PREM_EXP_PP
                    VAL_TOT_EXREN_EXP_PP(i) = IE_FIXED_PP + IE_PREM_PP + SD_EXP_PP + VAL_COMM_PP(i) + VAL_RE_PREM_EXP_PP
                    VAL_RENP_NEXP_PUP_IF(i) = VAL_RE_PREM_EXP_PP * VAL_POL_ST(i)
                    VAL_TOT_EXREN_EXP_IF(i) = VAL_TOT_EXREN_EXP_PP(i) * VAL_POL_ST(i)
                    VAL_RENF_NEXP_IF(i) = VAL_RE_NFIXED_M_PP(i) * VAL_POL_ST(i)
                    BE_RE_NFIXED_M_IF(i) = BE_RE_NFIXED_M_PP(i) * BE_POL_ST(i)
                Else
                    If i <= Pol_TERM_M Then
                        BE_TOT_EXREN_EXP_PP(i) = COMM_PP(i) + BE_RE_PREM_EXP_PP
                        VAL_TOT_EXREN_EXP_PP(i) = VAL_COMM_PP(i) + VAL_RE_PREM_EXP_PP
                        VAL_RENP_NEXP_PUP_IF(i) = VAL_RE_PREM_EXP_PP * VAL_POL_ST(i)
                        VAL_TOT_EXREN_EXP_IF(i) = VAL_TOT_EXREN_EXP_PP(i) * VAL_POL_ST(i)
                        VAL_RENF_NEXP_IF(i) = VAL_RE_NFIXED_M_PP(i) * VAL_POL_ST(i)
                        BE_RE_NFIXED_M_IF(i) = BE_RE_NFIXED_M_PP(i) * BE_POL_ST(i)
                    Else
                        ELC_VAL_RENF_NEXP_IF(i) = ELC_VAL_RE_NFIXED_M_PP(i) * VAL_POL_ST(i)
                        G_ELC_BE_RE_NFIXED_M_IF(i) = ELC_BE_RE_NFIXED_M_PP(i) * G_BE_POL_ST(i)
                    End If
                End If
            Next i
            '----------- EBI Variables
            ' ----------- Variable Declaration
            Dim GPENSION As Double


            GPENSION = IIf(DISP_YIELD_SCENE = 4, 0.04, IIf(DISP_YIELD_SCENE = 6, 0.06, IIf(DISP_YIELD_SCENE = 8, 0.08, 0.1)))
            Dim Sheets(4), bef_w(4) As Double
            Sheets(0) = GPENSION
            Sheets(1) = GPENSION
            Sheets(2) = GPENSION
            Sheets(3) = GPENSION
            Sheets(4) = GPENSION
            Call_FME = 0

            bef_w(0) = 0.1
            bef_w(1) = 0.45
            bef_w(2) = 0.22
            bef_w(3) = 0.03
            bef_w(4) = 0.2

            BE_FME = 0.001
            BE_FER_Y = SumProduct(Sheets, bef_w) - BE_FME + Call_FME
            ' Monthly equivalent of the annual rate, e.g. 7.9% gives about 0.636% a month.
            BE_FER_M = (1 + (BE_FER_Y)) ^ (1 / 12) - 1

            Debt_Ret = IIf(DISP_YIELD_SCENE = 4, 0.04, IIf(DISP_YIELD_SCENE = 6, 0.06, IIf(DISP_YIELD_SCENE = 8, 0.08, 0.1)))

            ' Expense inflation is the scenario return less the 1.33% real rate, floored at 0;
            ' scenario 8 gives 6.67%.
            BE_INF_Y = Math.Max(Debt_Ret - BE_Real_Rt, 0)
            ' For scenarios 4 and 6, EBR 0 gives 0.7 × yield / 100, e.g. 0.028 for 4. For 8 and
            ' 10, EBR 0.2 gives 0.8 × 0.7 × yield / 100 + 0.2 × 0.2 × yield / 100, e.g. 0.048 for
            ' 8. Any other yield leaves EBI at 0.
            If DISP_YIELD_SCENE = 4 Then
                EBR = 0
                EBI = ((1 - EBR) * 0.7 * DISP_YIELD_SCENE) / 100 + (EBR * 0.2 * DISP_YIELD_SCENE) / 100
            ElseIf DISP_YIELD_SCENE = 6 Then
                EBR = 0
                EBI = ((1 - EBR) * 0.7 * DISP_YIELD_SCENE) / 100 + (EBR * 0.2 * DISP_YIELD_SCENE) / 100
            ElseIf DISP_YIELD_SCENE = 8 Then
                EBR = 0.2
                EBI = ((1 - EBR) * 0.7 * DISP_YIELD_SCENE) / 100 + (EBR * 0.2 * DISP_YIELD_SCENE) / 100
            ElseIf DISP_YIELD_SCENE = 8.62 Then
                EBR = 0.2
                EBI = (0.0572557170129141)
            ElseIf DISP_YIELD_SCENE = 10 Then
                EBR = 0.2
                EBI = ((1 - EBR) * 0.7 * DISP_YIELD_SCENE) / 100 + (EBR * 0.2 * DISP_YIELD_SCENE) / 100
            End If
            ' The valuation rate is EBI less 0.25%, e.g. 0.048 - 0.0025 = 0.0455 for scenario 8.
            VAL_INT_Y = EBI - 0.0025 - IIf(GPENSION = 0.0862, 1, 0) * -0.000144282987085902
            VAL_INT_M = (1 + (VAL_INT_Y)) ^ (1 / 12) - 1

            VAL_INF_Y = Math.Max(VAL_INT_Y - VAL_Real_Rt, 0)
            VAL_INF_MTH_TEMP = (1 + VAL_INF_Y) ^ (1 / 12) - 1
            ' Monthly real rate, from deflating the monthly interest rate by monthly inflation.
            VAL_Real_Rt_m = (VAL_INT_M - VAL_INF_MTH_TEMP) / (1 + VAL_INF_MTH_TEMP)
            For c = 1 To Proj_Prd
                If Set_GMB = 0 Then
                    ' With Stochastic 0 the bonus reset fires only at month 1. With
                    ' VALN_RESET_FREQ 1, valuation reset flags mark every month before the last.
                    BE_Reset = IIf((c Mod 12 = 1 And Stochastic = 1) Or c = 1, 1, 0)
                    VALN_RESET(c) = IIf(((c Mod VALN_RESET_FREQ = 0 Or c = 1) And Stochastic = 0 And c < Proj_Prd), 1, 0)
                Else
                    BE_Reset = 0
                    VALN_RESET(c) = 0
                End If
                ' Monthly equivalent of the 0.3% annual deduction: 1 - 0.997^(1/12) ≈ 0.00025.
                AS_dedns_m = 1 - (1 - AS_COC_rate - AS_COG_rate) ^ (1 / 12)

                ' The inflation index starts at 1 and compounds monthly, so 6.67% a year reaches
                ' 1.0667 at month 13; fixed renewal expense is multiplied by it.
                If c = 1 Then
                    BE_INF_M(c) = 1
                    VAL_INF_M(c) = 1
                    BE_RE_FIXED_M_PP = BE_RE_NFIXED_M_PP(c) * BE_INF_M(c)
                    BE_TOT_EXP_PP(c) = BE_TOT_EXREN_EXP_PP(c) + BE_RE_FIXED_M_PP
                    AS_ST_IF(c) = 0
                Else
                    If c <= Pol_TERM_M Then
                        BE_INF_M(c) = BE_INF_M(c - 1) * (1 + ((1 + BE_INF_Y) ^ (1 / 12) - 1))
                        VAL_INF_M(c) = VAL_INF_M(c - 1) * (1 + ((1 + VAL_INF_Y) ^ (1 / 12) - 1))
                        BE_RE_FIXED_M_PP = BE_RE_NFIXED_M_PP(c) * BE_INF_M(c)
                        BE_TOT_EXP_PP(c) = BE_TOT_EXREN_EXP_PP(c) + BE_RE_FIXED_M_PP
                        ' The asset share opens each month at the previous month's closing value.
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
                End If
                BE_TOT_EXP_IF(c) = BE_TOT_EXP_PP(c) * BE_POL_ST(c) + BE_TOT_EXP_PUP_PP(c) * BE_PUP_ST(c)
                AS_TOT_EXP_IF(c) = BE_TOT_EXP_PP(c) * BE_POL_ST(c)
                AS_CHG_PRICE(c) = 0
                If BE_Reset = 1 Then
                    For j = c To Pol_TERM_M
                        If j < Pol_TERM_M Then
                            gas_val_endfac_bonus_pp(j) = (Res(VAL_ENDFAC_BONUS_POLS, j, Pol_TERM_M, "EOP", VAL_INT_M)) / VAL_POL_END(j)
                        ElseIf j = Pol_TERM_M Then
                            gas_val_endfac_bonus_pp(j) = 1
                        Else
                            gas_val_endfac_bonus_pp(j) = 0
                        End If
                    Next j
                    ' Reversionary bonus rate in percent: 0 for scenario 4; otherwise 2 when PPT
                    ' differs from the term and 1.15 when they are equal.
                    If Not PPT = policyTerm Then
                        REVBON_SA_PC_RESULT = IIf(DISP_YIELD_SCENE = 4, 0, 2)
                    ElseIf PPT = policyTerm Then
                        REVBON_SA_PC_RESULT = IIf(DISP_YIELD_SCENE = 4, 0, 1.15)
                    End If
                End If
                ' The death benefit is SA plus GA plus bonus declared up to the previous month,
                ' floored at 105% of premiums paid, e.g. 300,000 paid gives at least 315,000.
                If c = 1 Then
                    DTH_BEN_PP(c) = Min_Dth_SA(c) + ACRD_GA_PP(c)
                    Min_DTH_BEN_PP(c) = Math.Max(DTH_BEN_PP(c), 1.05 * Acc_Prem_PL(c))
                    DECLRD_BD_PP = 0
                Else

                    If c <= Pol_TERM_M Then
                        DTH_BEN_PP(c) = Min_Dth_SA(c) + ACRD_GA_PP(c) + ACCD_RB_PP((c - 1))
                        Min_DTH_BEN_PP(c) = Math.Max(DTH_BEN_PP(c), 1.05 * Acc_Prem_PL(c))
                    Else
                        DTH_BEN_PP(c) = Min_Dth_SA(c) * ELC_SA_PC
                        Min_DTH_BEN_PP(c) = Math.Max(DTH_BEN_PP(c), 1.05 * Acc_Prem_PL(c))
                    End If
                End If
                If c <= Pol_TERM_M Then
                    PREM_INC_IF(c) = PREM_INC_PP(c) * BE_POL_ST(c)
                    ' Asset share roll: opening balance, plus premium, minus expenses. Investment
                    ' income uses BE_FER_M on the balance outside NET_MORT_RES and MORT_FER_M ×
                    ' GMB_Mort_Basis on NET_MORT_RES, then the monthly deduction is charged.
                    AS_OP_BAL(c) = AS_ST_IF(c) + AS_CHG_PRICE(c) + PREM_INC_IF(c) - AS_TOT_EXP_IF(c) - AS_ELC_CHG_IF(c) - G_SB_OUT(c)
                    AS_INV_INC_IF(c) = (AS_OP_BAL(c) - NET_MORT_RES(c)) * BE_FER_M + NET_MORT_RES(c) * MORT_FER_M * GMB_Mort_Basis
                    AS_CHG_IF(c) = (AS_OP_BAL(c) + AS_INV_INC_IF(c)) * AS_dedns_m
                    AS_SH_BE_IF(c) = AS_OP_BAL(c) + AS_INV_INC_IF(c) - AS_CHG_IF(c)
                    AS_SH_BE_PP(c) = AS_SH_BE_IF(c) / BE_POL_ST(c)
                    AS_DTH_TB_PP(c) = Math.Max(AS_SH_BE_PP(c) - DTH_BEN_PP(c), 0) * (1 - TAX_TRNF_RATE)
                    If Not c = 1 Then
                        DTH_BEN_PP(c) = Min_Dth_SA(c) + ACRD_GA_PP(c) + ACCD_RB_PP((c - 1)) + AS_DTH_TB_PP(c)
                        Min_DTH_BEN_PP(c) = Math.Max(DTH_BEN_PP(c), 1.05 * Acc_Prem_PL(c))
                    End If
                    ' Adds back the tax-and-transfer slice of the surplus, so the asset share is
                    ' charged the full pre-tax excess for each death.
                    AS_DTH_OUT(c) = (DTH_BEN_PP(c) + AS_DTH_TB_PP(c) / (1 - TAX_TRNF_RATE) * TAX_TRNF_RATE) * BE_NO_DEATHS(c)
                    AS_AD_IF(c) = AS_SH_BE_IF(c) - AS_DTH_OUT(c)
                    AS_AD_PP(c) = AS_AD_IF(c) / (BE_POL_ST(c) - BE_NO_DEATHS(c))
                End If
                ' Bonus is declared at each policy-year end (months 12, 24, …) from first_bonyr
                ' onward, up to maturity.
                Bon_Dec_Ind = IIf(c Mod 12 = 0 And c <= Pol_TERM_M And c / 12 >= first_bonyr, 1, 0)
                If Bon_Dec_Ind = 1 Then
                    REVBON_SA_PC(c) = REVBON_SA_PC_RESULT
                    SUMREVBON_SA_PC(Pol_yr(c)) = REVBON_SA_PC(c)
                End If
                If c < 12 Then
                    DECLRD_BD_PP = 0
                    CURR_RB_PP = 0
                Else
                    ' Compound reversionary bonus: SA 100,000 at 2% gives 2,000 at month 12, then
                    ' (100,000 + 2,000) × 2% = 2,040 at month 24, for 4,040 accrued.
                    CURR_RB_PP = ((SA + ACCD_RB_PP(c - 1)) * REVBON_SA_PC(c) / 100) * Bon_Dec_Ind
                    DECLRD_BD_PP = DECLRD_BD_PP + CURR_RB_PP
                End If
                ACCD_RB_PP(c) = DECLRD_BD_PP
                ' Tax and shareholder transfer on the newly declared bonus, valued with the
                ' month's factor and grossed up by 1/(1 - rate), charged on surviving policies.
                AS_TAX_IF(c) = (CURR_RB_PP * gas_val_endfac_bonus_pp(c) / (1 - TAX_TRNF_RATE)) * Tax_rate * (BE_POL_ST(c) - BE_NO_DEATHS(c) - BE_NO_Surr(c))
                AS_TRFR_IF(c) = (CURR_RB_PP * gas_val_endfac_bonus_pp(c) / (1 - SH_SHARE)) * SH_SHARE * (BE_POL_ST(c) - BE_NO_DEATHS(c) - BE_NO_Surr(c))
                AS_TAX_PP = AS_TAX_IF(c) / (BE_POL_ST(c) - BE_NO_DEATHS(c) - BE_NO_Surr(c))
                AS_TRFR_PP = AS_TRFR_IF(c) / (BE_POL_ST(c) - BE_NO_DEATHS(c) - BE_NO_Surr(c))

                ' At maturity, the part of the per-policy asset share above guaranteed benefits,
                ' accrued bonus and this month's charges becomes the gross surplus (never
                ' negative); it is taxed, and the shareholder share of the after-tax amount is
                ' transferred.
                If c = Pol_TERM_M Then
                    MAT_GROSS_SUR_PP = Math.Max(0, AS_AD_PP(c) - SA_WITH_GA(c) - ACCD_RB_PP(c) - AS_TAX_PP - AS_TRFR_PP)
                    AS_TAX_IF(c) = AS_TAX_IF(c) + MAT_GROSS_SUR_PP * Tax_rate * (BE_POL_ST(c) - BE_NO_DEATHS(c))
                    AS_TRFR_IF(c) = AS_TRFR_IF(c) + MAT_GROSS_SUR_PP * (1 - Tax_rate) * SH_SHARE * (BE_POL_ST(c) - BE_NO_DEATHS(c))
                End If
                AS_END_IF(c) = AS_AD_IF(c) - AS_SURR_OUT(c) - AS_LAP_OUT(c) - AS_TAX_IF(c) - AS_TRFR_IF(c)
                AS_END_PP(c) = AS_END_IF(c) / BE_POL_END(c)
                GSV_VAL_INT_Y = 0.1498
                ' Monthly equivalent of the 14.98% annual rate used to value bonus in surrender
                ' values.
                GSV_VAL_INT_M = (1 + GSV_VAL_INT_Y) ^ (1 / 12) - 1


                ' Surrender factor for declared bonus and GA: 0 before NIL_SUR_PM, 1 at maturity,
                ' otherwise Res over the best-estimate bonus weights divided by best-estimate
                ' survivors.
                If c < NIL_SUR_PM Then
                    SV_ENDFAC_BONUS_PP = 0
                ElseIf c = Pol_TERM_M Then
                    SV_ENDFAC_BONUS_PP = 1
                Else
                    SV_ENDFAC_BONUS_PP = (Res(BE_ENDFAC_BONUS_POLS, c, Pol_TERM_M, "EOP", GSV_VAL_INT_M)) / G_BE_POL_END(c)
                End If
                VAL_GSV_DECRB_BD = IIf(c > 1, ACCD_RB_PP(c - 1) * SV_ENDFAC_BONUS_PP, 0)
                VAL_GSV_DECGA = ACRD_GA_PP(c) * SV_ENDFAC_BONUS_PP

                ' The surrender value is the guaranteed part (not below 0) plus factor-weighted
                ' previous bonus and GA, only between NIL_SUR_PM and the month before maturity.
                If c = Pol_TERM_M Then
                    GSV_BEN_PP(c) = 0
                ElseIf (c < Pol_TERM_M) And (c >= NIL_SUR_PM) Then
                    GSV_BEN_PP(c) = Math.Max(GSV_SA(c), 0) + VAL_GSV_DECRB_BD + VAL_GSV_DECGA
                Else
                    GSV_BEN_PP(c) = 0
                End If


                ' Terminal bonus is the maturity surplus after tax and shareholder share. The
                ' maturity payout is floored at 1.001 × PPT × premium, e.g. PPT 10 and 100,000
                ' gives 1,001,000; when raised, the terminal bonus takes up the difference.
                If c = Pol_TERM_M Then
                    TB_OUTGO_PP(c) = MAT_GROSS_SUR_PP * (1 - Tax_rate) * (1 - SH_SHARE)
                    MAT_OUTGO(c) = SA_WITH_GA(c) + ACCD_RB_PP(c) + TB_OUTGO_PP(c)
                    If MAT_OUTGO(c) < 1.001 * ppt * ape Then
                        MAT_OUTGO(c) = 1.001 * ppt * ape
                        TB_OUTGO_PP(c) = MAT_OUTGO(c) - (SA_WITH_GA(c) + ACCD_RB_PP(c))
                    End If
                    estTerminalBonus = TB_OUTGO_PP(c)
                    estTotalMaturityBonus = MAT_OUTGO(c)
                    If MAT_OUTGO(c) = 0 Then
                        IMP_TB_RATE = 0
                    Else
                        ' Implied terminal bonus as a percentage of the maturity payout, weighted
                        ' by policies in force at the end.
                        IMP_TB_RATE = (TB_OUTGO_PP(c) * BE_POL_END(c) / MAT_OUTGO(c)) * 100
                    End If
                Else
                    If c = Pol_TERM_M Then
                        TB_OUTGO_PP(c) = 0
                        MAT_OUTGO(c) = AS_END_IF(c)
                    Else
                        TB_OUTGO_PP(c) = 0
                        MAT_OUTGO(c) = 0
                    End If
                End If

                ' Policyholder cash flows: premiums are negative each month; at maturity the
                ' non-guaranteed flow adds SA with GA, bonus and terminal bonus, while the
                ' guaranteed flow adds SA with GA only.
                If c < Pol_TERM_M Then
                    PH_NGIRR_CF(c) = -PREM_INC_PP(c)
                    PH_GIRR_CF(c) = -PREM_INC_PP(c)
                Else
                    If c = Pol_TERM_M Then
                        PH_NGIRR_CF(c) = -PREM_INC_PP(c) + (SA_WITH_GA(c) + ACCD_RB_PP(c) + TB_OUTGO_PP(c))
                        PH_GIRR_CF(c) = -PREM_INC_PP(c) + SA_WITH_GA(c)
                    End If
                End If

                ' Cash-flow dates: month 1 is today, month c is c - 1 months ahead, and the
                ' maturity month is c months ahead.
                If c = 1 Then
                    PH_CF_DT(c) = Today().Date
                ElseIf c = Pol_TERM_M Then
                    PH_CF_DT(c) = DateAdd("m", c, Today().Date)
                Else
                    PH_CF_DT(c) = DateAdd("m", c - 1, Today().Date)
                End If

                outputArray(yearIndex) = New TraditionalOutputParameters()
                ' Only year-end months write output, so month 24 fills row 1, i.e. policy year 2.
                If c Mod 12 = 0 Then
                    If c <= 12 Then
                        TEM_P0 = 21
                        TEM_P1 = 1
                    Else
                        TEM_P0 = TEM_P0 + 1
                        TEM_P1 = TEM_P1 + 1
                    End If
                    If yearIndex <= ppt_m Then
                        annualisedPremium(yearIndex) = ape
                    Else
                        annualisedPremium(yearIndex) = 0
                    End If
                    Loan_avail = 0.8 * Math.Max(NGSV_PP(c), GSV_BEN_PP(c))
                    guaranteedAddition(yearIndex) = ACRD_GA_PP(c)
                    guaranteedSurrenderValue(yearIndex) = GSV_SA(c)
                    estAccumulatedRevBonus(yearIndex) = ACCD_RB_PP(c)
                    estDeathBenefit(yearIndex) = Min_DTH_BEN_PP(c)
                    ' The NGSV table value for policy year yearIndex + 1 is scaled by input
                    ' premium / default sum assured, e.g. 80,000 with PPT 5 gives a factor of 2.
                    ngsv(yearIndex) = getNGSVValues_ss(saMultiple, ageAtEntry, ppt, policyTerm, DISP_YIELD_SCENE, yearIndex + 1) * (ape_input / SUMASSURED_DEFAULT_)
                    ' Loan available is 80% of the larger of non-guaranteed and guaranteed
                    ' surrender value.
                    estLoanAvailable(yearIndex) = (Math.Max(ngsv(yearIndex), guaranteedSurrenderValue(yearIndex))) * 0.8
                    outputArray(yearIndex) = New TraditionalOutputParameters()
                    ' Premium is shown only for rows 0 to ppt - 1, i.e. years within the premium
                    ' term.
                    If yearIndex < ppt Then
                        outputArray(yearIndex).AnnualPremium = Math.Round(annualisedPremium(yearIndex))
                    Else
                        outputArray(yearIndex).AnnualPremium = 0.0
                    End If

                    outputArray(yearIndex).GuaranteedMaturityBenefit = Math.Floor(SA)
                    outputArray(yearIndex).GuaranteeAddition = Math.Round(guaranteedAddition(yearIndex))
                    outputArray(yearIndex).GuaranteedSurrenderValue = Math.Round(guaranteedSurrenderValue(yearIndex))
                    ' Scenario 8 fills the Scene1 fields and scenario 4 the Scene2 fields; other
                    ' yields fill neither set.
                    If DISP_YIELD_SCENE = 8 Then
                        outputArray(yearIndex).BenefitSummary_TerminalBonus_Scene1 = Math.Round(estTerminalBonus)
                        outputArray(yearIndex).BenefitSummary_GuaranteedAddition_Scene1 = Math.Round(guaranteedAddition(yearIndex))
                        outputArray(yearIndex).BenefitSummary_EstimatedAccumulatedReversionaryBonus_Scene1 = Math.Round(estAccumulatedRevBonus(yearIndex))
                        outputArray(yearIndex).BenefitSummary_TotalMaturityBenefit_Scene1 = Math.Round(estTotalMaturityBonus)
                        outputArray(yearIndex).EstimatedAccumulatedReversionaryBonus_Scene1 = Math.Round(estAccumulatedRevBonus(yearIndex))
                        outputArray(yearIndex).EstimatedDeathBenefit_Scene1 = Math.Round(estDeathBenefit(yearIndex))
                        outputArray(yearIndex).NonGuaranteedSurrenderValue_Scene1 = Math.Round(ngsv(yearIndex))
                        outputArray(yearIndex).EstimatedLoanAvailable_Scene1 = Math.Round(estLoanAvailable(yearIndex))
                    Else
                        If DISP_YIELD_SCENE = 4 Then
                            outputArray(yearIndex).BenefitSummary_TerminalBonus_Scene2 = Math.Round(estTerminalBonus)
                            outputArray(yearIndex).BenefitSummary_GuaranteedAddition_Scene2 = Math.Round(guaranteedAddition(yearIndex))
                            outputArray(yearIndex).BenefitSummary_EstimatedAccumulatedReversionaryBonus_Scene2 = Math.Round(estAccumulatedRevBonus(yearIndex))
                            outputArray(yearIndex).BenefitSummary_TotalMaturityBenefit_Scene2 = Math.Round(estTotalMaturityBonus)
                            outputArray(yearIndex).EstimatedAccumulatedReversionaryBonus_Scene2 = Math.Round(estAccumulatedRevBonus(yearIndex))
                            outputArray(yearIndex).EstimatedDeathBenefit_Scene2 = Math.Round(estDeathBenefit(yearIndex))
                            outputArray(yearIndex).NonGuaranteedSurrenderValue_Scene2 = Math.Round(ngsv(yearIndex))
                            outputArray(yearIndex).EstimatedLoanAvailable_Scene2 = Math.Round(estLoanAvailable(yearIndex))
                        End If
                    End If
                    ' These fields are written on every row regardless of scenario.
                    outputArray(yearIndex).NonGuaranteedSurrenderValue1 = Math.Round(ngsv(yearIndex))
                    outputArray(yearIndex).EstLoanAvailable = Math.Round(estLoanAvailable(yearIndex))
                    outputArray(yearIndex).EstimatedTerminalBonus1 = estTerminalBonus
                    outputArray(yearIndex).EstimatedTotalVestingAmtScene1 = estTotalMaturityBonus
                    outputArray(yearIndex).GuaranteeMaturityBanefit = Math.Floor(SA)
                    outputArray(yearIndex).DeathBenefit = estDeathBenefit(yearIndex)
                    outputArray(yearIndex).EstimatedAccumulatedBonusScene1 = Math.Round(estAccumulatedRevBonus(yearIndex))
                    outputArray(yearIndex).GuaranteedSurrenderValue1 = Math.Round(guaranteedSurrenderValue(yearIndex))
                    yearIndex = yearIndex + 1
                End If
            Next c
        Next m
        ' Each row's own Round is applied once, after all months have been projected.
        For Each outputvalue As TraditionalOutputParameters In outputArray
            outputvalue.Round()
        Next
        getMacroCalculation_SS_1 = outputArray

    End Function

End Class
