' Projects a policy month by month under an asset-return scenario and returns its yearly
' money-back amounts; it also builds the illustration dataset and PDF from form inputs.
' Projection_ASENDIF makes two passes over the same month arrays. The first pass fills lives in
' force, premiums, commission (through COMM), expenses and survival benefits. The second pass
' rolls a fund forward, gets reserve factors from Res, declares compounding bonuses and splits the
' maturity surplus into charge transfers and a terminal bonus. sumProduct weights asset returns
' and sums discounted values, and ExcelRound1 turns month numbers into policy years; the second
' loop reads arrays the first one fills, so the two loops must stay in that order. EBI_Generate
' clones the empty tables from create_dataSet, fills one header row, calls the generation routine
' and opens the PDF made from the dataset.
Option Explicit On

Imports iTextSharp.text
Imports iTextSharp.text.pdf
Imports iTextSharp.text.html

Partial Public Class AssetBuilderSolution
    Inherits Product

    ''' <summary>
    ''' Reads age, term, premium term, gender and SA option from EBIInput, and premium, frequency,
    ''' SA multiple and Age from class state; iscenario picks the asset returns. The result has Term
    ''' + 1 slots: slots 1..Term hold the net excess fund at each anniversary, and slot 0 holds the
    ''' terminal bonus of the maturity month. Month arrays are indexed by month number 1..Term×12,
    ''' and their slot 0 is never written.
    ''' </summary>
    Public Function Projection_ASENDIF(ByVal EBIInput As TradInputParameter, ByVal iscenario As Integer) As Double()
        Dim Money_back_amount() As Double
        Dim expenseInflation As Double
        Dim accumulatedBonus As Double
        Dim terminalSurplus As Double
        Dim bonusRate As Double
        Dim ageEntry As Integer
        Dim terminalBonus As Double
        Dim reserveRate As Double
        Dim insuredAge As Integer
        Dim premPerTerm As Double
        Dim annualPremium As Double
        Dim GMBfact2 As Double
        Dim Def_charges_IL As Double
        Dim GMB_fact1 As Double
        Dim FC_fact As Double
        Dim BON_opt3 As Double
        Dim premBasic As Double
        Dim mortMultiplier As Double
        Dim Bon_Opt As Double
        Dim K_factor As Double
        Dim GIO_Interest As Double
        Dim LoyaltyRate As Double
        Dim pass As Short
        Dim loopStart As Double
        Dim RIP_IR As Double
        Dim loopCount As Double
        Dim loopBase As Double = 1
        Dim projectionBase As Double
        Dim Cov_term As Double
        Dim premTerm As Integer
        Dim premPayingtermInMonths As Integer
        Dim premFreq As Double
        Dim totalPremium As Double
        Dim saMultiple As Integer
        Dim salesChannel As String
        Dim survivalBenefitRate As Double
        Dim CADV_WP_MIN_PREM As Double
        Dim NII_IL_CF As Double
        Dim OC_charge As Double
        Dim OC_IL_CF As Double
        Dim policyTerm As Integer
        Dim Mort_loace_factor As Double
        Dim NORIN As Double
        Dim occurence As Integer
        Dim genderCode As Short
        Dim monthlyGMBCharge As Double
        Dim Norm_Mort As Double
        Dim monthlyYield As Double
        Dim grossYield As Double
        Dim netGrowthRate As Double
        Dim MortDivisor As Double
        Dim inflatedCharge As Double
        Dim monthlyAdminExpense As Double
        Dim minumguaranteedinterest_yearone As Double
        Dim firstMonthFlag As Integer
        Dim bonusDeclared As Double
        Dim monthNo As Integer
        Dim bonusAmount As Double
        Dim iRowNo As Integer
        Dim baseReturn As Double
        Dim futureMonth As Integer
        Dim annuityRate As Double
        Dim objEBIParameters As EBIParameters
        Dim scenario As Integer
        Dim Imp_GMB_rate As Double
        Dim ageAtEntry As Integer
        Dim Reg_Bonus As Double
        Dim Loyalty_SA_Death As Double
        Dim Reg_Bonus_Loyalty As Double
        Dim terminalBonusPercent As Double
        Dim MortTable As Double
        Dim additionalIncome As Double
        Dim bonusAdjustment As Double
        Dim annuityFactor As Double
        Dim Cntime As Integer
        Dim Cntime_col As Integer
        Dim linear_inc As Integer
        Dim Survival_Benefit As Double
        Dim Daily_Fund_Value As Double
        Dim hurdle_period As Double
        Dim Loyalty_as_SA As Double
        Dim Loyalty_SA_Maturity As Double
        Dim Norm_Mort_IL As Double
        Dim monthlyReserveRate As Double
        Dim momentum_target As Double
        Dim momentum_target_divisor As Double
        Dim monthlyAdminExpenseIL As Double
        Dim beginYear As Double
        Dim bonusEarningRate As Object
        Dim equityReturn As Object

        Dim AssetReturns() As Double
        Dim AssetMix() As Double
        Dim PolicyYear() As Double
        Dim MonthIndex() As Double
        Dim InForceBOP() As Double
        Dim InForceBOP_IL() As Double
        Dim MonthlyPolicyCharge() As Double
        Dim ModalPremiumDue() As Double
        Dim PremiumIncome() As Double
        Dim CumulativePremium() As Double
        Dim Deaths() As Double
        Dim InForceEOP() As Double
        Dim Deaths_IL() As Double
        Dim InForceEOP_IL() As Double
        Dim Commission() As Double
        Dim CommissionOnAnnualPremium() As Double
        Dim ExtraValues() As Double
        Dim SumAssuredBasic() As Double
        Dim DeathBenefitFactor_IL() As Double
        Dim BenefitOutgo_IL() As Double
        Dim DeathBenefitFactor() As Double
        Dim DeathReserveBasis() As Double
        Dim BenefitOutgo() As Double
        Dim PremiumInForce() As Double
        Dim ExpenseOutgo() As Double
        Dim SurvivalBenefitPaid() As Double
        Dim MaturityInForce_IL() As Double
        Dim MaturityReserveBasis() As Double
        Dim MaturityInForce() As Double
        Dim TotalCharge() As Double
        Dim FundBOP() As Double
        Dim ChargeInForce() As Double
        Dim ChargeDeduction() As Double
        Dim ReserveFactor() As Double
        Dim DeathOutgo() As Double
        Dim FundBeforeReturn() As Double
        Dim InvestmentReturn() As Double
        Dim GMBCharge() As Double
        Dim FundEOP() As Double
        Dim FundAfterDeath() As Double
        Dim BonusRateDeclared() As Double
        Dim AccruedBonus() As Double
        Dim CumulativeSurvivalBenefit() As Double
        Dim TransferOC() As Double
        Dim TransferNII() As Double
        Dim FundAfterTransfer() As Double
        Dim FundAfterTransferPerPolicy() As Double
        Dim MaturityOutgo() As Double
        Dim NetCashflowTotal() As Double
        Dim NetCashflowGuaranteed() As Double
        Dim NetCashflowOther() As Double
        Dim SurvivalBenefitPerPolicy() As Double
        Dim DeathBenefit() As Double
        Dim FundAfterDeathPerPolicy() As Double
        Dim TransferOCPerPolicy() As Double
        Dim TransferNIIPerPolicy() As Double
        Dim GuaranteedBenefit() As Double
        Dim FundPerPolicy() As Double
        Dim ExcessFund() As Double

        ' loopBase and loopCount are both 1, so loopStart is 1 and the upper bound is 1 + 1 − 1 =
        ' 1: the outer loop makes a single pass, and the Return inside it ends the function on
        ' that pass.
        loopCount = 1
        If loopBase = loopCount Then
            loopStart = 1
        Else
            loopStart = loopBase
        End If
        For pass = CShort(loopStart) To CShort(loopStart + loopCount - loopBase)
            projectionBase = 1
            mortMultiplier = 1
            saMultiple = CInt(Convert.ToDouble(cmbSAMult.Text))
            insuredAge = EBIInput.Age
            ' The term in years becomes the month count, which serves both as the last index of
            ' every month array and as the maturity month; totalPremium is only a copy of it.
            Cov_term = EBIInput.Term * 12
            totalPremium = Cov_term
            policyTerm = EBIInput.Term
            premTerm = EBIInput.PremiumPaymentTerm
            premPayingtermInMonths = premTerm * 12
            ' annualPremium is the modal premium times payments per year, so 5,000 quarterly gives
            ' 20,000. premBasic is that figure times the SA multiple, and it is used as the basic
            ' sum assured in every month.
            premPerTerm = (modalPremium * intPremiumFrequency)
            annualPremium = (modalPremium * intPremiumFrequency)
            premBasic = Convert.ToDouble(cmbSAMult.Text) * modalPremium * intPremiumFrequency

            'declare constants
            K_factor = 1
            Bon_Opt = 0.2
            premFreq = intPremiumFrequency
            GMB_fact1 = 0.001
            Mort_loace_factor = 0.0025
            OC_charge = 0.1352
            NII_IL_CF = 0.1
            ' Combined charge rate: OC plus NII on what OC leaves, 0.1352 + 0.8648 × 0.1 =
            ' 0.22168. This equals 1 − (1 − 0.1352)(1 − 0.1), so taking OC and then NII from a
            ' gross amount leaves the same net share as multiplying it by 1 − OC_IL_CF.
            OC_IL_CF = OC_charge + (1 - OC_charge) / (1 / NII_IL_CF)
            FC_fact = 0.0133
            NORIN = 0.0029
            GMBfact2 = 0.003
            Def_charges_IL = 0.0
            GIO_Interest = 0.029
            RIP_IR = 0.064
            LoyaltyRate = 1

            If (premTerm = 5) Then
                BON_opt3 = 2
            ElseIf (premTerm = 7) Then
                BON_opt3 = 3
            ElseIf (premTerm = 10) Then
                BON_opt3 = 4
            Else
                BON_opt3 = 5
            End If

            salesChannel = "TIED"
            survivalBenefitRate = 0.01
            ' The premium term in years is the threshold after which survival benefits are paid
            ' and cumulative survival benefit starts to build.
            CADV_WP_MIN_PREM = premTerm

            '''''''''''''''declare arrays'''''''''''''''''''''
            ReDim Money_back_amount(0 To EBIInput.Term)
            ' Arrays run 0..months while the loops use 1..months, so index m is month m.
            ReDim PolicyYear(0 To totalPremium)
            ReDim MonthIndex(0 To totalPremium)
            ReDim InForceBOP(0 To totalPremium)
            ReDim InForceBOP_IL(0 To totalPremium)
            ReDim MonthlyPolicyCharge(0 To totalPremium)
            ReDim ModalPremiumDue(0 To totalPremium)
            ReDim PremiumIncome(0 To totalPremium)
            ReDim CumulativePremium(0 To totalPremium)
            ReDim Deaths(0 To totalPremium)
            ReDim InForceEOP(0 To totalPremium)
            ReDim Deaths_IL(0 To totalPremium)
            ReDim InForceEOP_IL(0 To totalPremium)
            ReDim Commission(0 To totalPremium)
            ReDim CommissionOnAnnualPremium(0 To totalPremium)
            ReDim ExtraValues(0 To totalPremium)
            ReDim SumAssuredBasic(0 To totalPremium)
            ReDim DeathBenefitFactor_IL(0 To totalPremium)
            ReDim BenefitOutgo_IL(0 To totalPremium)
            ReDim DeathBenefitFactor(0 To totalPremium)
            ReDim DeathReserveBasis(0 To totalPremium)
            ReDim BenefitOutgo(0 To totalPremium)
            ReDim PremiumInForce(0 To totalPremium)
            ReDim ExpenseOutgo(0 To totalPremium)
            ReDim SurvivalBenefitPaid(0 To totalPremium)
            ReDim MaturityInForce_IL(0 To totalPremium)
            ReDim MaturityReserveBasis(0 To totalPremium)
            ReDim MaturityInForce(0 To totalPremium)
            ReDim TotalCharge(0 To totalPremium)
            ReDim FundBOP(0 To totalPremium)
            ReDim ChargeInForce(0 To totalPremium)
            ReDim ChargeDeduction(0 To totalPremium)
            ReDim ReserveFactor(0 To totalPremium)
            ReDim DeathOutgo(0 To totalPremium)
            ReDim FundBeforeReturn(0 To totalPremium)
            ReDim InvestmentReturn(0 To totalPremium)
            ReDim GMBCharge(0 To totalPremium)
            ReDim FundEOP(0 To totalPremium)
            ReDim FundAfterDeath(0 To totalPremium)
            ReDim BonusRateDeclared(0 To totalPremium)
            ReDim AccruedBonus(0 To totalPremium)
            ReDim CumulativeSurvivalBenefit(0 To totalPremium)
            ReDim TransferOC(0 To totalPremium)
            ReDim TransferNII(0 To totalPremium)
            ReDim FundAfterTransfer(0 To totalPremium)
            ReDim FundAfterTransferPerPolicy(0 To totalPremium)
            ReDim MaturityOutgo(0 To totalPremium)
            ReDim NetCashflowTotal(0 To totalPremium)
            ReDim NetCashflowGuaranteed(0 To totalPremium)
            ReDim NetCashflowOther(0 To totalPremium)
            ReDim SurvivalBenefitPerPolicy(0 To totalPremium)
            ReDim DeathBenefit(0 To totalPremium)
            ReDim FundAfterDeathPerPolicy(0 To totalPremium)
            ReDim TransferOCPerPolicy(0 To totalPremium)
            ReDim TransferNIIPerPolicy(0 To totalPremium)
            ReDim GuaranteedBenefit(0 To totalPremium)
            ReDim FundPerPolicy(0 To totalPremium)
            ReDim ExcessFund(0 To totalPremium)

            If EBIInput.Gender.ToUpper = "MALE" Then
                genderCode = 1
            Else
                genderCode = -1
            End If

            ' Uses the class member Age, not EBIInput.Age; EBI_Generate copies Age into the input,
            ' so the two agree on that path. Non-male lives are rated two years younger, so a
            ' female aged 30 is looked up as 28.
            If EBIInput.Gender.ToUpper = "MALE" Then
                ageAtEntry = Age
            Else
                ageAtEntry = Age - 2
            End If
            ' Clamps the entry age to a floor set by SA option and premium term, then maps it to a
            ' row of CADV_ImpGMBRateTab. SA option 10 uses row age − 3, age + 51 or age + 106; SA
            ' option 7 uses age − 45 + 161, adding 16 or 32 rows for the later terms. Option 7,
            ' term 7, age 50 gives 50 − 45 + 161 + 16 = 182. Any other SA option leaves ageEntry
            ' at 0. The clamped age also sets the mortality rows below.
            If EBIInput.SAOption = 10 Then
                If EBIInput.PremiumPaymentTerm = "5" Then
                    ageAtEntry = IIf(ageAtEntry < 3, 3, ageAtEntry)
                    ageEntry = ageAtEntry - 3
                ElseIf EBIInput.PremiumPaymentTerm = "7" Then
                    ageAtEntry = IIf(ageAtEntry < 1, 1, ageAtEntry)
                    ageEntry = ageAtEntry + 51
                Else
                    ageAtEntry = IIf(ageAtEntry < 0, 0, ageAtEntry)
                    ageEntry = ageAtEntry + 106
                End If
            ElseIf EBIInput.SAOption = 7 Then
                If EBIInput.PremiumPaymentTerm = "5" Then
                    ageAtEntry = IIf(ageAtEntry <= 45, 45, ageAtEntry)
                    ageEntry = ageAtEntry - 45 + 161
                ElseIf EBIInput.PremiumPaymentTerm = "7" Then
                    ageAtEntry = IIf(ageAtEntry <= 45, 45, ageAtEntry)
                    ageEntry = ageAtEntry - 45 + 161 + 16
                Else
                    ageAtEntry = IIf(ageAtEntry <= 45, 45, ageAtEntry)
                    ageEntry = ageAtEntry - 45 + 161 + 32
                End If
            End If

            objEBIParameters = New EBIParameters
            ' Column 9 holds a rate per unit of annual premium. Loyalty_as_SA is the base on which
            ' survival benefits, bonuses and the maturity payment are all figured.
            Imp_GMB_rate = objEBIParameters.getValueForDArray("CADV_ImpGMBRateTab", ageEntry, 9)
            Loyalty_as_SA = Imp_GMB_rate * annualPremium

            Reg_Bonus_Loyalty = objEBIParameters.getValueForDArray("CADV_ImpGMBRateTab", ageEntry, 13)

            If premTerm = 5 Then
                Survival_Benefit = 40000
            ElseIf premTerm = 7 Then
                Survival_Benefit = 35000
            Else
                Survival_Benefit = 15000
            End If

            ' Reg_Bonus, Loyalty_SA_Death and Loyalty_SA_Maturity are charged only once, in the
            ' ExpenseOutgo of month 1.
            Reg_Bonus = 2618
            Loyalty_SA_Death = 0.322 * annualPremium
            Loyalty_SA_Maturity = 0.0002 * premBasic

            MortDivisor = 280.593742285467
            minumguaranteedinterest_yearone = 0.015
            beginYear = 0.017
            momentum_target = 303
            momentum_target_divisor = momentum_target / 12
            ' The monthly admin expense runs for 36 months; minumguaranteedinterest_yearone is
            ' that expense as an annual rate of premium.
            hurdle_period = 36

            ' First pass: decrements, premiums, commission, reserve outgo, expenses and survival
            ' benefits for each month. Nothing here depends on the scenario, and the second loop
            ' reads all of it, so this loop must finish first.
            For occurence = 1 To totalPremium
                ' ExcelRound1 rounds up, so months 1–12 fall in year 1 and month 13 starts year 2.
                PolicyYear(occurence) = ExcelRound1(occurence / 12)
                MonthIndex(occurence) = occurence

                Cntime = ExcelRound1(occurence / 12)
                Cntime_col = ExcelRound1((occurence + 1) / 12)
                ' The mortality row is the clamped entry age plus the policy year, so the rate
                ' moves down one row each year.
                iRowNo = ageAtEntry + Cntime
                MortTable = objEBIParameters.getValueForDArray("CADV_MORTALITY", iRowNo, 1)

                ' Converts the annual table rate, scaled by a factor that depends on the year, to
                ' a monthly rate 1 − (1 − q·f)^(1/12). Year 1 uses 100% and 110%; later years use
                ' 75% and 85%. For example, q = 0.012 in year 1 gives about 0.00101 a month. The
                ' _IL decrement is the one that feeds the reserves.
                If (Cntime = 1) Then
                    Norm_Mort = (1 - (1 - MortTable * 1) ^ (1 / 12)) * mortMultiplier
                    Norm_Mort_IL = (1 - (1 - MortTable * 1.1) ^ (1 / 12)) * mortMultiplier
                Else
                    Norm_Mort = (1 - (1 - MortTable * 0.75) ^ (1 / 12)) * mortMultiplier
                    Norm_Mort_IL = (1 - (1 - MortTable * 0.85) ^ (1 / 12)) * mortMultiplier
                End If

                ' Lives in force start at 1 and carry each month's closing count into the next
                ' month. Amounts multiplied by InForceBOP are therefore expected values per policy
                ' issued.
                If (occurence = 1) Then
                    InForceBOP(occurence) = 1
                    InForceBOP_IL(occurence) = 1
                Else
                    InForceBOP(occurence) = InForceEOP(occurence - 1)
                    InForceBOP_IL(occurence) = InForceEOP_IL(occurence - 1)
                End If

                ' The policy charge is set by policy year and falls after year 3. It is charged as
                ' one twelfth a month, about 280.59 / 12 ≈ 23.38 in year 1.
                Select Case PolicyYear(occurence)
                    Case 1
                        Daily_Fund_Value = 280.593742285467
                    Case 2
                        Daily_Fund_Value = 269.164921865611
                    Case 3
                        Daily_Fund_Value = 251.547600917222
                    Case Else
                        Daily_Fund_Value = 236.887022556857
                End Select

                MonthlyPolicyCharge(occurence) = Daily_Fund_Value / 12

                ' Premium falls due in the first month of each payment interval. With annual
                ' payment, 12 / 1 = 12, so months 1, 13, 25…; half-yearly gives 1, 7, 13…. The
                ' month must also come before the last month of the premium term, so a 5-year term
                ' has due months 1…49. For monthly payment m Mod 1 is never 1, so the second test
                ' makes every month up to the term's end due.
                If ((occurence Mod (12 / premFreq) = 1) And occurence < premPayingtermInMonths) Or (premFreq = 12 And occurence <= premPayingtermInMonths) Then
                    linear_inc = 1
                Else
                    linear_inc = 0
                End If

                ModalPremiumDue(occurence) = annualPremium / premFreq * linear_inc
                PremiumIncome(occurence) = annualPremium / premFreq * linear_inc

                If (occurence = 1) Then
                    CumulativePremium(occurence) = PremiumIncome(occurence)
                Else
                    ' The running premium total sets the 105% floor on the death benefit in the
                    ' second pass.
                    CumulativePremium(occurence) = PremiumIncome(occurence) + CumulativePremium(occurence - 1)
                End If

                Deaths(occurence) = InForceBOP(occurence) * Norm_Mort
                InForceEOP(occurence) = InForceBOP(occurence) - Deaths(occurence)
                Deaths_IL(occurence) = InForceBOP_IL(occurence) * Norm_Mort_IL
                InForceEOP_IL(occurence) = InForceBOP_IL(occurence) - Deaths_IL(occurence)

                ' The year is capped at 5 before the lookup, and COMM gives its first-year rate
                ' only in year 1. With a 7-year term this is 18.92% of the premium due in year 1
                ' and 5% afterwards.
                Commission(occurence) = COMM(salesChannel, premTerm, Math.Min(Cntime, 5)) * ModalPremiumDue(occurence)
                CommissionOnAnnualPremium(occurence) = COMM(salesChannel, premTerm, Math.Min(Cntime, 5)) * annualPremium / premFreq * linear_inc

                SumAssuredBasic(occurence) = premBasic

                ' Reserve outgo is the IL deaths in each month; in the maturity month it also
                ' includes the IL survivors, who receive the maturity payment.
                ' DeathBenefitFactor_IL equals Deaths_IL because SumAssuredBasic is premBasic in
                ' every month.
                If occurence = Cov_term Then
                    DeathBenefitFactor_IL(occurence) = Deaths_IL(occurence) * SumAssuredBasic(occurence) / premBasic
                    BenefitOutgo_IL(occurence) = Deaths_IL(occurence) + InForceEOP_IL(occurence)
                    MaturityInForce_IL(occurence) = InForceEOP_IL(occurence)
                    DeathBenefitFactor(occurence) = DeathReserveBasis(occurence) * SumAssuredBasic(occurence) / premBasic
                    BenefitOutgo(occurence) = DeathReserveBasis(occurence) + MaturityReserveBasis(occurence)
                    MaturityInForce(occurence) = InForceEOP(occurence)
                ElseIf occurence < Cov_term Then
                    DeathBenefitFactor_IL(occurence) = Deaths_IL(occurence) * SumAssuredBasic(occurence) / premBasic
                    BenefitOutgo_IL(occurence) = Deaths_IL(occurence)
                    DeathBenefitFactor(occurence) = DeathReserveBasis(occurence) * SumAssuredBasic(occurence) / premBasic
                    BenefitOutgo(occurence) = DeathReserveBasis(occurence)
                End If

                PremiumInForce(occurence) = ModalPremiumDue(occurence) * InForceBOP(occurence)

                ' Admin expense is 1.5% of annual premium a year, charged monthly for the first 36
                ' months and zero after that; a 20,000 premium gives 25 a month.
                If occurence <= hurdle_period Then
                    monthlyAdminExpense = minumguaranteedinterest_yearone / 12 * annualPremium
                    monthlyAdminExpenseIL = beginYear / 12 * annualPremium
                Else
                    monthlyAdminExpense = 0
                    monthlyAdminExpenseIL = 0
                End If

                ' Month 1 also carries the one-off amounts set above. Later months carry only
                ' commission and admin expense.
                If occurence = 1 Then
                    ExpenseOutgo(occurence) = Reg_Bonus + Loyalty_SA_Death + Loyalty_SA_Maturity + Commission(occurence) + monthlyAdminExpense
                ElseIf occurence <= Cov_term Then
                    ExpenseOutgo(occurence) = Commission(occurence) + monthlyAdminExpense
                End If

                ' Once the policy year passes the premium term, survival benefit is 1% of
                ' Loyalty_as_SA each month, weighted by lives in force; for a 5-year term this
                ' starts at month 61. The per-policy figure is simply that 1%.
                If PolicyYear(occurence) > CADV_WP_MIN_PREM Then
                    SurvivalBenefitPaid(occurence) = Loyalty_as_SA * survivalBenefitRate * InForceBOP(occurence)
                    SurvivalBenefitPerPolicy(occurence) = SurvivalBenefitPaid(occurence) / InForceBOP(occurence)
                Else
                    SurvivalBenefitPaid(occurence) = 0
                    SurvivalBenefitPerPolicy(occurence) = 0
                End If
            Next

            ' Scenario 10 uses a fixed return for each asset class, with the fifth set to the
            ' first plus 5.35%. Any other scenario puts scenario / 100 in every class, so 8 gives
            ' 8% throughout.
            scenario = iscenario
            ReDim AssetReturns(4)
            ' The weights sum to 1, so equal class returns give that same return as the weighted
            ' yield.
            AssetMix = New Double() {0.1, 0.45, 0.22, 0.03, 0.2}

            If scenario = 10 Then
                AssetReturns(0) = 0.0862
                AssetReturns(1) = 0.0912
                AssetReturns(2) = 0.0957
                AssetReturns(3) = 0.0722
                AssetReturns(4) = AssetReturns(0) + 0.0535
            Else
                AssetReturns(0) = scenario / 100
                AssetReturns(1) = scenario / 100
                AssetReturns(2) = scenario / 100
                AssetReturns(3) = scenario / 100
                AssetReturns(4) = scenario / 100
            End If

            ' The weighted return less 0.1%, turned into a monthly compounding rate. Scenario 8
            ' gives 0.079 a year, about 0.00636 a month.
            grossYield = sumProduct(AssetReturns, AssetMix) - GMB_fact1
            monthlyYield = (1 + grossYield) ^ (1 / 12) - 1
            baseReturn = AssetReturns(0)
            ' netGrowthRate drives the inflation of the policy charge. It is floored at 0, so a
            ' first-class return of 1.33% or less leaves the charge flat.
            netGrowthRate = Math.Max(baseReturn - FC_fact, 0)
            additionalIncome = 0
            annuityFactor = 17.81
            annuityRate = 1 / annuityFactor
            equityReturn = AssetReturns(0) * 0.7
            ' A blend of 20% of an annuity-based rate (80% of 1/17.81) and 80% of 70% of the first
            ' class return. Scenario 10 gives 0.16 × 0.05615 + 0.8 × 0.06034 ≈ 0.0573. Only
            ' scenario 10 reaches the branch below that uses this value.
            bonusEarningRate = Bon_Opt * 0.8 * annuityRate + (1 - Bon_Opt) * equityReturn
            bonusAdjustment = -0.000144282987085902

            ' Second pass: rolls the fund forward month by month. Each month reads the previous
            ' month's FundAfterTransfer, AccruedBonus and CumulativeSurvivalBenefit, so the months
            ' must be processed in order.
            For monthNo = 1 To totalPremium
                If monthNo = 1 Then
                    firstMonthFlag = 1
                Else
                    firstMonthFlag = 0
                End If

                ' The annual 0.3% charge as a monthly rate, about 0.00025, the same in every
                ' month.
                monthlyGMBCharge = 1 - (1 - GMBfact2 - Def_charges_IL) ^ (1 / 12)

                ' Equal first and fifth returns mark a flat scenario. Scenarios 8, 6 and 4 get
                ' fixed reserve rates, and any other flat scenario keeps the previous reserveRate,
                ' which starts at 0. Scenario 10 takes bonusEarningRate less 0.25% plus 0.0144%,
                ' about 0.0549.
                If AssetReturns(0) = AssetReturns(4) Then
                    If scenario = 8 Then
                        reserveRate = 0.0455
                    ElseIf scenario = 6 Then
                        reserveRate = 0.0395
                    ElseIf scenario = 4 Then
                        reserveRate = 0.0255
                    End If
                Else
                    reserveRate = bonusEarningRate - Mort_loace_factor - bonusAdjustment
                End If

                ' The reserve rate as a monthly rate for discounting in Res. It matters only in
                ' month 1, when ReserveFactor is filled.
                monthlyReserveRate = (1 + reserveRate) ^ (1 / 12) - 1
                netGrowthRate = Math.Max(baseReturn - FC_fact, 0)

                ' After month 1 the policy charge grows by one month of netGrowthRate each month,
                ' so month m pays (1 + g)^((m − 1)/12) times its base charge; with g = 6.67%,
                ' month 13 pays 1.0667 times its year-2 charge. The opening fund is 0 in month 1
                ' and the previous month's fund after transfers after that.
                If monthNo = 1 Then
                    expenseInflation = 1
                    inflatedCharge = MonthlyPolicyCharge(monthNo) * expenseInflation
                    TotalCharge(monthNo) = ExpenseOutgo(monthNo) + inflatedCharge
                    FundBOP(monthNo) = 0
                ElseIf monthNo <= Cov_term Then
                    expenseInflation *= 1 + ((1 + netGrowthRate) ^ (1 / 12) - 1)
                    inflatedCharge = MonthlyPolicyCharge(monthNo) * expenseInflation
                    TotalCharge(monthNo) = ExpenseOutgo(monthNo) + inflatedCharge
                    FundBOP(monthNo) = FundAfterTransfer(monthNo - 1)
                End If

                ' Charges scale with lives in force at the start of the month, as premiums do.
                ChargeInForce(monthNo) = TotalCharge(monthNo) * InForceBOP(monthNo)
                ChargeDeduction(monthNo) = TotalCharge(monthNo) * InForceBOP(monthNo)

                ' Runs only in month 1 and fills ReserveFactor for every month. Before maturity,
                ' the factor is the value at the end of month m of the later IL outgo, divided by
                ' the IL survivors; in the maturity month it is 1. It needs BenefitOutgo_IL
                ' complete from the first pass and monthlyReserveRate set above.
                If firstMonthFlag = 1 And monthNo <= Cov_term Then
                    For futureMonth = monthNo To Cov_term
                        If futureMonth < Cov_term Then
                            ReserveFactor(futureMonth) = Res(BenefitOutgo_IL, futureMonth, Cov_term, "EOP", monthlyReserveRate) / InForceEOP_IL(futureMonth)
                        ElseIf futureMonth = Cov_term Then
                            ReserveFactor(futureMonth) = 1
                        Else
                            ReserveFactor(futureMonth) = 0
                        End If
                    Next
                End If

                ' Annual bonus rate in percent for each scenario. A scenario not listed keeps the
                ' previous value, which starts at 0.
                If iscenario = 10 Then
                    bonusRate = 5.25
                ElseIf iscenario = 6 Then
                    bonusRate = 0.125
                ElseIf iscenario = 8 Then
                    bonusRate = 3.4000000000000004
                ElseIf iscenario = 4 Then
                    bonusRate = 0
                End If

                ' The guaranteed benefit is the basic sum assured plus the bonus accrued to last
                ' month. The death benefit is at least 105% of premiums paid so far, so 40,000
                ' paid gives a floor of 42,000. After month 1 this first value only feeds
                ' ExcessFund below and is then replaced.
                If monthNo = 1 Then
                    GuaranteedBenefit(monthNo) = SumAssuredBasic(monthNo)
                    DeathBenefit(monthNo) = Math.Max(GuaranteedBenefit(monthNo), 1.05 * CumulativePremium(monthNo))
                    accumulatedBonus = 0
                ElseIf monthNo <= Cov_term Then
                    GuaranteedBenefit(monthNo) = SumAssuredBasic(monthNo) + AccruedBonus(monthNo - 1)
                    DeathBenefit(monthNo) = Math.Max(GuaranteedBenefit(monthNo), 1.05 * CumulativePremium(monthNo))
                End If

                If monthNo <= Cov_term Then
                    PremiumInForce(monthNo) = ModalPremiumDue(monthNo) * InForceBOP(monthNo)
                    ' Fund roll-forward: opening fund plus premiums, less charges and survival
                    ' benefits, then one month of investment return, less the GMB charge on the
                    ' fund after return. additionalIncome is 0, so the return is simply fund ×
                    ' monthlyYield.
                    FundBeforeReturn(monthNo) = FundBOP(monthNo) + PremiumInForce(monthNo) - ChargeDeduction(monthNo) - SurvivalBenefitPaid(monthNo)
                    InvestmentReturn(monthNo) = FundBeforeReturn(monthNo) * monthlyYield + additionalIncome * LoyaltyRate
                    GMBCharge(monthNo) = (FundBeforeReturn(monthNo) + InvestmentReturn(monthNo)) * monthlyGMBCharge
                    FundEOP(monthNo) = FundBeforeReturn(monthNo) + InvestmentReturn(monthNo) - GMBCharge(monthNo)
                    FundPerPolicy(monthNo) = FundEOP(monthNo) / InForceBOP(monthNo)
                    ' The per-policy fund above the guaranteed benefit, kept net of the combined
                    ' charge rate. An excess of 1,000 keeps 1,000 × 0.77832 = 778.32.
                    ExcessFund(monthNo) = Math.Max(FundPerPolicy(monthNo) - GuaranteedBenefit(monthNo), 0) * (1 - OC_IL_CF)

                    'Money back
                    If (monthNo Mod 12 = 0) Then
                        ' At each anniversary the year's net excess goes to the slot for that
                        ' year, so month 24 fills slot 2.
                        Money_back_amount(CInt(monthNo / 12)) = ExcessFund(monthNo)
                    End If

                    ' The order matters: ExcessFund reads the guaranteed benefit before the excess
                    ' is added, and the death benefit then uses the version with the excess
                    ' included. Month 1 keeps the values without the excess.
                    If Not (monthNo = 1) Then
                        GuaranteedBenefit(monthNo) = SumAssuredBasic(monthNo) + AccruedBonus(monthNo - 1) + ExcessFund(monthNo)
                        DeathBenefit(monthNo) = Math.Max(GuaranteedBenefit(monthNo), 1.05 * CumulativePremium(monthNo))
                    End If

                    ' The death payout adds back the charge part of the excess, ExcessFund / (1 −
                    ' c) × c with c = 0.22168, which turns a net 778.32 into 221.68. From month 2,
                    ' where the net excess is already in the death benefit, deaths therefore
                    ' receive the whole gross excess.
                    DeathOutgo(monthNo) = (DeathBenefit(monthNo) + ExcessFund(monthNo) / (1 - OC_IL_CF) * OC_IL_CF) * Deaths(monthNo)
                    FundAfterDeath(monthNo) = FundEOP(monthNo) - DeathOutgo(monthNo)
                    ' Dividing by InForceBOP − Deaths gives the figure per surviving policy.
                    FundAfterDeathPerPolicy(monthNo) = FundAfterDeath(monthNo) / (InForceBOP(monthNo) - Deaths(monthNo))
                End If

                ' A bonus is declared on every anniversary within the term; K_factor 1 means this
                ' starts from the first anniversary.
                If monthNo Mod 12 = 0 And monthNo <= Cov_term And monthNo / 12 >= K_factor Then
                    bonusDeclared = 1
                Else
                    bonusDeclared = 0
                End If

                If bonusDeclared = 1 Then
                    BonusRateDeclared(monthNo) = bonusRate
                End If

                ' The bonus compounds: the rate applies to Loyalty_as_SA plus the bonus already
                ' accrued. At 5.25% on 100,000, month 12 gives 5,250 and month 24 gives 105,250 ×
                ' 5.25% ≈ 5,525.63. Between anniversaries bonusDeclared is 0, so the amount is 0
                ' and the total stays the same.
                If monthNo < 12 Then
                    accumulatedBonus = 0
                    bonusAmount = 0
                Else
                    bonusAmount = (Loyalty_as_SA + AccruedBonus(monthNo - 1)) * BonusRateDeclared(monthNo) / 100 * bonusDeclared
                    accumulatedBonus += bonusAmount
                End If

                AccruedBonus(monthNo) = accumulatedBonus

                ' Stays at zero through the last month of the premium term, then adds each month's
                ' per-policy survival benefit to the previous month's total.
                If monthNo <= CADV_WP_MIN_PREM * 12 Then
                    CumulativeSurvivalBenefit(monthNo) = 0
                Else
                    CumulativeSurvivalBenefit(monthNo) = CumulativeSurvivalBenefit(monthNo - 1) + SurvivalBenefitPaid(monthNo) / InForceBOP(monthNo)
                End If

                ' Transfers arise only in anniversary months, when bonusAmount is nonzero. The
                ' declared bonus is scaled by ReserveFactor, grossed up, and its OC or NII share
                ' is taken for the surviving lives.
                TransferOC(monthNo) = bonusAmount * ReserveFactor(monthNo) / (1 - OC_IL_CF) * OC_charge * (InForceBOP(monthNo) - Deaths(monthNo))
                TransferNII(monthNo) = bonusAmount * ReserveFactor(monthNo) / (1 - NII_IL_CF) * NII_IL_CF * (InForceBOP(monthNo) - Deaths(monthNo))
                TransferOCPerPolicy(monthNo) = TransferOC(monthNo) / (InForceBOP(monthNo) - Deaths(monthNo))
                TransferNIIPerPolicy(monthNo) = TransferNII(monthNo) / (InForceBOP(monthNo) - Deaths(monthNo))

                ' At maturity, the fund per survivor beyond Loyalty_as_SA, accrued bonus and the
                ' bonus transfers is surplus, floored at 0. OC_charge of it is transferred, then
                ' NII_IL_CF of the rest, and the remainder is paid as terminal bonus. A surplus of
                ' 1,000 gives 135.20, 86.48 and 778.32, which add back to 1,000.
                If monthNo = Cov_term Then
                    terminalSurplus = Math.Max(0, FundAfterDeathPerPolicy(monthNo) - Loyalty_as_SA - AccruedBonus(monthNo) - TransferOCPerPolicy(monthNo) - TransferNIIPerPolicy(monthNo))
                    TransferOC(monthNo) = TransferOC(monthNo) + terminalSurplus * OC_charge * (InForceBOP(monthNo) - Deaths(monthNo))
                    TransferNII(monthNo) = TransferNII(monthNo) + terminalSurplus * (1 - OC_charge) * NII_IL_CF * (InForceBOP(monthNo) - Deaths(monthNo))
                End If

                FundAfterTransfer(monthNo) = FundAfterDeath(monthNo) - TransferOC(monthNo) - TransferNII(monthNo)
                ' Per surviving policy at month end; FundAfterTransfer becomes next month's
                ' FundBOP.
                FundAfterTransferPerPolicy(monthNo) = FundAfterTransfer(monthNo) / InForceEOP(monthNo)

                ' The maturity outgo pays Loyalty_as_SA, accrued bonus and terminal bonus to the
                ' survivors. terminalBonusPercent is the terminal bonus's share of that outgo, set
                ' to 0 when the outgo is zero.
                If monthNo = Cov_term Then
                    terminalBonus = terminalSurplus * (1 - OC_charge) * (1 - NII_IL_CF)
                    MaturityOutgo(monthNo) = (Loyalty_as_SA + AccruedBonus(monthNo) + terminalBonus) * InForceEOP(monthNo)
                    If MaturityOutgo(monthNo) = 0 Then
                        terminalBonusPercent = 0
                    Else
                        terminalBonusPercent = terminalBonus * InForceEOP(monthNo) / MaturityOutgo(monthNo) * 100
                    End If
                Else
                    terminalBonus = 0
                    MaturityOutgo(monthNo) = 0
                End If

                ' Per-policy cash flows, with premiums negative: before maturity, premium and
                ' survival benefit; at maturity, the maturity amount as well. The guaranteed line
                ' leaves out accrued and terminal bonus.
                If monthNo < Cov_term Then
                    NetCashflowTotal(monthNo) = -ModalPremiumDue(monthNo) + SurvivalBenefitPerPolicy(monthNo)
                    NetCashflowGuaranteed(monthNo) = -ModalPremiumDue(monthNo) + SurvivalBenefitPerPolicy(monthNo)
                ElseIf monthNo = Cov_term Then
                    NetCashflowTotal(monthNo) = -ModalPremiumDue(monthNo) + (Loyalty_as_SA + AccruedBonus(monthNo) + terminalBonus) + SurvivalBenefitPerPolicy(monthNo)
                    NetCashflowGuaranteed(monthNo) = -ModalPremiumDue(monthNo) + Loyalty_as_SA + SurvivalBenefitPerPolicy(monthNo)
                End If
            Next

            '-----return function values in a single array-----
            Money_back_amount(0) = terminalBonus
            ' Slot 0 holds terminalBonus from the maturity month, which is the last iteration.
            ' Slots 1..Term hold each anniversary's net excess, including the one at the term.
            Return Money_back_amount
        Next
    End Function

    ''' <summary>
    ''' Present value of arr over the periods after st up to prd at rate intr: element st + j is
    ''' discounted j periods. "EOP" values at the end of period st; any other tag multiplies by (1 +
    ''' intr), removing one period of discount. st ≥ prd gives 0. For example, 10 in each of the
    ''' next two periods at 1% gives 10/1.01 + 10/1.0201 ≈ 19.70. The arguments are Object, so their
    ''' types are resolved at run time.
    ''' </summary>
    Public Shared Function Res(ByVal arr() As Double, ByVal st As Object, ByVal prd As Object, ByVal cf_occ As Object, ByVal intr As Object) As Double
        Dim NetCred() As Double
        Dim disc_val() As Double
        Dim j As Short

        If (st < prd) Then
            ' Index 0 of both arrays stays 0, so it adds nothing to sumProduct.
            ReDim NetCred(prd - st)
            ReDim disc_val(prd - st)

            For j = 1 To prd - st
                NetCred(j) = arr(st + j)
                disc_val(j) = 1 / ((1 + intr) ^ j)
            Next

            'Calling sumProduct function
            If (cf_occ = "EOP") Then
                Return sumProduct(NetCred, disc_val)
            Else
                Return sumProduct(NetCred, disc_val) * (1 + intr)
            End If
        Else
            Return 0
        End If
    End Function

    ''' <summary>
    ''' The rate depends only on premium term and whether iYEAR is 1; every channel gets the same
    ''' figures. Year 1 returns 0.1351, 0.1892 and 0.2705 for terms 5, 7 and 10, and 0.05 for any other
    ''' term; later years return 0.05.
    ''' </summary>
    Public Shared Function COMM(ByVal SALES_CHNL As String, ByVal iPPT As Integer, ByVal iYEAR As Integer) As Double
        ' Projection_ASENDIF passes "TIED", which falls to the final Else branch under each term,
        ' and it caps the year at 5 before calling.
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
                If (iYEAR = 1) Then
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
                If (iYEAR = 1) Then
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
        Return COMM
    End Function

    ''' <summary>
    ''' Sums pairwise products over the first array's length; the second array must be at least as
    ''' long or indexing fails, and an empty first array gives 0. With AssetMix this is a weighted
    ''' average of returns, and with discount factors it is a present value.
    ''' </summary>
    Public Shared Function sumProduct(ByVal BE_VAL() As Double, ByVal ASS_MIX() As Double) As Double
        Dim a As Short
        Dim temp_prod As Double
        Dim sumpro As Double = 0

        For a = 0 To BE_VAL.Length - 1
            temp_prod = BE_VAL(a) * ASS_MIX(a)
            sumpro += temp_prod
        Next
        Return sumpro
    End Function

    ''' <summary>
    ''' Rounds up to the next whole number. Math.Round gives the nearest integer (halves go to
    ''' even), and 1 is added if that result is below the input: 13/12 = 1.083 → 1 → 2, and 30/12 =
    ''' 2.5 → 2 → 3. A whole input comes back unchanged.
    ''' </summary>
    Public Function ExcelRound1(ByVal dblAmount As Double) As Integer
        Dim intAmount As Integer
        intAmount = CInt(Math.Round(dblAmount))
        If (dblAmount > intAmount) Then
            intAmount = intAmount + 1
        End If
        ExcelRound1 = intAmount
    End Function

    ''' <summary>
    ''' Builds the input from form fields, writes one header row into a copy of the empty tables,
    ''' runs generateEBI_CashAdvantage with 10 and 20, and opens the PDF that CreatePDF writes from
    ''' the dataset.
    ''' </summary>
    Public Overrides Sub EBI_Generate()
        Dim objEBIInput As New TradInputParameter
        Dim objEBIParameters As New EBIParameters
        ds = New DataSet
        Dim drNew As DataRow
        Dim infRate As Double

        ' Clone copies the table structure without rows, so the row added below becomes row 0; the
        ' New DataSet assigned above is replaced here.
        ds = create_dataSet.Clone     ''create_dataSet Return the function for the Dataset 
        objEBIInput.SAOption = Convert.ToDouble(cmbSAMult.Text)
        objEBIInput.Age = CInt(Age)
        objEBIInput.PremiumPaymentFrequencyDesc = cmbPODPaymentMode.Text.ToUpper
        objEBIInput.ModalPremium = Double.Parse(txtPODModalPremium.Text)
        objEBIInput.DeathBenefit = Convert.ToDouble(txtSumAssured.Text)
        objEBIInput.FirstName = FirstName
        objEBIInput.LastName = LastName
        objEBIInput.Gender = Gender

        If intPremiumFrequency = 1 Then
            infRate = 1
        ElseIf intPremiumFrequency = 2 Then
            infRate = 1.025
        Else
            infRate = 1.045
        End If


        ' The row is added empty; the With block then fills it through Rows(0).
        drNew = ds.Tables("EBIResponse").NewRow
        ds.Tables("EBIResponse").Rows.Add(drNew)

        With ds.Tables("EBIResponse")
            .Rows(0).Item("FirstName") = objEBIInput.FirstName
            .Rows(0).Item("LastName") = objEBIInput.LastName
            .Rows(0).Item("DateOfBirth") = Format(DateOfBirth, "dd-MMM-yyyy")
            .Rows(0).Item("ChildAge") = childAge
            .Rows(0).Item("PremiumPaymentMode") = objEBIInput.PremiumPaymentFrequencyDesc
            .Rows(0).Item("Gender") = Gender
            ' PPT2, Term_1, Staff, AgeProof and the success code are fixed values, written
            ' whatever was entered on the form.
            .Rows(0).Item("PPT2") = 10
            .Rows(0).Item("PolicyTerm") = objEBIInput.Term
            .Rows(0).Item("MaritalStatus") = MaritalStatus
            .Rows(0).Item("Age") = Age
            .Rows(0).Item("Staff") = False
            .Rows(0).Item("AgeProof") = 0
            .Rows(0).Item("Term_1") = 20
            .Rows(0).Item("ErrorCode") = "E00"
            .Rows(0).Item("ErrorMessage") = "Success"
        End With
        Call generateEBI_CashAdvantage(objEBIInput, 10, 20)
        ' AcceptChanges marks the filled rows as unchanged before the dataset goes to CreatePDF.
        ds.AcceptChanges()

        ' The wait cursor covers only creating and opening the PDF. Process.Start opens the
        ' returned path with the application the system associates with that file.
        Me.Cursor = Cursors.WaitCursor
        Dim strPath As String
        strPath = CreatePDF(ds)
        System.Diagnostics.Process.Start(strPath)
        Me.Cursor = Cursors.Default

    End Sub

    ''' <summary>
    ''' Empty illustration tables that EBI_Generate clones and fills: those of the traditional
    ''' plans, with the annuity amounts as the last benefit columns.
    ''' </summary>
    Function create_dataSet() As DataSet
        Dim dsSchema As DataSet = SaveProductRows.TradEbiTables()
        ' The two columns are added only to BenefitDetails, on top of the shared schema.
        dsSchema.Tables("BenefitDetails").Columns.Add("annuityAmount_10", GetType(Object))
        dsSchema.Tables("BenefitDetails").Columns.Add("annuityAmount_6", GetType(Object))
        Return dsSchema
    End Function
End Class
