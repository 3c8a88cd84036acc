' Projects a premium-paying policy month by month over its term and returns an array of the
' year-end surplus figure (EBI) per policy year, with the terminal bonus at maturity in slot 0.
' Projection_ASENDIF first builds survival, premium, charge and expense schedules in one monthly
' pass. A second monthly pass then rolls a fund forward at a scenario-driven yield, declares
' bonuses and takes front-load shares. That second pass reads the first pass's arrays, so the
' order cannot change, and its month 1 fills every annuity factor before later months use them.
' Res discounts slices of a monthly series for those factors, COMM gives commission rates,
' sumProduct blends scenario yields and ExcelRound1 turns month numbers into policy years.
Option Strict Off
Option Explicit On

Imports System.Math

Partial Public Class IncomeForever
    Inherits Product

    ''' <summary>
    ''' Returns a Double array indexed 0 to EBIInput.Term: element y (y ≥ 1) holds EBI at month
    ''' 12·y, and element 0 holds the terminal bonus from the final month. iscenario selects the
    ''' yield set and the bonus rates. With a term of 0 neither monthly loop runs and the result is
    ''' a single zero.
    ''' </summary>
    Public Overloads Function Projection_ASENDIF(ByVal EBIInput As TradInputParameter, ByVal iscenario As Integer) As Double()
        Dim dblChargeIndex As Double, dblAccruedBonus As Double, dblTerminalExcess As Double, dblBonusRate As Double
        Dim intADBAge As Integer
        Dim dblTerminalBonus As Double, dblBonusEarnRate As Double

        Dim intAge As Integer
        Dim dblTotalPremPayable As Double, dblModalPremium As Double, dblTerminationAssumption As Double, dblCorporateTax As Double
        Dim dblPolFee As Double, dblClaims As Double, dblTerm_yr As Double, dblSumAssured As Double, PVPremTotalDUP As Double
        Dim dblAssetMix As Double, dblBonusStartYr As Double, dblRPUAmount As Double, dblTaxRate As Double
        Dim scen1 As Short
        Dim dblScenStart As Double, dblInvestmentYield As Double, iScenario1 As Double
        Dim dblUnderWriting As Double
        Dim VInvRate As Double, Total_No_of_Months As Double
        Dim IntPPTTerm As Integer, IntPPT As Integer
        Dim sngPremAvgOnIP As Double, dblNoOfMonths As Double
        Dim SAOption As Integer
        Dim sBenefitType As String
        Dim dblInvMgmtFees As Double, dblTermPolicyAnnual As Double, dblFrontLoadBand As Double, dblAcqFrontload As Double, dblFrontLoadDPAC As Double
        Dim intRPUTerm As Integer
        Dim dblInflation As Double, sngFanMinBonus As Double
        Dim IntAge1 As Integer
        Dim sngAMA As Short
        Dim dblMonthlyLapse As Double
        Dim MonthlyDeathRate As Double
        Dim dblMonthlyYield As Double, dblNetYield As Double, dblChargeGrowth As Double
        Dim dblGuarReturn As Double, dblGuarCharge As Double
        Dim AdminCommonBOP As Double, dblMinCommPerc As Double
        Dim intFirstMonth As Integer
        Dim dblBonusFlag As Double
        Dim intMonth As Integer
        Dim dblMonthBonus As Double
        Dim IntNewAge As Integer
        Dim dblBaseRate As Double
        Dim intFutMonth As Integer
        Dim dblInvDuration As Double
        Dim classEBI As EBIParameters
        Dim intScenario As Integer
        Dim dblADBRate As Double
        Dim intPPTAge As Integer
        Dim sngFxdMinComm As Double, dblFRCom As Double, dblADBSA As Double, dblTerminalBonusPerc As Double, mortality_rate_CA As Double
        Dim dblOtherIncome As Double, dblBonusAdj As Double, dblDuration As Double
        Dim iPolYrBOP As Integer, iPolYrEOP As Integer
        Dim intBands As Integer
        Dim dblMinComm As Double, ExpGuarIntRate As Double, intPeriods As Double
        Dim dblADBRiskPR As Double, dblMgmtFeeP As Double, Monthly_Surr_rate As Double
        Dim dblMonthlyBonusEarn As Double
        Dim RPUCorpus As Double, dblRPUPerYear As Double, univ_life_Pol_Maint_exp As Double, dblPremTaxPerc As Double
        ' Integer locals such as intADBAge start at 0. SAOption values other than 10 and 7
        ' therefore read rate-table row 0.
        Dim objBonusYield As Object, objEquityRet As Object

        ' With both values at 1, dblScenStart becomes 1 and the scen1 loop runs exactly once. The
        ' Exit Function at its end also ends the method on that first pass.
        dblUnderWriting = 1  '100%
        iScenario1 = 1
        If dblUnderWriting = iScenario1 Then
            dblScenStart = 1
        Else
            dblScenStart = dblUnderWriting
        End If
        For scen1 = dblScenStart To dblScenStart + iScenario1 - dblUnderWriting
            VInvRate = 1
            PVPremTotalDUP = 1
            ' Monthly arrays run from index 0 to Term·12, but both loops start at month 1, so slot
            ' 0 of each stays zero. Slot 0 is only read as "previous month" data.
            SAOption = CInt(EBIInput.SAOption)
            intAge = EBIInput.Age
            Total_No_of_Months = EBIInput.Term * 12
            dblNoOfMonths = Total_No_of_Months
            intRPUTerm = EBIInput.Term
            IntPPTTerm = EBIInput.PremiumPaymentTerm
            IntPPT = IntPPTTerm * 12
            ' dblModalPremium is the annualised premium: the modal premium times payments per
            ' year. The sum assured is that figure times the SA option, e.g. 10 × 100,000 =
            ' 1,000,000.
            dblTotalPremPayable = modalPremiumCA * intPremiumFrequency
            dblModalPremium = modalPremiumCA * intPremiumFrequency
            dblSumAssured = CDbl(EBIInput.SAOption) * modalPremiumCA * intPremiumFrequency
            dblBonusStartYr = 1
            dblAssetMix = 0.2
            sngPremAvgOnIP = intPremiumFrequency
            dblPolFee = 0.001
            dblInflation = 0.0025
            dblFrontLoadBand = 0.1352
            dblAcqFrontload = 0.1
            ' Combined front-load: 0.1352 + (1 − 0.1352) × 0.1 = 0.22168. EBI is net of this
            ' share, and later steps divide by (1 − 0.22168) to recover the pre-load excess.
            dblFrontLoadDPAC = dblFrontLoadBand + ((1 - dblFrontLoadBand) / (1 / dblAcqFrontload))
            dblClaims = 0.0133
            sngFanMinBonus = 0.0029
            dblTerminationAssumption = 0.003
            dblCorporateTax = 0
            dblRPUAmount = 0.029
            dblInvestmentYield = 0.064
            dblTaxRate = 1

            ' This maps the premium term to a term in years: 5→2, 7→3, 10→4, anything else→5.
            Select Case IntPPTTerm
                Case 5
                    dblTerm_yr = 2
                Case 7
                    dblTerm_yr = 3
                Case 10
                    dblTerm_yr = 4
                Case Else
                    dblTerm_yr = 5
            End Select

            sBenefitType = "TIED"
            dblInvMgmtFees = 0.01
            dblTermPolicyAnnual = IntPPTTerm
            ' ProjectionF holds one slot per policy year plus slot 0. All the other arrays hold
            ' one slot per month plus an unused slot 0.
            Dim ProjectionF(0 To EBIInput.Term) As Double

            Dim VAge(0 To CInt(dblNoOfMonths)) As Double
            Dim Time(0 To CInt(dblNoOfMonths)) As Double
            Dim survivalofpolicy(0 To CInt(dblNoOfMonths)) As Double
            Dim PV_survivalpolicy(0 To CInt(dblNoOfMonths)) As Double
            Dim GMBP(0 To CInt(dblNoOfMonths)) As Double
            Dim Total_Premium(0 To CInt(dblNoOfMonths)) As Double
            Dim Tot_Actual_Prem_Pay(0 To CInt(dblNoOfMonths)) As Double
            Dim Sum_Assured(0 To CInt(dblNoOfMonths)) As Double
            Dim PV_DeathOutgo(0 To CInt(dblNoOfMonths)) As Double
            Dim survivalofpolicyEOM(0 To CInt(dblNoOfMonths)) As Double
            Dim PV_SurrOutgo(0 To CInt(dblNoOfMonths)) As Double
            Dim PV_survivalpolicyEOM(0 To CInt(dblNoOfMonths)) As Double
            Dim COI(0 To CInt(dblNoOfMonths)) As Double
            Dim CommExp(0 To CInt(dblNoOfMonths)) As Double
            Dim Duration(0 To CInt(dblNoOfMonths)) As Double
            Dim PVPremTotal(0 To CInt(dblNoOfMonths)) As Double
            Dim ReserveForADBRider(0 To CInt(dblNoOfMonths)) As Double
            Dim AccumulationFund(0 To CInt(dblNoOfMonths)) As Double
            Dim RPUFundBOY(0 To CInt(dblNoOfMonths)) As Double
            Dim PV_Fund_Value(0 To CInt(dblNoOfMonths)) As Double
            Dim AverageFund(0 To CInt(dblNoOfMonths)) As Double
            Dim RPUFund(0 To CInt(dblNoOfMonths)) As Double
            Dim operatingexp(0 To CInt(dblNoOfMonths)) As Double
            Dim YRT(0 To CInt(dblNoOfMonths)) As Double
            Dim ActuaryAccount(0 To CInt(dblNoOfMonths)) As Double
            Dim PV_Fund_Value_1(0 To CInt(dblNoOfMonths)) As Double
            Dim AverageRPU(0 To CInt(dblNoOfMonths)) As Double
            Dim Tot_Guaranteed_Charge(0 To CInt(dblNoOfMonths)) As Double
            Dim OPFund(0 To CInt(dblNoOfMonths)) As Double
            Dim CoiInGuarCharges(0 To CInt(dblNoOfMonths)) As Double
            Dim Inv_Fees_Tof(0 To CInt(dblNoOfMonths)) As Double
            Dim AnnuityFactor(0 To CInt(dblNoOfMonths)) As Double
            Dim DeathinFundyr(0 To CInt(dblNoOfMonths)) As Double
            Dim FundBeforeBonus(0 To CInt(dblNoOfMonths)) As Double
            Dim GuarngInt(0 To CInt(dblNoOfMonths)) As Double
            Dim SurrInFund(0 To CInt(dblNoOfMonths)) As Double
            Dim ClosingFund(0 To CInt(dblNoOfMonths)) As Double
            Dim Tot_Accum_Fund(0 To CInt(dblNoOfMonths)) As Double
            Dim DeclaredBonusRate(0 To CInt(dblNoOfMonths)) As Double
            Dim AccruedBonus(0 To CInt(dblNoOfMonths)) As Double
            Dim RetroAccum(0 To CInt(dblNoOfMonths)) As Double
            Dim Acq_Exp_Tof(0 To CInt(dblNoOfMonths)) As Double
            Dim Inv_Exp_Tof(0 To CInt(dblNoOfMonths)) As Double
            Dim NetClosingFund(0 To CInt(dblNoOfMonths)) As Double
            Dim NetFundPerPolicy(0 To CInt(dblNoOfMonths)) As Double
            Dim MaturityOutgo(0 To CInt(dblNoOfMonths)) As Double
            Dim IRR_Asum(0 To CInt(dblNoOfMonths)) As Double
            Dim IRR_Bsum(0 To CInt(dblNoOfMonths)) As Double
            Dim Claims_Outgo(0 To CInt(dblNoOfMonths)) As Double
            Dim retro_rate(0 To CInt(dblNoOfMonths)) As Double
            Dim DeathBenefit(0 To CInt(dblNoOfMonths)) As Double
            Dim Fund_Per_Policy(0 To CInt(dblNoOfMonths)) As Double
            Dim Acq_Exp_PerPol(0 To CInt(dblNoOfMonths)) As Double
            Dim Inv_Exp_PerPol(0 To CInt(dblNoOfMonths)) As Double
            Dim SAR(0 To CInt(dblNoOfMonths)) As Double
            Dim Fund_Value(0 To CInt(dblNoOfMonths)) As Double
            Dim EBI(0 To CInt(dblNoOfMonths)) As Double

            If EBIInput.Gender.ToUpper = "MALE" Then
                sngAMA = 1
            Else
                sngAMA = -1
            End If

            ' The rating age is the member Age for males and two years lower otherwise. It is
            ' floored below according to SA option and premium term.
            If EBIInput.Gender.ToUpper = "MALE" Then
                intPPTAge = Me.Age
            Else
                intPPTAge = Age - 2
            End If

            ' Builds the row into CADV_ImpGMBRateTab from rating age, SA option and premium term.
            ' For SA option 10, PPT 5 uses age − 3, PPT 7 uses age + 51, and other terms use age +
            ' 106. For example, SA 10, PPT 7, age 30 gives row 81.
            If EBIInput.SAOption = 10 Then
                If EBIInput.PremiumPaymentTerm = "5" Then
                    intPPTAge = IIf(intPPTAge < 3, 3, intPPTAge)
                    intADBAge = intPPTAge - 3
                ElseIf EBIInput.PremiumPaymentTerm = "7" Then
                    intPPTAge = IIf(intPPTAge < 1, 1, intPPTAge)
                    intADBAge = intPPTAge + 51
                Else
                    intPPTAge = IIf(intPPTAge < 0, 0, intPPTAge)
                    intADBAge = intPPTAge + 106
                End If
            ElseIf EBIInput.SAOption = 7 Then
                ' For SA option 7, ages up to 45 are raised to 45 and the row is (age − 45) + 161.
                ' PPT 7 adds 16 and other terms add 32, so age 50 with PPT 5 gives row 166.
                If EBIInput.PremiumPaymentTerm = "5" Then
                    intPPTAge = IIf(intPPTAge <= 45, 45, intPPTAge)
                    intADBAge = (intPPTAge - 45) + 161
                ElseIf EBIInput.PremiumPaymentTerm = "7" Then
                    intPPTAge = IIf(intPPTAge <= 45, 45, intPPTAge)
                    intADBAge = ((intPPTAge - 45) + 161) + 16
                Else
                    intPPTAge = IIf(intPPTAge <= 45, 45, intPPTAge)
                    intADBAge = ((intPPTAge - 45) + 161) + 32
                End If
            End If

            classEBI = New EBIParameters
            ' Column 9 of the looked-up row is a rate on annual premium. The product dblADBRiskPR
            ' is the base that bonuses compound on and that maturity pays.
            dblADBRate = classEBI.getValueForDArray("CADV_ImpGMBRateTab", intADBAge, 9)
            dblADBRiskPR = dblADBRate * dblModalPremium
            dblADBSA = classEBI.getValueForDArray("CADV_ImpGMBRateTab", intADBAge, 13)
            Select Case IntPPTTerm
                Case 5
                    dblMinComm = 40000
                Case 7
                    dblMinComm = 35000
                Case Else
                    dblMinComm = 15000
            End Select

            ' These fixed figures feed only the month-1 expense: 2,618 plus 32.2% of annual
            ' premium plus a fee of 0.02% of sum assured. For SA 1,000,000 that fee is 200.
            sngFxdMinComm = 2618
            dblFRCom = 0.322 * dblModalPremium
            dblMgmtFeeP = 0.0002 * dblSumAssured
            dblGuarReturn = 280.593742285467
            dblMinCommPerc = 0.015
            dblPremTaxPerc = 0.017
            RPUCorpus = 303
            dblRPUPerYear = RPUCorpus / 12
            intPeriods = 36
            ' First pass. It fills each month's survival, premium, charge and expense arrays, with
            ' no dependence on the scenario yield.
            For IntAge1 = 1 To dblNoOfMonths
                '------------------------Loop begin -------------------------  
                VAge(IntAge1) = ExcelRound1(IntAge1 / 12)
                ' ExcelRound1 returns a ceiling, so months 1–12 map to year 1 and month 13 maps to
                ' year 2. VAge and iPolYrBOP therefore both hold the policy year containing the
                ' month.
                Time(IntAge1) = IntAge1

                iPolYrBOP = ExcelRound1(IntAge1 / 12)
                iPolYrEOP = ExcelRound1((IntAge1 + 1) / 12)

                '-----------------------------------------------------------------------------------------------
                IntNewAge = intPPTAge + iPolYrBOP
                ' Mortality is read at rating age plus policy year. A table row must exist for
                ' every age reached up to the end of the term.
                mortality_rate_CA = classEBI.getValueForDArray("CADV_MORTALITY", IntNewAge, 1)

                ' Converts an annual rate q into a monthly one by 1 − (1 − q)^(1/12). Year 1
                ' scales q by 1.0 (death) and 1.1 (second decrement), and later years by 0.75 and
                ' 0.85. With q = 0.0012, the monthly death rate is about 0.0001.
                If iPolYrBOP = 1 Then
                    MonthlyDeathRate = (1 - (1 - mortality_rate_CA * 1) ^ (1 / 12)) * PVPremTotalDUP
                    Monthly_Surr_rate = (1 - (1 - mortality_rate_CA * 1.1) ^ (1 / 12)) * PVPremTotalDUP
                Else
                    MonthlyDeathRate = (1 - (1 - mortality_rate_CA * 0.75) ^ (1 / 12)) * PVPremTotalDUP
                    Monthly_Surr_rate = (1 - (1 - mortality_rate_CA * 0.85) ^ (1 / 12)) * PVPremTotalDUP
                End If

                '-----------------------------------------------------------------------------------------------

                If IntAge1 = 1 Then
                    ' Two independent survivorship chains start at 1 in month 1. Each later month
                    ' opens at the previous month's end value, so month m of either chain is the
                    ' product of (1 − monthly rate) over months 1 to m − 1.
                    survivalofpolicy(IntAge1) = 1
                    PV_survivalpolicy(IntAge1) = 1
                Else
                    survivalofpolicy(IntAge1) = survivalofpolicyEOM(IntAge1 - 1)
                    PV_survivalpolicy(IntAge1) = PV_survivalpolicyEOM(IntAge1 - 1)
                End If

                ' The guaranteed charge per year steps down over the first three policy years and
                ' stays flat from year 4 on. GMBP spreads it evenly over the months.
                Select Case VAge(IntAge1)
                    Case 1
                        ExpGuarIntRate = 280.593742285467
                    Case 2
                        ExpGuarIntRate = 269.164921865611
                    Case 3
                        ExpGuarIntRate = 251.547600917222
                    Case Else
                        ExpGuarIntRate = 236.887022556857
                End Select

                GMBP(IntAge1) = ExpGuarIntRate / 12

                ' Marks premium months. For annual payment, 12/1 = 12 and months 1, 13, 25…
                ' strictly before month PPT·12 qualify. Quarterly uses m Mod 3 = 1. Monthly
                ' payment never satisfies Mod 1 = 1, so the second clause takes every month up to
                ' and including PPT·12.
                If (IntAge1 Mod (12 / sngPremAvgOnIP) = 1 And IntAge1 < IntPPT) Or (sngPremAvgOnIP = 12 And IntAge1 <= IntPPT) Then
                    intBands = 1
                Else
                    intBands = 0
                End If

                ' The premium due in a premium month is annual premium divided by frequency, e.g.
                ' 120,000 quarterly gives 30,000 in months 1, 4, 7…
                Total_Premium(IntAge1) = dblModalPremium / sngPremAvgOnIP * intBands
                Tot_Actual_Prem_Pay(IntAge1) = dblModalPremium / sngPremAvgOnIP * intBands

                ' Sum_Assured here is the running total of premiums paid to date. The death
                ' benefit floor is 105% of it.
                If IntAge1 = 1 Then
                    Sum_Assured(IntAge1) = Tot_Actual_Prem_Pay(IntAge1)
                Else
                    Sum_Assured(IntAge1) = Tot_Actual_Prem_Pay(IntAge1) + Sum_Assured(IntAge1 - 1)
                End If

                ' Deaths come off survivalofpolicy and the second decrement comes off
                ' PV_survivalpolicy. Fund cash flows use the first chain and annuity factors use
                ' the second.
                PV_DeathOutgo(IntAge1) = survivalofpolicy(IntAge1) * MonthlyDeathRate
                survivalofpolicyEOM(IntAge1) = survivalofpolicy(IntAge1) - PV_DeathOutgo(IntAge1)

                PV_SurrOutgo(IntAge1) = PV_survivalpolicy(IntAge1) * Monthly_Surr_rate
                PV_survivalpolicyEOM(IntAge1) = PV_survivalpolicy(IntAge1) - PV_SurrOutgo(IntAge1)

                ' The commission rate is capped at policy year 5. COMM returns the first-year rate
                ' only for year 1 and 5% otherwise, so the charge is that rate times the premium
                ' due this month.
                COI(IntAge1) = COMM(sBenefitType, IntPPTTerm, Math.Min(iPolYrBOP, 5)) * Total_Premium(IntAge1)
                CommExp(IntAge1) = COMM(sBenefitType, IntPPTTerm, Math.Min(iPolYrBOP, 5)) * dblModalPremium / sngPremAvgOnIP * intBands

                ' PVPremTotal is flat at the sum assured. The ratios below that divide by
                ' dblSumAssured therefore reduce to the unscaled decrement.
                PVPremTotal(IntAge1) = dblSumAssured

                ' AccumulationFund holds each month's decrement outflow, and the final month also
                ' holds the surviving remainder. Summing it from month k + 1 to the end telescopes
                ' to PV_survivalpolicyEOM(k), so at zero interest every annuity factor equals 1.
                If IntAge1 = Total_No_of_Months Then
                    ReserveForADBRider(IntAge1) = PV_SurrOutgo(IntAge1) * PVPremTotal(IntAge1) / dblSumAssured
                    AccumulationFund(IntAge1) = PV_SurrOutgo(IntAge1) + PV_survivalpolicyEOM(IntAge1)
                    ActuaryAccount(IntAge1) = PV_survivalpolicyEOM(IntAge1)

                    RPUFundBOY(IntAge1) = PV_Fund_Value(IntAge1) * PVPremTotal(IntAge1) / dblSumAssured
                    AverageFund(IntAge1) = PV_Fund_Value(IntAge1) + PV_Fund_Value_1(IntAge1)
                    AverageRPU(IntAge1) = survivalofpolicyEOM(IntAge1)

                ElseIf IntAge1 < Total_No_of_Months Then
                    ReserveForADBRider(IntAge1) = PV_SurrOutgo(IntAge1) * PVPremTotal(IntAge1) / dblSumAssured
                    AccumulationFund(IntAge1) = PV_SurrOutgo(IntAge1)

                    RPUFundBOY(IntAge1) = PV_Fund_Value(IntAge1) * PVPremTotal(IntAge1) / dblSumAssured
                    AverageFund(IntAge1) = PV_Fund_Value(IntAge1)
                End If

                ' Expected premium income is premium due times the proportion still in force at
                ' the start of the month.
                RPUFund(IntAge1) = Total_Premium(IntAge1) * survivalofpolicy(IntAge1)

                ' An admin charge of 1.5% and a second charge of 1.7% of annual premium per year
                ' apply for the first 36 months only.
                If IntAge1 <= intPeriods Then
                    AdminCommonBOP = dblMinCommPerc / 12 * dblModalPremium
                    univ_life_Pol_Maint_exp = dblPremTaxPerc / 12 * dblModalPremium
                Else
                    AdminCommonBOP = 0
                    univ_life_Pol_Maint_exp = 0
                End If

                ' Month 1 carries the fixed and premium-based set-up amounts, the fee on sum
                ' assured, commission and admin. Later months carry only commission and admin.
                If IntAge1 = 1 Then
                    operatingexp(IntAge1) = sngFxdMinComm + dblFRCom + dblMgmtFeeP + COI(IntAge1) + AdminCommonBOP
                ElseIf IntAge1 <= Total_No_of_Months Then
                    operatingexp(IntAge1) = COI(IntAge1) + AdminCommonBOP
                End If

                ' After the premium term, each month is charged 1% of dblADBRiskPR on the in-force
                ' proportion. retro_rate divides survival back out, giving the flat per-policy
                ' amount.
                If VAge(IntAge1) > dblTermPolicyAnnual Then
                    YRT(IntAge1) = dblADBRiskPR * dblInvMgmtFees * survivalofpolicy(IntAge1)
                    retro_rate(IntAge1) = YRT(IntAge1) / survivalofpolicy(IntAge1)
                Else
                    YRT(IntAge1) = 0
                    retro_rate(IntAge1) = 0
                End If
            Next IntAge1
            intScenario = iscenario

            ' The five yields are weighted by dblVMORR, whose weights total 1.0. A uniform
            ' scenario therefore blends to the scenario rate itself.
            Dim dblVscen(4) As Double
            Dim dblVMORR() As Double = {0.1, 0.45, 0.22, 0.03, 0.2}

            ' Scenario 10 uses five distinct yields, the fifth being the first plus 0.0535. Any
            ' other scenario sets all five to iscenario/100, e.g. 8 gives 0.08.
            If intScenario = 10 Then
                dblVscen(0) = 0.0862
                dblVscen(1) = 0.0912
                dblVscen(2) = 0.0957
                dblVscen(3) = 0.0722
                dblVscen(4) = dblVscen(0) + 0.0535
            Else
                dblVscen(0) = intScenario / 100
                dblVscen(1) = intScenario / 100
                dblVscen(2) = intScenario / 100
                dblVscen(3) = intScenario / 100
                dblVscen(4) = intScenario / 100
            End If

            ' Net yield is the blend less 0.001. Scenario 8 gives 0.079, or about 0.00636 a month.
            ' Scenario 10 blends to 0.10082, giving a net yield of 0.09982.
            dblNetYield = sumProduct(dblVscen, dblVMORR) - dblPolFee
            dblMonthlyYield = (1 + dblNetYield) ^ (1 / 12) - 1
            dblBaseRate = dblVscen(0)
            ' Charges grow at the base yield less 1.33%, floored at zero. Scenario 8 gives 6.67% a
            ' year, and scenario 4 gives 2.67%.
            dblChargeGrowth = Math.Max(dblBaseRate - dblClaims, 0)
            dblOtherIncome = 0
            dblDuration = 17.81
            dblInvDuration = 1 / dblDuration
            objEquityRet = dblVscen(0) * 0.7
            ' The bonus yield is 20% of a 0.8/17.81 duration term plus 80% of 70% of the base
            ' yield. For scenario 10 that is about 0.057256, which the later step turns into an
            ' earned rate of about 0.0549.
            objBonusYield = dblAssetMix * 0.8 * dblInvDuration + (1 - dblAssetMix) * objEquityRet
            dblBonusAdj = -0.000144282987085902

            ' Second pass. It rolls the fund forward month by month, and each month opens on the
            ' previous month's NetClosingFund.
            For intMonth = 1 To dblNoOfMonths
                If intMonth = 1 Then
                    intFirstMonth = 1
                Else
                    intFirstMonth = 0
                End If

                ' A 0.3% annual lapse converts to a monthly rate of 1 − 0.997^(1/12), about
                ' 0.00025.
                dblMonthlyLapse = 1 - (1 - dblTerminationAssumption - dblCorporateTax) ^ (1 / 12)

                ' The five yields match only in uniform scenarios. There, 8, 6 and 4 get fixed
                ' earned rates, and any other uniform scenario leaves dblBonusEarnRate at its
                ' existing value, zero on the first month. Scenario 10 takes the formula.
                If dblVscen(0) = dblVscen(4) Then
                    If intScenario = 8 Then
                        dblBonusEarnRate = 0.0455
                    ElseIf intScenario = 6 Then
                        dblBonusEarnRate = 0.0395
                    ElseIf intScenario = 4 Then
                        dblBonusEarnRate = 0.0255
                    End If
                Else
                    dblBonusEarnRate = objBonusYield - dblInflation - dblBonusAdj
                End If

                ' This is the monthly discount rate used in the annuity factors.
                dblMonthlyBonusEarn = (1 + dblBonusEarnRate) ^ (1 / 12) - 1
                dblChargeGrowth = Math.Max(dblBaseRate - dblClaims, 0)

                If intMonth = 1 Then
                    dblChargeIndex = 1
                    dblGuarCharge = GMBP(intMonth) * dblChargeIndex
                    Tot_Guaranteed_Charge(intMonth) = operatingexp(intMonth) + dblGuarCharge
                    OPFund(intMonth) = 0
                ElseIf intMonth <= Total_No_of_Months Then
                    ' Multiplying by 1 + ((1 + g)^(1/12) − 1) compounds the index monthly, so
                    ' after 12 months the guaranteed charge has grown by exactly g.
                    dblChargeIndex *= 1 + ((1 + dblChargeGrowth) ^ (1 / 12) - 1)
                    dblGuarCharge = GMBP(intMonth) * dblChargeIndex
                    Tot_Guaranteed_Charge(intMonth) = operatingexp(intMonth) + dblGuarCharge
                    OPFund(intMonth) = NetClosingFund(intMonth - 1)
                End If

                ' Both arrays are the total charge scaled to the in-force proportion. Only
                ' Inv_Fees_Tof is deducted from the fund.
                CoiInGuarCharges(intMonth) = Tot_Guaranteed_Charge(intMonth) * survivalofpolicy(intMonth)
                Inv_Fees_Tof(intMonth) = Tot_Guaranteed_Charge(intMonth) * survivalofpolicy(intMonth)

                ' Runs only in month 1. For each month k it fills the discounted value of future
                ' AccumulationFund outflows divided by the survivors at end of k, and sets the
                ' last month to 1. Later months read these stored values.
                If intFirstMonth = 1 And intMonth <= Total_No_of_Months Then
                    For intFutMonth = intMonth To Total_No_of_Months
                        If intFutMonth < Total_No_of_Months Then
                            AnnuityFactor(intFutMonth) = Res(AccumulationFund, intFutMonth, Total_No_of_Months, "EOP", dblMonthlyBonusEarn) / PV_survivalpolicyEOM(intFutMonth)
                        ElseIf intFutMonth = Total_No_of_Months Then
                            AnnuityFactor(intFutMonth) = 1
                        Else
                            AnnuityFactor(intFutMonth) = 0
                        End If
                    Next intFutMonth
                End If

                ' These bonus rates are percentages applied at each policy anniversary. Scenarios
                ' other than 10, 6, 8 and 4 keep the previous value, zero at first.
                If iscenario = 10 Then
                    dblBonusRate = 5.25
                ElseIf iscenario = 6 Then
                    dblBonusRate = 0.125
                ElseIf iscenario = 8 Then
                    dblBonusRate = 3.4000000000000004
                ElseIf iscenario = 4 Then
                    dblBonusRate = 0
                End If

                ' The sum at risk starts at the sum assured plus bonus accrued to last month. The
                ' death benefit is the larger of that and 105% of premiums paid to date.
                If intMonth = 1 Then
                    SAR(intMonth) = PVPremTotal(intMonth)
                    DeathBenefit(intMonth) = Math.Max(SAR(intMonth), 1.05 * Sum_Assured(intMonth))
                    dblAccruedBonus = 0
                ElseIf intMonth <= Total_No_of_Months Then
                    SAR(intMonth) = PVPremTotal(intMonth) + AccruedBonus(intMonth - 1)
                    DeathBenefit(intMonth) = Math.Max(SAR(intMonth), 1.05 * Sum_Assured(intMonth))
                End If

                ' Per month, the fund takes the opening fund plus expected premium, less charges
                ' and the post-term risk charge. Interest is added at the net monthly yield, and
                ' lapses come off the total.
                If intMonth <= Total_No_of_Months Then
                    RPUFund(intMonth) = Total_Premium(intMonth) * survivalofpolicy(intMonth)
                    FundBeforeBonus(intMonth) = OPFund(intMonth) + RPUFund(intMonth) - Inv_Fees_Tof(intMonth) - YRT(intMonth)
                    GuarngInt(intMonth) = FundBeforeBonus(intMonth) * dblMonthlyYield + dblOtherIncome * dblTaxRate
                    SurrInFund(intMonth) = (FundBeforeBonus(intMonth) + GuarngInt(intMonth)) * dblMonthlyLapse
                    ClosingFund(intMonth) = FundBeforeBonus(intMonth) + GuarngInt(intMonth) - SurrInFund(intMonth)
                    ' Dividing by the month-opening in-force proportion gives the fund per policy
                    ' still in force.
                    Fund_Value(intMonth) = ClosingFund(intMonth) / survivalofpolicy(intMonth)
                    ' EBI is the per-policy fund above the sum at risk, floored at zero and net of
                    ' the 22.168% front-load. For example, a fund of 1,100,000 against SAR
                    ' 1,000,000 gives 77,832.
                    EBI(intMonth) = Math.Max(Fund_Value(intMonth) - SAR(intMonth), 0) * (1 - dblFrontLoadDPAC)
                    ' At each 12th month, EBI is stored in the slot for that completed policy
                    ' year.
                    If intMonth Mod 12 = 0 Then ProjectionF(CInt(intMonth / 12)) = EBI(intMonth)
                    ' From month 2 the sum at risk is raised by this month's EBI before the death
                    ' benefit is recomputed. The death claim below therefore reflects the current
                    ' excess.
                    If Not intMonth = 1 Then
                        SAR(intMonth) = PVPremTotal(intMonth) + AccruedBonus(intMonth - 1) + EBI(intMonth)
                        DeathBenefit(intMonth) = Math.Max(SAR(intMonth), 1.05 * Sum_Assured(intMonth))
                    End If
                    ' EBI/(1 − 0.22168) recovers the gross excess, and times 0.22168 gives the
                    ' loaded share. The death claim pays the death benefit plus that share, times
                    ' this month's deaths.
                    DeathinFundyr(intMonth) = (DeathBenefit(intMonth) + EBI(intMonth) / (1 - dblFrontLoadDPAC) * dblFrontLoadDPAC) * PV_DeathOutgo(intMonth)
                    ' Subtracting death claims leaves the fund for survivors, and the per-policy
                    ' figure divides by survivors after this month's deaths.
                    Tot_Accum_Fund(intMonth) = ClosingFund(intMonth) - DeathinFundyr(intMonth)
                    Fund_Per_Policy(intMonth) = Tot_Accum_Fund(intMonth) / (survivalofpolicy(intMonth) - PV_DeathOutgo(intMonth))
                End If

                ' Bonuses are declared only on anniversary months at or after policy year 1, so
                ' months 12, 24 and so on.
                If intMonth Mod 12 = 0 And intMonth <= Total_No_of_Months And intMonth / 12 >= dblBonusStartYr Then
                    dblBonusFlag = 1
                Else
                    dblBonusFlag = 0
                End If

                If dblBonusFlag = 1 Then DeclaredBonusRate(intMonth) = dblBonusRate

                ' This is a compound bonus on dblADBRiskPR plus the bonus already accrued. With a
                ' base of 50,000 at 5.25%, year 1 adds 2,625 and year 2 adds 52,625 × 5.25% ≈
                ' 2,762.81.
                If intMonth < 12 Then
                    dblAccruedBonus = 0
                    dblMonthBonus = 0
                Else
                    dblMonthBonus = (dblADBRiskPR + AccruedBonus(intMonth - 1)) * DeclaredBonusRate(intMonth) / 100 * dblBonusFlag
                    dblAccruedBonus += dblMonthBonus
                End If
                AccruedBonus(intMonth) = dblAccruedBonus

                ' RetroAccum stays zero through the premium term and then adds the flat monthly
                ' risk charge per policy each month.
                If intMonth <= dblTermPolicyAnnual * 12 Then
                    RetroAccum(intMonth) = 0
                Else
                    RetroAccum(intMonth) = RetroAccum(intMonth - 1) + YRT(intMonth) / survivalofpolicy(intMonth)
                End If

                ' Bonus months take front-load shares of the bonus times its annuity factor,
                ' grossed up and scaled to survivors after deaths. The share is 13.52% via the
                ' combined load and 10% via the second load. Both are zero in months without a
                ' bonus.
                Acq_Exp_Tof(intMonth) = dblMonthBonus * AnnuityFactor(intMonth) / (1 - dblFrontLoadDPAC) * dblFrontLoadBand * (survivalofpolicy(intMonth) - PV_DeathOutgo(intMonth))
                Inv_Exp_Tof(intMonth) = dblMonthBonus * AnnuityFactor(intMonth) / (1 - dblAcqFrontload) * dblAcqFrontload * (survivalofpolicy(intMonth) - PV_DeathOutgo(intMonth))
                ' These divide the survivor scaling back out to give per-policy amounts, which the
                ' terminal test below subtracts.
                Acq_Exp_PerPol(intMonth) = Acq_Exp_Tof(intMonth) / (survivalofpolicy(intMonth) - PV_DeathOutgo(intMonth))
                Inv_Exp_PerPol(intMonth) = Inv_Exp_Tof(intMonth) / (survivalofpolicy(intMonth) - PV_DeathOutgo(intMonth))

                If intMonth = Total_No_of_Months Then
                    ' At maturity, whatever per-policy fund exceeds base benefit, accrued bonus
                    ' and this month's per-policy shares is the terminal excess, floored at zero.
                    dblTerminalExcess = Math.Max(0, Fund_Per_Policy(intMonth) - dblADBRiskPR - AccruedBonus(intMonth) - Acq_Exp_PerPol(intMonth) - Inv_Exp_PerPol(intMonth))
                    ' The excess is split 13.52% to one share and 86.48% × 10% = 8.648% to the
                    ' other. The remaining 77.832% becomes the terminal bonus, so the three parts
                    ' sum to the whole excess.
                    Acq_Exp_Tof(intMonth) = Acq_Exp_Tof(intMonth) + dblTerminalExcess * dblFrontLoadBand * (survivalofpolicy(intMonth) - PV_DeathOutgo(intMonth))
                    Inv_Exp_Tof(intMonth) = Inv_Exp_Tof(intMonth) + dblTerminalExcess * (1 - dblFrontLoadBand) * dblAcqFrontload * (survivalofpolicy(intMonth) - PV_DeathOutgo(intMonth))
                End If

                ' NetClosingFund is what carries into the next month's opening fund.
                NetClosingFund(intMonth) = Tot_Accum_Fund(intMonth) - Acq_Exp_Tof(intMonth) - Inv_Exp_Tof(intMonth)
                NetFundPerPolicy(intMonth) = NetClosingFund(intMonth) / survivalofpolicyEOM(intMonth)

                If intMonth = Total_No_of_Months Then
                    ' For example, a terminal excess of 10,000 gives a terminal bonus of 10,000 ×
                    ' 0.8648 × 0.9 = 7,783.20.
                    dblTerminalBonus = dblTerminalExcess * (1 - dblFrontLoadBand) * (1 - dblAcqFrontload)
                    ' The maturity payout is base benefit plus accrued bonus plus terminal bonus
                    ' for each policy surviving to the end.
                    MaturityOutgo(intMonth) = (dblADBRiskPR + AccruedBonus(intMonth) + dblTerminalBonus) * survivalofpolicyEOM(intMonth)
                    ' The zero check avoids dividing by a zero maturity outgo. Otherwise the
                    ' result is the terminal bonus as a percentage of the per-policy maturity
                    ' amount.
                    If MaturityOutgo(intMonth) = 0 Then
                        dblTerminalBonusPerc = 0
                    Else
                        dblTerminalBonusPerc = dblTerminalBonus * survivalofpolicyEOM(intMonth) / MaturityOutgo(intMonth) * 100
                    End If
                Else
                    dblTerminalBonus = 0
                    MaturityOutgo(intMonth) = 0
                End If

                ' These hold per-policy cash flows: premium paid out and the post-term risk charge
                ' returned. Series A adds the full maturity benefit in the final month, while
                ' series B adds only dblADBRiskPR.
                If intMonth < Total_No_of_Months Then
                    IRR_Asum(intMonth) = -Total_Premium(intMonth) + retro_rate(intMonth)
                    IRR_Bsum(intMonth) = -Total_Premium(intMonth) + retro_rate(intMonth)
                ElseIf intMonth = Total_No_of_Months Then
                    IRR_Asum(intMonth) = -Total_Premium(intMonth) + (dblADBRiskPR + AccruedBonus(intMonth) + dblTerminalBonus) + retro_rate(intMonth)
                    IRR_Bsum(intMonth) = -Total_Premium(intMonth) + dblADBRiskPR + retro_rate(intMonth)
                End If
            Next intMonth

            ' dblTerminalBonus is nonzero only after the final month, so slot 0 holds the maturity
            ' terminal bonus.
            ProjectionF(0) = dblTerminalBonus
            Projection_ASENDIF = ProjectionF
            Exit Function
        Next scen1
    End Function

    ''' <summary>
    ''' Discounts arr from month st + 1 to prd back to month st at rate intr per period, with term j
    ''' discounted by (1 + intr)^j. "EOP" treats flows as end-of-period, and any other value
    ''' multiplies by (1 + intr) for beginning-of-period timing. When st ≥ prd the result is 0.
    ''' </summary>
    Public Shared Function Res(ByVal arr() As Double, ByVal st As Object, ByVal prd As Object, ByVal cf_occ As Object, ByVal intr As Object) As Double
        Dim RejDesc() As Double
        Dim NewPremFactors() As Double
        Dim j As Short

        If st < prd Then
            ReDim RejDesc(prd - st)
            ReDim NewPremFactors(prd - st)

            ' Both arrays start at index 0, which stays zero, so slot 0 adds nothing to the sum.
            ' For st = prd − 1 the result is arr(prd)/(1 + intr).
            For j = 1 To prd - st
                RejDesc(j) = arr(st + j)
                NewPremFactors(j) = 1 / (1 + intr) ^ (j)
            Next
            If cf_occ = "EOP" Then
                Res = sumProduct(RejDesc, NewPremFactors)
            Else
                Res = sumProduct(RejDesc, NewPremFactors) * (1 + intr)

            End If

        Else
            Res = 0
        End If
    End Function
    ''' <summary>
    ''' Returns the commission rate for a premium term and policy year. Year 1 pays 13.51%, 18.92%
    ''' or 27.05% for terms 5, 7 or 10, and every other case pays 5%. The channel branches return
    ''' identical values.
    ''' </summary>
    Public Shared Function COMM(ByVal SALES_CHNL As String, ByVal iPPT As Integer, ByVal iYEAR As Integer) As Double

        If iPPT = 5 Then
            If SALES_CHNL = "CA" Then
                If iYEAR = 1 Then
                    COMM = (0.1351)
                Else
                    COMM = (0.05)
                End If
            ElseIf SALES_CHNL = "BR" Then
                If iYEAR = 1 Then
                    COMM = (0.1351)
                Else
                    COMM = (0.05)
                End If
            Else
                If iYEAR = 1 Then
                    COMM = (0.1351)
                Else
                    COMM = (0.05)
                End If
            End If
        ElseIf iPPT = 7 Then
            If SALES_CHNL = "CA" Then
                If iYEAR = 1 Then
                    COMM = (0.1892)
                Else
                    COMM = (0.05)
                End If
            ElseIf SALES_CHNL = "BR" Then
                If iYEAR = 1 Then
                    COMM = (0.1892)
                Else
                    COMM = (0.05)
                End If
            Else
                If iYEAR = 1 Then
                    COMM = (0.1892)
                Else
                    COMM = (0.05)
                End If
            End If
        ElseIf iPPT = 10 Then
            If SALES_CHNL = "CA" Then
                If iYEAR = 1 Then
                    COMM = (0.2705)
                Else
                    COMM = (0.05)
                End If
            ElseIf SALES_CHNL = "BR" Then
                If iYEAR = 1 Then
                    COMM = (0.2705)
                Else
                    COMM = (0.05)
                End If
            Else
                If iYEAR = 1 Then
                    COMM = (0.2705)
                Else
                    COMM = (0.05)
                End If
            End If
        Else
            If SALES_CHNL = "CA" Then
                If iYEAR = 1 Then
                    COMM = (0.05)
                Else
                    COMM = (0.05)
                End If
            ElseIf SALES_CHNL = "BR" Then
                If iYEAR = 1 Then
                    COMM = (0.05)
                Else
                    COMM = (0.05)
                End If
            Else
                If iYEAR = 1 Then
                    COMM = (0.05)
                Else
                    COMM = (0.05)
                End If
            End If
        End If

        COMM = COMM
    End Function

    ''' <summary>
    ''' Multiplies the arrays element by element and sums the products over BE_VAL's length. ASS_MIX
    ''' must be at least that long.
    ''' </summary>
    Public Shared Function sumProduct(ByVal BE_VAL() As Double, ByVal ASS_MIX() As Double) As Double
        Dim i As Short
        Dim myVal As Double
        Dim prodVal As Double

        For i = 0 To BE_VAL.Length - 1
            myVal = BE_VAL(i) * ASS_MIX(i)

            prodVal = prodVal + myVal
        Next
        Return prodVal
    End Function

    ''' <summary>
    ''' Acts as a ceiling for any value: Math.Round gives the nearest integer, and if the input
    ''' still exceeds it, 1 is added. For example, 0.5 rounds to 0 and returns 1, 1.5 rounds to 2
    ''' and returns 2, and 1.0 returns 1.
    ''' </summary>
    Public Function ExcelRound1(ByVal dblAmount As Double) As Integer
        Dim iRoundValue As Integer
        iRoundValue = Math.Round(dblAmount)
        If dblAmount > iRoundValue Then
            iRoundValue = iRoundValue + 1
        End If
        Return iRoundValue
    End Function

End Class
