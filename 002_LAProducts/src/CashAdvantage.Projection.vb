' Projects a Cash Advantage policy month by month to produce yearly terminal-bonus figures for a
' benefit illustration. Projection_ASENDIF_2 reads the input parameters and picks a row of
' CADV_ImpGMBRateTab from sex-adjusted age, premium term and sum-assured option. A first monthly
' pass builds the survivorship, premium, commission, expense and payout arrays. A second pass
' rolls a fund forward at a scenario-driven return, grants annual bonuses, derives the terminal
' bonus and maturity benefit, and fills the returned array. Res, COMM, sumProduct and ExcelRound1
' are helpers called from that projection, and the remaining subs handle form events.
Option Strict Off
Imports System.Data.SqlClient
Imports System.drawing.Printing
Imports CrystalDecisions
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared

Partial Public Class CashAdvantage
    Inherits Product

#Region " Windows Form Designer generated code "

#End Region

#Region "Proceed to EBI"


    ''' <summary>
    ''' Returns an array with slots 0 to Term. Slot y, for y from 1 to Term, holds the per-policy
    ''' terminal bonus at the end of policy year y, and slot 0 holds the terminal bonus paid at
    ''' maturity. An iscenario of 10 uses fixed per-asset rates, and any other value is read as a
    ''' uniform percentage. Only 4, 6, 8 and 10 have their own reserve rate and bonus rate.
    ''' </summary>
    Public Function Projection_ASENDIF_2(ByVal EBIInput As TradInputParameter, ByVal iscenario As Integer) As Double()
        Dim scg As Integer
        Dim AGE, SA_OPTION, PREM_TERM, PPT, PREM_TERM_MTH, DOB As Integer
        Dim GENDER As Short
        Dim LOOP_NO As Short
        Dim FROM_POL As Double = 1
        Dim TO_POL, START_POL As Double
        Dim VEST_PERC, TSO_OA_SA, NO_OF_PREM_PAY, TERM, ANN_PREM, TOT_PREM, SAP As Double
        Dim RP1, RP2, RP3, PRT, ANN_MODE_PREM_2, FMC, SR, SB, MIN_COMM, ORP As Double
        Dim PVSURPLUS, PV_SR, PVP_R, PVRP_R, PVN_R, CASH_PAY_OUT_RATE, MGC, MIN_POL_YR As Double
        Dim PROD_CHNL As String
        Dim GMB_RATE, GMWB_FEE_MTH, GMWB_FEE_OU_MTH, PT_Bonus_Units As Double
        Dim TOT_PREM_OU_UC1, CYC_PREM_UC, MEXP_MTH_UC, CSV_24_MTH_UC, GMWB_FEE_INF, CSV_Bonus_Factor As Double
        Dim R_PRE_RENDER_MTH, R_PRE_RENDER_YR, MTH_CASH_PAY_OUT_YR As Double
        Dim MTH_NO, CE_YEAR, NEXT_YEAR, ATT_AGE, IN_PREM_DUE As Integer
        Dim ANN_MORT_RATE, MORT_RATE, MORT_RATE_RES, ANN_MAINT_EXP, MTH_GMWB_INF, MTH_CSV_BONUS As Double
        Dim SCENARIO, PROJ_MTH, FIRST_MTH, RES_MTH As Integer
        Dim FUND_RATE(), ASSET_MIX() As Double
        Dim NET_FUND_RATE, MTH_FUND_RATE, BASE_RATE, BONUS_INF_RATE, FUND_INC, PE_RATIO, EARN_YIELD, RES_ADJ As Double
        ' Declared as Object, these two rely on Option Strict Off for late-bound arithmetic when
        ' RES_RATE is computed and later used in RES_INT.
        Dim EQ_YIELD, RES_RATE As Object
        Dim MTH_FUND_CHG_RATE, RES_INT, MTH_RES_INT, INFL_INDEX, MTH_MAINT_EXP_INFL, BONUS_RATE As Double
        Dim CUM_BONUS, BONUS_FLAG, MTH_BONUS, EXCESS_FUND, TERM_BONUS_MAT, MAT_BEN_PP, TERM_BONUS_PCT As Double

        Dim scg_arr() As Double
        Dim MTH_YEAR(), MTH_YEAR_IN(), PCT_IF_BOP(), PCT_IF_BOP_RES(), MTH_MAINT_EXP(), MTH_MODE_PREM() As Double
        Dim CYC_PREM(), CUM_PREM(), PCT_DEATHS(), PCT_IF_EOP(), PCT_DEATHS_RES(), PCT_IF_EOP_RES() As Double
        Dim MTH_COMM_NB(), Q_MTH_COMM_NB(), MTH_COMM_FRAC(), SA_IN(), RES_DEATH_SA(), RES_OUTGO() As Double
        Dim CB_DEATH_SA(), CB_DEATHS(), CB_OUTGO(), MTH_VAL_PREM(), MTH_COMM_EXP(), MTH_VAL_CASH_PAY_OUT() As Double
        Dim RES_MAT(), CB_MAT(), PCT_MAT(), MTH_TOT_EXP(), FUND_BOP(), MTH_VAL_TOT_EXP(), MTH_VAL_EXP() As Double
        Dim ANN_FACTOR(), MTH_VAL_DEATH_BEN(), FUND_BEF_INT(), FUND_INT(), FUND_CHG(), FUND_BEF_DEATH() As Double
        Dim FUND_AFT_DEATH(), ANN_BONUS_RATE(), ACC_BONUS(), ACC_CASH_PAY_OUT(), BONUS_SB_COST(), BONUS_COMM_COST() As Double
        Dim FUND_EOP(), FUND_EOP_PP(), MAT_BEN(), NET_CASH_FLOW(), NET_CASH_FLOW_GUAR(), NET_CASH_FLOW_CB() As Double
        Dim MTH_CASH_PAY_OUT(), DEATH_BEN(), FUND_AFT_DEATH_PP(), BONUS_SB_COST_PP(), BONUS_COMM_COST_PP() As Double
        Dim GUAR_SA(), FUND_PP(), TERM_BONUS() As Double

        TO_POL = 1
        If FROM_POL = TO_POL Then
            START_POL = 1
        Else
            START_POL = FROM_POL
        End If

        ' FROM_POL and TO_POL are both 1, so START_POL is 1 and this loop runs exactly once; the
        ' Return at its end leaves the function on that pass.
        For LOOP_NO = START_POL To START_POL + TO_POL - FROM_POL
            VEST_PERC = 1
            TSO_OA_SA = 1

            SA_OPTION = EBIInput.saMultiple     'Sum Assured Multiple
            AGE = EBIInput.Age                  'Age at Entry
            ' NO_OF_PREM_PAY counts every projection month, not just premium months. Premiums stop
            ' earlier, at PREM_TERM_MTH, and the last month, NO_OF_PREM_PAY, is where maturity is
            ' settled.
            NO_OF_PREM_PAY = EBIInput.Term * 12 'Policy Term in months
            TERM = NO_OF_PREM_PAY
            PREM_TERM = EBIInput.Term
            PPT = EBIInput.PremiumPaymentTerm
            PREM_TERM_MTH = PPT * 12            'Premium Paying Term in months

            ' ANN_PREM and TOT_PREM are both the modal premium times the payments per year; a
            ' modal premium of 25,000 paid with frequency 4 gives 100,000.
            ANN_PREM = EBIInput.ModalPremium * intPremiumFrequency                    'Annualized Premium
            TOT_PREM = EBIInput.ModalPremium * intPremiumFrequency

            ' SAP is saMultiple times the annualised premium, so 10 × 100,000 = 1,000,000. It is
            ' the constant SA_IN each month and the base for MEXP_MTH_UC.
            SAP = EBIInput.saMultiple * EBIInput.ModalPremium * intPremiumFrequency   'Sum Assured against Primary Life
            RP1 = 1
            PRT = 0.2
            ANN_MODE_PREM_2 = intPremiumFrequency
            FMC = 0.001
            SR = 0.0025
            SB = 0.1352
            MIN_COMM = 0.1
            ' ORP = SB + (1 - SB) × MIN_COMM = 0.1352 + 0.8648 × 0.1 = 0.22168, the share of
            ' surplus held back from the terminal bonus. SB, (1 - SB) × MIN_COMM and (1 - SB) × (1
            ' - MIN_COMM) sum to 1, which is how the maturity excess is split further down.
            ORP = SB + (1 - SB) / (1 / MIN_COMM)
            PVSURPLUS = 0.0133
            PV_SR = 0.0029
            PVP_R = 0.003
            PVRP_R = 0
            PVN_R = 0.029
            CASH_PAY_OUT_RATE = 0.064
            RP2 = 1

            If PPT = 5 Then
                RP3 = 2     'Indexation
            ElseIf PPT = 7 Then
                RP3 = 3     'Indexation
            ElseIf PPT = 10 Then
                RP3 = 4     'Indexation
            Else
                RP3 = 5     'Indexation
            End If

            PROD_CHNL = "TIED"

            MGC = 0.01
            ' Cash payouts begin only once the policy year exceeds MIN_POL_YR, that is, after the
            ' premium term.
            MIN_POL_YR = PPT

            ' scg_arr has one slot per policy year plus slot 0, which ends up holding the maturity
            ' terminal bonus.
            ReDim scg_arr(EBIInput.Term)

            'Loop Array Section
            ReDim MTH_YEAR(TERM)
            ' Each monthly array has bounds 0 to TERM and is indexed by month from 1. ReDim
            ' zero-fills them, and later steps depend on untouched slots reading as zero, such as
            ' ANN_BONUS_RATE outside bonus months.
            ReDim MTH_YEAR_IN(TERM)
            ReDim PCT_IF_BOP(TERM)
            ReDim PCT_IF_BOP_RES(TERM)
            ReDim MTH_MAINT_EXP(TERM)
            ReDim MTH_MODE_PREM(TERM)
            ReDim CYC_PREM(TERM)
            ReDim CUM_PREM(TERM)
            ReDim PCT_DEATHS(TERM)
            ReDim PCT_IF_EOP(TERM)
            ReDim PCT_DEATHS_RES(TERM)
            ReDim PCT_IF_EOP_RES(TERM)
            ReDim MTH_COMM_NB(TERM)
            ReDim Q_MTH_COMM_NB(TERM)
            ReDim MTH_COMM_FRAC(TERM)
            ReDim SA_IN(TERM)
            ReDim RES_DEATH_SA(TERM)
            ReDim RES_OUTGO(TERM)
            ReDim CB_DEATH_SA(TERM)
            ReDim CB_DEATHS(TERM)
            ReDim CB_OUTGO(TERM)
            ReDim MTH_VAL_PREM(TERM)
            ReDim MTH_COMM_EXP(TERM)
            ReDim MTH_VAL_CASH_PAY_OUT(TERM)
            ReDim RES_MAT(TERM)
            ReDim CB_MAT(TERM)
            ReDim PCT_MAT(TERM)
            ReDim MTH_TOT_EXP(TERM)
            ReDim FUND_BOP(TERM)
            ReDim MTH_VAL_TOT_EXP(TERM)
            ReDim MTH_VAL_EXP(TERM)
            ReDim ANN_FACTOR(TERM)
            ReDim MTH_VAL_DEATH_BEN(TERM)
            ReDim FUND_BEF_INT(TERM)
            ReDim FUND_INT(TERM)
            ReDim FUND_CHG(TERM)
            ReDim FUND_BEF_DEATH(TERM)
            ReDim FUND_AFT_DEATH(TERM)
            ReDim ANN_BONUS_RATE(TERM)
            ReDim ACC_BONUS(TERM)
            ReDim ACC_CASH_PAY_OUT(TERM)
            ReDim BONUS_SB_COST(TERM)
            ReDim BONUS_COMM_COST(TERM)
            ReDim FUND_EOP(TERM)
            ReDim FUND_EOP_PP(TERM)
            ReDim MAT_BEN(TERM)
            ReDim NET_CASH_FLOW(TERM)
            ReDim NET_CASH_FLOW_GUAR(TERM)
            ReDim NET_CASH_FLOW_CB(TERM)
            ReDim MTH_CASH_PAY_OUT(TERM)
            ReDim DEATH_BEN(TERM)
            ReDim FUND_AFT_DEATH_PP(TERM)
            ReDim BONUS_SB_COST_PP(TERM)
            ReDim BONUS_COMM_COST_PP(TERM)
            ReDim GUAR_SA(TERM)
            ReDim FUND_PP(TERM)
            ReDim TERM_BONUS(TERM)

            ' Calling ToUpper requires Gender to be set; any value other than MALE, in any case,
            ' is treated as female.
            If EBIInput.Gender.ToUpper = "MALE" Then
                GENDER = 1
            Else
                GENDER = -1
            End If

            ' DOB is an adjusted age, not a date. A 30-year-old female uses 28 for both the table
            ' row and the mortality lookup.
            If EBIInput.Gender.ToUpper = "MALE" Then
                DOB = EBIInput.Age
            Else
                'need to revert 2 year for female age
                DOB = EBIInput.Age - 2
            End If

            ' For SAOption 10, age is floored at 3, 1 or 0 and rows start at 0, 52 and 106 for PPT
            ' 5, 7 and other. For SAOption 7, age is floored at 45 and rows start at 161, 177 and
            ' 193. For example, SAOption 10, PPT 7, male age 30 gives row 81. Any other SAOption
            ' leaves scg at 0.
            If EBIInput.SAOption = 10 Then
                If EBIInput.PremiumPaymentTerm = 5 Then
                    ' IIf evaluates both branches and returns Object, and Option Strict Off
                    ' converts the result back to Integer.
                    DOB = IIf(DOB < 3, 3, DOB)
                    scg = DOB - 3
                ElseIf EBIInput.PremiumPaymentTerm = 7 Then
                    DOB = IIf(DOB < 1, 1, DOB)
                    scg = DOB + 51
                Else
                    DOB = IIf(DOB < 0, 0, DOB)
                    scg = DOB + 106
                End If
            ElseIf EBIInput.SAOption = 7 Then
                If EBIInput.PremiumPaymentTerm = 5 Then
                    DOB = IIf(DOB <= 45, 45, DOB)
                    scg = DOB - 45 + 161
                ElseIf EBIInput.PremiumPaymentTerm = 7 Then
                    DOB = IIf(DOB <= 45, 45, DOB)
                    scg = DOB - 45 + 161 + 16
                Else
                    DOB = IIf(DOB <= 45, 45, DOB)
                    scg = DOB - 45 + 161 + 32
                End If
            End If

            Dim GMBRate As EBIParameters = New EBIParameters

            ' GMB_RATE, from column 9 of the chosen row, scales the annualised premium into
            ' GMWB_FEE_MTH. That guaranteed amount drives the monthly cash payout, the bonus base
            ' and the maturity benefit.
            GMB_RATE = GMBRate.getValueForDArray("CADV_ImpGMBRateTab", scg, 9)
            GMWB_FEE_MTH = GMB_RATE * TOT_PREM
            GMWB_FEE_OU_MTH = GMBRate.getValueForDArray("CADV_ImpGMBRateTab", scg, 13)

            If PPT = 5 Then
                PT_Bonus_Units = 40000
            ElseIf PPT = 7 Then
                PT_Bonus_Units = 35000
            Else
                PT_Bonus_Units = 15000
            End If

            ' These are month-1 expense loads: a flat 2618, 32.2% of annual premium and 0.02% of
            ' sum assured, all added only into MTH_COMM_EXP(1).
            TOT_PREM_OU_UC1 = 2618
            CYC_PREM_UC = 0.322 * TOT_PREM

            MEXP_MTH_UC = 0.0002 * SAP

            CSV_24_MTH_UC = 280.593742285467

            GMWB_FEE_INF = 0.015
            CSV_Bonus_Factor = 0.017
            R_PRE_RENDER_MTH = 303
            R_PRE_RENDER_YR = R_PRE_RENDER_MTH / 12
            MTH_CASH_PAY_OUT_YR = 36
            Dim RDT3 As DataSet = New DataSet
            ' The first table of getLICValues_CA's result needs a row for every attained age from
            ' DOB + 1 to DOB + Term, since each month reads one.
            RDT3 = getLICValues_CA()


            For MTH_NO = 1 To TERM
                ' ExcelRound1 acts as a ceiling, so months 1 to 12 are policy year 1 and month 13
                ' starts year 2.
                MTH_YEAR(MTH_NO) = ExcelRound1(MTH_NO / 12)
                MTH_YEAR_IN(MTH_NO) = MTH_NO
                CE_YEAR = ExcelRound1(MTH_NO / 12)
                NEXT_YEAR = ExcelRound1((MTH_NO + 1) / 12)
                ' Attained age uses the policy year, so month 1 for a DOB of 28 reads the rate at
                ' age 29.
                ATT_AGE = DOB + CE_YEAR

                ' DataTable.Select returns the matching rows, and indexing the first one throws
                ' when no row matches the age.
                ANN_MORT_RATE = RDT3.Tables(0).Select("Age=" & ATT_AGE)(0)("rate")

                ' Annual rates become monthly by 1 - (1 - q)^(1/12). Best-estimate q is scaled by
                ' 100% in year 1 and 75% afterwards; the reserve basis uses 110% and then 85%. For
                ' q = 0.012 in year 2, the monthly rate is 1 - 0.991^(1/12) ≈ 0.000753.
                If CE_YEAR = 1 Then
                    MORT_RATE = (1 - (1 - ANN_MORT_RATE * 1) ^ (1 / 12)) * TSO_OA_SA
                    MORT_RATE_RES = (1 - (1 - ANN_MORT_RATE * 1.1) ^ (1 / 12)) * TSO_OA_SA
                Else
                    MORT_RATE = (1 - (1 - ANN_MORT_RATE * 0.75) ^ (1 / 12)) * TSO_OA_SA
                    MORT_RATE_RES = (1 - (1 - ANN_MORT_RATE * 0.85) ^ (1 / 12)) * TSO_OA_SA
                End If

                ' Both in-force chains start at 1 and carry each month's closing value into the
                ' next month's opening, so PCT_IF_BOP is the surviving fraction of one policy.
                If MTH_NO = 1 Then
                    PCT_IF_BOP(MTH_NO) = 1
                    PCT_IF_BOP_RES(MTH_NO) = 1
                Else
                    PCT_IF_BOP(MTH_NO) = PCT_IF_EOP(MTH_NO - 1)
                    PCT_IF_BOP_RES(MTH_NO) = PCT_IF_EOP_RES(MTH_NO - 1)
                End If

                ' Annual maintenance expense steps down over the first three policy years and
                ' stays at the year-4 level afterwards. The monthly twelfth is inflated later, in
                ' the fund loop.
                Select Case MTH_YEAR(MTH_NO)
                    Case 1
                        ANN_MAINT_EXP = 280.593742285467
                    Case 2
                        ANN_MAINT_EXP = 269.164921865611
                    Case 3
                        ANN_MAINT_EXP = 251.547600917222
                    Case Else
                        ANN_MAINT_EXP = 236.887022556857
                End Select

                MTH_MAINT_EXP(MTH_NO) = ANN_MAINT_EXP / 12

                '================= Premium Calculation==============
                If MTH_NO Mod (12 / ANN_MODE_PREM_2) = 1 And MTH_NO < PREM_TERM_MTH Or ANN_MODE_PREM_2 = 12 And MTH_NO <= PREM_TERM_MTH Then
                    ' And binds tighter than Or. For non-monthly modes a premium falls in months
                    ' 1, 1 + 12/frequency, and so on, strictly before PREM_TERM_MTH; quarterly
                    ' with PPT 5 gives months 1, 4, …, 58, which is 20 premiums. For monthly mode,
                    ' MTH_NO Mod 1 is never 1, so the second clause charges every month up to and
                    ' including PREM_TERM_MTH.
                    IN_PREM_DUE = 1
                Else
                    IN_PREM_DUE = 0
                End If

                ' Each due month charges TOT_PREM divided by the frequency. CUM_PREM keeps the
                ' running total used by the 105%-of-premiums death benefit floor.
                MTH_MODE_PREM(MTH_NO) = TOT_PREM / ANN_MODE_PREM_2 * IN_PREM_DUE
                CYC_PREM(MTH_NO) = TOT_PREM / ANN_MODE_PREM_2 * IN_PREM_DUE

                If MTH_NO = 1 Then
                    CUM_PREM(MTH_NO) = CYC_PREM(MTH_NO)
                Else
                    CUM_PREM(MTH_NO) = CYC_PREM(MTH_NO) + CUM_PREM(MTH_NO - 1)
                End If

                PCT_DEATHS(MTH_NO) = PCT_IF_BOP(MTH_NO) * MORT_RATE
                PCT_IF_EOP(MTH_NO) = PCT_IF_BOP(MTH_NO) - PCT_DEATHS(MTH_NO)
                PCT_DEATHS_RES(MTH_NO) = PCT_IF_BOP_RES(MTH_NO) * MORT_RATE_RES
                PCT_IF_EOP_RES(MTH_NO) = PCT_IF_BOP_RES(MTH_NO) - PCT_DEATHS_RES(MTH_NO)

                ' The commission year is capped at 5, but COMM only tells year 1 from later years.
                ' The first-year rate therefore applies through month 12 and 0.05 afterwards.
                MTH_COMM_NB(MTH_NO) = COMM(PROD_CHNL, PPT, Math.Min(CE_YEAR, 5)) * MTH_MODE_PREM(MTH_NO)
                Q_MTH_COMM_NB(MTH_NO) = COMM(PROD_CHNL, PPT, Math.Min(CE_YEAR, 5)) * TOT_PREM / ANN_MODE_PREM_2 * IN_PREM_DUE

                SA_IN(MTH_NO) = SAP

                ' In the final month the reserve outgo adds the surviving policies as maturity;
                ' earlier months carry deaths only. Res later discounts these outgo values into
                ' ANN_FACTOR.
                If MTH_NO = NO_OF_PREM_PAY Then
                    RES_DEATH_SA(MTH_NO) = PCT_DEATHS_RES(MTH_NO) * SA_IN(MTH_NO) / SAP
                    RES_OUTGO(MTH_NO) = PCT_DEATHS_RES(MTH_NO) + PCT_IF_EOP_RES(MTH_NO)
                    RES_MAT(MTH_NO) = PCT_IF_EOP_RES(MTH_NO)
                    CB_DEATH_SA(MTH_NO) = CB_DEATHS(MTH_NO) * SA_IN(MTH_NO) / SAP
                    CB_OUTGO(MTH_NO) = CB_DEATHS(MTH_NO) + CB_MAT(MTH_NO)
                    PCT_MAT(MTH_NO) = PCT_IF_EOP(MTH_NO)
                ElseIf MTH_NO < NO_OF_PREM_PAY Then
                    RES_DEATH_SA(MTH_NO) = PCT_DEATHS_RES(MTH_NO) * SA_IN(MTH_NO) / SAP
                    RES_OUTGO(MTH_NO) = PCT_DEATHS_RES(MTH_NO)
                    CB_DEATH_SA(MTH_NO) = CB_DEATHS(MTH_NO) * SA_IN(MTH_NO) / SAP
                    CB_OUTGO(MTH_NO) = CB_DEATHS(MTH_NO)
                End If

                MTH_VAL_PREM(MTH_NO) = MTH_MODE_PREM(MTH_NO) * PCT_IF_BOP(MTH_NO)

                ' MTH_CASH_PAY_OUT_YR is compared with the month number, so the GMWB inflation
                ' load applies to months 1 to 36.
                If MTH_NO <= MTH_CASH_PAY_OUT_YR Then
                    MTH_GMWB_INF = GMWB_FEE_INF / 12 * TOT_PREM
                    MTH_CSV_BONUS = CSV_Bonus_Factor / 12 * TOT_PREM
                Else
                    MTH_GMWB_INF = 0
                    MTH_CSV_BONUS = 0
                End If

                ' Month 1 carries the initial loads plus commission, and later months up to term
                ' carry commission and the GMWB load. Maintenance is added in the fund loop.
                If MTH_NO = 1 Then
                    MTH_COMM_EXP(MTH_NO) = TOT_PREM_OU_UC1 + CYC_PREM_UC + MEXP_MTH_UC + MTH_COMM_NB(MTH_NO) + MTH_GMWB_INF
                ElseIf MTH_NO <= NO_OF_PREM_PAY Then
                    MTH_COMM_EXP(MTH_NO) = MTH_COMM_NB(MTH_NO) + MTH_GMWB_INF
                End If

                ' From the year after the premium term, each month pays MGC of GMWB_FEE_MTH, so
                ' 1,200 a month on 120,000. The valued amount is weighted by in-force, and
                ' MTH_CASH_PAY_OUT divides that weight back out to give a per-policy figure.
                If MTH_YEAR(MTH_NO) > MIN_POL_YR Then
                    MTH_VAL_CASH_PAY_OUT(MTH_NO) = GMWB_FEE_MTH * MGC * PCT_IF_BOP(MTH_NO)
                    MTH_CASH_PAY_OUT(MTH_NO) = MTH_VAL_CASH_PAY_OUT(MTH_NO) / PCT_IF_BOP(MTH_NO)
                Else
                    MTH_VAL_CASH_PAY_OUT(MTH_NO) = 0
                    MTH_CASH_PAY_OUT(MTH_NO) = 0
                End If
            Next

            SCENARIO = iscenario
            ReDim FUND_RATE(4)
            ASSET_MIX = New Double() {0.1, 0.45, 0.22, 0.03, 0.2}

            ' Scenario 10 sets a separate return per asset class, with the last class 5.35 points
            ' above the first. Any other scenario applies SCENARIO percent to all five.
            If SCENARIO = 10 Then
                FUND_RATE(0) = 0.0862
                FUND_RATE(1) = 0.0912
                FUND_RATE(2) = 0.0957
                FUND_RATE(3) = 0.0722
                FUND_RATE(4) = FUND_RATE(0) + 0.0535
            Else
                FUND_RATE(0) = SCENARIO / 100
                FUND_RATE(1) = SCENARIO / 100
                FUND_RATE(2) = SCENARIO / 100
                FUND_RATE(3) = SCENARIO / 100
                FUND_RATE(4) = SCENARIO / 100
            End If

            ' The five weights sum to 1. A uniform scenario 8 gives 0.08 - FMC = 0.079 net a year,
            ' or 1.079^(1/12) - 1 ≈ 0.00636 a month. Scenario 10 gives 0.10082 - 0.001 = 0.09982.
            NET_FUND_RATE = sumProduct(FUND_RATE, ASSET_MIX) - FMC
            MTH_FUND_RATE = (1 + NET_FUND_RATE) ^ (1 / 12) - 1
            BASE_RATE = FUND_RATE(0)
            BONUS_INF_RATE = Math.Max(BASE_RATE - PVSURPLUS, 0)
            FUND_INC = 0
            PE_RATIO = 17.81
            EARN_YIELD = 1 / PE_RATIO
            EQ_YIELD = FUND_RATE(0) * 0.7
            ' RES_RATE blends 80% of the earnings yield on the PRT share with 70% of the base rate
            ' on the rest. For scenario 10 that is 0.2 × 0.8 × 0.05615 + 0.8 × 0.06034 ≈ 0.05726.
            RES_RATE = PRT * 0.8 * EARN_YIELD + (1 - PRT) * EQ_YIELD
            RES_ADJ = -0.000144282987085902

            For PROJ_MTH = 1 To TERM
                If PROJ_MTH = 1 Then
                    FIRST_MTH = 1
                Else
                    FIRST_MTH = 0
                End If

                ' This converts the 0.3% annual charge to a monthly rate: 1 - 0.997^(1/12) ≈
                ' 0.000250.
                MTH_FUND_CHG_RATE = 1 - (1 - PVP_R - PVRP_R) ^ (1 / 12)

                ' Equal first and last asset rates mark a uniform scenario, which takes a fixed
                ' reserve rate for 8, 6 or 4. Any other uniform scenario leaves RES_INT unchanged,
                ' starting at zero. Scenario 10 takes RES_RATE less SR less the negative RES_ADJ,
                ' about 0.05726 - 0.0025 + 0.00014 ≈ 0.0549.
                If FUND_RATE(0) = FUND_RATE(4) Then
                    If SCENARIO = 8 Then
                        RES_INT = 0.0455
                    ElseIf SCENARIO = 6 Then
                        RES_INT = 0.0395
                    ElseIf SCENARIO = 4 Then
                        RES_INT = 0.0255
                    End If
                Else
                    RES_INT = RES_RATE - SR - RES_ADJ
                End If

                MTH_RES_INT = (1 + RES_INT) ^ (1 / 12) - 1
                BONUS_INF_RATE = Math.Max(BASE_RATE - PVSURPLUS, 0)

                ' Expense inflation compounds monthly at the base rate less 1.33%, floored at
                ' zero, so scenario 4 inflates at 2.67% a year. FUND_BOP opens at zero and then
                ' takes the previous month's closing fund.
                If PROJ_MTH = 1 Then
                    INFL_INDEX = 1
                    MTH_MAINT_EXP_INFL = MTH_MAINT_EXP(PROJ_MTH) * INFL_INDEX
                    MTH_TOT_EXP(PROJ_MTH) = MTH_COMM_EXP(PROJ_MTH) + MTH_MAINT_EXP_INFL
                    FUND_BOP(PROJ_MTH) = 0
                ElseIf PROJ_MTH <= NO_OF_PREM_PAY Then
                    INFL_INDEX *= 1 + ((1 + BONUS_INF_RATE) ^ (1 / 12) - 1)
                    MTH_MAINT_EXP_INFL = MTH_MAINT_EXP(PROJ_MTH) * INFL_INDEX
                    MTH_TOT_EXP(PROJ_MTH) = MTH_COMM_EXP(PROJ_MTH) + MTH_MAINT_EXP_INFL
                    FUND_BOP(PROJ_MTH) = FUND_EOP(PROJ_MTH - 1)
                End If

                ' Expenses are weighted by the in-force fraction at the start of the month, like
                ' premiums, so the fund is an aggregate for one original policy.
                MTH_VAL_TOT_EXP(PROJ_MTH) = MTH_TOT_EXP(PROJ_MTH) * PCT_IF_BOP(PROJ_MTH)
                MTH_VAL_EXP(PROJ_MTH) = MTH_TOT_EXP(PROJ_MTH) * PCT_IF_BOP(PROJ_MTH)

                ' ANN_FACTOR is filled for all months in one sweep during month 1. For each month
                ' it is the reserve-discounted value of all later outgo per surviving reserve
                ' policy. It is 1 in the final month, where only maturity remains.
                If FIRST_MTH = 1 And PROJ_MTH <= NO_OF_PREM_PAY Then
                    For RES_MTH = PROJ_MTH To NO_OF_PREM_PAY
                        If RES_MTH < NO_OF_PREM_PAY Then
                            ANN_FACTOR(RES_MTH) = Res(RES_OUTGO, RES_MTH, NO_OF_PREM_PAY, "EOP", MTH_RES_INT) / PCT_IF_EOP_RES(RES_MTH)
                        ElseIf RES_MTH = NO_OF_PREM_PAY Then
                            ANN_FACTOR(RES_MTH) = 1
                        Else
                            ANN_FACTOR(RES_MTH) = 0
                        End If
                    Next
                End If

                ' BONUS_RATE is a percentage and is divided by 100 later. A scenario other than
                ' 10, 6, 8 or 4 keeps the previous value, which starts at zero.
                If iscenario = 10 Then
                    BONUS_RATE = 5.25
                ElseIf iscenario = 6 Then
                    BONUS_RATE = 0.125
                ElseIf iscenario = 8 Then
                    BONUS_RATE = 3.4000000000000004
                ElseIf iscenario = 4 Then
                    BONUS_RATE = 0
                End If

                ' The death benefit is the greater of the guaranteed sum plus accrued bonus and
                ' 105% of premiums paid so far. After month 1 it is recomputed below, once the
                ' terminal bonus is known.
                If PROJ_MTH = 1 Then
                    GUAR_SA(PROJ_MTH) = SA_IN(PROJ_MTH)
                    DEATH_BEN(PROJ_MTH) = Math.Max(GUAR_SA(PROJ_MTH), 1.05 * CUM_PREM(PROJ_MTH))
                    CUM_BONUS = 0
                ElseIf PROJ_MTH <= NO_OF_PREM_PAY Then
                    GUAR_SA(PROJ_MTH) = SA_IN(PROJ_MTH) + ACC_BONUS(PROJ_MTH - 1)
                    DEATH_BEN(PROJ_MTH) = Math.Max(GUAR_SA(PROJ_MTH), 1.05 * CUM_PREM(PROJ_MTH))
                End If

                If PROJ_MTH <= NO_OF_PREM_PAY Then
                    MTH_VAL_PREM(PROJ_MTH) = MTH_MODE_PREM(PROJ_MTH) * PCT_IF_BOP(PROJ_MTH)
                    ' Each month the fund takes the opening fund plus the weighted premium, less
                    ' weighted expenses and cash payout. It then adds the monthly return and
                    ' deducts the charge on the grown amount.
                    FUND_BEF_INT(PROJ_MTH) = FUND_BOP(PROJ_MTH) + MTH_VAL_PREM(PROJ_MTH) - MTH_VAL_EXP(PROJ_MTH) - MTH_VAL_CASH_PAY_OUT(PROJ_MTH)
                    FUND_INT(PROJ_MTH) = FUND_BEF_INT(PROJ_MTH) * MTH_FUND_RATE + FUND_INC * RP2
                    FUND_CHG(PROJ_MTH) = (FUND_BEF_INT(PROJ_MTH) + FUND_INT(PROJ_MTH)) * MTH_FUND_CHG_RATE
                    FUND_BEF_DEATH(PROJ_MTH) = FUND_BEF_INT(PROJ_MTH) + FUND_INT(PROJ_MTH) - FUND_CHG(PROJ_MTH)
                    FUND_PP(PROJ_MTH) = FUND_BEF_DEATH(PROJ_MTH) / PCT_IF_BOP(PROJ_MTH)
                    ' The terminal bonus is the per-policy fund above the guaranteed sum, keeping
                    ' the 1 - ORP share (0.77832). A fund of 1,100,000 against 1,000,000 gives
                    ' 77,832.
                    TERM_BONUS(PROJ_MTH) = Math.Max(FUND_PP(PROJ_MTH) - GUAR_SA(PROJ_MTH), 0) * (1 - ORP)

                    ' At each year-end month the terminal bonus is stored at the policy-year index
                    ' of scg_arr, which the caller receives for years 1 to Term.
                    If PROJ_MTH Mod 12 = 0 Then
                        scg_arr(CInt(PROJ_MTH / 12)) = TERM_BONUS(PROJ_MTH)
                    End If

                    If Not PROJ_MTH = 1 Then
                        GUAR_SA(PROJ_MTH) = SA_IN(PROJ_MTH) + ACC_BONUS(PROJ_MTH - 1) + TERM_BONUS(PROJ_MTH)
                        DEATH_BEN(PROJ_MTH) = Math.Max(GUAR_SA(PROJ_MTH), 1.05 * CUM_PREM(PROJ_MTH))
                    End If

                    ' Dividing TERM_BONUS by (1 - ORP) and multiplying by ORP restores the
                    ' held-back share. Deaths therefore cost the benefit plus the ORP part of the
                    ' surplus, weighted by the fraction dying this month.
                    MTH_VAL_DEATH_BEN(PROJ_MTH) = (DEATH_BEN(PROJ_MTH) + TERM_BONUS(PROJ_MTH) / (1 - ORP) * ORP) * PCT_DEATHS(PROJ_MTH)
                    FUND_AFT_DEATH(PROJ_MTH) = FUND_BEF_DEATH(PROJ_MTH) - MTH_VAL_DEATH_BEN(PROJ_MTH)
                    ' Per-policy values divide by PCT_IF_BOP - PCT_DEATHS, which is the month's
                    ' survivors.
                    FUND_AFT_DEATH_PP(PROJ_MTH) = FUND_AFT_DEATH(PROJ_MTH) / (PCT_IF_BOP(PROJ_MTH) - PCT_DEATHS(PROJ_MTH))
                End If

                ' Bonuses are declared only at year ends within the term, from year RP1 onward;
                ' ANN_BONUS_RATE stays zero in other months.
                If PROJ_MTH Mod 12 = 0 And PROJ_MTH <= NO_OF_PREM_PAY And PROJ_MTH / 12 >= RP1 Then
                    BONUS_FLAG = 1
                Else
                    BONUS_FLAG = 0
                End If

                If BONUS_FLAG = 1 Then
                    ANN_BONUS_RATE(PROJ_MTH) = BONUS_RATE
                End If

                If PROJ_MTH < 12 Then
                    CUM_BONUS = 0
                    MTH_BONUS = 0
                Else
                    ' The bonus compounds on the guaranteed amount plus bonus already accrued. At
                    ' 3.4% on 100,000, the first year end adds 3,400 and the second adds 103,400 ×
                    ' 0.034 = 3,515.60. CUM_BONUS persists across months, so ACC_BONUS holds the
                    ' running total.
                    MTH_BONUS = (GMWB_FEE_MTH + ACC_BONUS(PROJ_MTH - 1)) * ANN_BONUS_RATE(PROJ_MTH) / 100 * BONUS_FLAG
                    CUM_BONUS += MTH_BONUS
                End If

                ACC_BONUS(PROJ_MTH) = CUM_BONUS

                ' The accrued cash payout stays zero through the premium term, then adds each
                ' month's per-policy payout.
                If PROJ_MTH <= MIN_POL_YR * 12 Then
                    ACC_CASH_PAY_OUT(PROJ_MTH) = 0
                Else
                    ACC_CASH_PAY_OUT(PROJ_MTH) = ACC_CASH_PAY_OUT(PROJ_MTH - 1) + MTH_VAL_CASH_PAY_OUT(PROJ_MTH) / PCT_IF_BOP(PROJ_MTH)
                End If

                ' On bonus months, the bonus is capitalised by ANN_FACTOR and grossed up, so the
                ' SB and MIN_COMM shares for survivors are charged to the fund. In other months
                ' MTH_BONUS is zero, and so are these costs.
                BONUS_SB_COST(PROJ_MTH) = MTH_BONUS * ANN_FACTOR(PROJ_MTH) / (1 - ORP) * SB * (PCT_IF_BOP(PROJ_MTH) - PCT_DEATHS(PROJ_MTH))
                BONUS_COMM_COST(PROJ_MTH) = MTH_BONUS * ANN_FACTOR(PROJ_MTH) / (1 - MIN_COMM) * MIN_COMM * (PCT_IF_BOP(PROJ_MTH) - PCT_DEATHS(PROJ_MTH))
                BONUS_SB_COST_PP(PROJ_MTH) = BONUS_SB_COST(PROJ_MTH) / (PCT_IF_BOP(PROJ_MTH) - PCT_DEATHS(PROJ_MTH))
                BONUS_COMM_COST_PP(PROJ_MTH) = BONUS_COMM_COST(PROJ_MTH) / (PCT_IF_BOP(PROJ_MTH) - PCT_DEATHS(PROJ_MTH))

                If PROJ_MTH = NO_OF_PREM_PAY Then
                    ' At maturity, any fund left per survivor beyond the guarantee, the accrued
                    ' bonus and the bonus costs is split. The SB and (1 - SB) × MIN_COMM shares
                    ' are charged here, and the remaining (1 - SB) × (1 - MIN_COMM) becomes
                    ' TERM_BONUS_MAT below.
                    EXCESS_FUND = Math.Max(0, FUND_AFT_DEATH_PP(PROJ_MTH) - GMWB_FEE_MTH - ACC_BONUS(PROJ_MTH) - BONUS_SB_COST_PP(PROJ_MTH) - BONUS_COMM_COST_PP(PROJ_MTH))
                    BONUS_SB_COST(PROJ_MTH) = BONUS_SB_COST(PROJ_MTH) + EXCESS_FUND * SB * (PCT_IF_BOP(PROJ_MTH) - PCT_DEATHS(PROJ_MTH))
                    BONUS_COMM_COST(PROJ_MTH) = BONUS_COMM_COST(PROJ_MTH) + EXCESS_FUND * (1 - SB) * MIN_COMM * (PCT_IF_BOP(PROJ_MTH) - PCT_DEATHS(PROJ_MTH))
                End If

                FUND_EOP(PROJ_MTH) = FUND_AFT_DEATH(PROJ_MTH) - BONUS_SB_COST(PROJ_MTH) - BONUS_COMM_COST(PROJ_MTH)
                FUND_EOP_PP(PROJ_MTH) = FUND_EOP(PROJ_MTH) / PCT_IF_EOP(PROJ_MTH)

                If PROJ_MTH = NO_OF_PREM_PAY Then
                    TERM_BONUS_MAT = EXCESS_FUND * (1 - SB) * (1 - MIN_COMM)
                    MAT_BEN(PROJ_MTH) = (GMWB_FEE_MTH + ACC_BONUS(PROJ_MTH) + TERM_BONUS_MAT) * PCT_IF_EOP(PROJ_MTH)
                    MAT_BEN_PP = MAT_BEN(PROJ_MTH) / PCT_IF_EOP(PROJ_MTH)

                    ' The maturity payout per policy is floored at 100.1% of total premiums less
                    ' the MGC payouts of every month after the premium term. When the floor
                    ' applies, TERM_BONUS_MAT is raised to fill the gap, and MAT_BEN keeps its
                    ' earlier value.
                    If MAT_BEN_PP < 1.001 * (PPT * TOT_PREM) - GMWB_FEE_MTH * MGC * (NO_OF_PREM_PAY - PREM_TERM_MTH) Then
                        MAT_BEN_PP = 1.001 * (PPT * TOT_PREM) - GMWB_FEE_MTH * MGC * (NO_OF_PREM_PAY - PREM_TERM_MTH)
                        TERM_BONUS_MAT = MAT_BEN_PP - (GMWB_FEE_MTH + ACC_BONUS(PROJ_MTH))
                    End If

                    ' TERM_BONUS_PCT is the terminal bonus as a percentage of the maturity
                    ' benefit; a zero benefit gives zero instead of dividing.
                    If MAT_BEN(PROJ_MTH) = 0 Then
                        TERM_BONUS_PCT = 0
                    Else
                        TERM_BONUS_PCT = TERM_BONUS_MAT * PCT_IF_EOP(PROJ_MTH) / MAT_BEN(PROJ_MTH) * 100
                    End If
                Else
                    TERM_BONUS_MAT = 0
                    MAT_BEN(PROJ_MTH) = 0
                End If

                ' Cash flows are from the policyholder's side, with premiums negative and payouts
                ' positive. The last month adds the maturity amount, and the guaranteed version
                ' counts only GMWB_FEE_MTH, without bonuses.
                If PROJ_MTH < NO_OF_PREM_PAY Then
                    NET_CASH_FLOW(PROJ_MTH) = -MTH_MODE_PREM(PROJ_MTH) + MTH_CASH_PAY_OUT(PROJ_MTH)
                    NET_CASH_FLOW_GUAR(PROJ_MTH) = -MTH_MODE_PREM(PROJ_MTH) + MTH_CASH_PAY_OUT(PROJ_MTH)
                ElseIf PROJ_MTH = NO_OF_PREM_PAY Then
                    NET_CASH_FLOW(PROJ_MTH) = -MTH_MODE_PREM(PROJ_MTH) + (GMWB_FEE_MTH + ACC_BONUS(PROJ_MTH) + TERM_BONUS_MAT) + MTH_CASH_PAY_OUT(PROJ_MTH)
                    NET_CASH_FLOW_GUAR(PROJ_MTH) = -MTH_MODE_PREM(PROJ_MTH) + GMWB_FEE_MTH + MTH_CASH_PAY_OUT(PROJ_MTH)
                End If
            Next

            ' Year-end writes start at index 1, so slot 0 is set to the maturity terminal bonus
            ' just before returning.
            scg_arr(0) = TERM_BONUS_MAT
            Return scg_arr
        Next
    End Function

    ''' <summary>
    ''' Gives the present value of arr's flows after period st through period prd, term i being
    ''' arr(st + i) / (1 + intr)^i. "EOP" treats flows as end of period, and any other text
    ''' multiplies by (1 + intr). When st is not below prd the result is 0; with st = prd - 1 it is
    ''' arr(prd) / (1 + intr).
    ''' </summary>
    Public Overloads Shared Function Res(ByVal arr() As Double, ByVal st As Integer, ByVal prd As Integer, ByVal cf_occ As String, ByVal intr As Double) As Double

        Dim FST1(), SCND1() As Double
        Dim i As Int16

        If st < prd Then
            ReDim FST1(prd - st)
            ReDim SCND1(prd - st)
            ' Slot 0 of both arrays stays zero, so sumProduct can run over the full arrays. Since
            ' i is Int16, prd - st must fit in 32,767.
            For i = 1 To prd - st
                FST1(i) = arr(st + i)
                SCND1(i) = 1 / ((1 + intr) ^ i)
            Next

            If cf_occ = "EOP" Then
                Return sumProduct(FST1, SCND1)
            Else
                Return sumProduct(FST1, SCND1) * (1 + intr)
            End If
        Else
            Return 0
        End If
    End Function


    ''' <summary>
    ''' The year-1 rate depends only on PPT; every later year is 0.05. The channel never changes the
    ''' result, and PPTs other than 5, 7 or 10 give 0.05 in year 1.
    ''' </summary>
    Public Overloads Shared Function COMM(ByVal SALES_CHNL As String, ByVal iPPT As Integer, ByVal iYEAR As Integer) As Double

        ' The result is returned by assigning to the function name, and every nested branch
        ' assigns it.
        If iPPT = 5 Then
            If SALES_CHNL = "CA" Then
                If iYEAR = 1 Then
                    COMM = 0.1351
                Else
                    COMM = 0.05
                End If
            ElseIf SALES_CHNL = "BR" Then
                If iYEAR = 1 Then
                    COMM = 0.1351
                Else
                    COMM = 0.05
                End If
            Else
                If iYEAR = 1 Then
                    COMM = 0.1351
                Else
                    COMM = 0.05
                End If
            End If

        ElseIf iPPT = 7 Then
            If SALES_CHNL = "CA" Then
                If iYEAR = 1 Then
                    COMM = 0.1892
                Else
                    COMM = 0.05
                End If
            ElseIf SALES_CHNL = "BR" Then
                If iYEAR = 1 Then
                    COMM = 0.1892
                Else
                    COMM = 0.05
                End If
            Else
                If iYEAR = 1 Then
                    COMM = 0.1892
                Else
                    COMM = 0.05
                End If
            End If

        ElseIf iPPT = 10 Then
            If SALES_CHNL = "CA" Then
                If iYEAR = 1 Then
                    COMM = 0.2705
                Else
                    COMM = 0.05
                End If
            ElseIf SALES_CHNL = "BR" Then
                If iYEAR = 1 Then
                    COMM = 0.2705
                Else
                    COMM = 0.05
                End If
            Else
                If iYEAR = 1 Then
                    COMM = 0.2705
                Else
                    COMM = 0.05
                End If
            End If

        Else
            If SALES_CHNL = "CA" Then
                If iYEAR = 1 Then
                    COMM = 0.05
                Else
                    COMM = 0.05
                End If
            ElseIf SALES_CHNL = "BR" Then
                If iYEAR = 1 Then
                    COMM = 0.05
                Else
                    COMM = 0.05
                End If

            Else

                If iYEAR = 1 Then
                    COMM = 0.05
                Else
                    COMM = 0.05
                End If
            End If
        End If

        COMM = COMM
    End Function

#End Region

    ''' <summary>
    ''' Computes a dot product over the length of BE_VAL, so ASS_MIX must be at least as long. The
    ''' Int16 counter limits how long the arrays can be.
    ''' </summary>
    Public Overloads Shared Function sumProduct(ByVal BE_VAL() As Double, ByVal ASS_MIX() As Double) As Double
        Dim i As Int16, Sum, ProdValue As Double
        Sum = 0
        For i = 0 To BE_VAL.Length - 1
            ProdValue = BE_VAL(i) * ASS_MIX(i)
            Sum = Sum + ProdValue
        Next i
        sumProduct = Sum
    End Function

    ''' <summary>
    ''' Rounds up to the next whole number. Math.Round uses banker's rounding, so 0.5 becomes 0 and
    ''' is bumped to 1, while 1.5 becomes 2 and stays. 13/12 ≈ 1.08 rounds to 1 and is bumped to 2.
    ''' </summary>
    Public Function ExcelRound1(ByVal dblAmount As Double) As Integer
        Dim intRetVal As Integer

        intRetVal = Math.Round(dblAmount)
        If dblAmount > intRetVal Then
            intRetVal = intRetVal + 1
        End If

        ExcelRound1 = intRetVal

    End Function

    ''' <summary>
    ''' Overrides the base hook with no action for this product.
    ''' </summary>
    Public Overrides Sub DateOfBirthChange()

    End Sub

    Private Sub btnGenerateEBI_ChangeUICues(ByVal sender As Object, ByVal e As System.Windows.Forms.UICuesEventArgs) Handles btnGenerateEBI.ChangeUICues

    End Sub

    Private Sub GPSNP_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles GPSNP.Enter

    End Sub

    ''' <summary>
    ''' Forwards the new index with the key "saleschannel" and the current total first premium text,
    ''' only when LoadComplete is True.
    ''' </summary>
    Public Sub cmbSalesChannel_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbSalesChannel.SelectedIndexChanged
        If LoadComplete Then
            NotifyPropertyChange(cmbSalesChannel.SelectedIndex, "saleschannel", txtTotalFirstPremium.Text)
        End If
    End Sub

    ''' <summary>
    ''' Forwards the payment mode index under the key "ppMode", guarded by LoadComplete like the
    ''' sales channel handler.
    ''' </summary>
    Private Sub cmbPODPaymentMode1_selectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbPODPaymentMode.SelectedIndexChanged
        If LoadComplete Then
            NotifyPropertyChange(cmbPODPaymentMode.SelectedIndex, "ppMode", txtTotalFirstPremium.Text)
        End If
    End Sub

End Class
