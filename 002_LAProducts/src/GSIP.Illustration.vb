' Produces a benefit illustration for this product. GenerateEBI_GSIP projects premiums, charges,
' fund value, additions, surrender and loan values and death benefits month by month at two
' assumed annual rates: 0.06 feeds the fields ending in 6 and 0.08 those ending in 10. It rolls
' each year's twelve months into one row and inserts one database row per policy year into the
' GSIP table. The button handler validates input and, unless a combo popup is shown, runs
' EBI_Generate and then CReport for GSIP. ClearGSIP empties that table, since GenerateEBI_GSIP
' inserts without deleting. The remaining helpers convert a frequency code to an annual premium
' and add the product to a combo list.
Partial Public Class GSIP
    Inherits Product

    ''' <summary>
    ''' Works in two passes. First a nested year/month loop fills oEBIResults, with row = policy
    ''' year − 1 and columns 1 to 12 = policy month, and rolls each month into oEBIYearResults. Then
    ''' a second loop inserts one row per year. Running totals such as premiums paid and cumulative
    ''' regular additions are locals that span the whole term and are never reset per year.
    ''' </summary>
    Public Sub GenerateEBI_GSIP(ByVal EbiInput As TradInputParameter)
        Dim premiumAllocation As Double
        Dim fAnnualPremium As Double
        Dim dModalPremium As Double
        Dim dDiscountedSurrender10 As Double
        Dim dDiscountedSurrender6 As Double
        Dim svOcp10 As Double
        Dim svOcp6 As Double
        Dim dDeathBenefitAtTermEnd10 As Double
        Dim dDeathBenefitAtTermEnd6 As Double
        Dim fYearlyFundManagementCharge As Double
        Dim dFundManagementCharge As Double
        Dim policyAdministration As Double
        Dim rate As Double
        Dim bsvOcp10 As Double
        Dim bsvOcp6 As Double
        Dim fundValueYr1PVR10 As Double
        Dim PVRReqSumAssured As Double
        Dim fundValueYr1PVR6 As Double
        Dim dNavis10 As Double
        Dim dNavis6 As Double
        Dim dNavis8 As Double
        Dim PVRfundValueYr1PVR10 As Double
        Dim PVRReqSumAssuredMonthly As Double
        Dim PVRfundValueYr1PVR6 As Double
        Dim dMonthlyLifeCoverRounded As Double
        Dim fLifeInsuranceCover As Double
        Dim PremiumAllocationCharge As Double
        Dim salaryINF As Double
        Dim dGuaranteedDeathBenefit As Double
        Dim regularAdditionsComponent10 As Double
        Dim regularAdditionsComponent6 As Double
        Dim dSumPremiumsPaid As Double
        Dim iPremiumPaid As Integer
        Dim Productinflation As Double
        Dim objEBIParameters As EBIParameters = New EBIParameters()
        Dim oEBISummary As TraditionalOutputParameters = New TraditionalOutputParameters()
        Dim oEBIResults(,) As TraditionalOutputParameters
        ' Index = policy year − 1. Term must be at least 1, because the summary later reads
        ' element Term − 1.
        Dim oEBIYearResults(EbiInput.Term - 1) As TraditionalOutputParameters
        ' Each month reads the previous month's cell, or column 12 of row iLoopVar − 2 when it is
        ' month 1. Cells must therefore be filled strictly in year-then-month order.
        ReDim oEBIResults(EbiInput.Term, 12)

        fundValueYr1PVR6 = 0.06
        fundValueYr1PVR10 = 0.08

        ' Converts the annual rate, less 0.001, into an equivalent monthly rate: 1.059^(1/12) − 1
        ' ≈ 0.00479 for 0.06 and 1.079^(1/12) − 1 ≈ 0.00636 for 0.08. Each month's fund value is
        ' multiplied by one plus this rate.
        PVRfundValueYr1PVR6 = (1 + (fundValueYr1PVR6 - 0.001)) ^ (1 / 12) - 1
        PVRfundValueYr1PVR10 = (1 + (fundValueYr1PVR10 - 0.001)) ^ (1 / 12) - 1
        PVRReqSumAssured = 0.05
        ' 5% a year compounded monthly, about 0.00407 per month; it is used only to accumulate
        ' premiums for the death benefit.
        PVRReqSumAssuredMonthly = (1 + PVRReqSumAssured) ^ (1 / 12) - 1

        Dim iLoopVar, iPolYearCount, ModalFactor, iYearCount, PaidMonth As Integer
        Dim dAnnualPremiumPaymentFrequencyMultiplier, iPremFrequency As Short
        Dim strPaymentModeMonths As String = ""

        iYearCount = 0
        iPolYearCount = 0
        PaidMonth = 0
        ModalFactor = 0
        dSumPremiumsPaid = 0.0
        iPremFrequency = 1
        dAnnualPremiumPaymentFrequencyMultiplier = 0
        dModalPremium = 0.0
        dNavis6 = 0.0
        dNavis8 = 0.0
        dNavis10 = 0.0
        fAnnualPremium = 0.0
        dGuaranteedDeathBenefit = 0.0
        Productinflation = 0.0309
        salaryINF = 1.03
        ' Deducted only in policy year 1: in full for annual payers, or in halves or twelfths for
        ' other modes.
        fYearlyFundManagementCharge = 1400
        ' Base annual life cover charge, grown 5.5% a year compounding and spread over 12 months.
        fLifeInsuranceCover = 345
        regularAdditionsComponent6 = 0.0
        regularAdditionsComponent10 = 0.0
        iPremiumPaid = 0
        rate = 0.0

        Dim Multiplied_Premium As Integer
        Dim iPolicyMonthCount As Integer
        Dim dMonthlyLifeCover As Double

        Try
            ' Maps the description, compared in upper case, to payments per year. Any unlisted
            ' description falls to Case Else and is treated as one payment a year.
            Select Case EbiInput.PremiumPaymentFrequencyDesc.ToUpper
                Case "ANNUAL", "YEARLY"
                    iPremFrequency = 1
                    dAnnualPremiumPaymentFrequencyMultiplier = 1
                Case "HALF-YEARLY"
                    iPremFrequency = 2
                    dAnnualPremiumPaymentFrequencyMultiplier = 2
                Case "MONTHLY-CASH/CHEQUE", "MONTHLY-CASH", "MONTHLY-CHEQUE"
                    iPremFrequency = 12
                    dAnnualPremiumPaymentFrequencyMultiplier = 3
                Case "MONTHLY-CC", "MONTHLY-DD", "MONTHLY-ECS", "MONTHLY-PDC", "MONTHLY-DIRECT DEBIT", "MONTHLY-CREDIT CARD", "MONTHLY-DEMAND DRAFT"
                    iPremFrequency = 12
                    dAnnualPremiumPaymentFrequencyMultiplier = 4
                Case Else
                    iPremFrequency = 1
                    dAnnualPremiumPaymentFrequencyMultiplier = 4
            End Select

            ' Example: a monthly modal premium of 1000 gives 12 × 1000 = 12000, and with
            ' PremiumPaymentTerm 10 the death benefit below is 120000.
            fAnnualPremium = iPremFrequency * EbiInput.ModalPremium

            ' Overwrites the input's DeathBenefit. The regular additions, maturity addition,
            ' surrender values and inserted rows all read this computed amount, not any amount
            ' passed in.
            EbiInput.DeathBenefit = fAnnualPremium * EbiInput.PremiumPaymentTerm
            dGuaranteedDeathBenefit = fAnnualPremium * EbiInput.PremiumPaymentTerm
            dModalPremium = Math.Round(EbiInput.ModalPremium)
            rate = 0.0

            'Loop for Complete Term
            For iLoopVar = 1 To EbiInput.Term
                oEBIYearResults(iLoopVar - 1) = New TraditionalOutputParameters()
                oEBIYearResults(iLoopVar - 1).Year = iLoopVar
                oEBIYearResults(iLoopVar - 1).Age = iLoopVar + EbiInput.Age - 1

                ' Years after the payment term show zero premium, but the projection still runs to
                ' Term.
                If iLoopVar > EbiInput.PremiumPaymentTerm Then
                    oEBIYearResults(iLoopVar - 1).BasePremium = 0.0
                Else
                    oEBIYearResults(iLoopVar - 1).BasePremium = dModalPremium
                End If
                oEBIYearResults(iLoopVar - 1).AnnualPremium = oEBIYearResults(iLoopVar - 1).BasePremium * iPremFrequency
                oEBIYearResults(iLoopVar - 1).DeathBenefit = EbiInput.DeathBenefit

                For iPolicyMonthCount = 1 To 12
                    oEBIResults(iLoopVar - 1, iPolicyMonthCount) = New TraditionalOutputParameters
                    oEBIResults(iLoopVar - 1, iPolicyMonthCount).DeathBenefit = dGuaranteedDeathBenefit
                    ' The month's premium comes from GetAnnualPremium, given the mode, year,
                    ' month, payment term and rounded modal premium. A positive amount counts as
                    ' one premium paid.
                    oEBIResults(iLoopVar - 1, iPolicyMonthCount).BasePremium = GetAnnualPremium(EbiInput.PremiumPaymentFrequencyDesc, iLoopVar, iPolicyMonthCount, EbiInput.PremiumPaymentTerm, dModalPremium)
                    If oEBIResults(iLoopVar - 1, iPolicyMonthCount).BasePremium > 0 Then
                        ' iPremiumPaid and dSumPremiumsPaid cover every month up to and including
                        ' the current one. The surrender value divides this count by
                        ' iPremFrequency to get years paid.
                        iPremiumPaid = iPremiumPaid + 1
                    End If
                    dSumPremiumsPaid = dSumPremiumsPaid + oEBIResults(iLoopVar - 1, iPolicyMonthCount).BasePremium
                    If iLoopVar <= EbiInput.PremiumPaymentTerm Then
                        ' The allocation charge applies only inside the payment term; after it
                        ' nothing is deducted.
                        PremiumAllocationCharge = objEBIParameters.GetPremiumAllocationCharges_GSIP(oEBIResults(iLoopVar - 1, iPolicyMonthCount).BasePremium, iLoopVar, "GSIP_PremiumAllocationCharges")
                    Else
                        PremiumAllocationCharge = 0
                    End If

                    If iLoopVar = 1 And iPolicyMonthCount = 1 Then
                        policyAdministration = fAnnualPremium * rate
                    Else
                        policyAdministration = 0
                    End If

                    If iLoopVar = 1 And iPolicyMonthCount = 1 Then
                        ' Captured once, in the first month, as one year's premium. The guaranteed
                        ' surrender floor later subtracts it from premiums paid.
                        premiumAllocation = fAnnualPremium
                    End If

                    ' Example with 1400: annual payers, and any unlisted mode, pay 1400 in month
                    ' 1. Half-yearly payers pay 700 in months 1 and 7, and monthly payers about
                    ' 116.67 in each month of year 1. From year 2 on the charge is zero.
                    If iLoopVar = 1 And iPolicyMonthCount = 1 And iPremFrequency = 1 Then
                        dFundManagementCharge = fYearlyFundManagementCharge
                    ElseIf iLoopVar = 1 And iPremFrequency = 2 And (iPolicyMonthCount = 1 Or iPolicyMonthCount = 7) Then
                        dFundManagementCharge = fYearlyFundManagementCharge / 2
                    ElseIf iLoopVar = 1 And iPremFrequency = 12 Then
                        dFundManagementCharge = fYearlyFundManagementCharge / 12
                    Else
                        dFundManagementCharge = 0
                    End If

                    'Monthly life cover charge, rounded up to the next paisa
                    dMonthlyLifeCover = 0
                    dMonthlyLifeCoverRounded = 0
                    ' Rounds the grown annual charge to cents, then takes a twelfth. Year 1 gives
                    ' 345 / 12 = 28.75 exactly.
                    dMonthlyLifeCover = Math.Round(fLifeInsuranceCover * 1.055 ^ (iLoopVar - 1), 2) / 12
                    dMonthlyLifeCoverRounded = Math.Round(dMonthlyLifeCover, 2)
                    ' A cent is added only when Math.Round went down, so the result is a ceiling
                    ' to 0.01. For example, 30.3333 rounds to 30.33 and becomes 30.34, while
                    ' 30.336 rounds to 30.34 and stays there.
                    If dMonthlyLifeCover - dMonthlyLifeCoverRounded > 0 Then
                        dMonthlyLifeCoverRounded += 0.01
                    End If

                    'Fund value
                    If iLoopVar = 1 And iPolicyMonthCount = 1 Then
                        ' Year 1 month 1 starts from this month's premium less charges. Month 1 of
                        ' a later year adds the prior year's month-12 balance, and other months
                        ' add the previous month's balance. Charges come off before the month's
                        ' growth is applied.
                        oEBIResults(iLoopVar - 1, iPolicyMonthCount).EstFundValue6 = oEBIResults(iLoopVar - 1, iPolicyMonthCount).BasePremium - PremiumAllocationCharge - policyAdministration - dFundManagementCharge - dMonthlyLifeCoverRounded
                        oEBIResults(iLoopVar - 1, iPolicyMonthCount).EstFundValue10 = oEBIResults(iLoopVar - 1, iPolicyMonthCount).BasePremium - PremiumAllocationCharge - policyAdministration - dFundManagementCharge - dMonthlyLifeCoverRounded
                    ElseIf iPolicyMonthCount = 1 Then
                        oEBIResults(iLoopVar - 1, iPolicyMonthCount).EstFundValue6 = oEBIResults(iLoopVar - 1, iPolicyMonthCount).BasePremium - PremiumAllocationCharge - policyAdministration - dFundManagementCharge - dMonthlyLifeCoverRounded + oEBIResults(iLoopVar - 2, 12).EstFundValue6
                        oEBIResults(iLoopVar - 1, iPolicyMonthCount).EstFundValue10 = oEBIResults(iLoopVar - 1, iPolicyMonthCount).BasePremium - PremiumAllocationCharge - policyAdministration - dFundManagementCharge - dMonthlyLifeCoverRounded + oEBIResults(iLoopVar - 2, 12).EstFundValue10
                    Else
                        oEBIResults(iLoopVar - 1, iPolicyMonthCount).EstFundValue6 = oEBIResults(iLoopVar - 1, iPolicyMonthCount).BasePremium - PremiumAllocationCharge - policyAdministration - dFundManagementCharge - dMonthlyLifeCoverRounded + oEBIResults(iLoopVar - 1, iPolicyMonthCount - 1).EstFundValue6
                        oEBIResults(iLoopVar - 1, iPolicyMonthCount).EstFundValue10 = oEBIResults(iLoopVar - 1, iPolicyMonthCount).BasePremium - PremiumAllocationCharge - policyAdministration - dFundManagementCharge - dMonthlyLifeCoverRounded + oEBIResults(iLoopVar - 1, iPolicyMonthCount - 1).EstFundValue10
                    End If

                    ' Growth is applied after deductions; for example, a 10000 balance becomes
                    ' about 10047.9 at the 0.06 rate.
                    oEBIResults(iLoopVar - 1, iPolicyMonthCount).EstFundValue6 = oEBIResults(iLoopVar - 1, iPolicyMonthCount).EstFundValue6 * (1 + PVRfundValueYr1PVR6)
                    oEBIResults(iLoopVar - 1, iPolicyMonthCount).EstFundValue10 = oEBIResults(iLoopVar - 1, iPolicyMonthCount).EstFundValue10 * (1 + PVRfundValueYr1PVR10)

                    'Regular additions at year end
                    If iLoopVar <= EbiInput.Term And iPolicyMonthCount = 12 Then
                        ' The iLoopVar <= Term test holds for every year of this loop, so an
                        ' addition is credited at month 12 of each year. It is half the rate times
                        ' the death benefit: 120000 × 0.06 / 2 = 3600, or 120000 × 0.08 / 2 =
                        ' 4800.
                        oEBIResults(iLoopVar - 1, iPolicyMonthCount).EstRegularAdditions6 = EbiInput.DeathBenefit * fundValueYr1PVR6 / 2
                        oEBIResults(iLoopVar - 1, iPolicyMonthCount).EstRegularAdditions10 = EbiInput.DeathBenefit * fundValueYr1PVR10 / 2
                    Else
                        oEBIResults(iLoopVar - 1, iPolicyMonthCount).EstRegularAdditions6 = 0.0
                        oEBIResults(iLoopVar - 1, iPolicyMonthCount).EstRegularAdditions10 = 0.0
                    End If

                    ' Cumulative additions since inception. They feed the maturity addition and
                    ' raise the base of the proportional surrender value year by year.
                    regularAdditionsComponent6 = regularAdditionsComponent6 + oEBIResults(iLoopVar - 1, iPolicyMonthCount).EstRegularAdditions6
                    regularAdditionsComponent10 = regularAdditionsComponent10 + oEBIResults(iLoopVar - 1, iPolicyMonthCount).EstRegularAdditions10

                    'Guaranteed maturity additions at the end of the term
                    If iLoopVar = EbiInput.Term And iPolicyMonthCount = 12 Then
                        ' Chosen so that death benefit plus all regular additions plus this
                        ' addition equals the final fund value. It is negative when the fund falls
                        ' short of that sum.
                        oEBIResults(iLoopVar - 1, iPolicyMonthCount).EstMaturityAddition6 = (oEBIResults(iLoopVar - 1, iPolicyMonthCount).EstFundValue6 - EbiInput.DeathBenefit) - regularAdditionsComponent6
                        oEBIResults(iLoopVar - 1, iPolicyMonthCount).EstMaturityAddition10 = (oEBIResults(iLoopVar - 1, iPolicyMonthCount).EstFundValue10 - EbiInput.DeathBenefit) - regularAdditionsComponent10
                    Else
                        oEBIResults(iLoopVar - 1, iPolicyMonthCount).EstMaturityAddition6 = 0.0
                        oEBIResults(iLoopVar - 1, iPolicyMonthCount).EstMaturityAddition10 = 0.0
                    End If

                    'Death benefit at term end
                    dDeathBenefitAtTermEnd6 = 0.0
                    dDeathBenefitAtTermEnd10 = 0.0
                    If iLoopVar = EbiInput.Term And iPolicyMonthCount = 12 Then
                        ' Because of the maturity addition, this equals the final month's fund
                        ' value at each rate. The local is not stored in any result.
                        dDeathBenefitAtTermEnd6 = EbiInput.DeathBenefit + regularAdditionsComponent6 + oEBIResults(iLoopVar - 1, iPolicyMonthCount).EstMaturityAddition6
                        dDeathBenefitAtTermEnd10 = EbiInput.DeathBenefit + regularAdditionsComponent10 + oEBIResults(iLoopVar - 1, iPolicyMonthCount).EstMaturityAddition10
                    End If

                    'Surrender value calculation
                    bsvOcp6 = 0.0
                    bsvOcp10 = 0.0

                    If iLoopVar = 3 And iPolicyMonthCount = 12 Then
                        ' Guaranteed floor from month 12 of year 3 onward: 35% of premiums paid
                        ' less the first year's annual premium. For example, 36 × 1000 − 12000 =
                        ' 24000 gives 8400.
                        bsvOcp6 = 0.35 * (dSumPremiumsPaid - premiumAllocation)
                        bsvOcp10 = 0.35 * (dSumPremiumsPaid - premiumAllocation)
                    ElseIf iLoopVar > 3 Then
                        bsvOcp6 = 0.35 * (dSumPremiumsPaid - premiumAllocation)
                        bsvOcp10 = 0.35 * (dSumPremiumsPaid - premiumAllocation)
                    End If

                    svOcp6 = 0.0
                    svOcp10 = 0.0
                    If iLoopVar = 3 And iPolicyMonthCount = 12 Then
                        ' Proportion of the term paid = premiums paid ÷ payments per year ÷
                        ' payment term, e.g. 36 / 12 / 10 = 0.3. It is applied to the death
                        ' benefit plus accumulated additions.
                        svOcp6 = (EbiInput.DeathBenefit + regularAdditionsComponent6) * (iPremiumPaid / iPremFrequency / EbiInput.PremiumPaymentTerm)
                        svOcp10 = (EbiInput.DeathBenefit + regularAdditionsComponent10) * (iPremiumPaid / iPremFrequency / EbiInput.PremiumPaymentTerm)
                    ElseIf iLoopVar = EbiInput.Term And iPolicyMonthCount = 12 Then
                        svOcp6 = 0.0
                        svOcp10 = 0.0
                    ElseIf iLoopVar > 3 Then
                        svOcp6 = (EbiInput.DeathBenefit + regularAdditionsComponent6) * (iPremiumPaid / iPremFrequency / EbiInput.PremiumPaymentTerm)
                        svOcp10 = (EbiInput.DeathBenefit + regularAdditionsComponent10) * (iPremiumPaid / iPremFrequency / EbiInput.PremiumPaymentTerm)
                    End If

                    ' Discounts at the rate plus 0.02 over the remaining years: Term − year at
                    ' month 12, and one year more in other months. With Term 15 at the 0.06 rate,
                    ' year 5 month 12 divides by 1.08^10 and year 5 month 3 by 1.08^11.
                    dDiscountedSurrender6 = svOcp6 * (1 / (1 + fundValueYr1PVR6 + 0.02) ^ IIf(iPolicyMonthCount = 12, EbiInput.Term - iLoopVar, EbiInput.Term + 1 - iLoopVar))
                    dDiscountedSurrender10 = svOcp10 * (1 / (1 + fundValueYr1PVR10 + 0.02) ^ IIf(iPolicyMonthCount = 12, EbiInput.Term - iLoopVar, EbiInput.Term + 1 - iLoopVar))

                    If iLoopVar = EbiInput.Term And iPolicyMonthCount = 12 Then
                        oEBIResults(iLoopVar - 1, iPolicyMonthCount).EstSurrenderValue6 = 0
                        oEBIResults(iLoopVar - 1, iPolicyMonthCount).EstSurrenderValue10 = 0
                    Else
                        ' Takes the larger of the floor and the discounted value. Before month 12
                        ' of year 3 both are zero.
                        oEBIResults(iLoopVar - 1, iPolicyMonthCount).EstSurrenderValue6 = Math.Max(bsvOcp6, dDiscountedSurrender6)
                        oEBIResults(iLoopVar - 1, iPolicyMonthCount).EstSurrenderValue10 = Math.Max(bsvOcp10, dDiscountedSurrender10)
                    End If

                    ' The loan available is 80% of the surrender value.
                    oEBIResults(iLoopVar - 1, iPolicyMonthCount).EstLoanAvailable6 = oEBIResults(iLoopVar - 1, iPolicyMonthCount).EstSurrenderValue6 * 0.8
                    oEBIResults(iLoopVar - 1, iPolicyMonthCount).EstLoanAvailable10 = oEBIResults(iLoopVar - 1, iPolicyMonthCount).EstSurrenderValue10 * 0.8

                    'Accumulated premiums for the death benefit
                    If iLoopVar = 1 And iPolicyMonthCount = 1 Then
                        ' Accumulates premiums at the monthly 5% equivalent: each month adds its
                        ' premium to the prior balance, then grows it, and month 1 carries on from
                        ' the prior year's month 12. Year1 and year2 use the same formula.
                        oEBIResults(iLoopVar - 1, iPolicyMonthCount).DeathBenefityear1 = oEBIResults(iLoopVar - 1, iPolicyMonthCount).BasePremium * (1 + PVRReqSumAssuredMonthly)
                        oEBIResults(iLoopVar - 1, iPolicyMonthCount).DeathBenefityear2 = oEBIResults(iLoopVar - 1, iPolicyMonthCount).BasePremium * (1 + PVRReqSumAssuredMonthly)
                    ElseIf iPolicyMonthCount = 1 Then
                        oEBIResults(iLoopVar - 1, iPolicyMonthCount).DeathBenefityear1 = (oEBIResults(iLoopVar - 2, 12).DeathBenefityear1 + oEBIResults(iLoopVar - 1, iPolicyMonthCount).BasePremium) * (1 + PVRReqSumAssuredMonthly)
                        oEBIResults(iLoopVar - 1, iPolicyMonthCount).DeathBenefityear2 = (oEBIResults(iLoopVar - 2, 12).DeathBenefityear2 + oEBIResults(iLoopVar - 1, iPolicyMonthCount).BasePremium) * (1 + PVRReqSumAssuredMonthly)
                    Else
                        oEBIResults(iLoopVar - 1, iPolicyMonthCount).DeathBenefityear1 = (oEBIResults(iLoopVar - 1, iPolicyMonthCount - 1).DeathBenefityear1 + oEBIResults(iLoopVar - 1, iPolicyMonthCount).BasePremium) * (1 + PVRReqSumAssuredMonthly)
                        oEBIResults(iLoopVar - 1, iPolicyMonthCount).DeathBenefityear2 = (oEBIResults(iLoopVar - 1, iPolicyMonthCount - 1).DeathBenefityear2 + oEBIResults(iLoopVar - 1, iPolicyMonthCount).BasePremium) * (1 + PVRReqSumAssuredMonthly)
                    End If

                    If iLoopVar = 1 And iPolicyMonthCount = 1 Then
                        ' The death benefit is the larger of accumulated premiums and ten times
                        ' the annual premium, e.g. 10 × 12000 = 120000.
                        oEBIResults(iLoopVar - 1, iPolicyMonthCount).DeathBenefit6 = Math.Max(oEBIResults(iLoopVar - 1, iPolicyMonthCount).DeathBenefityear1, 10 * fAnnualPremium)
                        oEBIResults(iLoopVar - 1, iPolicyMonthCount).DeathBenefit10 = Math.Max(oEBIResults(iLoopVar - 1, iPolicyMonthCount).DeathBenefityear2, 10 * fAnnualPremium)
                    ElseIf iPolicyMonthCount = 1 Then
                        oEBIResults(iLoopVar - 1, iPolicyMonthCount).DeathBenefit6 = Math.Max(oEBIResults(iLoopVar - 1, iPolicyMonthCount).DeathBenefityear1, 10 * fAnnualPremium)
                        oEBIResults(iLoopVar - 1, iPolicyMonthCount).DeathBenefit10 = Math.Max(oEBIResults(iLoopVar - 1, iPolicyMonthCount).DeathBenefityear2, 10 * fAnnualPremium)
                    Else
                        oEBIResults(iLoopVar - 1, iPolicyMonthCount).DeathBenefit6 = Math.Max(oEBIResults(iLoopVar - 1, iPolicyMonthCount).DeathBenefityear1, 10 * fAnnualPremium)
                        oEBIResults(iLoopVar - 1, iPolicyMonthCount).DeathBenefit10 = Math.Max(oEBIResults(iLoopVar - 1, iPolicyMonthCount).DeathBenefityear2, 10 * fAnnualPremium)
                    End If

                    ' Additions and maturity amounts are summed over the 12 months. The plain
                    ' assignments below are overwritten each month, so the year row ends up
                    ' holding month-12 death benefit, surrender and loan values.
                    oEBIYearResults(iLoopVar - 1).EstRegularAdditions6 += oEBIResults(iLoopVar - 1, iPolicyMonthCount).EstRegularAdditions6
                    oEBIYearResults(iLoopVar - 1).EstMaturityAddition6 += oEBIResults(iLoopVar - 1, iPolicyMonthCount).EstMaturityAddition6
                    oEBIYearResults(iLoopVar - 1).DeathBenefit6 = oEBIResults(iLoopVar - 1, iPolicyMonthCount).DeathBenefit6
                    oEBIYearResults(iLoopVar - 1).EstSurrenderValue6 = oEBIResults(iLoopVar - 1, iPolicyMonthCount).EstSurrenderValue6
                    oEBIYearResults(iLoopVar - 1).EstLoanAvailable6 = oEBIResults(iLoopVar - 1, iPolicyMonthCount).EstLoanAvailable6

                    oEBIYearResults(iLoopVar - 1).EstRegularAdditions10 += oEBIResults(iLoopVar - 1, iPolicyMonthCount).EstRegularAdditions10
                    oEBIYearResults(iLoopVar - 1).EstMaturityAddition10 += oEBIResults(iLoopVar - 1, iPolicyMonthCount).EstMaturityAddition10
                    oEBIYearResults(iLoopVar - 1).DeathBenefit10 = oEBIResults(iLoopVar - 1, iPolicyMonthCount).DeathBenefit10
                    oEBIYearResults(iLoopVar - 1).EstSurrenderValue10 = oEBIResults(iLoopVar - 1, iPolicyMonthCount).EstSurrenderValue10
                    oEBIYearResults(iLoopVar - 1).EstLoanAvailable10 = oEBIResults(iLoopVar - 1, iPolicyMonthCount).EstLoanAvailable10
                Next 'Child loop
            Next 'Parent loop

            'Totals for the report
            oEBISummary.Age = EbiInput.Age
            ' Holds the unrounded modal premium, unlike the rounded figures used per year.
            oEBISummary.BasePremium = EbiInput.ModalPremium
            oEBISummary.AnnualPremium = fAnnualPremium
            oEBISummary.DeathBenefit = EbiInput.DeathBenefit
            ' dServiceTax and dEduCess are not assigned in this method. Their sum passes through
            ' ExcelRound, then Decimal rounding to a whole number.
            oEBISummary.ServiceTax = Convert.ToDouble(System.Math.Round(CDec(ExcelRound(dServiceTax + dEduCess))))

            Multiplied_Premium = 1
            ' A mapping separate from the first one: annual and half-yearly give 1, most monthly
            ' modes give 4, and ECS and any unlisted mode give 2. The direct-debit and credit-card
            ' descriptions listed earlier are not listed here, so they take 2.
            Select Case EbiInput.PremiumPaymentFrequencyDesc.ToUpper
                Case "ANNUAL", "YEARLY"
                    Multiplied_Premium = 1
                Case "HALF-YEARLY"
                    Multiplied_Premium = 1
                Case "MONTHLY-CASH/CHEQUE", "MONTHLY-CASH", "MONTHLY-CHEQUE", "MONTHLY-CC", "MONTHLY-PDC", "MONTHLY-DEMAND DRAFT", "MONTHLY-DD"
                    Multiplied_Premium = 4
                Case "MONTHLY-ECS"
                    Multiplied_Premium = 2
                Case Else
                    Multiplied_Premium = 2
            End Select

            ' The tax-inclusive modal premium goes through ExcelRound before being multiplied, and
            ' the product is then rounded to a whole number.
            oEBISummary.TotalPremium = Convert.ToDouble(System.Math.Round(CDec(ExcelRound(EbiInput.ModalPremium + dServiceTax + dEduCess) * Multiplied_Premium)))
            oEBISummary.EstRegularAdditions6 = regularAdditionsComponent6
            oEBISummary.EstRegularAdditions10 = regularAdditionsComponent10
            ' Takes final-year values. These Doubles are copied before RoundGSIP runs below, so
            ' the summary keeps the figures as they were even if RoundGSIP changes the year rows.
            oEBISummary.EstMaturityAddition6 = oEBIYearResults(EbiInput.Term - 1).EstMaturityAddition6
            oEBISummary.EstMaturityAddition10 = oEBIYearResults(EbiInput.Term - 1).EstMaturityAddition10
            oEBISummary.DeathBenefit6 = oEBIYearResults(EbiInput.Term - 1).DeathBenefit6
            oEBISummary.DeathBenefit10 = oEBIYearResults(EbiInput.Term - 1).DeathBenefit10

            For Each oYearResult As TraditionalOutputParameters In oEBIYearResults
                oYearResult.RoundGSIP()
            Next

        Catch ex As Exception
            ' Any failure propagates from here, so no rows are inserted for a partial projection.
            Throw ex
        End Try

        For iLoopVar = 1 To EbiInput.Term

            strSQL(0) = ""

            ' Positional insert with no column list, so the value order must match the GSIP
            ' table's columns. The order is year, age, annual premium, a 0, the five 0.08-rate
            ' fields, the five 0.06-rate fields, then policy details and summary totals.
            strSQL(0) = "Insert into GSIP"
            strSQL(0) = strSQL(0) & " values('" & oEBIYearResults(iLoopVar - 1).Year & "','" & oEBIYearResults(iLoopVar - 1).Age & "','" & oEBIYearResults(iLoopVar - 1).AnnualPremium & "',"
            strSQL(0) = strSQL(0) & " '0',"
            strSQL(0) = strSQL(0) & oEBIYearResults(iLoopVar - 1).EstRegularAdditions10 & "," & oEBIYearResults(iLoopVar - 1).EstMaturityAddition10 & ","
            strSQL(0) = strSQL(0) & oEBIYearResults(iLoopVar - 1).DeathBenefit10 & "," & oEBIYearResults(iLoopVar - 1).EstSurrenderValue10 & "," & oEBIYearResults(iLoopVar - 1).EstLoanAvailable10 & ","
            strSQL(0) = strSQL(0) & oEBIYearResults(iLoopVar - 1).EstRegularAdditions6 & "," & oEBIYearResults(iLoopVar - 1).EstMaturityAddition6 & ","
            strSQL(0) = strSQL(0) & oEBIYearResults(iLoopVar - 1).DeathBenefit6 & "," & oEBIYearResults(iLoopVar - 1).EstSurrenderValue6 & "," & oEBIYearResults(iLoopVar - 1).EstLoanAvailable6 & ","
            ' First and last names are joined with a space. Single quotes in the text fields are
            ' doubled so each string literal stays closed.
            strSQL(0) = strSQL(0) & "'" & Replace(EbiInput.FirstName, "'", "''") & " " & Replace(EbiInput.LastName, "'", "''") & "'," & EbiInput.Term & "," & EbiInput.PremiumPaymentTerm & ","
            strSQL(0) = strSQL(0) & EbiInput.ModalPremium & ",'" & Replace(EbiInput.PremiumPaymentFrequencyDesc, "'", "''") & "'," & EbiInput.DeathBenefit & ","
            strSQL(0) = strSQL(0) & "0,'" & Replace(EbiInput.Gender, "'", "''") & "',"
            strSQL(0) = strSQL(0) & oEBISummary.EstRegularAdditions10 & "," & oEBISummary.EstMaturityAddition10 & "," & oEBISummary.DeathBenefit10 & ","
            ' Every row repeats the policy-level summary totals and the trimmed sales-channel
            ' text.
            strSQL(0) = strSQL(0) & oEBISummary.EstRegularAdditions6 & "," & oEBISummary.EstMaturityAddition6 & "," & oEBISummary.DeathBenefit6 & "," & oEBISummary.TotalPremium & "," & EbiInput.Age & ",'" & Replace(Trim(cmbSalesChannel.Text), "'", "''") & "' )"

            ' One statement per policy year, so each run adds Term rows.
            objDB.ExecuteNonSql(strSQL)

        Next iLoopVar

    End Sub

    Public Overrides Sub InsertProdToCombo()
        ' Passes the product name, modal premium text, payment mode text and the modal premium
        ' text again to InsertIntoCombo.
        If AgeProofType(AgeProof) Then
            InsertIntoCombo(StrProductName, txtPODModalPremium.Text, cmbPODPaymentMode.Text, txtPODModalPremium.Text)
        Else
            InsertIntoCombo(StrProductName, txtPODModalPremium.Text, cmbPODPaymentMode.Text, txtPODModalPremium.Text)
        End If
    End Sub

    Private Function CalcAnnualPremium_GSIP(ByVal dAnnualPremium_GSIP As Double, ByVal iPremFrequency_GSIP As Integer) As Double
        ' Takes a mode code (0 annual, 1 half-yearly, anything else monthly), not the
        ' payments-per-year count used in GenerateEBI_GSIP. A count of 2 or 12 would fall to Case
        ' Else and multiply by 12. The string cases are converted to numbers for comparison with
        ' the Integer.
        Select Case iPremFrequency_GSIP
            Case "0"
                CalcAnnualPremium_GSIP = dAnnualPremium_GSIP * 1
            Case "1"
                CalcAnnualPremium_GSIP = dAnnualPremium_GSIP * 2
            Case Else
                CalcAnnualPremium_GSIP = dAnnualPremium_GSIP * 12
        End Select
    End Function

    'Frequency 0        Annual          Base Premium = Modal Premium
    'Frequency 1        Half Yearly     Base Premium = Modal Premium*2
    'Other Cases        Monthly         Base Premium = Modal Premium*12

    Private Sub btnGenerateEBI_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnGenerateEBI.Click

        ' Resets Combo before validating. If ShowPopUp returns True, focus moves to the product
        ' form's combo popup and no illustration is generated.
        Combo = False
        If ValidateInputData() Then
            If ShowPopUp() Then
                objFrmProduct.ComboShowPopUpFocus()
            Else
                ' The wait cursor covers both generation and the GSIP report, then reverts to the
                ' default.
                Me.Cursor = Cursors.WaitCursor
                EBI_Generate()
                CReport("GSIP")

                Me.Cursor = Cursors.Default
            End If
        End If

    End Sub

    Public Function ClearGSIP() As Boolean

        ' Returns True unless the delete throws; in that case the exception is absorbed and False
        ' is returned.
        ClearGSIP = True
        Dim delSql(1) As String

        Try
            ' Removes every row, including those appended by earlier GenerateEBI_GSIP runs, which
            ' only insert.
            delSql(0) = "Delete * from GSIP"
            objDB.ExecuteNonSql(delSql)

        Catch ex As Exception
            ClearGSIP = False

        End Try

    End Function

End Class
