' Projects one insured life month by month over the policy term under a chosen return scenario,
' and returns a per-year array of fund excess over a guaranteed floor, with a residual loyalty
' amount in slot 0. Projection_ASENDIF works in two passes over the months. The first pass builds
' in-force counts, deaths, premiums, commissions, expense outgo and post-payment-term payouts. The
' second pass rolls a fund forward with interest, charges, death claims and loyalty bonus
' declarations, reading first-pass arrays at any month. Res discounts future exits to month
' values, sumProduct blends the five asset rates, COMM supplies commission rates, and ExcelRound1
' turns a month number into a policy year.
Imports LAProducts.Utils

Partial Public Class CashrichWealthSolution
    Inherits Product

#Region "ASENDIF Projection"
    Public Function Projection_ASENDIF(ByVal EBIInput As TradInputParameter, ByVal iscenario As Integer) As Double()

        Dim ii As Short
        Dim dblProductProjTermInYrs As Double = 1
        Dim dblCalcProjTerm As Double = 1
        ' Both terms are 1, so the start year is 1 and the loop below runs from 1 to 1+1-1, a
        ' single pass; the Return inside the body also ends the function in that pass.
        Dim dblStartYear As Double = If(dblProductProjTermInYrs = dblCalcProjTerm, 1, dblProductProjTermInYrs)
        For ii = dblStartYear To dblStartYear + dblCalcProjTerm - dblProductProjTermInYrs

            '*** Setting Global Assumptions
            Dim dblLAPolicyCount As Double = 1
            Dim dblLXFactor As Double = 1
            Dim dblSA_MULTIPLE As Integer = EBIInput.saMultiple

            Dim dblLA_AttainedAge As Integer = EBIInput.Age
            ' The projection horizon is counted in months, so a 10-year term gives 120 monthly
            ' steps and arrays bounded at 120.
            Dim dblLA_PolicyTerm As Double = EBIInput.Term * 12
            Dim dblProductProjTerm As Double = dblLA_PolicyTerm

            Dim intLA_ProjTermInYrs As Integer = EBIInput.Term

            Dim intLA_PPT As Integer = EBIInput.PremiumPaymentTerm

            ' Premium-paying months; premiums are due only up to this month in the schedule built
            ' in the first pass.
            Dim dblLA_PPTinMonths As Integer = intLA_PPT * 12

            Dim dblPremYear As Double
            Dim dblLifeAnnPrem As Double
            Dim dblSAPostWOPRider As Double
            Dim dblLoyaltyApplicableYear As Double
            Dim dblFixedFundShare As Double
            Dim dblPremFreq As Double
            Dim dblBonusToReinvest As Double
            Dim dblAnnualMgmtCharge As Double
            Dim dblLoyaltyProjPerc As Double
            Dim dblLoyaltyIntRate As Double
            Dim dblProjMortality As Double
            Dim dblSurrRate As Double

            Dim dblGuarBenefit As Double

            ' Both values are the modal premium times payments per year, an annualised premium;
            ' for example 10,000 paid twice a year gives 20,000. The sum assured set just below is
            ' the SA multiple times this same annual figure.
            dblPremYear = modalPremiumCA * intPremiumFrequency

            dblLifeAnnPrem = modalPremiumCA * intPremiumFrequency

            'For Numbering
            'Loading Assumptions--------------------------
            dblSAPostWOPRider = EBIInput.saMultiple * modalPremiumCA * intPremiumFrequency
            ' Bonuses can be declared from the first anniversary onward, because the anniversary
            ' test requires month/12 to be at least this value.
            dblLoyaltyApplicableYear = 1
            dblFixedFundShare = 0.2
            dblPremFreq = intPremiumFrequency

            Dim dblLoyaltyPercFixed As Double

            Dim dblTargetROP_P As Double
            Dim dblTargetROP_Y As Double

            Dim strCommType As String

            Dim dblMissedPPtus56 As Double

            Dim dblPPTConst As Double

            Dim dblMissedPPT As Double

            Dim dblInterstPayoutRateOrdAnnYrs As Double
            Dim dblIntPayoutRatePayable As Double
            Dim dblLoadingOnSP As Double
            dblMissedPPtus56 = 0.001
            dblMissedPPT = 0.0025
            dblLoyaltyPercFixed = 0.1352
            dblTargetROP_P = 0.1
            ' The yield-side share is 0.1352 + (1 - 0.1352) × 0.1 = 0.22168, so 0.77832 of any
            ' excess over the floor is credited and 0.22168 is retained. 0.1352 + 0.8648 × 0.1 +
            ' 0.8648 × 0.9 adds back to 1, which is how the residual split at maturity is built.
            dblTargetROP_Y = dblLoyaltyPercFixed + (1 - dblLoyaltyPercFixed) / (1 / dblTargetROP_P)

            Dim dblIGR As Double
            dblIGR = 0.0133
            dblLoyaltyProjPerc = 0.0029
            dblProjMortality = 0.003
            dblSurrRate = 0#
            dblAnnualMgmtCharge = 0.029
            dblInterstPayoutRateOrdAnnYrs = 0.064

            dblLoyaltyIntRate = 1
            Dim dblSetPremPayTerm As Double
            Select Case intLA_PPT
                Case 5
                    dblSetPremPayTerm = 2
                Case 7
                    dblSetPremPayTerm = 3
                Case 10
                    dblSetPremPayTerm = 4
                Case Else
                    dblSetPremPayTerm = 5

            End Select

            ' With the channel "TIED", COMM takes its final Else branches; every channel branch
            ' there returns the same rate for a given term and year.
            strCommType = "TIED"
            dblLoadingOnSP = 0.01
            dblPPTConst = intLA_PPT

            'Naming
            Dim dblPremInv(EBIInput.Term) As Double
            ' Each array's upper bound is the term in months, so months fill indices 1..N and
            ' index 0 is never written; dblPremInv above is bounded by the term in years instead.
            Dim dblAttAge(dblProductProjTerm) As Double
            Dim dblPremFundIntPayoutAmt(dblProductProjTerm) As Double
            Dim dblStatisticalFund(dblProductProjTerm) As Double
            Dim dblStatisticalFundOpt2(dblProductProjTerm) As Double
            Dim dblDeathBenefit(dblProductProjTerm) As Double
            Dim dblLAAnnualPremiumOpt12(dblProductProjTerm) As Double
            Dim dblNCPremiums(dblProductProjTerm) As Double
            Dim dblPremFund(dblProductProjTerm) As Double
            Dim dblBookCashValue(dblProductProjTerm) As Double
            Dim dblPremFundExcess(dblProductProjTerm) As Double
            Dim dblInvFund(dblProductProjTerm) As Double
            Dim dblInvFundExcess(dblProductProjTerm) As Double
            Dim dblComm_ANNPREM(dblProductProjTerm) As Double
            Dim dblCommComm(dblProductProjTerm) As Double
            Dim dblInvFundIntPayoutAmt(dblProductProjTerm) As Double
            Dim dblAllPremiums(dblProductProjTerm) As Double
            Dim dblPremFundIntProj(dblProductProjTerm) As Double
            Dim dblClaimCount(dblProductProjTerm) As Double
            Dim dblInvFundIntProjOpt12(dblProductProjTerm) As Double
            Dim dblPremFundIntProjOpt12(dblProductProjTerm) As Double
            Dim dblAdjLoyaltyBonusOpt12(dblProductProjTerm) As Double
            Dim dblCADBApproach1(dblProductProjTerm) As Double
            Dim dblRiskPremiumLA(dblProductProjTerm) As Double
            Dim dblPolicyCount(dblProductProjTerm) As Double
            Dim dblPartialLoyaltyBonusOpt2(dblProductProjTerm) As Double
            Dim dblClosingPartialLoyaltyBonusOpt2(dblProductProjTerm) As Double
            Dim dblAdjLoyaltyBonusOpt2(dblProductProjTerm) As Double
            Dim dblPremiumFundEnd(dblProductProjTerm) As Double
            Dim dblPremiumFundBeg(dblProductProjTerm) As Double
            Dim dblPremBasedFund(dblProductProjTerm) As Double
            Dim dblRiskCharges(dblProductProjTerm) As Double
            Dim dblPremFundExcessPV(dblProductProjTerm) As Double
            Dim dblFloorAdjusted(dblProductProjTerm) As Double
            Dim dblInvFundBeg(dblProductProjTerm) As Double
            Dim dblInvFundMIR(dblProductProjTerm) As Double
            Dim dblInvFundDecrement(dblProductProjTerm) As Double
            Dim dblInvFundEnd(dblProductProjTerm) As Double
            Dim dblPremFundOpt12(dblProductProjTerm) As Double
            Dim dblLoyaltyBonus(dblProductProjTerm) As Double
            Dim dblLoyaltyPercFixedProj(dblProductProjTerm) As Double
            Dim dblLoyaltyRateonLA(dblProductProjTerm) As Double
            Dim dblLoyaltyIntRateOpt2(dblProductProjTerm) As Double
            Dim dblLoyaltyRateonPrem(dblProductProjTerm) As Double
            Dim dblPartialLoyalty(dblProductProjTerm) As Double
            Dim dblClosingLoyaltyOpt2(dblProductProjTerm) As Double
            Dim dblParaQ(dblProductProjTerm) As Double
            Dim dblMIRProj(dblProductProjTerm) As Double
            Dim dblProjMIR(dblProductProjTerm) As Double
            Dim dblPremFundMIR(dblProductProjTerm) As Double
            Dim dblProfitPerLA(dblProductProjTerm) As Double
            Dim dblLoyaltyProj(dblProductProjTerm) As Double
            Dim dblStatisticalLossLA(dblProductProjTerm) As Double
            Dim dblLoyaltyBonusProjOpt2(dblProductProjTerm) As Double
            Dim dblloyaltyBonusProjOpt12(dblProductProjTerm) As Double
            Dim dblLoyaltyPercentage(dblProductProjTerm) As Double
            Dim dblFundValuePerPolicy(dblProductProjTerm) As Double
            Dim dblExcessFloor(dblProductProjTerm) As Double

            Dim intGender As Short
            Dim intBirthAge As Integer
            Dim intTermVal As Integer
            If EBIInput.Gender.ToUpper = "MALE" Then
                intGender = 1
            Else
                intGender = -1
            End If

            If EBIInput.Gender.ToUpper = "MALE" Then
                intBirthAge = EBIInput.Age
            Else
                ' Non-male lives are taken two years younger. This uses EBIInput.Age.
                intBirthAge = EBIInput.Age - 2
            End If

            ' Picks the row for the rate-table lookups from the SA multiple and premium term,
            ' after raising the age to a floor. Example: multiple 7, term 10, age 50 gives 50 - 45
            ' + 161 + 32 = 198; multiple 10, term "7", age 30 gives 81. Any other multiple leaves
            ' the row at 0.
            If EBIInput.saMultiple = 10 Then
                ' PremiumPaymentTerm is compared with the strings "5" and "7", so these tests rely
                ' on Visual Basic's implicit conversion between the numeric term and the string.
                If EBIInput.PremiumPaymentTerm = "5" Then
                    intBirthAge = IIf(intBirthAge < 3, 3, intBirthAge)
                    intTermVal = intBirthAge - 3
                ElseIf EBIInput.PremiumPaymentTerm = "7" Then
                    intBirthAge = IIf(intBirthAge < 1, 1, intBirthAge)
                    intTermVal = intBirthAge + (51)
                Else
                    intBirthAge = IIf(intBirthAge < 0, 0, intBirthAge)
                    intTermVal = intBirthAge + (106)
                End If
            ElseIf EBIInput.saMultiple = 7 Then
                If EBIInput.PremiumPaymentTerm = "5" Then
                    intBirthAge = IIf(intBirthAge <= 45, 45, intBirthAge)
                    intTermVal = intBirthAge - 45 + (161)
                ElseIf EBIInput.PremiumPaymentTerm = "7" Then
                    intBirthAge = IIf(intBirthAge <= 45, 45, intBirthAge)
                    intTermVal = intBirthAge - 45 + (161 + 16)
                Else
                    intBirthAge = IIf(intBirthAge <= 45, 45, intBirthAge)
                    intTermVal = intBirthAge - 45 + (161 + 32)
                End If
            End If

            Dim objEBIParameters As New EBIParameters

            Dim dblQ As Double
            ' The value read for this row at column 9 is multiplied by the annual premium to give
            ' the guaranteed benefit. That benefit drives the post-term payouts, bonus
            ' declarations and maturity value below.
            dblQ = objEBIParameters.getValueForDArray("CADV_ImpGMBRateTab", intTermVal, 9)

            dblGuarBenefit = dblQ * dblLifeAnnPrem

            Dim dblMaturityVal As Double
            dblMaturityVal = objEBIParameters.getValueForDArray("CADV_ImpGMBRateTab", intTermVal, 13)

            Dim dblSetupCost As Double
            If intLA_PPT = 5 Then
                dblSetupCost = 40000
            ElseIf intLA_PPT = 7 Then
                dblSetupCost = 35000
            Else
                dblSetupCost = 15000
            End If

            Dim dblFixedExpense As Double
            dblFixedExpense = 2618

            Dim dblPremExpense As Double
            ' The premium expense is 32.2% of the annual premium, and the SA expense is 0.02% of
            ' the sum assured; both are charged only in month 1 through dblRiskPremiumLA.
            dblPremExpense = 0.322 * dblLifeAnnPrem

            Dim dblSAExpense As Double
            dblSAExpense = 0.0002 * dblSAPostWOPRider

            Dim dblDeathRate As Double
            dblDeathRate = 280.593742285467

            Dim dblExpenseRate As Double
            ' Charged monthly at 1.5%/12 of the annual premium for the first dblExpenseMonths (36)
            ' months only.
            dblExpenseRate = 0.015

            Dim dblDeathExpenseRate As Double
            dblDeathExpenseRate = 0.017

            Dim dblTotalMonths As Double
            dblTotalMonths = 303

            Dim mthchk As Double
            mthchk = dblTotalMonths / 12

            Dim dblExpenseMonths As Double
            dblExpenseMonths = 36

            '***Start Year Loop
            Dim intProjYr As Integer

            ' The loop is labelled a year loop but steps through months 1..N; the policy year
            ' comes from ExcelRound1(month/12), which acts as a ceiling: month 12 is year 1, month
            ' 13 is year 2.
            For intProjYr = 1 To dblProductProjTerm
                dblAttAge(intProjYr) = ExcelRound1(intProjYr / 12)

                dblPremFundIntPayoutAmt(intProjYr) = intProjYr

                Dim Yr As Integer = ExcelRound1(intProjYr / 12)

                Dim Yr1 As Integer = ExcelRound1((intProjYr + 1) / 12)

                ' The mortality lookup age is the adjusted entry age plus the current policy year,
                ' so the rate moves up one age at each anniversary.
                Dim varageq As Integer = intBirthAge + Yr

                Dim TradqX As Double
                TradqX = objEBIParameters.getValueForDArray("CADV_MORTALITY", varageq, 1)

                Dim dblStatisticalMortalityLA As Double
                Dim dblStatisticalMortalityLALRCT As Double

                ' Converts the annual rate to monthly as 1 - (1 - q)^(1/12). Policy year 1 uses
                ' 100% of q on the best-estimate basis and 110% on the second (LRCT) basis; later
                ' years use 75% and 85%.
                If Yr = 1 Then

                    dblStatisticalMortalityLA = (1 - (1 - (TradqX * 1)) ^ (1 / 12)) * dblLXFactor

                    dblStatisticalMortalityLALRCT = (1 - (1 - (TradqX * 1.1)) ^ (1 / 12)) * dblLXFactor
                Else
                    dblStatisticalMortalityLA = (1 - (1 - (TradqX * 0.75)) ^ (1 / 12)) * dblLXFactor

                    dblStatisticalMortalityLALRCT = (1 - (1 - (TradqX * 0.85)) ^ (1 / 12)) * dblLXFactor
                End If

                ' Month 1 starts with one policy in force on each basis, and later months start
                ' with the previous month's survivors. The fund pass therefore reads these as
                ' expected policy counts.
                If intProjYr = 1 Then
                    dblStatisticalFund(intProjYr) = 1
                    dblStatisticalFundOpt2(intProjYr) = 1
                Else

                    dblStatisticalFund(intProjYr) = dblPremFundExcess(intProjYr - 1)
                    dblStatisticalFundOpt2(intProjYr) = dblInvFundExcess(intProjYr - 1)
                End If

                Dim varage As Double = dblAttAge(intProjYr)

                Dim dblDeathBenefitRate As Double
                ' The death-cost rate steps down by policy year (years 1, 2, 3, then a flat rate)
                ' and is charged per month as a twelfth of the annual rate.
                If varage = 1 Then
                    dblDeathBenefitRate = 280.593742285467
                ElseIf varage = 2 Then
                    dblDeathBenefitRate = 269.164921865611
                ElseIf varage = 3 Then
                    dblDeathBenefitRate = 251.547600917222
                Else
                    dblDeathBenefitRate = 236.887022556857
                End If
                dblDeathBenefit(intProjYr) = dblDeathBenefitRate / 12

                Dim premiumDue As Integer
                ' And binds tighter than Or, so this reads (month Mod (12/freq) = 1 And month <
                ' PPT months) Or (freq = 12 And month <= PPT months). Annual payment on a 5-year
                ' term gives months 1, 13, 25, 37 and 49. With monthly payment Mod 1 is never 1,
                ' so the second clause marks every month up to 60.
                If intProjYr Mod (12 / dblPremFreq) = 1 And intProjYr < dblLA_PPTinMonths Or dblPremFreq = 12 And intProjYr <= dblLA_PPTinMonths Then
                    premiumDue = 1
                Else
                    premiumDue = 0
                End If

                ' One instalment, the annual premium divided by the frequency, in due months and
                ' zero otherwise; dblPremFund then accumulates the premiums paid so far.
                dblLAAnnualPremiumOpt12(intProjYr) = (dblLifeAnnPrem / dblPremFreq) * premiumDue
                dblNCPremiums(intProjYr) = (dblLifeAnnPrem / dblPremFreq) * premiumDue

                If intProjYr = 1 Then
                    dblPremFund(intProjYr) = dblNCPremiums(intProjYr)
                Else
                    dblPremFund(intProjYr) = dblNCPremiums(intProjYr) + dblPremFund(intProjYr - 1)
                End If

                dblBookCashValue(intProjYr) = dblStatisticalFund(intProjYr) * dblStatisticalMortalityLA
                dblPremFundExcess(intProjYr) = dblStatisticalFund(intProjYr) - dblBookCashValue(intProjYr)
                dblInvFund(intProjYr) = dblStatisticalFundOpt2(intProjYr) * dblStatisticalMortalityLALRCT
                dblInvFundExcess(intProjYr) = dblStatisticalFundOpt2(intProjYr) - dblInvFund(intProjYr)
                ' The commission rate comes from COMM with the policy year capped at 5. For a
                ' 7-year term it is 0.1892 of each instalment in year 1 and 0.05 afterwards.
                dblComm_ANNPREM(intProjYr) = (COMM(strCommType, intLA_PPT, Math.Min(Yr, 5))) * dblLAAnnualPremiumOpt12(intProjYr)
                dblCommComm(intProjYr) = COMM(strCommType, intLA_PPT, Math.Min(Yr, 5)) * dblLifeAnnPrem / dblPremFreq * premiumDue
                ' Every month carries the sum assured (SA multiple × annual premium), so the × SA
                ' / SA terms below leave the death count unchanged.
                dblAllPremiums(intProjYr) = dblSAPostWOPRider

                ' Claim counts are LRCT deaths each month, plus the whole surviving LRCT count in
                ' the final month, so they represent every exit. Res discounts these exits in the
                ' fund pass.
                If intProjYr = dblLA_PolicyTerm Then

                    dblPremFundIntProj(intProjYr) = dblInvFund(intProjYr) * dblAllPremiums(intProjYr) / dblSAPostWOPRider
                    dblClaimCount(intProjYr) = dblInvFund(intProjYr) + dblInvFundExcess(intProjYr)
                    dblPartialLoyaltyBonusOpt2(intProjYr) = dblInvFundExcess(intProjYr)
                    dblInvFundIntProjOpt12(intProjYr) = dblPremFundIntProjOpt12(intProjYr) * dblAllPremiums(intProjYr) / dblSAPostWOPRider
                    dblAdjLoyaltyBonusOpt12(intProjYr) = dblPremFundIntProjOpt12(intProjYr) + dblClosingPartialLoyaltyBonusOpt2(intProjYr)
                    dblAdjLoyaltyBonusOpt2(intProjYr) = dblPremFundExcess(intProjYr)
                ElseIf intProjYr < dblLA_PolicyTerm Then
                    dblPremFundIntProj(intProjYr) = dblInvFund(intProjYr) * dblAllPremiums(intProjYr) / dblSAPostWOPRider
                    dblClaimCount(intProjYr) = dblInvFund(intProjYr)
                    dblInvFundIntProjOpt12(intProjYr) = dblPremFundIntProjOpt12(intProjYr) * dblAllPremiums(intProjYr) / dblSAPostWOPRider
                    dblAdjLoyaltyBonusOpt12(intProjYr) = dblPremFundIntProjOpt12(intProjYr)
                End If

                ' Expected premium income for the month: the instalment due times the policies in
                ' force at its start.
                dblCADBApproach1(intProjYr) = dblLAAnnualPremiumOpt12(intProjYr) * dblStatisticalFund(intProjYr)

                Dim dblExpenseCharge As Double
                Dim dblDeathCharge As Double
                If intProjYr <= (dblExpenseMonths) Then
                    dblExpenseCharge = (dblExpenseRate / 12) * dblLifeAnnPrem
                    dblDeathCharge = (dblDeathExpenseRate / 12) * dblLifeAnnPrem
                Else
                    dblExpenseCharge = 0
                    dblDeathCharge = 0
                End If

                ' Per-policy outgo: month 1 carries the fixed expense (2618), premium and SA
                ' expenses, commission and the expense charge; later months to term carry only
                ' commission and the expense charge.
                If intProjYr = 1 Then
                    dblRiskPremiumLA(intProjYr) = dblFixedExpense + dblPremExpense + dblSAExpense + dblComm_ANNPREM(intProjYr) + dblExpenseCharge
                ElseIf intProjYr <= dblLA_PolicyTerm Then
                    dblRiskPremiumLA(intProjYr) = dblComm_ANNPREM(intProjYr) + dblExpenseCharge
                End If

                ' Once the policy year exceeds the premium term, each month pays 1% of the
                ' guaranteed benefit per policy in force. dblProfitPerLA divides back to that
                ' per-policy amount; before then both are zero.
                If dblAttAge(intProjYr) > dblPPTConst Then
                    dblPolicyCount(intProjYr) = dblGuarBenefit * dblLoadingOnSP * dblStatisticalFund(intProjYr)
                    dblProfitPerLA(intProjYr) = dblPolicyCount(intProjYr) / dblStatisticalFund(intProjYr)
                Else
                    dblPolicyCount(intProjYr) = 0
                    dblProfitPerLA(intProjYr) = 0
                End If

            Next intProjYr
            '****End of Year Loop

            Dim intCol As Integer
            intCol = iscenario

            Dim CommRate(4) As Double


            Dim BE(4) As Double

            ' The five weights add to 1.0, so a flat scenario rate passes through sumProduct
            ' unchanged; the trailing comments list other weight columns, and only the first
            ' column is used here.
            BE(0) = 0.1 'PSUIFUND	10%	9%	9%	8%	8%
            BE(1) = 0.45 'PSUEQUIIND	45%	20%	20%	0%	0%
            BE(2) = 0.22 'PSDEBTIND	22%	50%	50%	55%	55%
            BE(3) = 0.03 'PSMMKTIND	3%	15%	15%	32%	32%
            BE(4) = 0.2 'HBOND	20%	6%	6%	5%	5%

            ' Scenario 10 uses separate rates per asset class, with the fifth set at 0.0862 +
            ' 0.0535 = 0.1397. Any other value applies iscenario/100 to all five, so scenario 8
            ' gives 0.08 each.
            If intCol = 10 Then
                CommRate(0) = 0.0862
                CommRate(1) = 0.0912
                CommRate(2) = 0.0957
                CommRate(3) = 0.0722
                CommRate(4) = CommRate(0) + 0.0535

            Else
                CommRate(0) = intCol / 100
                CommRate(1) = intCol / 100
                CommRate(2) = intCol / 100
                CommRate(3) = intCol / 100
                CommRate(4) = intCol / 100

            End If


            Dim dblMIRFund As Double

            ' The blended fund return less 0.001 becomes a monthly rate. Scenario 8: 0.08 - 0.001
            ' = 0.079, monthly about 0.00636. Scenario 10: sumProduct is about 0.10082, giving
            ' 0.09982.
            dblMIRFund = sumProduct(CommRate, BE) - dblMissedPPtus56
            dblIntPayoutRatePayable = (1 + dblMIRFund) ^ (1 / 12) - 1
            Dim dblMaxIGR As Double

            dblMaxIGR = CommRate(0)

            Dim dblIGRFee As Double
            ' Indexation rate for the death cost: the first asset rate less 0.0133, never
            ' negative. Scenario 8 gives 0.0667 and scenario 4 gives 0.0267.
            dblIGRFee = Math.Max(dblMaxIGR - dblIGR, 0)

            Dim dblLoyaltyThreshold As Double
            dblLoyaltyThreshold = 0

            Dim dblAnnuityFactor As Double
            dblAnnuityFactor = 17.81
            Dim dblAnnuityRate As Double
            dblAnnuityRate = 1 / dblAnnuityFactor
            Dim dblEquityPart As Object
            dblEquityPart = CommRate(0) * 0.7
            Dim dblLoyaltyPercFixedFund As Object
            ' Blends an annuity yield (1/17.81 ≈ 0.05615 at 80%, on a 20% share) with 70% of the
            ' first asset rate on the other 80%. Scenario 10: 0.2 × 0.8 × 0.05615 + 0.8 × 0.7 ×
            ' 0.0862 ≈ 0.05726.
            dblLoyaltyPercFixedFund = dblFixedFundShare * 0.8 * dblAnnuityRate + (1 - dblFixedFundShare) * dblEquityPart
            Dim dblParaA As Double
            dblParaA = -0.000144282987085902

            Dim dblPremFundIntPayout As Double
            Dim dblAccumLoyaltyBonusAmt As Double
            Dim dblRemainingLoyalty As Double
            Dim dblLoyaltyBonusDOY As Double
            Dim dblResidualLoyalty As Double
            Dim dblCommDiff As Double
            Dim intProjMnth As Integer

            ' The second pass must follow the first: at month 1 it discounts claim counts for
            ' every later month, and each month reads in-force, deaths, outgo and payouts computed
            ' there.
            For intProjMnth = 1 To dblProductProjTerm

                Dim xi As Integer
                If intProjMnth = 1 Then
                    xi = 1

                Else
                    xi = 0

                End If

                Dim dblMonthlyMortality As Double
                ' An annual exit rate of 0.3% (mortality plus a zero surrender rate) becomes 1 -
                ' 0.997^(1/12) ≈ 0.00025 per month, applied to the fund.
                dblMonthlyMortality = 1 - (1 - dblProjMortality - dblSurrRate) ^ (1 / 12)
                Dim dblMIResideal As Double

                ' The first and fifth asset rates match only in the flat scenarios, which use
                ' fixed discount rates for 8, 6 and 4. Scenario 10 takes the blended fund yield
                ' less 0.0025 plus 0.000144, about 0.0549 annual.
                If CommRate(0) = CommRate(4) Then
                    If intCol = 8 Then
                        dblMIResideal = 0.0455
                    ElseIf intCol = 6 Then
                        dblMIResideal = 0.0395
                    ElseIf intCol = 4 Then
                        dblMIResideal = 0.0255
                    End If
                Else
                    dblMIResideal = dblLoyaltyPercFixedFund - dblMissedPPT - dblParaA
                End If
                Dim dblMIRFoL As Double ' MIR for Floor and Loyalty

                dblMIRFoL = (1 + dblMIResideal) ^ (1 / 12) - 1

                dblIGRFee = Math.Max(dblMaxIGR - dblIGR, 0)

                Dim dblIndexedDeathBenefit As Double
                ' The death-cost index starts at 1 and grows each later month by (1 +
                ' IGRFee)^(1/12), since 1 + ((1+f)^(1/12) - 1) equals (1+f)^(1/12); it lives
                ' outside the loop so it compounds.
                If intProjMnth = 1 Then
                    dblPremFundIntPayout = 1
                    dblIndexedDeathBenefit = dblDeathBenefit(intProjMnth) * dblPremFundIntPayout
                    dblPremiumFundEnd(intProjMnth) = dblRiskPremiumLA(intProjMnth) + dblIndexedDeathBenefit
                    dblPremiumFundBeg(intProjMnth) = 0

                ElseIf intProjMnth <= dblLA_PolicyTerm Then

                    dblPremFundIntPayout = dblPremFundIntPayout * (1 + ((1 + dblIGRFee) ^ (1 / 12) - 1))
                    dblIndexedDeathBenefit = dblDeathBenefit(intProjMnth) * dblPremFundIntPayout
                    dblPremiumFundEnd(intProjMnth) = dblRiskPremiumLA(intProjMnth) + dblIndexedDeathBenefit
                    ' The opening fund is last month's closing fund after loyalty charges, which
                    ' is why dblPartialLoyalty must be set before the next month runs.
                    dblPremiumFundBeg(intProjMnth) = dblPartialLoyalty(intProjMnth - 1)

                End If
                ' Per-policy outgo plus indexed death cost, scaled by policies in force, is the
                ' total charge deducted from the fund this month.
                dblPremBasedFund(intProjMnth) = dblPremiumFundEnd(intProjMnth) * dblStatisticalFund(intProjMnth)
                dblRiskCharges(intProjMnth) = (dblPremiumFundEnd(intProjMnth)) * dblStatisticalFund(intProjMnth)

                ' Runs once, at month 1, to fill a present-value factor for every month. It is
                ' each month's future exits discounted at the monthly floor rate per surviving
                ' LRCT policy. One month before term this is survivors/(1+r)/survivors = 1/(1+r),
                ' and at term it is 1.
                If xi = 1 And intProjMnth <= dblLA_PolicyTerm Then
                    Dim lpm As Integer
                    For lpm = intProjMnth To dblLA_PolicyTerm
                        If lpm < dblLA_PolicyTerm Then
                            dblPremFundExcessPV(lpm) = Res(dblClaimCount, lpm, dblLA_PolicyTerm, "EOP", dblMIRFoL) / dblInvFundExcess(lpm)
                        ElseIf lpm = dblLA_PolicyTerm Then
                            dblPremFundExcessPV(lpm) = 1
                        Else
                            dblPremFundExcessPV(lpm) = 0
                        End If
                    Next
                End If

                ' Bonus rates are in percent (divided by 100 below); the variable is declared
                ' outside the loop, so scenarios other than 10, 6, 8 and 4 keep its starting zero.
                If iscenario = 10 Then

                    dblLoyaltyBonusDOY = 5.25 'Loyalty Bonus Rate (Decalred on Event Anniversary) - [Regular Opt 1]
                ElseIf iscenario = 6 Then
                    dblLoyaltyBonusDOY = 0.125 'Loyalty Bonus Rate (Decalred on Event Anniversary) - [Regular Opt 1]
                ElseIf iscenario = 8 Then
                    dblLoyaltyBonusDOY = 3.4000000000000004 'Loyalty Bonus Rate (Decalred on Event Anniversary) - [Regular Opt 1]
                ElseIf iscenario = 4 Then
                    dblLoyaltyBonusDOY = 0
                End If

                ' The floor per policy is the sum assured plus bonuses accumulated to last month,
                ' but never below 105% of premiums paid so far. In month 1 it is simply max(SA,
                ' 1.05 × first instalment).
                If intProjMnth = 1 Then

                    dblLoyaltyPercentage(intProjMnth) = dblAllPremiums(intProjMnth)
                    dblLoyaltyProj(intProjMnth) = Math.Max(dblLoyaltyPercentage(intProjMnth), 1.05 * dblPremFund(intProjMnth))
                    dblAccumLoyaltyBonusAmt = 0

                ElseIf intProjMnth <= dblLA_PolicyTerm Then

                    dblLoyaltyPercentage(intProjMnth) = dblAllPremiums(intProjMnth) + dblLoyaltyPercFixedProj(intProjMnth - 1)

                    dblLoyaltyProj(intProjMnth) = Math.Max(dblLoyaltyPercentage(intProjMnth), 1.05 * dblPremFund(intProjMnth))
                End If

                If intProjMnth <= dblLA_PolicyTerm Then
                    dblCADBApproach1(intProjMnth) = dblLAAnnualPremiumOpt12(intProjMnth) * dblStatisticalFund(intProjMnth)
                    ' Fund roll: opening fund plus premium income, less charges and post-term
                    ' payouts, then monthly interest at the fund rate (the threshold term is
                    ' zero), then the 0.3% annual exit decrement on the sum.
                    dblInvFundBeg(intProjMnth) = dblPremiumFundBeg(intProjMnth) + dblCADBApproach1(intProjMnth) - dblRiskCharges(intProjMnth) - dblPolicyCount(intProjMnth)
                    dblInvFundMIR(intProjMnth) = dblInvFundBeg(intProjMnth) * dblIntPayoutRatePayable + dblLoyaltyThreshold * dblLoyaltyIntRate
                    dblInvFundDecrement(intProjMnth) = (dblInvFundBeg(intProjMnth) + dblInvFundMIR(intProjMnth)) * dblMonthlyMortality
                    dblInvFundEnd(intProjMnth) = dblInvFundBeg(intProjMnth) + dblInvFundMIR(intProjMnth) - dblInvFundDecrement(intProjMnth)
                    dblFundValuePerPolicy(intProjMnth) = dblInvFundEnd(intProjMnth) / dblStatisticalFund(intProjMnth)
                    ' The fund per policy in force above the floor is credited at 77.832%. For
                    ' example, a fund of 120 per policy against a floor of 100 gives 20 × 0.77832
                    ' ≈ 15.57; a fund at or below the floor gives zero.
                    dblExcessFloor(intProjMnth) = Math.Max(dblFundValuePerPolicy(intProjMnth) - dblLoyaltyPercentage(intProjMnth), 0) * (1 - dblTargetROP_Y)

                    ' At each anniversary the credited excess is stored under its policy year,
                    ' filling slots 1..Term of the returned array.
                    If intProjMnth Mod 12 = 0 Then
                        dblPremInv(intProjMnth / 12) = dblExcessFloor(intProjMnth)
                    End If

                    If intProjMnth <> 1 Then

                        ' After month 1 the credited excess is added into the floor, so the death
                        ' payout and the later bonus base use the raised floor.
                        dblLoyaltyPercentage(intProjMnth) = dblAllPremiums(intProjMnth) + dblLoyaltyPercFixedProj(intProjMnth - 1) + dblExcessFloor(intProjMnth)
                        dblLoyaltyProj(intProjMnth) = Math.Max(dblLoyaltyPercentage(intProjMnth), 1.05 * dblPremFund(intProjMnth))
                    End If

                    ' The death payout per death is the floor plus the retained 22.168% of the
                    ' excess, since excess/(1-Y)×Y is the gross excess times Y. Multiplying by
                    ' expected deaths gives the month's death claims taken from the fund.
                    dblFloorAdjusted(intProjMnth) = (dblLoyaltyProj(intProjMnth) + dblExcessFloor(intProjMnth) / (1 - dblTargetROP_Y) * dblTargetROP_Y) * dblBookCashValue(intProjMnth)
                    dblPremFundOpt12(intProjMnth) = dblInvFundEnd(intProjMnth) - dblFloorAdjusted(intProjMnth)
                    ' The remaining fund is divided by survivors to give a per-survivor value,
                    ' which the maturity month uses to size the remaining loyalty.
                    dblStatisticalLossLA(intProjMnth) = dblPremFundOpt12(intProjMnth) / (dblStatisticalFund(intProjMnth) - dblBookCashValue(intProjMnth))

                End If

                Dim DecYrNY As Double
                ' Flags each anniversary (month divisible by 12) within the term, from the first
                ' applicable year onward.
                If intProjMnth Mod 12 = 0 And intProjMnth <= dblLA_PolicyTerm And intProjMnth / 12 >= dblLoyaltyApplicableYear Then
                    DecYrNY = 1
                Else
                    DecYrNY = 0
                End If

                If DecYrNY = 1 Then
                    dblLoyaltyBonus(intProjMnth) = dblLoyaltyBonusDOY
                End If

                Dim dblLoyaltyBonusOpt12 As Double
                If intProjMnth < 12 Then
                    dblAccumLoyaltyBonusAmt = 0
                    dblLoyaltyBonusOpt12 = 0
                Else
                    ' Bonuses compound: each anniversary declares rate% of the guaranteed benefit
                    ' plus all earlier bonuses. At 5.25% on G, year 1 adds 0.0525G and year 2 adds
                    ' 1.0525G × 0.0525. Months before 12 reset the running total to zero.
                    dblLoyaltyBonusOpt12 = (dblGuarBenefit + dblLoyaltyPercFixedProj(intProjMnth - 1)) * dblLoyaltyBonus(intProjMnth) / 100 * DecYrNY
                    dblAccumLoyaltyBonusAmt = dblAccumLoyaltyBonusAmt + dblLoyaltyBonusOpt12
                End If
                dblLoyaltyPercFixedProj(intProjMnth) = dblAccumLoyaltyBonusAmt

                ' Stays zero through the premium-paying months, then accumulates the per-policy
                ' post-term payouts month by month.
                If intProjMnth <= dblPPTConst * 12 Then
                    dblLoyaltyRateonLA(intProjMnth) = 0
                Else
                    dblLoyaltyRateonLA(intProjMnth) = dblLoyaltyRateonLA(intProjMnth - 1) + dblPolicyCount(intProjMnth) / dblStatisticalFund(intProjMnth)
                End If

                ' Each declared bonus is valued with the month's present-value factor and grossed
                ' up to cover its cost: by 0.1352 / 0.77832 on the yield side and 0.1 / 0.9 on the
                ' premium side, per survivor count. The next two lines turn these into
                ' per-survivor figures.
                dblLoyaltyIntRateOpt2(intProjMnth) = dblLoyaltyBonusOpt12 * dblPremFundExcessPV(intProjMnth) / (1 - dblTargetROP_Y) * dblLoyaltyPercFixed * (dblStatisticalFund(intProjMnth) - dblBookCashValue(intProjMnth))
                dblLoyaltyRateonPrem(intProjMnth) = dblLoyaltyBonusOpt12 * dblPremFundExcessPV(intProjMnth) / (1 - dblTargetROP_P) * dblTargetROP_P * (dblStatisticalFund(intProjMnth) - dblBookCashValue(intProjMnth))
                dblLoyaltyBonusProjOpt2(intProjMnth) = dblLoyaltyIntRateOpt2(intProjMnth) / (dblStatisticalFund(intProjMnth) - dblBookCashValue(intProjMnth))
                dblloyaltyBonusProjOpt12(intProjMnth) = dblLoyaltyRateonPrem(intProjMnth) / (dblStatisticalFund(intProjMnth) - dblBookCashValue(intProjMnth))


                If intProjMnth = dblLA_PolicyTerm Then
                    ' At maturity, any per-survivor value left after the guaranteed benefit,
                    ' accumulated bonuses and both bonus charges becomes the remaining loyalty,
                    ' floored at zero. Shares of 0.1352 and 0.8648 × 0.1 of it are added to the
                    ' two charges.
                    dblRemainingLoyalty = Math.Max(0, dblStatisticalLossLA(intProjMnth) - dblGuarBenefit - dblLoyaltyPercFixedProj(intProjMnth) - dblLoyaltyBonusProjOpt2(intProjMnth) - dblloyaltyBonusProjOpt12(intProjMnth))
                    dblLoyaltyIntRateOpt2(intProjMnth) = dblLoyaltyIntRateOpt2(intProjMnth) + dblRemainingLoyalty * dblLoyaltyPercFixed * (dblStatisticalFund(intProjMnth) - dblBookCashValue(intProjMnth))
                    dblLoyaltyRateonPrem(intProjMnth) = dblLoyaltyRateonPrem(intProjMnth) + dblRemainingLoyalty * (1 - dblLoyaltyPercFixed) * dblTargetROP_P * (dblStatisticalFund(intProjMnth) - dblBookCashValue(intProjMnth))

                End If

                ' The fund after death claims, less both loyalty charges, is carried into next
                ' month's opening fund.
                dblPartialLoyalty(intProjMnth) = dblPremFundOpt12(intProjMnth) - dblLoyaltyIntRateOpt2(intProjMnth) - dblLoyaltyRateonPrem(intProjMnth)
                dblClosingLoyaltyOpt2(intProjMnth) = dblPartialLoyalty(intProjMnth) / dblPremFundExcess(intProjMnth)

                If intProjMnth = dblLA_PolicyTerm Then
                    ' The survivor's share of the remaining loyalty is 0.8648 × 0.9 = 0.77832 of
                    ' it. dblParaQ is the total maturity payout, and dblCommDiff is that
                    ' residual's share of it in percent, set to 0 when the payout is zero to avoid
                    ' dividing by it.
                    dblResidualLoyalty = dblRemainingLoyalty * (1 - dblLoyaltyPercFixed) * (1 - dblTargetROP_P)
                    dblParaQ(intProjMnth) = (dblGuarBenefit + dblLoyaltyPercFixedProj(intProjMnth) + dblResidualLoyalty) * dblPremFundExcess(intProjMnth)
                    If dblParaQ(intProjMnth) = 0 Then
                        dblCommDiff = 0
                    Else
                        dblCommDiff = dblResidualLoyalty * dblPremFundExcess(intProjMnth) / dblParaQ(intProjMnth) * 100
                    End If
                Else
                    dblResidualLoyalty = 0
                    dblParaQ(intProjMnth) = 0
                End If

                If intProjMnth < dblLA_PolicyTerm Then
                    ' Per-policy cash flow: premium out and post-term payout in. The maturity
                    ' month also adds the guaranteed benefit, bonuses and residual, while the
                    ' second series adds only the guaranteed benefit.
                    dblMIRProj(intProjMnth) = -(dblLAAnnualPremiumOpt12(intProjMnth)) + dblProfitPerLA(intProjMnth)
                    dblProjMIR(intProjMnth) = -(dblLAAnnualPremiumOpt12(intProjMnth)) + dblProfitPerLA(intProjMnth)
                ElseIf intProjMnth = dblLA_PolicyTerm Then
                    dblMIRProj(intProjMnth) = -(dblLAAnnualPremiumOpt12(intProjMnth)) + (dblGuarBenefit + dblLoyaltyPercFixedProj(intProjMnth) + dblResidualLoyalty) + dblProfitPerLA(intProjMnth)
                    dblProjMIR(intProjMnth) = -(dblLAAnnualPremiumOpt12(intProjMnth)) + dblGuarBenefit + dblProfitPerLA(intProjMnth)
                End If

            Next

            ' Slot 0 receives the residual loyalty from the last month; a zero term skips both
            ' loops and returns an all-zero array.
            dblPremInv(0) = dblResidualLoyalty

            Return dblPremInv

        Next

    End Function
#End Region


    ''' <summary>
    ''' Discounts arr(st+1)..arr(prd) back to period st at rate intr per period: element st+i is
    ''' divided by (1+intr)^i. "EOP" treats flows as end of period, and any other value multiplies
    ''' the sum by (1+intr) for start of period. When st is not before prd it returns 0. Example: st
    ''' = prd - 1 gives arr(prd)/(1+intr).
    ''' </summary>
    Public Shared Function Res(ByVal arr As Double(), ByVal st As Object, ByVal prd As Object, ByVal cf_occ As Object, ByVal intr As Object) As Double
        If st < prd Then
            Dim dblTempArr(prd - st) As Double
            Dim dblTempArr1(prd - st) As Double
            For i As Short = 1 To prd - st
                dblTempArr(i) = arr(st + i)
                dblTempArr1(i) = 1 / (1 + intr) ^ i

            Next
            If cf_occ = "EOP" Then
                Return sumProduct(dblTempArr, dblTempArr1)
            Else
                Return sumProduct(dblTempArr, dblTempArr1) * (1 + intr)
            End If
        Else
            Return 0
        End If
    End Function
    ''' <summary>
    ''' The year-1 rate depends only on the premium term (5: 0.1351, 7: 0.1892, 10: 0.2705, any
    ''' other: 5); every later year is 0.05. Each channel branch returns the same figures, so
    ''' SALES_CHNL does not change the result.
    ''' </summary>
    Public Shared Function COMM(ByVal SALES_CHNL As String, ByVal iPPT As Integer, ByVal iYEAR As Integer) As Double
        Dim CommReturn As Double
        If iPPT = 5 Then
            If SALES_CHNL = "CA" Then
                If iYEAR = 1 Then
                    CommReturn = 0.1351
                Else
                    CommReturn = 0.05
                End If
            ElseIf SALES_CHNL = "BR" Then
                If iYEAR = 1 Then
                    CommReturn = 0.1351
                Else
                    CommReturn = 0.05
                End If
            Else
                If iYEAR = 1 Then
                    CommReturn = 0.1351
                Else
                    CommReturn = 0.05
                End If
            End If
        ElseIf iPPT = 7 Then
            If SALES_CHNL = "CA" Then
                If iYEAR = 1 Then
                    CommReturn = 0.1892
                Else
                    CommReturn = 0.05
                End If
            ElseIf SALES_CHNL = "BR" Then
                If iYEAR = 1 Then
                    CommReturn = 0.1892
                Else
                    CommReturn = 0.05
                End If
            Else
                If iYEAR = 1 Then
                    CommReturn = 0.1892
                Else
                    CommReturn = 0.05
                End If
            End If
        ElseIf iPPT = 10 Then
            If SALES_CHNL = "CA" Then
                If iYEAR = 1 Then
                    CommReturn = 0.2705
                Else
                    CommReturn = 0.05
                End If
            ElseIf SALES_CHNL = "BR" Then
                If iYEAR = 1 Then
                    CommReturn = 0.2705
                Else
                    CommReturn = 0.05
                End If
            Else
                If iYEAR = 1 Then
                    CommReturn = 0.2705
                Else
                    CommReturn = 0.05
                End If
            End If
        Else
            If SALES_CHNL = "CA" Then
                If iYEAR = 1 Then
                    CommReturn = 5
                Else
                    CommReturn = 0.05
                End If
            ElseIf SALES_CHNL = "BR" Then
                If iYEAR = 1 Then
                    CommReturn = 5
                Else
                    CommReturn = 0.05
                End If
            Else
                If iYEAR = 1 Then
                    CommReturn = 5
                Else
                    CommReturn = 0.05
                End If
            End If
        End If
        COMM = CommReturn
    End Function
    ''' <summary>
    ''' Accumulates the products pairwise over the length of the first array, so the second must
    ''' have at least as many elements. The Short counter limits arrays to 32,767 elements.
    ''' </summary>
    Public Shared Function sumProduct(ByVal BE_VAL() As Double, ByVal ASS_MIX() As Double) As Double
        Dim i As Short
        Dim dblSumProduct As Double
        sumProduct = 0
        For i = 0 To BE_VAL.Length - 1
            dblSumProduct = BE_VAL(i) * ASS_MIX(i)
            sumProduct += dblSumProduct
        Next i
    End Function
    ''' <summary>
    ''' Math.Round uses banker's rounding, and stepping up whenever the input exceeds the rounded
    ''' value makes the result a ceiling. For example 0.5 rounds to 0 and returns 1, 2.5 rounds to 2
    ''' and returns 3, 1.5 rounds to 2 and stays 2, and exact integers stay unchanged.
    ''' </summary>
    Public Function ExcelRound1(ByVal dblAmount As Double) As Integer

        ExcelRound1 = Math.Round(dblAmount)
        If dblAmount > ExcelRound1 Then
            ExcelRound1 += 1
        End If
    End Function

End Class
