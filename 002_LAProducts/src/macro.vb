' Holds the working state for a projection routine as private fields of the class macro, plus one
' rounding helper. Scalars are mostly Double, with a few Integer counters, Long, Single, String
' and Object fields. Most per-period arrays are declared without bounds and stay Nothing until a
' ReDim sizes them. A few arrays get fixed bounds here and are allocated whenever an instance is
' built. Because every field lives at class level, values persist between calls on the same
' instance, so a routine reusing an instance must reset or resize what it reads rather than assume
' zero.
Partial Public Class macro

#Region "Reinvestment & Discount Rates Declarations"

    ''' <summary>
    ''' In VB.NET an As clause types every name listed before it, so a and c are both Integer; they
    ''' and every other numeric field start at zero.
    ''' </summary>
    Dim a, c As Integer
    ''' <summary>
    ''' annualisedPremium is an unsized Double array and is Nothing until a ReDim gives it bounds;
    ''' the other names here are Double scalars.
    ''' </summary>
    Dim ageAtEntry, policyTerm, saMultiple, premiumFrequency, mort_sens, estTerminalBonus, estTotalMaturityBonus As Double, annualisedPremium() As Double, Loan_avail As Double
    ''' <summary>
    ''' All six arrays on this line lack bounds, so indexing any of them before a ReDim throws a
    ''' NullReferenceException.
    ''' </summary>
    Dim guaranteedAddition(), guaranteedSurrenderValue(), estAccumulatedRevBonus(), estDeathBenefit(), ngsv(), estLoanAvailable() As Double
    ''' <summary>
    ''' Cash_Disc_Arr is a two-dimensional Object array, so reads from it are resolved at run time;
    ''' AO_Price_1, v_Disc_fac and the other names take Double from the As clause that follows them.
    ''' </summary>
    Dim Cash_Disc_Arr(,) As Object, AO_Price_1, Cash_Avg_Rate As Double, v_Disc_fac, ACC_SB_POLS As Double, VAL_G_SB_OUT As Double, GAS_G_SB_OUT As Double, IND As Double
    Dim ACC_SB_OUT, G_G_SB_OUT, G_SB_OUT_PP, AVG_PUPGSB_PP, SUM_ACC_NO_POLS As Double, ACC_NO_Surv, BE_SA_OUT As Double, BE_SA_RES_PP As Double, MBE_SA_RES_PP, MBE_SA_RES_IF As Double, G_BE_INF_Y, BONUS_ABAR, SA_ABAR As Double, AS_SH_AE, SURP_NET_BON, SURP_AMNP_RES As Double
    ''' <summary>
    ''' rbValues_stochSumm is the only array in this group; the other stochSumm names are Double
    ''' scalars.
    ''' </summary>
    Dim mpt_stochSumm As Double, pvprem As Double, sim_stochSumm As Double, eoPrice_stochSumm As Double, aoPrice_stochSumm As Double, tbRate_stochSumm As Double, rbValues_stochSumm() As Double
    Dim mpt_nbmSumm As Double, mode_nbmSumm As Double, chan_nbmSumm As Double, saMultiple_nbmSumm As Double, age_nbmSumm As Double, ppt_nbmSumm As Double, term_nbmSumm As Double, elct_nbmSumm As Double, ape_nbmSumm As Double, gmb_nbmSumm As Double, rb_nbmSumm As Double, imptb_nbmSumm As Double, nbmPre_nbmSumm As Double, nbmPost_nbmSumm As Double, coc_nbmSumm As Double, strain_nbmSumm As Double, payback_nbmSumm As Double, shIRR_nbmSumm As Double, phNGIRR_nbmSumm As Double, phGIRR_nbmSumm As Double, accdRB_nbmSumm As Double, tb_nbmSumm As Double, matout_nbmSumm As Double, elcUpto_nbmSumm As Double
    ''' <summary>
    ''' Eleven Double scalars numbered 27 through 37.
    ''' </summary>
    Dim col27_nbmSumm As Double, col28_nbmSumm As Double, col29_nbmSumm As Double, col30_nbmSumm As Double, col31_nbmSumm As Double, col32_nbmSumm As Double, col33_nbmSumm As Double, col34_nbmSumm As Double, col35_nbmSumm As Double, col36_nbmSumm As Double, col37_nbmSumm As Double
    ''' <summary>
    ''' cashYields and DebtRet are separate fields from Cash_Ret and Debt_Ret declared further down;
    ''' the underscore makes them different names even though VB ignores case.
    ''' </summary>
    Dim m_ngsv As Double, age_ngsv As Double, ppt_ngsv As Double, term_ngsv As Double, tbRate_ngsv As Double, rbRate_ngsv As Double, ngsvValues() As Double, ngsvPercentValues() As Double, cashYields As Double, DebtRet As Double
    'NGSV to Surplus Gap OT Outputs
    Dim RENF_EXP_RES_PP() As Double, ZERO_RES_PP() As Double
    'GMB Table OT Macro Outputs
    Dim outCFS() As Double

#End Region

#Region "Further Declarations"

    Dim SUM_AS_INV_INC() As Double, SUM_AS_OP_BAL() As Double
    ''' <summary>
    ''' Sixteen Double scalars; VB names are case-insensitive, so gmb_gmbtable and gmb_gmbTable
    ''' would refer to the same field.
    ''' </summary>
    Dim gmb_gmbtable As Double, accGA_gmbTable As Double, gmbAPE_gmbTable As Double, asEnd_gmbTable As Double, ape_gmbTable As Double, sam_gmbTable As Double, age_gmbTable As Double, ppt_gmbTable As Double, policyTerm_gmbTable As Double, phIRR_gmbTable As Double, twGMBfer_gmbTable As Double, gmbINF_gmbTable As Double, gmbFER_gmbTable As Double, mortFER_gmbTable As Double, currAs_gmbTable As Double, impGMBint_gmcTable As Double
    Dim aa, bb, yr, row_ebi As Double
    Dim NEW_PUP_RES_PP() As Double, PREM_RES() As Double, ELC_EXP_RES_POLTERM, ELC_RISA_RES_POLTERM, ELC_SA_RES_POLTERM, NET_ELC_METHOD As Double, ELC_RIPREM_RES_POLTERM As Double
    'Be able to define these arrays with 20000 proj months and # AOs (up to 1,000,000 - the limit of Excel) to capture all the projection months and all SOS for every AO cell reference
    Dim AO_Shortfall(20000, 500), PV_Shortfall(20000, 500) As Object
    Dim RI_PREM, RI_ELC_ON, RI_PREM_PM, lapse, pup, surrender, PUP_SURR, DIFF_ELC_EXP, ELC_BE_RE_FIX, GAS_CHG_FAC_M, uma, Pol_PERM_M, GMB_val, Acc_RevBon, Est_CV_ACC_RB, GA_val, NGSV_Val, Reb_Sw, lic, BE_EXP_Q, VAL_EXP_Q, REN_EXP_GP, ape_input, GSV_TableInput, GSV_TableOutput As Double
    Dim policyYear, commision, cvfFactor As Double
    '#region "Integer Declarations"
    Dim b, d, e, m, p As Integer, h, f, g, i, j, Q As Integer
    'Must be as Double due to some extreme values
    Dim VALN_RESET_FREQ, TALNERIX_COC, IRDA_FIN, MAD_PC, EXP_MAD_PC, PUP_BE_FER_M, ELC_BE_INF_M, ELC_BE_FER_M, ELC_VAL_INF_M, ELC_VAL_FER_M, ELC_VAL_RL_RT_M As Double, ELC_EXPRES_PP, REN_FIX_EXP_RES_PP, abcd As Double
    Dim pqrs, ACC_ELC_CHG, G_BE_FER_M, G_BE_FER_Y, G_BE_RE_PREM_EXP_PP, G_BE_RE_FIXED_M_PP, BE_INF_MTH_TEMP, BE_Real_Rt_m As Double
    Dim GAS_ACC_FAC_M, G_ELC_BERES_PP_POL_TERM, SEED_VAL_BON, GAS_SURP, Surp_Gap As Double
    Dim OutRow, VAL_PROJ_START, G_ELC_RES_PP_POL_TERM, VAL_TARGET_TB_PC, VALREVBON_SA_PC_RESULT, ACC_FUT_Bon, FUTBON_PP, VAL_GSV_DECGA, REB_REN_FIX_EXP_RES_PP As Double
    Dim DTH_TB_TAX_IF, DTH_TB_TRFR_IF, SM_SCALE_FAC As Double
    Dim SH_IRR, PH_NGIRR, PH_GIRR, IMP_TB_RATE As Double
    ''' <summary>
    ''' Cursor fields such as CurrRow, MPtRow and CFSCurrCol are Double rather than Integer, like
    ''' the other names here.
    ''' </summary>
    Dim Mpt_st, MPT_End, m_index, Stochastic, Pft_Test, Sv_scale, Set_GMB, CurrCol, CurrRow, MPtRow, CFSCurrRow, CFSCurrCol As Double
    Dim arr_cntr, varid As Double
    ''' <summary>
    ''' These switches are Object, so each holds whatever type is assigned to it and operations on
    ''' them are resolved at run time.
    ''' </summary>
    Dim Lapse_Switch, PUP_SWITCH, PWdl_Switch, Dth_Switch, Surr_Switch As Object
    Dim COMM() As Object, Arrlist As Object, varname As Object
    Dim Age_At_Entry, Pol_TERM_M, ELC_Term_m, Proj_Prd, ppt_m As Double
    ''' <summary>
    ''' Dth_SA is a Long, while the other names on the line are Double.
    ''' </summary>
    Dim Dth_SA As Long, Cmpd_GA_Flag, GA_SA_PC, first_bonyr, Check As Double, GA_YRS, EBR, Earning_Yield, Prem_freq, BE_FME, VAL_FME As Double
    Dim TAX_TRNF_RATE, Tax_rate, TARGET_TB_PC, SH_SHARE, TB_FACTOR_PC, GTB_RATE As Double
    Dim BE_Real_Rt, VAL_Real_Rt, GMB_Table, basis, AS_COC_rate, AS_COG_rate, GMB_FER, MORT_FER, GMB_Mort_Basis As Double
    Dim Comm_Ind, DUR_IF, Prem_Utilisation, CVF_FAC, Prem_load, RB_on_GA, rb_input As Double
    ''' <summary>
    ''' SALES_CHNL is Nothing until assigned, not an empty string.
    ''' </summary>
    Dim SALES_CHNL As String
    Dim Bon_Smth_Target, SMFAC1, SMFAC2, RDR, RDR_M, ELC_SA_PC As Double
    ''' <summary>
    ''' AGE_ADJ and NIL_SUR_PM are Object; GSV_Ind is a String that stays Nothing until assigned.
    ''' </summary>
    Dim AGE_ADJ, NIL_SUR_PM As Object, GSV_Ind As String
    Dim SA As Object, Imp_Gtee_Index As Object, Imp_Gtee_Index_Rng As Object
    Dim Imp_Gtee_Index_Rng_Ref, Imp_Gtee_Rate, Priced_Premium As Double
    Dim RenPremExp_endmth, BE_RE_FIXED, BE_RE_PREM_PC, VAL_RE_FIXED, VAL_RE_PREM_PC As Double
    Dim ape, SD_EXP_PP, IE_FIXED_PP, IE_PREM_PP As Double
    Dim Pol_Dur, Pol_Dur_Next, Current_Age, BE_Dep_DTH_MPC, BE_Lapse_MPC, BE_PUP_MPC, BE_Dep_Surr_MPC, BE_Dep_PUP_Surr_MPC, VAL_Dep_DTH_MPC As Double
    ''' <summary>
    ''' NGSVColIndex and NGSV_Col are Object; the other names are Double.
    ''' </summary>
    Dim Prem_Due, Lapse_IND, Lapse_Timing As Double, NGSVColIndex, NGSV_Col As Object, RB_Row As Double
    ''' <summary>
    ''' BE_Dep__PUP_Surr_MPC, with a double underscore, is a separate field from BE_Dep_PUP_Surr_MPC
    ''' declared above, so a value written to one is not visible through the other.
    ''' </summary>
    Dim Bonus_Goal, Bonus_Gap As Double, BE_Dep__PUP_Surr_MPC As Double
    Dim BE_RE_PREM_EXP_PP, VAL_RE_PREM_EXP_PP As Double
    Dim Sim_st, Sim_end As Double, BE_FER_Y, BE_FER_M, VAL_INT_Y, VAL_INT_M As Double
    ''' <summary>
    ''' Debt_Ret, Debt_Ret_Prev and Debt_Ret_m are three independent Doubles, also distinct from
    ''' DebtRet.
    ''' </summary>
    Dim BE_INF_Y, AS_dedns_m As Double, Debt_Ret As Double, VAL_INF_Y, VAL_INF_MTH_TEMP, VAL_Real_Rt_m, Debt_Ret_Prev, Cash_Ret, EQ_Ret As Double
    ''' <summary>
    ''' sex is a String and starts as Nothing.
    ''' </summary>
    Dim BE_Reset As Double, sex As String, EBR_CURR, EBR_Next As Double
    Dim BE_RE_FIXED_M_PP, os_mths As Double
    Dim VAL_REN_EXP_INF_POL_TERM, BE_REN_EXP_INF_POL_TERM As Double
    Dim EXP_REB_FAC, ELC_60_prd, VAL_TOT_EXP_RES_PP, VAL_ELCSA_RES_PP As Double
    Dim ELC_RES_PP_60, ELC_80_prd, ELC_RES_PP_80, ELC_RES_PP_100, DECLRD_BD_PP, MORT_FER_M, PV_PREM_INC_0, PV_DTH_OUT_0, DTH_FAC, PV_DTHOUT_PP, PV_PREMINC_PP As Double
    Dim AS_AD_PP() As Double
    Dim Bon_Dec_Ind, CURR_RB_PP As Double, PE_DTH_BEN_PP, AS_TAX_PP, AS_TRFR_PP, MAT_GROSS_SUR_PP As Double
    Dim GSV_VAL_INT_Y, GSV_VAL_INT_M, SV_ENDFAC_BONUS_PP, VAL_GSV_DECRB_BD, GA_ACC_NO_DTHS, Tot_GA_ACC_NO_DTHS As Double
    Dim NGSV_Row, NGSV_Curr, NGSV_Prev, Prems_paid As Double
    Dim VAL_DTHFAC_PP, Val_matfac_pp, Val_Pup_matfac_pp, VAL_PUPDTHFAC_pp, New_PUGMB, New_PUPDTHBEN, New_CRB_PP, PUPGSV_ACC_FAC_M As Double
    Dim PUP_MAT_BEN_PP, GSV_BEN_PUP_PP, NGSV_BEN_PUP_PP, GMB_PP, REN_EXP_RES_PP, VAL_TOT_PUPEXP_RES_PP, VAL_TOT_IFEXP_RES_PP, VAL_PREM_RES_PP, VAL_FUT_TNTRes_PP, VAL_FUT_BONRES_PP As Double
    Dim CRB_TAX_IF, CRB_TRFR_IF, SM_PART1_IF, SM_PART2_IF As Double
    Dim Debt_Ret_m As Double
    Dim In_Strain_PostSM, Acc_SH_CF, PayBack As Double
    Dim PrevAcc_SH_CF As Double
    Dim Imp_Gtee_Rate_m As Double
    Dim SV_VAL_DTHFAC_PP, SV_val_endfac_bonus_pp, SV_MATFAC_PP, SV_VAL_ENDFAC_PP As Double
    Dim SV_VAL_SA_OUT_RES_PP, SV_VAL_Dth_OUT_RES_PP, SV_VAL_TOT_EXP_RES_PP, SV_VAL_PREM_RES_PP, SV_VAL_DECRB_BD, SV_GSB_RES_PP As Double
    Dim EO_Price, AO_Price, NBAP, NBAPS, PV_Premium, PV_EXP, PV_DB As Double
    Dim PV_SA, PV_RB As Double
    Dim PV_TB As Double
    Dim PV_TAX As Double
    Dim PV_SH_Trnf As Double
    Dim PV_CHG As Double
    Dim PV_CB As Double
    Dim GA_DENOM As Double, GMB As Double, Ans As Double
    Dim TW_GMB_FER, Gap As Double
    '#region "Array Declarations"
    Dim Curr_mth(), Pol_yr() As Integer, AS_OP_BAL(), BE_POL_ST(), BE_POL_END(), BE_NO_DEATHS(), BE_NO_LAPSES(), BE_NO_Surr() As Double
    Dim VAL_POL_ST(), BE_ENDFAC_POLS(), VAL_POL_END(), VAL_NO_DEATHS() As Double
    Dim BE_RE_FX(), BE_RE_PR(), VAL_RE_FX(), VAL_RE_PR() As Double
    Dim BE_TOT_EXP_PP(), AS_TOT_EXP_IF(), VAL_TOT_EXP_PP(), BE_TOT_EXP_IF() As Double
    Dim AS_ST_IF(), AS_SH_BE_IF(), AS_END_IF(), AS_TAX_IF(), AS_END_PP(), ACCD_RB_PP(), AS_AD_IF() As Double
    Dim AS_SURR_OUT(), AS_LAP_OUT(), AS_DTH_OUT() As Double
    ''' <summary>
    ''' The trailing comma continues this Dim onto the next line, so Curr_GMB_Int and the arrays
    ''' after it are declared as Double by the same statement.
    ''' </summary>
    Dim PREM_INC_PP() As Double, G_PREM_INC_PP() As Double,
    Curr_GMB_Int(99), VAL_DTH_POLS(), VAL_MAT_POLS(), VAL_ENDFAC_BONUS_POLS(), VAL_PREM_INC_IF(), GMB_Dth_Outgo() As Double
    Dim BON_DECLRD_SMTH(), BON_DECLRD_RAW(), REVBON_SA_PC(), SUMREVBON_SA_PC() As Double
    ''' <summary>
    ''' Curr_Prem_Load(99) has 100 slots, indexes 0 to 99, allocated up front; Cash_Disc_Fac is
    ''' unsized.
    ''' </summary>
    Dim Cash_Disc_Fac() As Double, Curr_Prem_Load(99) As Double
    Dim Curr_Bonus_Rate(99), AS_TRFR_IF(), AS_INV_INC_IF(), AS_CHG_PRICE(), G_ELC_BE_TOT_EXP_IF() As Double
    Dim COMM_PP(), G_COMM_PP(), GSV_BEN_PP(), GSV_SA() As Double
    Dim GSV_Short_Fall() As Double, MAT_Short_Fall() As Double, GSV_Short_Fall_IF() As Double, MAT_Short_Fall_IF() As Double
    Dim PREM_INC_IF(), AO_Value() As Double
    Dim VAL_ELC_SA_OUT(), MATH_RES_IF(), MATH_RES_IF_IF(), MATH_RES_PU_IF(), ADJ_MATH_RES_IF(), AS_CHG_IF() As Double
    Dim ESTATE(), INC_MATH_RES(), INV_INC(), SURR_OUTGO(), MAT_OUTGO(), GROSS_PFT(), NET_PFT(), TAX(), DTH_OUTGO(), SH_TRFR() As Double
    Dim TOT_TB_Res_PP() As Double
    Dim GAS_END_IF(), SUM_ACC_NO_DTHS() As Double
    Dim ACC_TAX_TRFR(), gas_val_endfac_bonus_pp(), G_BE_TOT_EXP_PP() As Double
    Dim G_BE_TOT_EXP_IF(), SV_RES_EXP_BEN_PP(), SV_RES_EXP_BEN_IF(), PV_Transfer() As Double
    Dim Tax_Undist_Surp(), Gross_Surr_Pen(), Surr_Pen(), Surr_Val_IF(), Surr_Val_PP(), Surr_Val_PP_PY(), Surr_Val_ASPC_PY() As Double
    Dim NET_PFT_CHK(), CH_INC(), Pol_Yr_PY(), BE_NO_NEW_PUPS(), BE_PUP_ST(), BE_NO_PUP_Surr(), BE_NO_PUP_DEATHS(), BE_PUP_END() As Double
    Dim BE_TOT_EXP_PUP_PP(), RES_RELD_PUP(), RES_RELD_PUPSURR(), AVG_PUPGMB_PP(), AVG_PUPCRBON_PP(), AVG_PUPGSVSA_PP() As Double
    Dim AVG_PUPDTHSA_PP(), PUP_RES_PP(), SURR_PEN_IF(), AVG_PUPACCBON_PP(), SURR_VAL_IF_PP(), NGSV_PP() As Double
    Dim G_PREM_INC_IF(), G_BE_POL_ST(), G_BE_POL_END(), G_BE_NO_DEATHS(), BE_TOT_EXREN_EXP_PP() As Double
    Dim G_BE_ELC_SA_OUT(), VAL_RENP_NEXP_PUP_IF(), BE_DTH_POLS(), BE_ENDFAC_BONUS_POLS(), VAL_RENF_NEXP_IF(), ELC_VAL_RENF_NEXP_IF(), SV_SA_RES(), SV_V_PRM_RES() As Double
    Dim VAL_TOT_EXREN_EXP_PP(), VAL_PREM_INC_PP(), VAL_COMM_PP(), PUP_MAT_OUTGO(), NET_SOLV_MARG_IF(), SOLV_MARG_IF(), INC_NETSOLV_MARG_IF(), INV_INC_SM_IF(), PUP_DTH_BEN_PPA() As Double
    Dim SOLV_CF_IF(), PUP_MAT_BEN_PPA(), GSV_BEN_PUP_PPA(), NGSV_BEN_PUP_PPA(), PV_AS_Chg(), PARTSV_OUTGO(), BRV_RES_PP(), Min_Dth_SA(), Acc_Prem_PL() As Double
    Dim GVAL_NO_DEATHS(), G_VAL_POL_ST(), G_VAL_POL_END(), VAL_Dep_DTH_MPCA(), VAL_ENDFAC_POLS(), NBMPRECOC_CF(), NBMPOSCOC_CF(), CHG_INC() As Double
    Dim MIN_RES_IF_PP(), MIN_RES_PUP_PP(), VAL_ACCRD_RB_PP(), VAL_FUTBONTNT_OUT(), VAL_TOT_EXREN_EXP_IF(), VAL_FUT_BON_RES(), VALREVBON_SA_PC(), MIN_RES_IF_IF() As Double
    Dim BRV_RES_SMTH_PP(), ACRD_GA_PP(), SA_WITH_GA(), TB_OUTGO_PP(), VAL_FUTBON_OUT(), PH_NGIRR_CF(), PH_GIRR_CF(), SH_IRR_CF() As Double
    ''' <summary>
    ''' PH_CF_DT holds DateTime values; once sized, each unassigned element reads as
    ''' DateTime.MinValue.
    ''' </summary>
    Dim PH_CF_DT() As DateTime
    Dim BE_RE_NFIXED_M_PP(), PE_PUP_DTH_BEN_PP(), PUP_DTH_BEN_PP(), VAL_TOT_IFEXP_RES_PPA(), NET_MORT_RES(), BE_MAT_POLS(), Curr_AS_END(99), BE_RE_NFIXED_M_IF(), G_ELC_BE_RE_NFIXED_M_IF() As Double
    Dim VAL_PUPMAT_POLS(), ELC_EXP_RES_PP(), EXP_RES_PP(), ELCSA_RES_PP(), ELC_RES_PP(), BE_INF_M(), G_BE_INF_M(), VAL_INF_M() As Double
    Dim VAL_RE_NFIXED_M_PP(), G_ELC_RES_IF(), G_ELC_INCIN_RES_IF(), ELC_INV_INC(), ELC_NET_PFT() As Double
    ''' <summary>
    ''' VALN_RESET is an Integer array while every other array on this line is Double.
    ''' </summary>
    Dim VALN_RESET() As Integer, G_BE_RE_FIXED_M_PPA(), ELC_SOLV_CF_IF(), ELC_CHG_POLS(), G_ELC_CHG_IF(), GAS_Chg_IF(), VAL_FUT_ASCHG_IF(), G_ELC_EXP_RES_PP(), G_ELCSA_RES_PP() As Double
    Dim G_ELC_RES_PP(), AS_ELC_CHG_IF(), ELC_CHG_IF(), ELC_RES_IF(), ACCELC_CHG_IF(), GACCD_RB_PP(), GDTH_BEN_PP(), G_Dth_Outgo(), G_Tot_Dth_Outgo() As Double
    ''' <summary>
    ''' CURR_GAS_SURP and CURR_RB_PC each have 100 fixed slots; the G_ arrays before them are
    ''' unsized.
    ''' </summary>
    Dim G_DEC_RB_PP() As Double, G_TAXNTRFR() As Double, G_TOT_TAXNTRFR() As Double, CURR_GAS_SURP(99), CURR_RB_PC(99) As Double
    ''' <summary>
    ''' REVBON_SA_PC_RESULT is a Single, so a Double assigned to it is narrowed to about seven
    ''' significant digits; it is distinct from the Double VALREVBON_SA_PC_RESULT.
    ''' </summary>
    Dim ACC_NO_DTHS() As Double, REVBON_SA_PC_RESULT As Single
    Dim GAS_BE_PP(), GAS_DTH_TB_PP(), AS_SH_BE_PP(), AS_DTH_TB_PP(), DTH_BEN_PP(), Min_DTH_BEN_PP(), SURR_VAL_PUP_PP(), AVG_PUPACCGA_PP() As Double
    Dim REB_FAC(), GAS_INV_INC_IF(), GAS_ST_IF(), GAS_NET_Chg_IF(), SOS_AS_CHG(), SOS_INV() As Double
    Dim SOS_EXP(), SOS_BON() As Double, VAL_ELC_PVCHG_FAC() As Double
    ''' <summary>
    ''' ELC_CHG_PM and CURR_CHG_GAP are the fixed 100-slot arrays here; the rest need a ReDim.
    ''' </summary>
    Dim VAL_ELC_CHG_POLS(), Val_ELC_MATFAC_PP(), ELC_CHG_PM(99), CURR_CHG_GAP(99), ELC_BE_RE_NFIXED_M_PP(), ELC_VAL_RE_NFIXED_M_PP(), RI_PREM_INC_IF(), G_RI_PREM_INC_IF(), VAL_RI_PREM_INC_IF(), RI_DTH_SA() As Double
    Dim VAL_ELC_RISA_OUT(), G_BE_ELC_RISA_OUT(), G_ELC_RIPREM_RES_PP(), G_ELC_RISA_RES_PP(), RI_DTH_OUTGO() As Double
    Dim ELC_RIPREM_RES_PP(), ELC_RISA_RES_PP(), G_SB_OUT() As Double
    ''' <summary>
    ''' modelPoint is the only field given an initial value; it starts at 1 on each new instance.
    ''' </summary>
    Dim modelPoint As Integer = 1

#End Region

    ''' <summary>
    ''' Returns the smallest Integer not below dblAmount, so it acts as a ceiling. It rounds to the
    ''' nearest whole number first, then adds 1 when the input was rounded down. Values outside the
    ''' Integer range make CInt throw an OverflowException.
    ''' </summary>
    Public Function ExcelRound1(ByVal dblAmount As Double) As Integer
        Dim intReturn As Integer

        ' Math.Round with no mode rounds halves to even, so 2.5 gives 2 and 3.5 gives 4; the check
        ' below makes this choice irrelevant to the result.
        intReturn = CInt(Math.Round(dblAmount))

        ' Adds 1 only when rounding went downward. For 2.3, Round gives 2 and 2.3 > 2, so the
        ' result is 3. For 2.7, Round gives 3 and no step is needed. For 2.5, Round gives 2, so
        ' the result is 3. For -2.7, Round gives -3 and -2.7 > -3, so the result is -2. Whole
        ' numbers are returned unchanged.
        If dblAmount > intReturn Then
            intReturn = intReturn + 1
        End If

        Return intReturn

    End Function

End Class
