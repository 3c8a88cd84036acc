' Projects one policy month by month over its term under a chosen economic scenario, turning
' premium, mortality, expense and rate-table inputs into a per-policy-year series that
' Projection_ASENDIF returns. A first monthly pass builds two survivorship chains from looked-up
' mortality, premium-due flags, commissions from COMM, and acquisition and renewal outgo. A second
' pass applies the scenario's rates, rolls a fund balance forward month by month, and splits any
' excess over the death cover into charges, yearly additions and a maturity amount. Res discounts
' the tail of a monthly series, sumProduct blends rates with asset weights, and ExcelRound1 maps
' month numbers to policy years. The second pass reads arrays the first pass filled, so the two
' loops must stay in this order.
Imports System.Math

Partial Public Class IncomeForever2
    Inherits Product

    ''' <summary>
    ''' Returns an array indexed by policy year 0..Term. Entry k (k ≥ 1) holds the per-policy excess
    ''' Int_Rate from the last month of year k, and entry 0 holds the maturity amount from the final
    ''' month. iscenario selects the rate set: 10 uses separate per-asset rates, and 4, 6 and 8 also
    ''' pick a fixed credit rate and addition percentage.
    ''' </summary>
    Public Function Projection_ASENDIF(ByVal EBIInput As EBIInputParameters, ByVal iscenario As Integer) As Double()

        ' Both day values are 1, so iYear is 1, iStartMonth and iEndMonth are both 1, and the
        ' outer loop runs once. The Return near its end leaves the function after that single
        ' pass.
        Dim dblRPUDays As Double = 1.0#
        Dim dblREnddays As Double = 1.0#
        Dim iYear As Double
        If dblRPUDays = dblREnddays Then
            iYear = 1.0#
        Else
            iYear = dblRPUDays
        End If

        Dim iStartMonth As Short = iYear
        Dim iEndMonth As Short = iYear + dblREnddays - dblRPUDays

        For q As Short = iStartMonth To iEndMonth

            Dim Months As Double = 1.0#
            Dim MonthsFraction As Double = 1.0#
            Dim Policy_Coverage As Integer = EBIInput.SAOption
            Dim issue_age As Integer = EBIInput.Age
            ' PolicyTerms counts months, so a 10-year Term gives 120. That count sizes every
            ' monthly array and bounds both monthly loops.
            Dim PolicyTerms As Double = EBIInput.Term * 12
            Dim PolicyTerms_P As Double = PolicyTerms
            Dim PolicyTerms_Y As Integer = EBIInput.Term
            Dim ppt As Integer = EBIInput.PremiumPaymentTerm
            Dim ppt1 As Integer = ppt * 12

            ' modalPremiumCA times intPremiumFrequency gives the yearly premium, and
            ' ModalSpotPremium is the copy the later formulas use. BasicSumAssured is SAOption
            ' times that yearly premium, so SAOption 10 on 100,000 gives 1,000,000.
            Dim ModalPremium As Double = modalPremiumCA * intPremiumFrequency
            Dim ModalSpotPremium As Double = modalPremiumCA * intPremiumFrequency
            Dim BasicSumAssured As Double = EBIInput.SAOption * modalPremiumCA * intPremiumFrequency
            Dim currentRollOver As Double = 1.0#
            Dim North_America_Rollover As Double = 0.2
            ' Holds intPremiumFrequency, the number of instalments per year. It divides the yearly
            ' premium into instalments and spaces the due months.
            Dim assumedInterestRate As Double = intPremiumFrequency
            Dim withdrawlRate As Double = 0.001
            Dim renewalAcqCost As Double = 0.0025
            Dim COI_Ins As Double = 0.1352
            Dim COI_MonIncome As Double = 0.1
            ' Combines the two rates as 0.1352 + (1 − 0.1352) × 0.1 = 0.22168. The kept share 1 −
            ' QC_ins is then 0.8648 × 0.9 = 0.77832, the same factor later applied to the maturity
            ' floor.
            Dim QC_ins As Double = COI_Ins + (1.0# - COI_Ins) / (1.0# / COI_MonIncome)
            Dim annMaintCost As Double = 0.0133
            Dim annRenMaintCost As Double = 0.0029
            Dim priceMargins As Double = 0.003
            Dim sdRate As Double = 0.0
            Dim expenseInf As Double = 0.029
            Dim guaranteedIntRate As Double = 0.064
            Dim pvOfOneDollar As Double = 1.0#
            Dim dblPPT As Double

            If ppt = 5 Then
                dblPPT = 2.0#
            ElseIf ppt = 7 Then
                dblPPT = 3.0#
            ElseIf ppt = 10 Then
                dblPPT = 4.0#
            Else
                dblPPT = 5.0#
            End If

            Dim COMM_CODE As String = "TIED"
            Dim NonLevelCommRate As Double = 0.01
            Dim commPPT As Double = ppt

            ' NSP has one slot per policy year plus slot 0. The monthly arrays use indices
            ' 1..PolicyTerms_P and leave slot 0 at zero.
            Dim NSP() As Double = New Double(EBIInput.Term) {}
            Dim surrYear() As Double = New Double(PolicyTerms_P) {}
            Dim surrMonth() As Double = New Double(PolicyTerms_P) {}

            Dim surrValue() As Double = New Double(PolicyTerms_P) {}

            Dim surrCharge() As Double = New Double(PolicyTerms_P) {}

            Dim expPremium() As Double = New Double(PolicyTerms_P) {}
            Dim guarPrem() As Double = New Double(PolicyTerms_P) {}
            Dim PP_Freq() As Double = New Double(PolicyTerms_P) {}

            Dim GMDB_NAR() As Double = New Double(PolicyTerms_P) {}
            Dim riskPremGuarDeath() As Double = New Double(PolicyTerms_P) {}

            Dim premPayMonthly() As Double = New Double(PolicyTerms_P) {}

            Dim lifeInsCOI() As Double = New Double(PolicyTerms_P) {}
            Dim Mort_Rate() As Double = New Double(PolicyTerms_P) {}

            Dim assumedMortRate() As Double = New Double(PolicyTerms_P) {}
            Dim MSR() As Double = New Double(PolicyTerms_P) {}
            Dim withdRateYear() As Double = New Double(PolicyTerms_P) {}

            Dim Expense_Acq() As Double = New Double(PolicyTerms_P) {}

            Dim Unique_NU() As Double = New Double(PolicyTerms_P) {}
            Dim Rollover_NU_Y() As Double = New Double(PolicyTerms_P) {}
            Dim Expense_Acq_NU() As Double = New Double(PolicyTerms_P) {}

            Dim Maint_Exp() As Double = New Double(PolicyTerms_P) {}
            Dim Renewal_Maint_Exp() As Double = New Double(PolicyTerms_P) {}

            Dim ResrvTemp3() As Double = New Double(PolicyTerms_P) {}
            Dim ResrvTemp4() As Double = New Double(PolicyTerms_P) {}

            Dim ResrvTemp2() As Double = New Double(PolicyTerms_P) {}
            Dim expPremium_MV() As Double = New Double(PolicyTerms_P) {}
            Dim surrChargePercent() As Double = New Double(PolicyTerms_P) {}

            Dim surrValueMonthly() As Double = New Double(PolicyTerms_P) {}
            Dim surrValuePremium() As Double = New Double(PolicyTerms_P) {}

            Dim ResrvTemp1() As Double = New Double(PolicyTerms_P) {}

            Dim Annual_Res() As Double = New Double(PolicyTerms_P) {}
            Dim Expense_Acq_NU_Y() As Double = New Double(PolicyTerms_P) {}

            Dim Renewal_Maint_Exp_Y() As Double = New Double(PolicyTerms_P) {}
            Dim Maint_Exp_Y() As Double = New Double(PolicyTerms_P) {}

            Dim intLiabilities() As Double = New Double(PolicyTerms_P) {}
            Dim intLiabilities_Temp1() As Double = New Double(PolicyTerms_P) {}

            Dim tempGuaranteedSurrValue() As Double = New Double(PolicyTerms_P) {}


            Dim NU_BF() As Double = New Double(PolicyTerms_P) {}

            Dim Comm_Y() As Double = New Double(PolicyTerms_P) {}

            Dim AV() As Double = New Double(PolicyTerms_P) {}

            Dim AV_Net() As Double = New Double(PolicyTerms_P) {}

            Dim AV_NU() As Double = New Double(PolicyTerms_P) {}
            Dim FA_Include() As Double = New Double(PolicyTerms_P) {}

            Dim STAT_Cashflow() As Double = New Double(PolicyTerms_P) {}
            Dim DAC_Unamort_Bal() As Double = New Double(PolicyTerms_P) {}

            Dim STAT_Net_NSP() As Double = New Double(PolicyTerms_P) {}
            Dim intIncomeAmt() As Double = New Double(PolicyTerms_P) {}

            Dim intGAI() As Double = New Double(PolicyTerms_P) {}

            Dim COI_MaxIncome() As Double = New Double(PolicyTerms_P) {}
            Dim COI_GMDB() As Double = New Double(PolicyTerms_P) {}

            Dim TAMRA_7Pay() As Double = New Double(PolicyTerms_P) {}
            Dim TAMRA_NSP() As Double = New Double(PolicyTerms_P) {}

            Dim DAC_IncomeAmt() As Double = New Double(PolicyTerms_P) {}
            Dim DAC_DefIncomeAmt() As Double = New Double(PolicyTerms_P) {}

            Dim Dist_for_Assure_Period() As Double = New Double(PolicyTerms_P) {}
            Dim Dist_for_Last_Period() As Double = New Double(PolicyTerms_P) {}

            Dim DAC_Amort() As Double = New Double(PolicyTerms_P) {}
            Dim Int_Rate() As Double = New Double(PolicyTerms_P) {}

            Dim iGender As Short
            ' Any Gender other than MALE, ignoring case, takes the second branch in both tests. On
            ' that branch the rating age is the class's Age lowered by 2.
            If EBIInput.Gender.ToUpper() = "MALE" Then
                iGender = 1
            Else
                iGender = -1
            End If

            Dim iAge As Integer
            If EBIInput.Gender.ToUpper() = "MALE" Then
                iAge = CInt(Age)
            Else
                iAge = CInt(Age - 2)
            End If

            ' iRow picks the CADV_ImpGMBRateTab row from SAOption, premium term and a floored age.
            ' For SAOption 10 the three bands start at rows 0, 52 and 106. For SAOption 7, ages
            ' are floored at 45 and the bands start at 161, 177 and 193. For example, SAOption 10
            ' with term 7 at age 30 gives row 81. Any other SAOption leaves iRow at 0.
            Dim iRow As Integer
            If EBIInput.SAOption = 10 Then
                If EBIInput.PremiumPaymentTerm = "5" Then
                    iAge = IIf(iAge < 3, 3, iAge)
                    iRow = iAge - 3
                ElseIf EBIInput.PremiumPaymentTerm = "7" Then
                    iAge = IIf(iAge < 1, 1, iAge)
                    iRow = iAge + 51
                Else
                    iAge = IIf(iAge < 0, 0, iAge)
                    iRow = iAge + 106
                End If
            ElseIf EBIInput.SAOption = 7 Then
                If EBIInput.PremiumPaymentTerm = "5" Then
                    iAge = IIf(iAge <= 45, 45, iAge)
                    iRow = iAge - 45 + 161
                ElseIf EBIInput.PremiumPaymentTerm = "7" Then
                    iAge = IIf(iAge <= 45, 45, iAge)
                    iRow = iAge - 45 + 161 + 16
                Else
                    iAge = IIf(iAge <= 45, 45, iAge)
                    iRow = iAge - 45 + 161 + 32
                End If
            End If

            Dim objEBIParams As EBIParameters = New EBIParameters()
            ' Column 9 of the chosen row is a rate per unit of yearly premium. The product,
            ' dblGuaranteedIncome, feeds the yearly additions, the post-term 1% payouts and the
            ' maturity figures.
            Dim dblGIRate As Double = objEBIParams.getValueForDArray("CADV_ImpGMBRateTab", iRow, 9)
            Dim dblGuaranteedIncome As Double = dblGIRate * ModalSpotPremium
            Dim dblGIRate2 As Double = objEBIParams.getValueForDArray("CADV_ImpGMBRateTab", iRow, 13)

            Dim dblPPTAmount As Double
            If ppt = 5 Then
                dblPPTAmount = 40000.0#
            ElseIf ppt = 7 Then
                dblPPTAmount = 35000.0#
            Else
                dblPPTAmount = 15000.0#
            End If

            ' These acquisition items are charged only in month 1, through ResrvTemp4. They are a
            ' fixed amount, 32.2% of the yearly premium and 0.02% of BasicSumAssured.
            Dim dblFixedAcqExp As Double = 2618.0#
            Dim dblPremAcqExp As Double = 0.322 * ModalSpotPremium
            Dim dblSAAcqExp As Double = 0.0002 * BasicSumAssured
            Dim dblAnnualExpense As Double = 280.593742285467
            Dim dblRenExpRate As Double = 0.015
            Dim dblRenExpRate1 As Double = 0.017
            Dim dblPolicyExp As Double = 303.0#
            Dim dblPolicyExpMonthly As Double = dblPolicyExp / 12
            Dim dblRenExpMonths As Double = 36.0#

            Dim ProjectionYear As Integer
            Dim iNextPolicyYear As Integer
            Dim iAttainedAge As Integer
            Dim dblMortRate As Double
            Dim dblMonthlyMort As Double
            Dim dblMonthlyMort1 As Double
            Dim dblYearExpense As Double
            Dim iPremDue As Integer
            Dim dblRenExp As Double
            Dim dblRenExp1 As Double

            ' First pass: builds the per-month decrements, premiums, commissions and outgo that
            ' the second pass reads. Nothing in this loop depends on the scenario.
            For ProjectionMonth As Integer = 1 To PolicyTerms_P

                ' ExcelRound1 rounds up, so months 1–12 map to year 1 and months 13–24 to year 2.
                ' Attained age in month 1 is therefore iAge + 1.
                surrYear(ProjectionMonth) = ExcelRound1(ProjectionMonth / 12)
                surrMonth(ProjectionMonth) = ProjectionMonth
                ProjectionYear = ExcelRound1(ProjectionMonth / 12)
                iNextPolicyYear = ExcelRound1((ProjectionMonth + 1) / 12)
                iAttainedAge = iAge + ProjectionYear
                ' The annual rate comes from column 1 of CADV_MORTALITY, with the row set by
                ' attained age. The monthly rate is 1 − (1 − scaled q)^(1/12). Year 1 scales q by
                ' 1 and 1.1, and later years by 0.75 and 0.85. For example, q = 0.012 in year 1
                ' gives about 0.001006 per month on the first chain.
                dblMortRate = objEBIParams.getValueForDArray("CADV_MORTALITY", iAttainedAge, 1)

                If ProjectionYear = 1 Then
                    dblMonthlyMort = (1 - (1 - dblMortRate * 1) ^ (1 / 12)) * MonthsFraction
                    dblMonthlyMort1 = (1 - (1 - dblMortRate * 1.1) ^ (1 / 12)) * MonthsFraction
                Else
                    dblMonthlyMort = (1 - (1 - dblMortRate * 0.75) ^ (1 / 12)) * MonthsFraction
                    dblMonthlyMort1 = (1 - (1 - dblMortRate * 0.85) ^ (1 / 12)) * MonthsFraction
                End If

                ' Two survivorship chains start at 1.0 in month 1. surrValue and premPayMonthly
                ' are the start and end of month on dblMonthlyMort, and surrCharge and Mort_Rate
                ' are the same on dblMonthlyMort1. Each month's start is the previous month's end,
                ' so these arrays must be filled in month order.
                If ProjectionMonth = 1 Then
                    surrValue(ProjectionMonth) = 1.0#
                    surrCharge(ProjectionMonth) = 1.0#
                Else
                    surrValue(ProjectionMonth) = premPayMonthly(ProjectionMonth - 1)
                    surrCharge(ProjectionMonth) = Mort_Rate(ProjectionMonth - 1)
                End If

                ' The per-policy yearly expense steps down over the first three policy years and
                ' then stays level. A twelfth of it is charged each month, and the second pass
                ' grows it by intFundFactor.
                Select Case surrYear(ProjectionMonth)
                    Case 1
                        dblYearExpense = 280.593742285467
                    Case 2
                        dblYearExpense = 269.164921865611
                    Case 3
                        dblYearExpense = 251.547600917222
                    Case Else
                        dblYearExpense = 236.887022556857
                End Select
                expPremium(ProjectionMonth) = dblYearExpense / 12

                ' A premium is due in month m when m mod (12 / frequency) = 1 and m is before the
                ' last month of the paying term. With monthly payment it is due every month up to
                ' and including that last month. Yearly payment with a 5-year term gives months 1,
                ' 13, 25, 37 and 49, and quarterly gives 1, 4, 7, 10 and so on.
                If (ProjectionMonth Mod (12 / assumedInterestRate) = 1 And ProjectionMonth < ppt1) Or (assumedInterestRate = 12 And ProjectionMonth <= ppt1) Then
                    iPremDue = 1
                Else
                    iPremDue = 0
                End If

                guarPrem(ProjectionMonth) = ModalSpotPremium / assumedInterestRate * iPremDue
                PP_Freq(ProjectionMonth) = ModalSpotPremium / assumedInterestRate * iPremDue

                ' GMDB_NAR is the running total of premiums paid to date. The second pass uses
                ' 105% of it as a floor on the death cover.
                If ProjectionMonth = 1 Then
                    GMDB_NAR(ProjectionMonth) = PP_Freq(ProjectionMonth)
                Else
                    GMDB_NAR(ProjectionMonth) = PP_Freq(ProjectionMonth) + GMDB_NAR(ProjectionMonth - 1)
                End If

                ' riskPremGuarDeath is the expected deaths in the month on the first chain.
                ' lifeInsCOI is the same figure on the loaded second chain.
                riskPremGuarDeath(ProjectionMonth) = surrValue(ProjectionMonth) * dblMonthlyMort
                premPayMonthly(ProjectionMonth) = surrValue(ProjectionMonth) - riskPremGuarDeath(ProjectionMonth)
                lifeInsCOI(ProjectionMonth) = surrCharge(ProjectionMonth) * dblMonthlyMort1
                Mort_Rate(ProjectionMonth) = surrCharge(ProjectionMonth) - lifeInsCOI(ProjectionMonth)
                ' The rate lookup caps the year at 5, and COMM differs only in year 1. Commission
                ' outgo is therefore the first-year rate on instalments due in months 1–12, and
                ' 0.05 on later instalments.
                assumedMortRate(ProjectionMonth) = COMM(COMM_CODE, ppt, Min(ProjectionYear, 5)) * guarPrem(ProjectionMonth)
                MSR(ProjectionMonth) = COMM(COMM_CODE, ppt, Min(ProjectionYear, 5)) * ModalSpotPremium / assumedInterestRate * iPremDue
                Expense_Acq(ProjectionMonth) = BasicSumAssured

                ' In the last month, Rollover_NU_Y takes the whole loaded start-of-month count,
                ' deaths plus survivors. Earlier months take only the deaths, so Res later values
                ' each month's deaths plus survival to the end.
                If ProjectionMonth = PolicyTerms Then
                    Unique_NU(ProjectionMonth) = lifeInsCOI(ProjectionMonth) * Expense_Acq(ProjectionMonth) / BasicSumAssured
                    Rollover_NU_Y(ProjectionMonth) = lifeInsCOI(ProjectionMonth) + Mort_Rate(ProjectionMonth)
                    expPremium_MV(ProjectionMonth) = Mort_Rate(ProjectionMonth)
                    Expense_Acq_NU(ProjectionMonth) = Maint_Exp(ProjectionMonth) * Expense_Acq(ProjectionMonth) / BasicSumAssured
                    Renewal_Maint_Exp(ProjectionMonth) = Maint_Exp(ProjectionMonth) + surrChargePercent(ProjectionMonth)
                    surrValueMonthly(ProjectionMonth) = premPayMonthly(ProjectionMonth)
                ElseIf ProjectionMonth < PolicyTerms Then
                    Unique_NU(ProjectionMonth) = lifeInsCOI(ProjectionMonth) * Expense_Acq(ProjectionMonth) / BasicSumAssured
                    Rollover_NU_Y(ProjectionMonth) = lifeInsCOI(ProjectionMonth)
                    Expense_Acq_NU(ProjectionMonth) = Maint_Exp(ProjectionMonth) * Expense_Acq(ProjectionMonth) / BasicSumAssured
                    Renewal_Maint_Exp(ProjectionMonth) = Maint_Exp(ProjectionMonth)
                End If

                ' Expected premium income for the month per unit of the original cohort. The
                ' second pass recomputes the same product before using it.
                ResrvTemp3(ProjectionMonth) = guarPrem(ProjectionMonth) * surrValue(ProjectionMonth)

                ' Renewal expense applies only in the first 36 months, at 1.5% a year of the
                ' premium spread monthly.
                If ProjectionMonth <= dblRenExpMonths Then
                    dblRenExp = dblRenExpRate / 12 * ModalSpotPremium
                    dblRenExp1 = dblRenExpRate1 / 12 * ModalSpotPremium
                Else
                    dblRenExp = 0.0
                    dblRenExp1 = 0.0
                End If

                ' Month 1 carries the one-off acquisition items on top of commission and renewal
                ' expense. Later months carry only those two.
                If ProjectionMonth = 1 Then
                    ResrvTemp4(ProjectionMonth) = dblFixedAcqExp + dblPremAcqExp + dblSAAcqExp + assumedMortRate(ProjectionMonth) + dblRenExp
                ElseIf ProjectionMonth <= PolicyTerms Then
                    ResrvTemp4(ProjectionMonth) = assumedMortRate(ProjectionMonth) + dblRenExp
                End If

                ' After the premium term, meaning policy year above ppt, ResrvTemp2 pays 1% of the
                ' guaranteed income each month to the start-of-month cohort. TAMRA_7Pay is that
                ' payout per policy. For example, a guaranteed income of 50,000 gives 500 a month
                ' from the first month of year ppt + 1.
                If surrYear(ProjectionMonth) > commPPT Then
                    ResrvTemp2(ProjectionMonth) = dblGuaranteedIncome * NonLevelCommRate * surrValue(ProjectionMonth)
                    TAMRA_7Pay(ProjectionMonth) = ResrvTemp2(ProjectionMonth) / surrValue(ProjectionMonth)
                Else
                    ResrvTemp2(ProjectionMonth) = 0.0
                    TAMRA_7Pay(ProjectionMonth) = 0.0
                End If

            Next ProjectionMonth

            Dim scenario As Integer = iscenario
            Dim RatesOpt(4) As Double
            Dim assetMix As Double() = {0.1, 0.45, 0.22, 0.03, 0.2}

            ' Scenario 10 uses a separate rate per asset class, with the last one 5.35 points
            ' above the first. Any other scenario value is read as a flat percentage for every
            ' class, so 8 gives 0.08 throughout.
            If scenario = 10 Then
                RatesOpt(0) = 0.0862
                RatesOpt(1) = 0.0912
                RatesOpt(2) = 0.0957
                RatesOpt(3) = 0.0722
                RatesOpt(4) = RatesOpt(0) + 0.0535
            Else
                RatesOpt(0) = scenario / 100
                RatesOpt(1) = scenario / 100
                RatesOpt(2) = scenario / 100
                RatesOpt(3) = scenario / 100
                RatesOpt(4) = scenario / 100
            End If

            ' The asset weights sum to 1, so with flat rates avgNBBEG is the rate minus 0.001. For
            ' scenario 8 that is 0.079, and intGroSep = 1.079^(1/12) − 1 ≈ 0.006356 a month.
            Dim avgNBBEG As Double = sumProduct(RatesOpt, assetMix) - withdrawlRate
            Dim intGroSep As Double = (Pow(1.0 + avgNBBEG, 1.0# / 12.0#) - 1.0)
            Dim intGuarSep As Double = RatesOpt(0)
            ' Growth rate for the monthly expense: the first rate less 0.0133, floored at zero.
            ' Scenario 4 gives 0.0267.
            Dim expMaxima As Double = Max(intGuarSep - annMaintCost, 0.0)

            Dim IOpExAccOnSegFund As Double = 0.0
            Dim dblAnnuityFactor As Double = 17.81
            Dim dblAnnuityRate As Double = 1.0# / dblAnnuityFactor
            ' The value is held as Object and converted back with CDbl when the credit rate is
            ' formed. For scenario 10 it works out as 0.2 × 0.8 / 17.81 + 0.8 × 0.7 × 0.0862 ≈
            ' 0.05726.
            Dim MarketValueAdjstTemp1 As Object = RatesOpt(0) * 0.7
            Dim MarketValueAdjstTemp2 As Object = North_America_Rollover * 0.8 * dblAnnuityRate + (1.0 - North_America_Rollover) * MarketValueAdjstTemp1
            Dim dblSpreadAdj As Double = -0.000144282987085902

            Dim bov_Comm As Integer
            Dim premTaxRate As Double
            Dim dblCreditRate As Double
            Dim mthIntRate1 As Double
            Dim intFundFactor As Double
            Dim intAnniversaryFund As Double
            Dim NBBG As Double
            Dim sum_of As Double
            Dim dblMonthEndInside As Double
            Dim dblInterest As Double
            Dim dblFloorAmt As Double
            Dim dblMaturityAmt As Double
            Dim dblMaturityPct As Double

            ' Second pass: rolls the fund month by month using the first pass's arrays and the
            ' scenario rates. Each month reads values written in the previous month
            ' (DAC_Unamort_Bal, AV_Net, AV_NU), so months must run in order.
            For intPolicyTerms As Integer = 1 To PolicyTerms_P

                If intPolicyTerms = 1 Then
                    bov_Comm = 1
                Else
                    bov_Comm = 0
                End If

                ' Monthly equivalent of the 0.3% yearly margin, 1 − 0.997^(1/12) ≈ 0.00025. It is
                ' charged on the fund after interest.
                premTaxRate = 1.0# - Pow(1.0# - priceMargins - sdRate, 1.0# / 12.0#)

                ' RatesOpt(0) equals RatesOpt(4) for every scenario except 10. Flat scenarios 8, 6
                ' and 4 take a fixed credit rate, and any other flat value keeps the rate already
                ' held (0 in month 1). Scenario 10 builds it from the blended figure: 0.05726 −
                ' 0.0025 + 0.000144 ≈ 0.0549.
                If RatesOpt(0) = RatesOpt(4) Then
                    If scenario = 8 Then
                        dblCreditRate = 0.0455
                    ElseIf scenario = 6 Then
                        dblCreditRate = 0.0395
                    ElseIf scenario = 4 Then
                        dblCreditRate = 0.0255
                    End If
                Else
                    dblCreditRate = CDbl(MarketValueAdjstTemp2 - renewalAcqCost - dblSpreadAdj)
                End If

                ' Monthly discount rate, read only by Res when the factor table is built in month
                ' 1.
                mthIntRate1 = Pow(1.0# + dblCreditRate, 1.0# / 12.0#) - 1.0#
                expMaxima = Max(intGuarSep - annMaintCost, 0.0)

                ' intFundFactor compounds the monthly expense at expMaxima. It is 1 in month 1 and
                ' grows by (1 + expMaxima)^(1/12) each later month. surrValuePremium is the total
                ' outgo per in-force policy for the month.
                If intPolicyTerms = 1 Then
                    intFundFactor = 1.0
                    intAnniversaryFund = expPremium(intPolicyTerms) * intFundFactor
                    surrValuePremium(intPolicyTerms) = ResrvTemp4(intPolicyTerms) + intAnniversaryFund
                    ResrvTemp1(intPolicyTerms) = 0.0#
                ElseIf intPolicyTerms <= PolicyTerms Then
                    intFundFactor = intFundFactor * (1.0# + (Pow(1.0# + expMaxima, 1.0# / 12.0#) - 1.0#))
                    intAnniversaryFund = expPremium(intPolicyTerms) * intFundFactor
                    surrValuePremium(intPolicyTerms) = ResrvTemp4(intPolicyTerms) + intAnniversaryFund
                    ' The previous month's closing balance opens this month's roll-forward.
                    ResrvTemp1(intPolicyTerms) = DAC_Unamort_Bal(intPolicyTerms - 1)
                End If

                ' Both arrays hold the month's outgo for the start-of-month cohort.
                ' Expense_Acq_NU_Y is the one subtracted from the fund.
                Annual_Res(intPolicyTerms) = surrValuePremium(intPolicyTerms) * surrValue(intPolicyTerms)
                Expense_Acq_NU_Y(intPolicyTerms) = surrValuePremium(intPolicyTerms) * surrValue(intPolicyTerms)

                ' Runs only in month 1. For each month j2 it stores the value at j2 of later
                ' deaths plus the final survivors, discounted at mthIntRate1 with end-of-period
                ' timing and divided by the loaded survivors at j2. The last month's factor is 1.
                ' These factors scale the yearly additions into the two charge streams.
                If bov_Comm = 1 And intPolicyTerms <= PolicyTerms Then
                    For j2 As Integer = intPolicyTerms To PolicyTerms
                        If j2 < PolicyTerms Then
                            Renewal_Maint_Exp_Y(j2) = Res(Rollover_NU_Y, j2, PolicyTerms, "EOP", mthIntRate1) / Mort_Rate(j2)
                        ElseIf j2 = PolicyTerms Then
                            Renewal_Maint_Exp_Y(j2) = 1.0#
                        Else
                            Renewal_Maint_Exp_Y(j2) = 0.0#
                        End If
                    Next
                End If

                ' NBBG is the yearly addition percentage for the scenario. Values other than 10,
                ' 6, 8 and 4 keep whatever it already held.
                If iscenario = 10 Then
                    NBBG = 5.25
                ElseIf iscenario = 6 Then
                    NBBG = 0.125
                ElseIf iscenario = 8 Then
                    NBBG = 3.4000000000000004
                ElseIf iscenario = 4 Then
                    NBBG = 0.0
                End If

                ' Death cover per policy is BasicSumAssured plus additions to date, but at least
                ' 105% of premiums paid so far. From month 2 it is formed again once Int_Rate is
                ' known, so the month's excess is included.
                If intPolicyTerms = 1 Then
                    Dist_for_Last_Period(intPolicyTerms) = Expense_Acq(intPolicyTerms)
                    TAMRA_NSP(intPolicyTerms) = Max(Dist_for_Last_Period(intPolicyTerms), 1.05 * GMDB_NAR(intPolicyTerms))
                    sum_of = 0.0
                ElseIf intPolicyTerms <= PolicyTerms Then
                    Dist_for_Last_Period(intPolicyTerms) = Expense_Acq(intPolicyTerms) + AV_Net(intPolicyTerms - 1)
                    TAMRA_NSP(intPolicyTerms) = Max(Dist_for_Last_Period(intPolicyTerms), 1.05 * GMDB_NAR(intPolicyTerms))
                End If

                If intPolicyTerms <= PolicyTerms Then
                    ResrvTemp3(intPolicyTerms) = guarPrem(intPolicyTerms) * surrValue(intPolicyTerms)
                    ' Fund roll-forward for the cohort: opening balance plus premiums, less outgo
                    ' and post-term payouts, then interest at intGroSep, then the premTaxRate
                    ' charge. NU_BF is the result, and DAC_Amort divides it by the start-of-month
                    ' count to give a per-policy fund.
                    intLiabilities(intPolicyTerms) = ResrvTemp1(intPolicyTerms) + ResrvTemp3(intPolicyTerms) - Expense_Acq_NU_Y(intPolicyTerms) - ResrvTemp2(intPolicyTerms)
                    intLiabilities_Temp1(intPolicyTerms) = intLiabilities(intPolicyTerms) * intGroSep + IOpExAccOnSegFund * pvOfOneDollar
                    tempGuaranteedSurrValue(intPolicyTerms) = (intLiabilities(intPolicyTerms) + intLiabilities_Temp1(intPolicyTerms)) * premTaxRate
                    NU_BF(intPolicyTerms) = intLiabilities(intPolicyTerms) + intLiabilities_Temp1(intPolicyTerms) - tempGuaranteedSurrValue(intPolicyTerms)
                    DAC_Amort(intPolicyTerms) = NU_BF(intPolicyTerms) / surrValue(intPolicyTerms)
                    ' Int_Rate is the per-policy fund above the death cover, floored at zero, with
                    ' the 0.22168 QC_ins share taken out.
                    Int_Rate(intPolicyTerms) = Max(DAC_Amort(intPolicyTerms) - Dist_for_Last_Period(intPolicyTerms), 0.0) * (1 - QC_ins)

                    ' At month 12k the value goes to NSP(k), giving one returned entry per policy
                    ' year.
                    If intPolicyTerms Mod 12 = 0 Then
                        NSP(CInt(intPolicyTerms / 12)) = Int_Rate(intPolicyTerms)
                    End If

                    If Not (intPolicyTerms = 1) Then
                        Dist_for_Last_Period(intPolicyTerms) = Expense_Acq(intPolicyTerms) + AV_Net(intPolicyTerms - 1) + Int_Rate(intPolicyTerms)
                        TAMRA_NSP(intPolicyTerms) = Max(Dist_for_Last_Period(intPolicyTerms), 1.05 * GMDB_NAR(intPolicyTerms))
                    End If

                    ' Death outgo is the death cover plus the QC_ins share of the excess, times
                    ' the month's deaths. Comm_Y is the fund left after it, and DAC_IncomeAmt
                    ' divides that among survivors.
                    Maint_Exp_Y(intPolicyTerms) = (TAMRA_NSP(intPolicyTerms) + Int_Rate(intPolicyTerms) / (1 - QC_ins) * QC_ins) * riskPremGuarDeath(intPolicyTerms)
                    Comm_Y(intPolicyTerms) = NU_BF(intPolicyTerms) - Maint_Exp_Y(intPolicyTerms)
                    DAC_IncomeAmt(intPolicyTerms) = Comm_Y(intPolicyTerms) / (surrValue(intPolicyTerms) - riskPremGuarDeath(intPolicyTerms))
                End If

                ' Flags the last month of every policy year from year currentRollOver, which is 1,
                ' onward. Only flagged months receive an addition.
                If (intPolicyTerms Mod 12) = 0 And intPolicyTerms <= PolicyTerms And (intPolicyTerms / 12) >= currentRollOver Then
                    dblMonthEndInside = 1.0
                Else
                    dblMonthEndInside = 0.0
                End If

                If dblMonthEndInside = 1 Then
                    AV(intPolicyTerms) = NBBG
                End If

                ' Additions start at month 12. Each year end adds NBBG percent of the guaranteed
                ' income plus additions to date, so the additions compound. Under scenario 8 with
                ' guaranteed income 50,000, month 12 adds 1,700 and month 24 adds 51,700 × 0.034 =
                ' 1,757.80, giving an AV_Net of 3,457.80.
                If intPolicyTerms < 12 Then
                    sum_of = 0.0
                    dblInterest = 0.0
                Else
                    dblInterest = (dblGuaranteedIncome + AV_Net(intPolicyTerms - 1)) * AV(intPolicyTerms) / 100 * dblMonthEndInside
                    sum_of = sum_of + dblInterest
                End If
                AV_Net(intPolicyTerms) = sum_of

                ' AV_NU stays zero through the premium term and then accumulates the monthly
                ' per-policy 1% payouts.
                If intPolicyTerms <= commPPT * 12 Then
                    AV_NU(intPolicyTerms) = 0.0
                Else
                    AV_NU(intPolicyTerms) = AV_NU(intPolicyTerms - 1) + ResrvTemp2(intPolicyTerms) / surrValue(intPolicyTerms)
                End If

                ' Each yearly addition is valued with the month-1 factor and split into two charge
                ' streams on surviving policies, one at COI_Ins and one at COI_MonIncome, each
                ' grossed up by its own kept share. The per-survivor forms of both are subtracted
                ' at maturity.
                FA_Include(intPolicyTerms) = dblInterest * Renewal_Maint_Exp_Y(intPolicyTerms) / (1 - QC_ins) * COI_Ins * (surrValue(intPolicyTerms) - riskPremGuarDeath(intPolicyTerms))
                STAT_Cashflow(intPolicyTerms) = dblInterest * Renewal_Maint_Exp_Y(intPolicyTerms) / (1 - COI_MonIncome) * COI_MonIncome * (surrValue(intPolicyTerms) - riskPremGuarDeath(intPolicyTerms))
                DAC_DefIncomeAmt(intPolicyTerms) = FA_Include(intPolicyTerms) / (surrValue(intPolicyTerms) - riskPremGuarDeath(intPolicyTerms))
                Dist_for_Assure_Period(intPolicyTerms) = STAT_Cashflow(intPolicyTerms) / (surrValue(intPolicyTerms) - riskPremGuarDeath(intPolicyTerms))

                ' At maturity, dblFloorAmt is the per-survivor fund left after guaranteed income,
                ' additions and the two per-survivor charges, floored at zero. It splits into
                ' COI_Ins, (1 − COI_Ins) × COI_MonIncome and (1 − COI_Ins)(1 − COI_MonIncome),
                ' shares that sum to 1. The first two go to the charges, and the third becomes
                ' dblMaturityAmt.
                If intPolicyTerms = PolicyTerms Then
                    dblFloorAmt = Max(0.0, DAC_IncomeAmt(intPolicyTerms) - dblGuaranteedIncome - AV_Net(intPolicyTerms) - DAC_DefIncomeAmt(intPolicyTerms) - Dist_for_Assure_Period(intPolicyTerms))
                    FA_Include(intPolicyTerms) = FA_Include(intPolicyTerms) + dblFloorAmt * COI_Ins * (surrValue(intPolicyTerms) - riskPremGuarDeath(intPolicyTerms))
                    STAT_Cashflow(intPolicyTerms) = STAT_Cashflow(intPolicyTerms) + dblFloorAmt * (1 - COI_Ins) * COI_MonIncome * (surrValue(intPolicyTerms) - riskPremGuarDeath(intPolicyTerms))
                End If

                ' Closing cohort balance after both charges, carried into the next month as
                ' ResrvTemp1. STAT_Net_NSP is that balance per end-of-month survivor on the first
                ' chain.
                DAC_Unamort_Bal(intPolicyTerms) = Comm_Y(intPolicyTerms) - FA_Include(intPolicyTerms) - STAT_Cashflow(intPolicyTerms)
                STAT_Net_NSP(intPolicyTerms) = DAC_Unamort_Bal(intPolicyTerms) / premPayMonthly(intPolicyTerms)

                ' Only the final month has a maturity benefit. dblMaturityPct is that benefit as a
                ' percentage of the total paid at maturity, and a zero total gives 0 rather than a
                ' division by zero.
                If intPolicyTerms = PolicyTerms Then
                    dblMaturityAmt = dblFloorAmt * (1 - COI_Ins) * (1 - COI_MonIncome)
                    intIncomeAmt(intPolicyTerms) = (dblGuaranteedIncome + AV_Net(intPolicyTerms) + dblMaturityAmt) * premPayMonthly(intPolicyTerms)
                    If intIncomeAmt(intPolicyTerms) = 0.0 Then
                        dblMaturityPct = 0.0
                    Else
                        dblMaturityPct = dblMaturityAmt * premPayMonthly(intPolicyTerms) / intIncomeAmt(intPolicyTerms) * 100.0
                    End If
                Else
                    dblMaturityAmt = 0.0
                    intIncomeAmt(intPolicyTerms) = 0.0
                End If

                ' Per-policy net cash flow: the premium goes out and the 1% payout comes in. The
                ' final month also adds guaranteed income, additions and the maturity amount,
                ' while COI_MaxIncome leaves out the additions and maturity amount.
                If intPolicyTerms < PolicyTerms Then
                    intGAI(intPolicyTerms) = -guarPrem(intPolicyTerms) + TAMRA_7Pay(intPolicyTerms)
                    COI_MaxIncome(intPolicyTerms) = -guarPrem(intPolicyTerms) + TAMRA_7Pay(intPolicyTerms)
                ElseIf intPolicyTerms = PolicyTerms Then
                    intGAI(intPolicyTerms) = -guarPrem(intPolicyTerms) + (dblGuaranteedIncome + AV_Net(intPolicyTerms) + dblMaturityAmt) + TAMRA_7Pay(intPolicyTerms)
                    COI_MaxIncome(intPolicyTerms) = -guarPrem(intPolicyTerms) + dblGuaranteedIncome + TAMRA_7Pay(intPolicyTerms)
                End If
            Next intPolicyTerms

            ' After the loop, dblMaturityAmt holds the final month's value, because that month is
            ' processed last and is the only one that sets it to a non-zero amount.
            NSP(0) = dblMaturityAmt
            Return NSP
        Next q

    End Function
    ''' <summary>
    ''' Present value of arr(st+1..prd), discounting the i-th value after st by (1 + intr)^i. "EOP"
    ''' keeps that end-of-period value, and any other cf_occ multiplies it by (1 + intr). For
    ''' example, st = 58 and prd = 60 give arr(59)/(1+r) + arr(60)/(1+r)^2. If st is not below prd
    ''' the result is 0.
    ''' </summary>
    Public Shared Function Res(arr As Double(), st As Object, prd As Object, cf_occ As Object, intr As Object) As Double
        Dim arrTemp() As Double
        Dim arrTemp1() As Double

        If st < prd Then
            ' Index 0 of both arrays stays zero, so it adds nothing to sumProduct. The Short loop
            ' counter limits the span to 32767 periods.
            ReDim arrTemp(0 To (prd - st))
            ReDim arrTemp1(0 To (prd - st))

            For i As Short = 1 To prd - st
                arrTemp(i) = arr(st + i)
                arrTemp1(i) = 1 / ((1 + intr) ^ i)
            Next

            If cf_occ = "EOP" Then ' for the case the cashflows occurs at End of Period
                Res = sumProduct(arrTemp, arrTemp1)
            Else
                Res = sumProduct(arrTemp, arrTemp1) * (1 + intr)
            End If

        Else
            Res = 0.0

        End If

    End Function
    ''' <summary>
    ''' Returns a rate by premium term and policy year, and every channel branch gives the same
    ''' value for a given term. Year 1 gives 0.1351, 0.1892 or 0.2705 for terms 5, 7 and 10. Every
    ''' other year, and any other term, gives 0.05. SALES_CHNL values other than CA and BR take the
    ''' last branch.
    ''' </summary>
    Public Shared Function COMM(ByVal SALES_CHNL As String, ByVal iPPT As Integer, ByVal iYEAR As Integer) As Double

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

    ''' <summary>
    ''' Sums the element-wise products over BE_VAL's length, so ASS_MIX must be at least as long.
    ''' Flat rates of 0.06 with the five asset weights give 0.06.
    ''' </summary>
    Public Shared Function sumProduct(BE_VAL As Double(), ASS_MIX As Double()) As Double
        Dim i As Short

        Dim temp As Double
        sumProduct = 0

        For i = 0 To BE_VAL.Length - 1
            temp = BE_VAL(i) * ASS_MIX(i)
            sumProduct = sumProduct + temp
        Next i

    End Function
    ''' <summary>
    ''' Rounds up to the next integer. Math.Round goes to the nearest integer, with halves to even,
    ''' and one is added when that result fell below the input. So 1/12 → 0 → 1, 1.5 → 2, 2.5 → 2 →
    ''' 3, and an exact 2 stays 2.
    ''' </summary>
    Public Function ExcelRound1(ByVal dblAmount As Double) As Integer
        ExcelRound1 = CInt(Math.Round(dblAmount))
        If dblAmount > ExcelRound1 Then
            ExcelRound1 = ExcelRound1 + 1
        End If
    End Function


End Class
