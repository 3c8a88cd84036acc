' Builds a year-by-year benefit illustration by simulating every policy month. Each month,
' premiums and optional top-ups are charged, split between two funds, turned into units at a
' running NAV, and reduced by admin, fund-management and guarantee charges. This runs under two
' growth scenarios plus a yield track that leaves out tax and the guarantee charge. Monthly state
' lives in a three-layer grid (policy totals, first fund, second fund) whose NAVs, units and fund
' values chain from the month before, so years and months must be processed in order. Each year's
' months are summed into one EbiOutputER row with death, surrender and commission figures. After
' the last year, table lookups turn the maturity amounts into annuity figures, and the monthly
' cash flows feed an IRR that sets netYield.
Imports System.Math

Partial Public Class CashrichRetirementSolution
    Inherits Product


#Region " Code for EBI "

    '///////////////////////// SB CHART ///////////////////////////

    Private Sub generateEBI_EasyRetirement(ByVal modalPremiumER As Double, ByVal EbiInput As EBIInputParameters)

        ' Monthly working grid. The first index selects layer 0 for policy-level amounts (premium,
        ' charges, combined fund), 1 for the first fund and 2 for the second. The middle index is
        ' the policy year minus one, and the last is the month 1 to 12, so month slot 0 stays
        ' empty. Upper bounds are inclusive, so the grid has 4 × Term × 13 slots, and only layers
        ' 0 to 2 are filled here.
        Dim EBIARRAYMO_ER(3, EbiInput.Term - 1, 12) As EBIOutputParameters
        Dim ChartValues(EbiInput.Term - 1, 5) As Double
        ' Cash-flow series for the IRR. Each policy month has one entry at index (year − 1) × 12 +
        ' month − 1, holding the negated outflow. One extra slot at index Term × 12 takes the
        ' closing yield-track fund value after the loop. For a 10-year term the outflows fill
        ' indices 0 to 119 and the fund value goes to 120.
        Dim FundArray(EbiInput.Term * 12) As Double

        Dim TopupSum As Double
        Dim tpup As ArrayList
        Dim J As Integer
        Dim addtopupDI As Double
        Dim annualAddition As Double
        Dim topupfund2_per As Double
        Dim dblAssureBenefitFOp1 As Double
        Dim LoyaltyAdditionFactor As Double
        ' Commission rate for the current year; the channel tests near the end of the year loop
        ' reassign it every year.
        Dim factorApplicable As Double
        Dim assuredBenefitAmount As Double
        Dim fiveYearBlocks As Integer

        Dim term As Integer
        Dim EBIOT_ER As EBIOutputParameters
        ' Set to 0 or 1 and multiplied into every tax factor. When service tax does not apply, (1
        ' + tmpTaxRatePC × serviceTaxApplicable) collapses to 1 and every tax amount to 0.
        Dim serviceTaxApplicable As Short

        Dim TotalPremium As Double
        Dim balancerPCTER As Double
        Dim protectorPCTER As Double
        ' Running total of top-ups across all years so far. It is never reset inside the year loop
        ' and is added to the premium total in the guaranteed death benefit.
        Dim totalAPA As Double
        Dim InductionTax As Double
        Dim ReductionAmountYrBasisScene1, ReductionAmountYrBasisScene2 As Double

        'monthly calc of percentage deduction during ULIP phase
        Dim t_pgi_p1_y1 As Double
        ' Rate for the monthly policy admin charge in the current year, picked from the premium
        ' band according to the policy year.
        Dim tct_mort_bm_p2_y4 As Double

        ' Premium-band rates, held as percentages when chosen and divided by 100 before use. p2_y2
        ' is the allocation rate for annual payers. r_y2 and r_y3 are the allocation rates for
        ' other frequencies in years 1–2 and from year 3. p2_y3 and p2_y4 are the admin rates for
        ' years 1–5 and 6–10.
        Dim tot_prem_mort_bm_p2_y2, tot_prem_mort_bm_p2_y3, tot_prem_mort_bm_p2_y4 As Double
        Dim tot_prem_mort_bm_r_y2, tot_prem_mort_bm_r_y3 As Double

        Dim tmpTaxRatePC As Double
        Dim mf_inv_rate_bm_y_m, mf_inv_rate_bm_q_m, mf_inv_rate_bm_q_q, mf_inv_rate_rcc_q_m As Double
        Dim mf_inv_rate_bm_y_q, mf_inv_rate_rcc_y_q As Double
        Dim fmcRateAnnual, bmGuaranteeRate, bmGuaranteeRateMonthly, rccGuaranteeRate, rccGuaranteeRateMonthly As Double
        Dim bmTotalChargeMonthly, rccTotalChargeMonthly As Double
        Dim ULIPGuaranteedCharge1, ULIPGuaranteedCharge2 As Double
        Dim InputData As String
        Dim startvalue As Double

        t_pgi_p1_y1 = 0.0
        ' Read once from the shared base-class rate; every tax term in the method multiplies by
        ' this value.
        tmpTaxRatePC = Product.serviceTaxRate
        ' Fixed monthly rates. Of those used below, _y_m and _q_m are the NAV growth rates for
        ' scenes 1 and 2 (the yield track uses the scene 1 rate). _y_q are the per-unit
        ' fund-management rates for the first and second fund.
        mf_inv_rate_bm_q_q = 0.0011243882066516164
        mf_inv_rate_bm_q_m = 0.0032737397821989145
        mf_inv_rate_bm_y_m = 0.00643403011000343
        mf_inv_rate_rcc_q_m = 0.0004166666666666667
        TotalPremium = 0.0
        InputData = ""
        bmGuaranteeRate = 0.005
        ' Monthly form of the annual guarantee rate: 0.005 / 12 ≈ 0.000417.
        bmGuaranteeRateMonthly = bmGuaranteeRate / 12
        rccGuaranteeRate = 0.001
        rccGuaranteeRateMonthly = rccGuaranteeRate / 12
        fmcRateAnnual = 0.0135
        mf_inv_rate_bm_y_q = 0.001124161725281925
        mf_inv_rate_rcc_y_q = 0.0011243429056753207
        totalAPA = 0.0
        rccTotalChargeMonthly = 0.001207627565354974
        ' Per-unit monthly guarantee charge for the second fund: the monthly total charge scaled
        ' by 0.001 / 0.0145. Here 0.001 equals rccGuaranteeRate and 0.0145 equals fmcRateAnnual +
        ' rccGuaranteeRate, and the result is about 0.0000833 per unit of NAV.
        ULIPGuaranteedCharge2 = rccTotalChargeMonthly * 0.001 / 0.014499999999999999
        bmTotalChargeMonthly = 0.0015405179198307861
        ' Same construction for the first fund, with 0.005 (bmGuaranteeRate) over 0.0185
        ' (fmcRateAnnual + bmGuaranteeRate). This gives about 0.000416 per unit of NAV each month.
        ULIPGuaranteedCharge1 = bmTotalChargeMonthly * 0.005 / 0.0185

        ' Recreates the output array with one row per policy year (indices 0 to Term − 1),
        ' dropping whatever an earlier call left in it.
        ReDim EbiOutputER(EbiInput.Term - 1)

        ' Any exception in the body ends the calculation and is rethrown. That covers a bad
        ' top-up entry, a null frequency description or an index out of range. Rows already
        ' written to EbiOutputER stay as they are.
        Try

            If ServiceTaxNotApplicable Then
                serviceTaxApplicable = 0
            Else
                serviceTaxApplicable = 1
            End If

            ' The numeric frequency code sets the annual total: 0 keeps the modal premium, 1
            ' doubles it and 2 multiplies it by 12, so a monthly 5,000 gives 60,000. Any other
            ' code leaves TotalPremium at 0, which zeroes the admin charge, the premium part of
            ' the death benefit and the commission base.
            If (EbiInput.PremiumPaymentFrequency = 0) Then
                TotalPremium = modalPremiumER
            ElseIf (EbiInput.PremiumPaymentFrequency = 1) Then
                TotalPremium = modalPremiumER * 2
            ElseIf (EbiInput.PremiumPaymentFrequency = 2) Then
                TotalPremium = modalPremiumER * 12
            End If

            ' These are used as direct multipliers on the net premium in the fund split, unlike
            ' the top-up fund percentages, which are divided by 100.
            balancerPCTER = EbiInput.BalancerPCT
            protectorPCTER = EbiInput.ProtectorPCT

            ' Years must run in order. Month 1 of each year reads the NAVs, units, fund value and
            ' loyalty payout left in month 12 of the previous year, and the cumulative premium
            ' reads the previous row.
            For term = 1 To EbiInput.Term

                EbiOutputER(term - 1) = New EBIOutputParameters
                ' EBIOT_ER is replaced every year, so the amounts added into it month by month are
                ' totals for the current year only.
                EBIOT_ER = New EBIOutputParameters
                ReductionAmountYrBasisScene2 = 0
                ReductionAmountYrBasisScene1 = 0

                If term = 10 Then
                    InductionTax = 0.02
                Else
                    InductionTax = 0.005
                End If

                EbiOutputER(term - 1).Year = term
                ' Age counts up from the entry age: entry age 35 gives 35 in year 1 and 44 in year
                ' 10.
                EbiOutputER(term - 1).Age = term + EbiInput.Age - 1

                EbiOutputER(term - 1).TopUp = 0.0
                EbiOutputER(term - 1).SecuredFund = 0.0
                EbiOutputER(term - 1).BalancedFund = 0.0
                ' TopUp was set to 0 just above and the year's top-up is read only later, so
                ' SAOption is 0 here and is recomputed when the top-up is read.
                EbiOutputER(term - 1).SAOption = EbiOutputER(term - 1).TopUp * 0.02

                Dim fundBM, fundRCC As Double

                ' BalancedFund and SecuredFund were just set to 0, so both splits start each
                ' year at 0. A top-up entry below replaces fundBM and fundRCC with its own
                ' percentages divided by 100.
                fundBM = EbiOutputER(term - 1).BalancedFund / 100
                fundRCC = EbiOutputER(term - 1).SecuredFund / 100

                ' AnnualPremium is assigned only within the premium paying term; later rows keep
                ' what the new object starts with, and the band test below reads it.
                If term <= EbiInput.PremiumPaymentTerm Then
                    EbiOutputER(term - 1).AnnualPremium = TotalPremium
                End If

                ' TopUp is still 0 at this point, so this adds nothing; a top-up found for the
                ' year is added to totalAPA further down.
                totalAPA = totalAPA + EbiOutputER(term - 1).TopUp

                tot_prem_mort_bm_p2_y2 = 0.0
                tot_prem_mort_bm_p2_y3 = 0.0
                tot_prem_mort_bm_p2_y4 = 0.0
                tot_prem_mort_bm_r_y2 = 0.0
                tot_prem_mort_bm_r_y3 = 0.0

                ' Bands are chosen on the regular premium alone, because the top-up joins
                ' AnnualPremium only after the month loop. The bands are: under 200,000; 200,000
                ' to under 500,000 (same rates as the first band); 500,000 to under 1,000,000; and
                ' 1,000,000 or more. Values here are percentages.
                If EbiOutputER(term - 1).AnnualPremium < 200000 Then
                    tot_prem_mort_bm_p2_y2 = 3.0
                    tot_prem_mort_bm_p2_y3 = 3.0
                    ' For frequency code 0 the years 6–10 admin rate is 0.6%; for other codes it
                    ' equals the years 1–5 rate.
                    tot_prem_mort_bm_p2_y4 = IIf(EbiInput.PremiumPaymentFrequency = 0, 0.6, tot_prem_mort_bm_p2_y3)
                    tot_prem_mort_bm_r_y2 = 3.0

                    tot_prem_mort_bm_r_y3 = 2.0
                ElseIf EbiOutputER(term - 1).AnnualPremium >= 200000 And EbiOutputER(term - 1).AnnualPremium < 500000 Then
                    tot_prem_mort_bm_p2_y2 = 3.0
                    tot_prem_mort_bm_p2_y3 = 3.0
                    tot_prem_mort_bm_p2_y4 = IIf(EbiInput.PremiumPaymentFrequency = 0, 0.6, tot_prem_mort_bm_p2_y3)
                    tot_prem_mort_bm_r_y2 = 3.0

                    tot_prem_mort_bm_r_y3 = 2.0

                ElseIf EbiOutputER(term - 1).AnnualPremium >= 500000 And EbiOutputER(term - 1).AnnualPremium < 1000000 Then
                    tot_prem_mort_bm_p2_y2 = 2.0
                    tot_prem_mort_bm_p2_y3 = 1.2
                    tot_prem_mort_bm_p2_y4 = IIf(EbiInput.PremiumPaymentFrequency = 0, 0.6, tot_prem_mort_bm_p2_y3)
                    tot_prem_mort_bm_r_y2 = 3.0

                    tot_prem_mort_bm_r_y3 = 3.0

                ElseIf EbiOutputER(term - 1).AnnualPremium >= 1000000 Then
                    tot_prem_mort_bm_p2_y2 = 0.0
                    tot_prem_mort_bm_p2_y3 = 0.6
                    tot_prem_mort_bm_p2_y4 = IIf(EbiInput.PremiumPaymentFrequency = 0, 0.6, tot_prem_mort_bm_p2_y3)
                    tot_prem_mort_bm_r_y2 = 2.0

                    tot_prem_mort_bm_r_y3 = 1.5
                End If

                ' Converts the chosen percentages to fractions, so 3.0 becomes 0.03 and 0.6
                ' becomes 0.006.
                tot_prem_mort_bm_p2_y2 = tot_prem_mort_bm_p2_y2 / 100
                tot_prem_mort_bm_p2_y3 = tot_prem_mort_bm_p2_y3 / 100
                tot_prem_mort_bm_p2_y4 = tot_prem_mort_bm_p2_y4 / 100
                tot_prem_mort_bm_r_y2 = tot_prem_mort_bm_r_y2 / 100

                tot_prem_mort_bm_r_y3 = tot_prem_mort_bm_r_y3 / 100

                ' Allocation rate for the year. Annual payers use p2_y2 in every paying year,
                ' except that a paying term of 1 has no allocation charge. Other payers use r_y2
                ' in years 1–2 and r_y3 from year 3: a 600,000 half-yearly premium pays 3%
                ' throughout, while 1,200,000 pays 2% then 1.5%. After the paying term the rate is
                ' 0.
                If term <= EbiInput.PremiumPaymentTerm Then
                    ' This test reads the text description, while TotalPremium and the paying
                    ' months use the numeric PremiumPaymentFrequency, so both inputs must describe
                    ' the same frequency.
                    If EbiInput.PremiumPaymentFrequencyDesc.ToUpper = "ANNUAL" Or EbiInput.PremiumPaymentFrequencyDesc.ToUpper = "YEARLY" Then
                        t_pgi_p1_y1 = IIf(EbiInput.PremiumPaymentTerm = 1, 0, tot_prem_mort_bm_p2_y2)
                    Else
                        If term > 2 Then
                            t_pgi_p1_y1 = tot_prem_mort_bm_r_y3
                        Else
                            t_pgi_p1_y1 = tot_prem_mort_bm_r_y2
                        End If
                    End If
                Else
                    t_pgi_p1_y1 = 0.0
                End If

                ' Admin rate by policy year: years 1–5 use p2_y3, years 6–10 use p2_y4, and from
                ' year 11 no admin charge is taken.
                If term <= 10 Then

                    If term > 5 Then
                        tct_mort_bm_p2_y4 = tot_prem_mort_bm_p2_y4
                    Else
                        tct_mort_bm_p2_y4 = tot_prem_mort_bm_p2_y3
                    End If

                Else
                    tct_mort_bm_p2_y4 = 0.0

                End If

                'topup for the year

                If Not EbiInput.Topup Is Nothing Then

                    ' The year's top-up is looked up by the year number as text, for example key 3
                    ' for year 3. A Nothing result means no top-up that year. Element 0 is the
                    ' amount, element 3 the first fund's percentage and element 5 the second
                    ' fund's percentage.
                    tpup = EbiInput.Topup.Item(term.ToString)
                    If Not EbiInput.Topup Is Nothing Then

                        If Not tpup Is Nothing Then
                            TopupSum = Convert.ToDouble(tpup(0))

                            ' The message is only a warning: execution continues, and an amount
                            ' below 2000 is still used.
                            If TopupSum < 2000 Then MessageBox.Show("Topup Amount cannot be less than 2000", "")

                            EbiOutputER(term - 1).TopUp = TopupSum
                            ' The top-up charge is 2% of the amount, so 200 on a 10,000 top-up. It
                            ' is deducted and taxed in month 1 and added to the year's allocation
                            ' charge.
                            EbiOutputER(term - 1).SAOption = EbiOutputER(term - 1).TopUp * 0.02
                            totalAPA = totalAPA + EbiOutputER(term - 1).TopUp
                            ' Percentages are divided by 100, so an entry of 60 sends 60% of the
                            ' net top-up to the first fund; these replace the zero splits set at
                            ' the start of the year.
                            fundBM = Convert.ToDouble(tpup(3)) / 100
                            topupfund2_per = Convert.ToDouble(tpup(5)) / 100
                            fundRCC = topupfund2_per
                        Else
                            TopupSum = 0.0
                            ' With no entry for this year the top-up stays 0, fundBM and fundRCC
                            ' keep their zero values, and only the regular premium is invested.
                            EbiOutputER(term - 1).TopUp = 0.0
                        End If

                    End If

                    annualAddition = TopupSum * 0.02
                    TopupSum = TopupSum - annualAddition
                End If

                ' Monthly pass. The steps depend on each other in this order: premium and
                ' allocation charge; NAV growth and per-unit charges; premium split and units
                ' bought; admin charge taken as units; fund values and charge totals; loyalty
                ' addition; death benefit and cash flow.
                For J = 1 To 12
                    ' Each month gets fresh objects for the three layers; later months and years
                    ' read back from these stored objects.
                    EBIARRAYMO_ER(0, term - 1, J) = New EBIOutputParameters 'POINT I
                    EBIARRAYMO_ER(1, term - 1, J) = New EBIOutputParameters 'POINT II   BM
                    EBIARRAYMO_ER(2, term - 1, J) = New EBIOutputParameters 'POINT II   RCC

                    If term <= EbiInput.PremiumPaymentTerm Then
                        ' Months that receive the modal premium during the paying term: month 1
                        ' always, months 1 and 7 for code 1, and every month for code 2. With code
                        ' 0, months 2–12 get 0.
                        If J = 1 OrElse (EbiInput.PremiumPaymentFrequency = 1 AndAlso J = 7) OrElse EbiInput.PremiumPaymentFrequency = 2 Then
                            EBIARRAYMO_ER(0, term - 1, J).ModalPremium = modalPremiumER
                        Else
                            EBIARRAYMO_ER(0, term - 1, J).ModalPremium = 0
                        End If
                    Else
                        EBIARRAYMO_ER(0, term - 1, J).ModalPremium = 0
                    End If

                    If term <= EbiInput.PremiumPaymentTerm Then
                        ' Allocation charge for a paying month. An annual 300,000 premium in the
                        ' 200,000–500,000 band with an annual description pays 0.03 × 300,000 =
                        ' 9,000 in month 1.
                        EBIARRAYMO_ER(0, term - 1, J).PremiumAllocationCharge = EBIARRAYMO_ER(0, term - 1, J).ModalPremium * t_pgi_p1_y1
                    Else
                        EBIARRAYMO_ER(0, term - 1, J).PremiumAllocationCharge = 0
                    End If

                    ' Adds the month's allocation charge into the yearly total that feeds the
                    ' annual row.
                    EBIOT_ER.PremiumAllocationCharge += EBIARRAYMO_ER(0, term - 1, J).PremiumAllocationCharge


                    ' Net amount invested after the allocation charge and its tax; with tax not
                    ' applicable the example leaves 300,000 − 9,000 = 291,000.
                    EBIARRAYMO_ER(0, term - 1, J).AmountAvailableForInvestment = EBIARRAYMO_ER(0, term - 1, J).ModalPremium - EBIARRAYMO_ER(0, term - 1, J).PremiumAllocationCharge * (1 + tmpTaxRatePC * serviceTaxApplicable)

                    If J = 1 Then
                        ' The top-up enters only in month 1, less its 2% charge and tax: a 10,000
                        ' top-up with tax not applicable adds 9,800.
                        EBIARRAYMO_ER(0, term - 1, J).TopupAllocation = EbiOutputER(term - 1).TopUp - EbiOutputER(term - 1).SAOption * (1 + tmpTaxRatePC * serviceTaxApplicable)
                    Else
                        EBIARRAYMO_ER(0, term - 1, J).TopupAllocation = 0
                    End If

                    ' Yield track: the same premium less only the allocation charge, with no tax.
                    EBIARRAYMO_ER(0, term - 1, J).AmountAvailableForInvestmentYeild = EBIARRAYMO_ER(0, term - 1, J).ModalPremium - EBIARRAYMO_ER(0, term - 1, J).PremiumAllocationCharge

                    ' Monthly admin charge, capped at 500. With TotalPremium 300,000, year 3 uses
                    ' rate 0.03, giving 750, so the cap applies and 500 is charged. Year 7 with
                    ' code 0 uses 0.006, giving 150. It is charged every month, whether or not a
                    ' premium falls in that month.
                    EBIARRAYMO_ER(0, term - 1, J).PolicyAdminCharge = Min(500, TotalPremium * tct_mort_bm_p2_y4 / 12)

                    EBIOT_ER.PolicyAdminCharge += EBIARRAYMO_ER(0, term - 1, J).PolicyAdminCharge

                    ' Both funds start every track at a NAV of 10 in the first policy month; all
                    ' later NAVs chain from the previous month's closing NAV.
                    If term = 1 AndAlso J = 1 Then
                        EBIARRAYMO_ER(1, term - 1, J).OpeningNAV1 = 10
                        EBIARRAYMO_ER(1, term - 1, J).OpeningNAV2 = 10
                        EBIARRAYMO_ER(1, term - 1, J).OpeningNAVYield1 = 10
                        EBIARRAYMO_ER(2, term - 1, J).OpeningNAV1 = 10
                        EBIARRAYMO_ER(2, term - 1, J).OpeningNAV2 = 10
                        EBIARRAYMO_ER(2, term - 1, J).OpeningNAVYield1 = 10
                    Else

                        If J = 1 Then
                            ' Month 1 of a later year carries over month 12 of the previous year,
                            ' which sits at year index term − 2.
                            EBIARRAYMO_ER(1, term - 1, J).OpeningNAV1 = EBIARRAYMO_ER(1, term - 2, 12).FinalNAVScene1
                            EBIARRAYMO_ER(1, term - 1, J).OpeningNAV2 = EBIARRAYMO_ER(1, term - 2, 12).FinalNAVScene2
                            EBIARRAYMO_ER(1, term - 1, J).OpeningNAVYield1 = EBIARRAYMO_ER(1, term - 2, 12).FinalNAVYield1
                            EBIARRAYMO_ER(2, term - 1, J).OpeningNAV1 = EBIARRAYMO_ER(2, term - 2, 12).FinalNAVScene1
                            EBIARRAYMO_ER(2, term - 1, J).OpeningNAV2 = EBIARRAYMO_ER(2, term - 2, 12).FinalNAVScene2
                            EBIARRAYMO_ER(2, term - 1, J).OpeningNAVYield1 = EBIARRAYMO_ER(2, term - 2, 12).FinalNAVYield1
                        Else
                            ' Other months carry over the previous month of the same year.
                            EBIARRAYMO_ER(1, term - 1, J).OpeningNAV1 = EBIARRAYMO_ER(1, term - 1, J - 1).FinalNAVScene1
                            EBIARRAYMO_ER(1, term - 1, J).OpeningNAV2 = EBIARRAYMO_ER(1, term - 1, J - 1).FinalNAVScene2
                            EBIARRAYMO_ER(1, term - 1, J).OpeningNAVYield1 = EBIARRAYMO_ER(1, term - 1, J - 1).FinalNAVYield1
                            EBIARRAYMO_ER(2, term - 1, J).OpeningNAV1 = EBIARRAYMO_ER(2, term - 1, J - 1).FinalNAVScene1
                            EBIARRAYMO_ER(2, term - 1, J).OpeningNAV2 = EBIARRAYMO_ER(2, term - 1, J - 1).FinalNAVScene2
                            EBIARRAYMO_ER(2, term - 1, J).OpeningNAVYield1 = EBIARRAYMO_ER(2, term - 1, J - 1).FinalNAVYield1

                        End If
                    End If
                    ' NAV growth for the month. Both funds grow at the same rates: scene 1 and the
                    ' yield track use mf_inv_rate_bm_y_m, and scene 2 uses mf_inv_rate_bm_q_m.
                    ' Example: 10 × (1 + 0.00643403) ≈ 10.06434.
                    EBIARRAYMO_ER(1, term - 1, J).NAVAfterGrowthScene1 = EBIARRAYMO_ER(1, term - 1, J).OpeningNAV1 * (1 + mf_inv_rate_bm_y_m)
                    EBIARRAYMO_ER(1, term - 1, J).NAVAfterGrowthScene2 = EBIARRAYMO_ER(1, term - 1, J).OpeningNAV2 * (1 + mf_inv_rate_bm_q_m)
                    EBIARRAYMO_ER(1, term - 1, J).NAVAfterGrowthYield1 = EBIARRAYMO_ER(1, term - 1, J).OpeningNAVYield1 * (1 + mf_inv_rate_bm_y_m)

                    EBIARRAYMO_ER(2, term - 1, J).NAVAfterGrowthScene1 = EBIARRAYMO_ER(2, term - 1, J).OpeningNAV1 * (1 + mf_inv_rate_bm_y_m)
                    EBIARRAYMO_ER(2, term - 1, J).NAVAfterGrowthScene2 = EBIARRAYMO_ER(2, term - 1, J).OpeningNAV2 * (1 + mf_inv_rate_bm_q_m)
                    EBIARRAYMO_ER(2, term - 1, J).NAVAfterGrowthYield1 = EBIARRAYMO_ER(2, term - 1, J).OpeningNAVYield1 * (1 + mf_inv_rate_bm_y_m)

                    ' Fund-management charge per unit, as a fraction of the grown NAV. The first
                    ' fund uses mf_inv_rate_bm_y_q and the second mf_inv_rate_rcc_y_q. Example:
                    ' 10.06434 × 0.00112416 ≈ 0.011314.
                    EBIARRAYMO_ER(1, term - 1, J).FundManagementChargeScene1 = EBIARRAYMO_ER(1, term - 1, J).NAVAfterGrowthScene1 * mf_inv_rate_bm_y_q
                    EBIARRAYMO_ER(1, term - 1, J).FundManagementChargeScene2 = EBIARRAYMO_ER(1, term - 1, J).NAVAfterGrowthScene2 * mf_inv_rate_bm_y_q
                    EBIARRAYMO_ER(1, term - 1, J).FundManagementChargeYield1 = EBIARRAYMO_ER(1, term - 1, J).NAVAfterGrowthYield1 * mf_inv_rate_bm_y_q

                    EBIARRAYMO_ER(2, term - 1, J).FundManagementChargeScene1 = EBIARRAYMO_ER(2, term - 1, J).NAVAfterGrowthScene1 * mf_inv_rate_rcc_y_q
                    EBIARRAYMO_ER(2, term - 1, J).FundManagementChargeScene2 = EBIARRAYMO_ER(2, term - 1, J).NAVAfterGrowthScene2 * mf_inv_rate_rcc_y_q
                    EBIARRAYMO_ER(2, term - 1, J).FundManagementChargeYield1 = EBIARRAYMO_ER(2, term - 1, J).NAVAfterGrowthYield1 * mf_inv_rate_rcc_y_q

                    ' Guarantee charge per unit, also on the grown NAV: 10.06434 × 0.000416 ≈
                    ' 0.00419 for the first fund. The yield track carries no guarantee charge.
                    EBIARRAYMO_ER(1, term - 1, J).GCScene1 = EBIARRAYMO_ER(1, term - 1, J).NAVAfterGrowthScene1 * ULIPGuaranteedCharge1
                    EBIARRAYMO_ER(1, term - 1, J).GCScene2 = EBIARRAYMO_ER(1, term - 1, J).NAVAfterGrowthScene2 * ULIPGuaranteedCharge1
                    EBIARRAYMO_ER(1, term - 1, J).GCYield1 = 0
                    EBIARRAYMO_ER(2, term - 1, J).GCScene1 = EBIARRAYMO_ER(2, term - 1, J).NAVAfterGrowthScene1 * ULIPGuaranteedCharge2
                    EBIARRAYMO_ER(2, term - 1, J).GCScene2 = EBIARRAYMO_ER(2, term - 1, J).NAVAfterGrowthScene2 * ULIPGuaranteedCharge2
                    EBIARRAYMO_ER(2, term - 1, J).GCYield1 = 0

                    ' Tax on the per-unit fund-management and guarantee charges; it is 0 when
                    ' serviceTaxApplicable is 0, and the yield track is never taxed.
                    EBIARRAYMO_ER(1, term - 1, J).TotalTaxOnFMCScene1 = (EBIARRAYMO_ER(1, term - 1, J).FundManagementChargeScene1 + EBIARRAYMO_ER(1, term - 1, J).GCScene1) * tmpTaxRatePC * serviceTaxApplicable
                    EBIARRAYMO_ER(1, term - 1, J).TotalTaxOnFMCScene2 = (EBIARRAYMO_ER(1, term - 1, J).FundManagementChargeScene2 + EBIARRAYMO_ER(1, term - 1, J).GCScene2) * tmpTaxRatePC * serviceTaxApplicable
                    EBIARRAYMO_ER(1, term - 1, J).TotalTaxOnFMCYield1 = 0

                    EBIARRAYMO_ER(2, term - 1, J).TotalTaxOnFMCScene1 = (EBIARRAYMO_ER(2, term - 1, J).FundManagementChargeScene1 + EBIARRAYMO_ER(2, term - 1, J).GCScene1) * tmpTaxRatePC * serviceTaxApplicable
                    EBIARRAYMO_ER(2, term - 1, J).TotalTaxOnFMCScene2 = (EBIARRAYMO_ER(2, term - 1, J).FundManagementChargeScene2 + EBIARRAYMO_ER(2, term - 1, J).GCScene2) * tmpTaxRatePC * serviceTaxApplicable
                    EBIARRAYMO_ER(2, term - 1, J).TotalTaxOnFMCYield1 = 0

                    EBIOT_ER.TotalTaxOnFMCScene1 += EBIARRAYMO_ER(1, term - 1, J).TotalTaxOnFMCScene1
                    EBIOT_ER.TotalTaxOnFMCScene2 += EBIARRAYMO_ER(1, term - 1, J).TotalTaxOnFMCScene2
                    EBIOT_ER.TotalTaxOnFMCYield1 += EBIARRAYMO_ER(2, term - 1, J).TotalTaxOnFMCYield1

                    ' Closing NAV after growth and all per-unit charges. Continuing the example
                    ' with tax not applicable: 10.06434 − 0.011314 − 0.00419 ≈ 10.0488. The yield
                    ' NAV leaves out the guarantee charge and the tax.
                    EBIARRAYMO_ER(1, term - 1, J).FinalNAVScene1 = EBIARRAYMO_ER(1, term - 1, J).NAVAfterGrowthScene1 - EBIARRAYMO_ER(1, term - 1, J).FundManagementChargeScene1 - EBIARRAYMO_ER(1, term - 1, J).GCScene1 - EBIARRAYMO_ER(1, term - 1, J).TotalTaxOnFMCScene1
                    EBIARRAYMO_ER(1, term - 1, J).FinalNAVScene2 = EBIARRAYMO_ER(1, term - 1, J).NAVAfterGrowthScene2 - EBIARRAYMO_ER(1, term - 1, J).FundManagementChargeScene2 - EBIARRAYMO_ER(1, term - 1, J).GCScene2 - EBIARRAYMO_ER(1, term - 1, J).TotalTaxOnFMCScene2
                    EBIARRAYMO_ER(1, term - 1, J).FinalNAVYield1 = EBIARRAYMO_ER(1, term - 1, J).NAVAfterGrowthYield1 - EBIARRAYMO_ER(1, term - 1, J).FundManagementChargeYield1 - EBIARRAYMO_ER(1, term - 1, J).TotalTaxOnFMCYield1

                    EBIARRAYMO_ER(2, term - 1, J).FinalNAVScene1 = EBIARRAYMO_ER(2, term - 1, J).NAVAfterGrowthScene1 - EBIARRAYMO_ER(2, term - 1, J).FundManagementChargeScene1 - EBIARRAYMO_ER(2, term - 1, J).GCScene1 - EBIARRAYMO_ER(2, term - 1, J).TotalTaxOnFMCScene1
                    EBIARRAYMO_ER(2, term - 1, J).FinalNAVScene2 = EBIARRAYMO_ER(2, term - 1, J).NAVAfterGrowthScene2 - EBIARRAYMO_ER(2, term - 1, J).FundManagementChargeScene2 - EBIARRAYMO_ER(2, term - 1, J).GCScene2 - EBIARRAYMO_ER(2, term - 1, J).TotalTaxOnFMCScene2
                    EBIARRAYMO_ER(2, term - 1, J).FinalNAVYield1 = EBIARRAYMO_ER(2, term - 1, J).NAVAfterGrowthYield1 - EBIARRAYMO_ER(2, term - 1, J).FundManagementChargeYield1 - EBIARRAYMO_ER(2, term - 1, J).TotalTaxOnFMCYield1

                    EBIARRAYMO_ER(2, term - 1, J).FinalNAVYield2 = EBIARRAYMO_ER(2, term - 1, J).NAVAfterGrowthYield2 - EBIARRAYMO_ER(2, term - 1, J).FundManagementChargeYield2 - EBIARRAYMO_ER(2, term - 1, J).TotalTaxOnFMCYield2


                    ' New money for the month: the net premium is split by balancerPCTER and the
                    ' month-1 top-up by fundBM. With BalancerPCT 0.6, 291,000 × 0.6 = 174,600 goes
                    ' to the first fund.
                    EBIARRAYMO_ER(1, term - 1, J).PremiumFlowScene1 = EBIARRAYMO_ER(0, term - 1, J).AmountAvailableForInvestment * balancerPCTER + EBIARRAYMO_ER(0, term - 1, J).TopupAllocation * fundBM
                    EBIARRAYMO_ER(1, term - 1, J).PremiumFlowScene2 = EBIARRAYMO_ER(0, term - 1, J).AmountAvailableForInvestment * balancerPCTER + EBIARRAYMO_ER(0, term - 1, J).TopupAllocation * fundBM
                    EBIARRAYMO_ER(1, term - 1, J).PremiumFlowYield1 = EBIARRAYMO_ER(0, term - 1, J).AmountAvailableForInvestmentYeild * balancerPCTER + EBIARRAYMO_ER(0, term - 1, J).TopupAllocation * fundBM

                    ' The second fund's share uses protectorPCTER and fundRCC in the same way.
                    EBIARRAYMO_ER(2, term - 1, J).PremiumFlowScene1 = EBIARRAYMO_ER(0, term - 1, J).AmountAvailableForInvestment * protectorPCTER + EBIARRAYMO_ER(0, term - 1, J).TopupAllocation * fundRCC
                    EBIARRAYMO_ER(2, term - 1, J).PremiumFlowScene2 = EBIARRAYMO_ER(0, term - 1, J).AmountAvailableForInvestment * protectorPCTER + EBIARRAYMO_ER(0, term - 1, J).TopupAllocation * fundRCC
                    EBIARRAYMO_ER(2, term - 1, J).PremiumFlowYield1 = EBIARRAYMO_ER(0, term - 1, J).AmountAvailableForInvestmentYeild * protectorPCTER + EBIARRAYMO_ER(0, term - 1, J).TopupAllocation * fundRCC

                    ' In the first policy month, the units bought are the new money divided by the
                    ' opening NAV of 10, so 174,600 buys 17,460 units.
                    If term = 1 And J = 1 Then
                        EBIARRAYMO_ER(1, term - 1, J).OpeningUnitsScene1 = EBIARRAYMO_ER(1, term - 1, J).PremiumFlowScene1 / EBIARRAYMO_ER(1, term - 1, J).OpeningNAV1
                        EBIARRAYMO_ER(1, term - 1, J).OpeningUnitsScene2 = EBIARRAYMO_ER(1, term - 1, J).PremiumFlowScene2 / EBIARRAYMO_ER(1, term - 1, J).OpeningNAV2
                        EBIARRAYMO_ER(1, term - 1, J).OpeningUnitsYield1 = EBIARRAYMO_ER(1, term - 1, J).PremiumFlowYield1 / EBIARRAYMO_ER(1, term - 1, J).OpeningNAVYield1

                        EBIARRAYMO_ER(2, term - 1, J).OpeningUnitsScene1 = EBIARRAYMO_ER(2, term - 1, J).PremiumFlowScene1 / EBIARRAYMO_ER(2, term - 1, J).OpeningNAV1
                        EBIARRAYMO_ER(2, term - 1, J).OpeningUnitsScene2 = EBIARRAYMO_ER(2, term - 1, J).PremiumFlowScene2 / EBIARRAYMO_ER(2, term - 1, J).OpeningNAV2
                        EBIARRAYMO_ER(2, term - 1, J).OpeningUnitsYield1 = EBIARRAYMO_ER(2, term - 1, J).PremiumFlowYield1 / EBIARRAYMO_ER(2, term - 1, J).OpeningNAVYield1

                    Else

                        If J = 1 Then
                            ' Later months carry forward the previous month's units. Added to them
                            ' are units bought at this month's opening NAV with this month's new
                            ' money and the previous month's loyalty payout, both split by the
                            ' same fund percentage. A loyalty addition made in month 12 is thus
                            ' turned into units in month 1 of the next year.
                            EBIARRAYMO_ER(1, term - 1, J).OpeningUnitsScene1 = EBIARRAYMO_ER(1, term - 2, 12).FinalUnits1 + (EBIARRAYMO_ER(1, term - 1, J).PremiumFlowScene1 + EBIARRAYMO_ER(0, term - 2, 12).DistributionFundsScene1 * balancerPCTER) / EBIARRAYMO_ER(1, term - 1, J).OpeningNAV1
                            EBIARRAYMO_ER(1, term - 1, J).OpeningUnitsScene2 = EBIARRAYMO_ER(1, term - 2, 12).FinalUnits2 + (EBIARRAYMO_ER(1, term - 1, J).PremiumFlowScene2 + EBIARRAYMO_ER(0, term - 2, 12).DistributionFundsScene2 * balancerPCTER) / EBIARRAYMO_ER(1, term - 1, J).OpeningNAV2
                            EBIARRAYMO_ER(1, term - 1, J).OpeningUnitsYield1 = EBIARRAYMO_ER(1, term - 2, 12).FinalUnitsYield1 + (EBIARRAYMO_ER(1, term - 1, J).PremiumFlowYield1 + EBIARRAYMO_ER(0, term - 2, 12).DistributionFundsYield1 * balancerPCTER) / EBIARRAYMO_ER(1, term - 1, J).OpeningNAVYield1


                            EBIARRAYMO_ER(2, term - 1, J).OpeningUnitsScene1 = EBIARRAYMO_ER(2, term - 2, 12).FinalUnits1 + (EBIARRAYMO_ER(2, term - 1, J).PremiumFlowScene1 + EBIARRAYMO_ER(0, term - 2, 12).DistributionFundsScene1 * protectorPCTER) / EBIARRAYMO_ER(2, term - 1, J).OpeningNAV1
                            EBIARRAYMO_ER(2, term - 1, J).OpeningUnitsScene2 = EBIARRAYMO_ER(2, term - 2, 12).FinalUnits2 + (EBIARRAYMO_ER(2, term - 1, J).PremiumFlowScene2 + EBIARRAYMO_ER(0, term - 2, 12).DistributionFundsScene2 * protectorPCTER) / EBIARRAYMO_ER(2, term - 1, J).OpeningNAV2
                            EBIARRAYMO_ER(2, term - 1, J).OpeningUnitsYield1 = EBIARRAYMO_ER(2, term - 2, 12).FinalUnitsYield1 + (EBIARRAYMO_ER(2, term - 1, J).PremiumFlowYield1 + EBIARRAYMO_ER(0, term - 2, 12).DistributionFundsYield1 * protectorPCTER) / EBIARRAYMO_ER(2, term - 1, J).OpeningNAVYield1
                        Else
                            EBIARRAYMO_ER(1, term - 1, J).OpeningUnitsScene1 = EBIARRAYMO_ER(1, term - 1, J - 1).FinalUnits1 + (EBIARRAYMO_ER(1, term - 1, J).PremiumFlowScene1 + EBIARRAYMO_ER(0, term - 1, J - 1).DistributionFundsScene1 * balancerPCTER) / EBIARRAYMO_ER(1, term - 1, J).OpeningNAV1
                            EBIARRAYMO_ER(1, term - 1, J).OpeningUnitsScene2 = EBIARRAYMO_ER(1, term - 1, J - 1).FinalUnits2 + (EBIARRAYMO_ER(1, term - 1, J).PremiumFlowScene2 + EBIARRAYMO_ER(0, term - 1, J - 1).DistributionFundsScene2 * balancerPCTER) / EBIARRAYMO_ER(1, term - 1, J).OpeningNAV2
                            EBIARRAYMO_ER(1, term - 1, J).OpeningUnitsYield1 = EBIARRAYMO_ER(1, term - 1, J - 1).FinalUnitsYield1 + (EBIARRAYMO_ER(1, term - 1, J).PremiumFlowYield1 + EBIARRAYMO_ER(0, term - 1, J - 1).DistributionFundsYield1 * balancerPCTER) / EBIARRAYMO_ER(1, term - 1, J).OpeningNAVYield1


                            EBIARRAYMO_ER(2, term - 1, J).OpeningUnitsScene1 = EBIARRAYMO_ER(2, term - 1, J - 1).FinalUnits1 + (EBIARRAYMO_ER(2, term - 1, J).PremiumFlowScene1 + EBIARRAYMO_ER(0, term - 1, J - 1).DistributionFundsScene1 * protectorPCTER) / EBIARRAYMO_ER(2, term - 1, J).OpeningNAV1
                            EBIARRAYMO_ER(2, term - 1, J).OpeningUnitsScene2 = EBIARRAYMO_ER(2, term - 1, J - 1).FinalUnits2 + (EBIARRAYMO_ER(2, term - 1, J).PremiumFlowScene2 + EBIARRAYMO_ER(0, term - 1, J - 1).DistributionFundsScene2 * protectorPCTER) / EBIARRAYMO_ER(2, term - 1, J).OpeningNAV2
                            EBIARRAYMO_ER(2, term - 1, J).OpeningUnitsYield1 = EBIARRAYMO_ER(2, term - 1, J - 1).FinalUnitsYield1 + (EBIARRAYMO_ER(2, term - 1, J).PremiumFlowYield1 + EBIARRAYMO_ER(0, term - 1, J - 1).DistributionFundsYield1 * protectorPCTER) / EBIARRAYMO_ER(2, term - 1, J).OpeningNAVYield1
                        End If
                    End If
                    ' Opening value at the opening NAV, before growth and charges: 17,460 units at
                    ' NAV 10 is 174,600.
                    EBIARRAYMO_ER(1, term - 1, J).OpeningFVScene1 = EBIARRAYMO_ER(1, term - 1, J).OpeningUnitsScene1 * EBIARRAYMO_ER(1, term - 1, J).OpeningNAV1
                    EBIARRAYMO_ER(1, term - 1, J).OpeningFVScene2 = EBIARRAYMO_ER(1, term - 1, J).OpeningUnitsScene2 * EBIARRAYMO_ER(1, term - 1, J).OpeningNAV2
                    EBIARRAYMO_ER(1, term - 1, J).OpeningFVYield1 = EBIARRAYMO_ER(1, term - 1, J).OpeningUnitsYield1 * EBIARRAYMO_ER(1, term - 1, J).OpeningNAVYield1

                    EBIARRAYMO_ER(2, term - 1, J).OpeningFVScene1 = EBIARRAYMO_ER(2, term - 1, J).OpeningUnitsScene1 * EBIARRAYMO_ER(2, term - 1, J).OpeningNAV1
                    EBIARRAYMO_ER(2, term - 1, J).OpeningFVScene2 = EBIARRAYMO_ER(2, term - 1, J).OpeningUnitsScene2 * EBIARRAYMO_ER(2, term - 1, J).OpeningNAV2
                    EBIARRAYMO_ER(2, term - 1, J).OpeningFVYield1 = EBIARRAYMO_ER(2, term - 1, J).OpeningUnitsYield1 * EBIARRAYMO_ER(2, term - 1, J).OpeningNAVYield1

                    ' Combined base for sharing the admin charge: this month's net premium plus
                    ' the previous month's closing combined value. In the first policy month it is
                    ' the net premium alone. The month-1 top-up is not part of it.
                    If term = 1 And J = 1 Then
                        EBIARRAYMO_ER(0, term - 1, J).BmTotalFVatMonthBeginScene1 = EBIARRAYMO_ER(0, term - 1, J).AmountAvailableForInvestment
                        EBIARRAYMO_ER(0, term - 1, J).BmTotalFVatMonthBeginScene2 = EBIARRAYMO_ER(0, term - 1, J).AmountAvailableForInvestment
                        EBIARRAYMO_ER(0, term - 1, J).BmTotalFVatMonthBeginYield1 = EBIARRAYMO_ER(0, term - 1, J).AmountAvailableForInvestmentYeild


                    Else
                        If J = 1 Then

                            EBIARRAYMO_ER(0, term - 1, J).BmTotalFVatMonthBeginScene1 = EBIARRAYMO_ER(0, term - 1, J).AmountAvailableForInvestment + EBIARRAYMO_ER(0, term - 2, 12).Final_FV1
                            EBIARRAYMO_ER(0, term - 1, J).BmTotalFVatMonthBeginScene2 = EBIARRAYMO_ER(0, term - 1, J).AmountAvailableForInvestment + EBIARRAYMO_ER(0, term - 2, 12).Final_FV2
                            ' The yield base uses the yield-track net premium and the previous
                            ' yield-track closing value instead.
                            EBIARRAYMO_ER(0, term - 1, J).BmTotalFVatMonthBeginYield1 = EBIARRAYMO_ER(0, term - 1, J).AmountAvailableForInvestmentYeild + EBIARRAYMO_ER(0, term - 2, 12).Final_FVYield1
                        Else

                            EBIARRAYMO_ER(0, term - 1, J).BmTotalFVatMonthBeginScene1 = EBIARRAYMO_ER(0, term - 1, J).AmountAvailableForInvestment + EBIARRAYMO_ER(0, term - 1, J - 1).Final_FV1
                            EBIARRAYMO_ER(0, term - 1, J).BmTotalFVatMonthBeginScene2 = EBIARRAYMO_ER(0, term - 1, J).AmountAvailableForInvestment + EBIARRAYMO_ER(0, term - 1, J - 1).Final_FV2
                            EBIARRAYMO_ER(0, term - 1, J).BmTotalFVatMonthBeginYield1 = EBIARRAYMO_ER(0, term - 1, J).AmountAvailableForInvestmentYeild + EBIARRAYMO_ER(0, term - 1, J - 1).Final_FVYield1

                        End If
                    End If

                    ' Each fund bears the admin charge, with tax, in proportion to its opening
                    ' value against that base. For a 500 charge with tax not applicable, the first
                    ' fund at 174,600 of 291,000 bears 500 × 174,600 / 291,000 = 300. These are
                    ' Double divisions, so a zero base gives NaN or infinity rather than an
                    ' exception.
                    EBIARRAYMO_ER(1, term - 1, J).AbsoluteChargesScene1 = EBIARRAYMO_ER(0, term - 1, J).PolicyAdminCharge * (1 + tmpTaxRatePC * serviceTaxApplicable) * EBIARRAYMO_ER(1, term - 1, J).OpeningFVScene1 / EBIARRAYMO_ER(0, term - 1, J).BmTotalFVatMonthBeginScene1
                    EBIARRAYMO_ER(1, term - 1, J).AbsoluteChargesScene2 = EBIARRAYMO_ER(0, term - 1, J).PolicyAdminCharge * (1 + tmpTaxRatePC * serviceTaxApplicable) * EBIARRAYMO_ER(1, term - 1, J).OpeningFVScene2 / EBIARRAYMO_ER(0, term - 1, J).BmTotalFVatMonthBeginScene2
                    ' The yield track takes the same share without tax.
                    EBIARRAYMO_ER(1, term - 1, J).AbsoluteChargesYield1 = EBIARRAYMO_ER(0, term - 1, J).PolicyAdminCharge * (EBIARRAYMO_ER(1, term - 1, J).OpeningFVYield1 / EBIARRAYMO_ER(0, term - 1, J).BmTotalFVatMonthBeginYield1)

                    EBIARRAYMO_ER(2, term - 1, J).AbsoluteChargesScene1 = EBIARRAYMO_ER(0, term - 1, J).PolicyAdminCharge * (1 + tmpTaxRatePC * serviceTaxApplicable) * EBIARRAYMO_ER(2, term - 1, J).OpeningFVScene1 / EBIARRAYMO_ER(0, term - 1, J).BmTotalFVatMonthBeginScene1
                    ' For the second fund under scene 2 the charge also carries a guarantee
                    ' amount. It is the opening value less its admin share, grown by the scene 2
                    ' rate, times ULIPGuaranteedCharge2 and the tax factor.
                    EBIARRAYMO_ER(2, term - 1, J).AbsoluteChargesScene2 = EBIARRAYMO_ER(0, term - 1, J).PolicyAdminCharge * (1 + tmpTaxRatePC * serviceTaxApplicable) * EBIARRAYMO_ER(2, term - 1, J).OpeningFVScene2 / EBIARRAYMO_ER(0, term - 1, J).BmTotalFVatMonthBeginScene2 + (EBIARRAYMO_ER(2, term - 1, J).OpeningFVScene2 - EBIARRAYMO_ER(0, term - 1, J).PolicyAdminCharge * (1 + tmpTaxRatePC * serviceTaxApplicable) * EBIARRAYMO_ER(2, term - 1, J).OpeningFVScene2 / EBIARRAYMO_ER(0, term - 1, J).BmTotalFVatMonthBeginScene2) * (1 + mf_inv_rate_bm_q_m) * ULIPGuaranteedCharge2 * (1 + tmpTaxRatePC * serviceTaxApplicable)
                    EBIARRAYMO_ER(2, term - 1, J).AbsoluteChargesYield1 = EBIARRAYMO_ER(0, term - 1, J).PolicyAdminCharge * (EBIARRAYMO_ER(2, term - 1, J).OpeningFVYield1 / EBIARRAYMO_ER(0, term - 1, J).BmTotalFVatMonthBeginYield1)

                    ' The charge is converted to units at the opening NAV: the 300 above at NAV 10
                    ' is 30 units.
                    EBIARRAYMO_ER(1, term - 1, J).UnitsDeductedScene1 = EBIARRAYMO_ER(0, term - 1, J).PolicyAdminCharge * (1 + tmpTaxRatePC * serviceTaxApplicable) * EBIARRAYMO_ER(1, term - 1, J).OpeningFVScene1 / EBIARRAYMO_ER(0, term - 1, J).BmTotalFVatMonthBeginScene1 / EBIARRAYMO_ER(1, term - 1, J).OpeningNAV1
                    EBIARRAYMO_ER(1, term - 1, J).UnitsDeductedScene2 = EBIARRAYMO_ER(0, term - 1, J).PolicyAdminCharge * (1 + tmpTaxRatePC * serviceTaxApplicable) * EBIARRAYMO_ER(1, term - 1, J).OpeningFVScene2 / EBIARRAYMO_ER(0, term - 1, J).BmTotalFVatMonthBeginScene2 / EBIARRAYMO_ER(1, term - 1, J).OpeningNAV2
                    ' Yield units deducted come straight from the yield charge at the opening
                    ' yield NAV.
                    EBIARRAYMO_ER(1, term - 1, J).UnitsDeductedYield1 = EBIARRAYMO_ER(1, term - 1, J).AbsoluteChargesYield1 / EBIARRAYMO_ER(1, term - 1, J).OpeningNAVYield1

                    EBIARRAYMO_ER(2, term - 1, J).UnitsDeductedScene1 = EBIARRAYMO_ER(0, term - 1, J).PolicyAdminCharge * (1 + tmpTaxRatePC * serviceTaxApplicable) * EBIARRAYMO_ER(2, term - 1, J).OpeningFVScene1 / EBIARRAYMO_ER(0, term - 1, J).BmTotalFVatMonthBeginScene1 / EBIARRAYMO_ER(2, term - 1, J).OpeningNAV1
                    ' The admin part is converted at the opening NAV, while the added guarantee
                    ' part is converted at this month's closing scene 2 NAV.
                    EBIARRAYMO_ER(2, term - 1, J).UnitsDeductedScene2 = EBIARRAYMO_ER(0, term - 1, J).PolicyAdminCharge * (1 + tmpTaxRatePC * serviceTaxApplicable) * EBIARRAYMO_ER(2, term - 1, J).OpeningFVScene2 / EBIARRAYMO_ER(0, term - 1, J).BmTotalFVatMonthBeginScene2 / EBIARRAYMO_ER(2, term - 1, J).OpeningNAV2 + (EBIARRAYMO_ER(2, term - 1, J).OpeningFVScene2 - EBIARRAYMO_ER(0, term - 1, J).PolicyAdminCharge * (1 + tmpTaxRatePC * serviceTaxApplicable) * EBIARRAYMO_ER(2, term - 1, J).OpeningFVScene2 / EBIARRAYMO_ER(0, term - 1, J).BmTotalFVatMonthBeginScene2) * (1 + mf_inv_rate_bm_q_m) * ULIPGuaranteedCharge2 * (1 + tmpTaxRatePC * serviceTaxApplicable) / EBIARRAYMO_ER(2, term - 1, J).FinalNAVScene2
                    EBIARRAYMO_ER(2, term - 1, J).UnitsDeductedYield1 = EBIARRAYMO_ER(2, term - 1, J).AbsoluteChargesYield1 / EBIARRAYMO_ER(2, term - 1, J).OpeningNAVYield1


                    ' Units left after the deduction, e.g. 17,460 − 30 = 17,430; these carry into
                    ' the next month.
                    EBIARRAYMO_ER(1, term - 1, J).FinalUnits1 = EBIARRAYMO_ER(1, term - 1, J).OpeningUnitsScene1 - EBIARRAYMO_ER(1, term - 1, J).UnitsDeductedScene1
                    EBIARRAYMO_ER(1, term - 1, J).FinalUnits2 = EBIARRAYMO_ER(1, term - 1, J).OpeningUnitsScene2 - EBIARRAYMO_ER(1, term - 1, J).UnitsDeductedScene2
                    EBIARRAYMO_ER(1, term - 1, J).FinalUnitsYield1 = EBIARRAYMO_ER(1, term - 1, J).OpeningUnitsYield1 - EBIARRAYMO_ER(1, term - 1, J).UnitsDeductedYield1

                    EBIARRAYMO_ER(2, term - 1, J).FinalUnits1 = EBIARRAYMO_ER(2, term - 1, J).OpeningUnitsScene1 - EBIARRAYMO_ER(2, term - 1, J).UnitsDeductedScene1
                    EBIARRAYMO_ER(2, term - 1, J).FinalUnits2 = EBIARRAYMO_ER(2, term - 1, J).OpeningUnitsScene2 - EBIARRAYMO_ER(2, term - 1, J).UnitsDeductedScene2
                    EBIARRAYMO_ER(2, term - 1, J).FinalUnitsYield1 = EBIARRAYMO_ER(2, term - 1, J).OpeningUnitsYield1 - EBIARRAYMO_ER(2, term - 1, J).UnitsDeductedYield1

                    ' Closing fund value at the closing NAV, e.g. 17,430 × 10.0488 ≈ 175,151.
                    EBIARRAYMO_ER(1, term - 1, J).FinalFVScene1 = EBIARRAYMO_ER(1, term - 1, J).FinalUnits1 * EBIARRAYMO_ER(1, term - 1, J).FinalNAVScene1
                    EBIARRAYMO_ER(1, term - 1, J).FinalFVScene2 = EBIARRAYMO_ER(1, term - 1, J).FinalUnits2 * EBIARRAYMO_ER(1, term - 1, J).FinalNAVScene2
                    EBIARRAYMO_ER(1, term - 1, J).FinalFVYield1 = EBIARRAYMO_ER(1, term - 1, J).FinalUnitsYield1 * EBIARRAYMO_ER(1, term - 1, J).FinalNAVYield1

                    EBIARRAYMO_ER(2, term - 1, J).FinalFVScene1 = EBIARRAYMO_ER(2, term - 1, J).FinalUnits1 * EBIARRAYMO_ER(2, term - 1, J).FinalNAVScene1
                    EBIARRAYMO_ER(2, term - 1, J).FinalFVScene2 = EBIARRAYMO_ER(2, term - 1, J).FinalUnits2 * EBIARRAYMO_ER(2, term - 1, J).FinalNAVScene2
                    EBIARRAYMO_ER(2, term - 1, J).FinalFVYield1 = EBIARRAYMO_ER(2, term - 1, J).FinalUnitsYield1 * EBIARRAYMO_ER(2, term - 1, J).FinalNAVYield1


                    ' Money amount of the fund-management charge: the per-unit charge times
                    ' closing units, summed over both funds. For the first fund, 0.011314 × 17,430
                    ' ≈ 197.2.
                    EBIARRAYMO_ER(0, term - 1, J).SumTotalFMCScene1 = EBIARRAYMO_ER(1, term - 1, J).FundManagementChargeScene1 * EBIARRAYMO_ER(1, term - 1, J).FinalUnits1 + EBIARRAYMO_ER(2, term - 1, J).FundManagementChargeScene1 * EBIARRAYMO_ER(2, term - 1, J).FinalUnits1
                    EBIARRAYMO_ER(0, term - 1, J).SumTotalFMCScene2 = EBIARRAYMO_ER(1, term - 1, J).FundManagementChargeScene2 * EBIARRAYMO_ER(1, term - 1, J).FinalUnits2 + EBIARRAYMO_ER(2, term - 1, J).FundManagementChargeScene2 * EBIARRAYMO_ER(2, term - 1, J).FinalUnits2
                    EBIARRAYMO_ER(0, term - 1, J).SumTotalFMCYield1 = EBIARRAYMO_ER(1, term - 1, J).FundManagementChargeYield1 * EBIARRAYMO_ER(1, term - 1, J).FinalUnitsYield1 + EBIARRAYMO_ER(2, term - 1, J).FundManagementChargeYield1 * EBIARRAYMO_ER(2, term - 1, J).FinalUnitsYield1

                    EBIOT_ER.SumTotalFMCScene1 += EBIARRAYMO_ER(0, term - 1, J).SumTotalFMCScene1
                    EBIOT_ER.SumTotalFMCScene2 += EBIARRAYMO_ER(0, term - 1, J).SumTotalFMCScene2
                    EBIOT_ER.SumTotalFMCYield1 += EBIARRAYMO_ER(0, term - 1, J).SumTotalFMCYield1

                    ' Same for the guarantee charge. The yield figure adds the two per-unit yield
                    ' charges, which are both 0, so it stays 0.
                    EBIARRAYMO_ER(0, term - 1, J).SumTotalGCScene1 = EBIARRAYMO_ER(2, term - 1, J).GCScene1 * EBIARRAYMO_ER(2, term - 1, J).FinalUnits1 + EBIARRAYMO_ER(1, term - 1, J).GCScene1 * EBIARRAYMO_ER(1, term - 1, J).FinalUnits1
                    EBIARRAYMO_ER(0, term - 1, J).SumTotalGCScene2 = EBIARRAYMO_ER(2, term - 1, J).GCScene2 * EBIARRAYMO_ER(2, term - 1, J).FinalUnits2 + EBIARRAYMO_ER(1, term - 1, J).GCScene2 * EBIARRAYMO_ER(1, term - 1, J).FinalUnits2
                    EBIARRAYMO_ER(0, term - 1, J).SumTotalGCYield1 = EBIARRAYMO_ER(1, term - 1, J).GCYield1 + EBIARRAYMO_ER(2, term - 1, J).GCYield1


                    EBIOT_ER.SumTotalGCScene1 += EBIARRAYMO_ER(0, term - 1, J).SumTotalGCScene1
                    EBIOT_ER.SumTotalGCScene2 += EBIARRAYMO_ER(0, term - 1, J).SumTotalGCScene2
                    EBIOT_ER.SumTotalGCYield1 += EBIARRAYMO_ER(0, term - 1, J).SumTotalGCYield1

                    ' Tax on all of the month's charges. Month 1 also includes the top-up charge
                    ' SAOption, so it is taxed once a year; the yield track gets 0.
                    If J = 1 Then
                        EBIARRAYMO_ER(0, term - 1, J).TaxOnTotalFMCScene1 = (EBIARRAYMO_ER(0, term - 1, J).PremiumAllocationCharge + EbiOutputER(term - 1).SAOption + EBIARRAYMO_ER(0, term - 1, J).PolicyAdminCharge + EBIARRAYMO_ER(0, term - 1, J).SumTotalFMCScene1 + EBIARRAYMO_ER(0, term - 1, J).SumTotalGCScene1) * tmpTaxRatePC * serviceTaxApplicable
                        EBIARRAYMO_ER(0, term - 1, J).TaxOnTotalFMCScene2 = (EBIARRAYMO_ER(0, term - 1, J).PremiumAllocationCharge + EbiOutputER(term - 1).SAOption + EBIARRAYMO_ER(0, term - 1, J).PolicyAdminCharge + EBIARRAYMO_ER(0, term - 1, J).SumTotalFMCScene2 + EBIARRAYMO_ER(0, term - 1, J).SumTotalGCScene2) * tmpTaxRatePC * serviceTaxApplicable
                        EBIARRAYMO_ER(0, term - 1, J).TaxOnTotalFMCYield1 = 0
                    Else
                        EBIARRAYMO_ER(0, term - 1, J).TaxOnTotalFMCScene1 = (EBIARRAYMO_ER(0, term - 1, J).PremiumAllocationCharge + EBIARRAYMO_ER(0, term - 1, J).PolicyAdminCharge + EBIARRAYMO_ER(0, term - 1, J).SumTotalFMCScene1 + EBIARRAYMO_ER(0, term - 1, J).SumTotalGCScene1) * tmpTaxRatePC * serviceTaxApplicable
                        EBIARRAYMO_ER(0, term - 1, J).TaxOnTotalFMCScene2 = (EBIARRAYMO_ER(0, term - 1, J).PremiumAllocationCharge + EBIARRAYMO_ER(0, term - 1, J).PolicyAdminCharge + EBIARRAYMO_ER(0, term - 1, J).SumTotalFMCScene2 + EBIARRAYMO_ER(0, term - 1, J).SumTotalGCScene2) * tmpTaxRatePC * serviceTaxApplicable
                        EBIARRAYMO_ER(0, term - 1, J).TaxOnTotalFMCYield1 = 0
                    End If
                    EBIOT_ER.TaxOnTotalFMCScene1 += EBIARRAYMO_ER(0, term - 1, J).TaxOnTotalFMCScene1
                    EBIOT_ER.TaxOnTotalFMCScene2 += EBIARRAYMO_ER(0, term - 1, J).TaxOnTotalFMCScene2
                    EBIOT_ER.TaxOnTotalFMCYield1 += EBIARRAYMO_ER(0, term - 1, J).TaxOnTotalFMCYield1

                    ' Combined closing value of both funds before any loyalty addition. The
                    ' loyalty step needs all twelve months of this value and runs in month 12
                    ' after this line has filled month 12.
                    EBIARRAYMO_ER(0, term - 1, J).TotalFVBeforeLAScene1 = EBIARRAYMO_ER(1, term - 1, J).FinalFVScene1 + EBIARRAYMO_ER(2, term - 1, J).FinalFVScene1
                    EBIARRAYMO_ER(0, term - 1, J).TotalFVBeforeLAScene2 = EBIARRAYMO_ER(1, term - 1, J).FinalFVScene2 + EBIARRAYMO_ER(2, term - 1, J).FinalFVScene2
                    EBIARRAYMO_ER(0, term - 1, J).TotalFVBeforeLAYield1 = EBIARRAYMO_ER(1, term - 1, J).FinalFVYield1 + EBIARRAYMO_ER(2, term - 1, J).FinalFVYield1

                    'loyalty addition every fifth year after the fifth

                    LoyaltyAdditionFactor = 0.05

                    Dim LoyaltyBonusRateScene1 As Double
                    ' Because term < 6 returns 0 first, year 5 gets nothing even though 5 Mod 5 =
                    ' 0; years 10, 15, 20 and so on get 0.05.
                    LoyaltyBonusRateScene1 = IIf(term < 6, 0, IIf(term Mod 5 = 0, LoyaltyAdditionFactor, 0))

                    ' The addition is 5% of the average of the twelve monthly combined values. If
                    ' they average 1,000,000 in year 10, the addition is 50,000. In years 6–9 the
                    ' rate is 0, so the result is 0.
                    If term > 5 And J = 12 Then
                        EBIARRAYMO_ER(0, term - 1, J).LoyaltyAdditionScene1 = (EBIARRAYMO_ER(0, term - 1, 1).TotalFVBeforeLAScene1 + EBIARRAYMO_ER(0, term - 1, 2).TotalFVBeforeLAScene1 + EBIARRAYMO_ER(0, term - 1, 3).TotalFVBeforeLAScene1 + EBIARRAYMO_ER(0, term - 1, 4).TotalFVBeforeLAScene1 + EBIARRAYMO_ER(0, term - 1, 5).TotalFVBeforeLAScene1 + EBIARRAYMO_ER(0, term - 1, 6).TotalFVBeforeLAScene1 + EBIARRAYMO_ER(0, term - 1, 7).TotalFVBeforeLAScene1 + EBIARRAYMO_ER(0, term - 1, 8).TotalFVBeforeLAScene1 + EBIARRAYMO_ER(0, term - 1, 9).TotalFVBeforeLAScene1 + EBIARRAYMO_ER(0, term - 1, 10).TotalFVBeforeLAScene1 + EBIARRAYMO_ER(0, term - 1, 11).TotalFVBeforeLAScene1 + EBIARRAYMO_ER(0, term - 1, 12).TotalFVBeforeLAScene1) / 12 * LoyaltyBonusRateScene1
                        EBIARRAYMO_ER(0, term - 1, J).LoyaltyAdditionScene2 = (EBIARRAYMO_ER(0, term - 1, 1).TotalFVBeforeLAScene2 + EBIARRAYMO_ER(0, term - 1, 2).TotalFVBeforeLAScene2 + EBIARRAYMO_ER(0, term - 1, 3).TotalFVBeforeLAScene2 + EBIARRAYMO_ER(0, term - 1, 4).TotalFVBeforeLAScene2 + EBIARRAYMO_ER(0, term - 1, 5).TotalFVBeforeLAScene2 + EBIARRAYMO_ER(0, term - 1, 6).TotalFVBeforeLAScene2 + EBIARRAYMO_ER(0, term - 1, 7).TotalFVBeforeLAScene2 + EBIARRAYMO_ER(0, term - 1, 8).TotalFVBeforeLAScene2 + EBIARRAYMO_ER(0, term - 1, 9).TotalFVBeforeLAScene2 + EBIARRAYMO_ER(0, term - 1, 10).TotalFVBeforeLAScene2 + EBIARRAYMO_ER(0, term - 1, 11).TotalFVBeforeLAScene2 + EBIARRAYMO_ER(0, term - 1, 12).TotalFVBeforeLAScene2) / 12 * LoyaltyBonusRateScene1
                        EBIARRAYMO_ER(0, term - 1, J).LoyaltyAdditionYield1 = (EBIARRAYMO_ER(0, term - 1, 1).TotalFVBeforeLAYield1 + EBIARRAYMO_ER(0, term - 1, 2).TotalFVBeforeLAYield1 + EBIARRAYMO_ER(0, term - 1, 3).TotalFVBeforeLAYield1 + EBIARRAYMO_ER(0, term - 1, 4).TotalFVBeforeLAYield1 + EBIARRAYMO_ER(0, term - 1, 5).TotalFVBeforeLAYield1 + EBIARRAYMO_ER(0, term - 1, 6).TotalFVBeforeLAYield1 + EBIARRAYMO_ER(0, term - 1, 7).TotalFVBeforeLAYield1 + EBIARRAYMO_ER(0, term - 1, 8).TotalFVBeforeLAYield1 + EBIARRAYMO_ER(0, term - 1, 9).TotalFVBeforeLAYield1 + EBIARRAYMO_ER(0, term - 1, 10).TotalFVBeforeLAYield1 + EBIARRAYMO_ER(0, term - 1, 11).TotalFVBeforeLAYield1 + EBIARRAYMO_ER(0, term - 1, 12).TotalFVBeforeLAYield1) / 12 * LoyaltyBonusRateScene1
                    Else
                        EBIARRAYMO_ER(0, term - 1, J).LoyaltyAdditionScene1 = 0
                        EBIARRAYMO_ER(0, term - 1, J).LoyaltyAdditionScene2 = 0
                        EBIARRAYMO_ER(0, term - 1, J).LoyaltyAdditionYield1 = 0
                    End If

                    ' The payout is handed to the next month's unit purchase, split between the
                    ' funds by the premium percentages.
                    EBIARRAYMO_ER(0, term - 1, J).DistributionFundsScene1 = EBIARRAYMO_ER(0, term - 1, J).LoyaltyAdditionScene1
                    EBIARRAYMO_ER(0, term - 1, J).DistributionFundsScene2 = EBIARRAYMO_ER(0, term - 1, J).LoyaltyAdditionScene2
                    EBIARRAYMO_ER(0, term - 1, J).DistributionFundsYield1 = EBIARRAYMO_ER(0, term - 1, J).LoyaltyAdditionYield1


                    ' Only month 12 can be non-zero, so the yearly total equals that month's
                    ' addition.
                    EBIOT_ER.LoyaltyAdditionScene1 += EBIARRAYMO_ER(0, term - 1, J).LoyaltyAdditionScene1
                    EBIOT_ER.LoyaltyAdditionScene2 += EBIARRAYMO_ER(0, term - 1, J).LoyaltyAdditionScene2
                    EBIOT_ER.LoyaltyAdditionYield1 += EBIARRAYMO_ER(0, term - 1, J).LoyaltyAdditionYield1


                    ' Closing combined value including the loyalty addition; in month 12 of the
                    ' last year the addition stays in this figure without being turned into units.
                    EBIARRAYMO_ER(0, term - 1, J).Final_FV1 = EBIARRAYMO_ER(0, term - 1, J).TotalFVBeforeLAScene1 + EBIARRAYMO_ER(0, term - 1, J).LoyaltyAdditionScene1
                    EBIARRAYMO_ER(0, term - 1, J).Final_FV2 = EBIARRAYMO_ER(0, term - 1, J).TotalFVBeforeLAScene2 + EBIARRAYMO_ER(0, term - 1, J).LoyaltyAdditionScene2
                    EBIARRAYMO_ER(0, term - 1, J).Final_FVYield1 = EBIARRAYMO_ER(0, term - 1, J).TotalFVBeforeLAYield1 + EBIARRAYMO_ER(0, term - 1, J).LoyaltyAdditionYield1

                    'Death benefit
                    dblAssureBenefitFOp1 = 1.05
                    ' Monthly death benefit: the larger of the closing value and 1.05 times
                    ' premiums paid so far plus all top-ups. In year 3 with paying term 10,
                    ' TotalPremium 100,000 and top-ups of 10,000, this is 1.05 × 310,000 =
                    ' 325,500. After the paying term the premium part stays at paying term ×
                    ' TotalPremium.
                    EBIARRAYMO_ER(0, term - 1, J).DeathBenefitScene1 = Math.Max(dblAssureBenefitFOp1 * (Min(term, EbiInput.PremiumPaymentTerm) * TotalPremium + totalAPA), EBIARRAYMO_ER(0, term - 1, J).Final_FV1)
                    EBIARRAYMO_ER(0, term - 1, J).DeathBenefitScene2 = Math.Max(dblAssureBenefitFOp1 * (Min(term, EbiInput.PremiumPaymentTerm) * TotalPremium + totalAPA), EBIARRAYMO_ER(0, term - 1, J).Final_FV2)

                    FundArray(((term - 1) * 12 + J) - 1) = New Double()
                    ' Cash flows are outflows, so they are negated; month 1 also carries the
                    ' year's top-up. In year 2, month 3 of a monthly plan at 5,000, −5,000 goes to
                    ' index 12 + 3 − 1 = 14.
                    If J = 1 Then

                        FundArray(((term - 1) * 12 + J) - 1) = -1 * (EBIARRAYMO_ER(0, term - 1, J).ModalPremium + EbiOutputER(term - 1).TopUp)
                    Else

                        FundArray(((term - 1) * 12 + J) - 1) = -1 * (EBIARRAYMO_ER(0, term - 1, J).ModalPremium)

                    End If
                Next
                ' The top-up is added to the year's premium only after the month loop, so the band
                ' and allocation rates above were chosen on the regular premium alone.
                EbiOutputER(term - 1).AnnualPremium = EbiOutputER(term - 1).AnnualPremium + EbiOutputER(term - 1).TopUp

                ' Running total of premiums plus top-ups: year 1 starts it and each later year
                ' adds to the previous row.
                If term = 1 Then
                    EbiOutputER(term - 1).Cumulitive_AnnualPremium = EbiOutputER(term - 1).AnnualPremium
                Else
                    EbiOutputER(term - 1).Cumulitive_AnnualPremium = EbiOutputER(term - 2).Cumulitive_AnnualPremium + EbiOutputER(term - 1).AnnualPremium
                End If

                ' Annual allocation charge: the twelve monthly charges plus the top-up charge,
                ' e.g. 9,000 + 200 = 9,200. With tax not applicable the amount invested is 310,000
                ' − 9,200 = 300,800.
                EbiOutputER(term - 1).PremiumAllocationCharge = EBIOT_ER.PremiumAllocationCharge + EbiOutputER(term - 1).SAOption
                EbiOutputER(term - 1).AmountAvailableForInvestment = EbiOutputER(term - 1).AnnualPremium - EbiOutputER(term - 1).PremiumAllocationCharge * (1 + tmpTaxRatePC * serviceTaxApplicable)

                EbiOutputER(term - 1).PolicyAdminCharge = EBIOT_ER.PolicyAdminCharge
                ' Annual tax is the sum of the monthly TaxOnTotalFMC amounts, which cover the
                ' allocation, top-up, admin, fund-management and guarantee charges.
                EbiOutputER(term - 1).Servicetax1 = EBIOT_ER.TaxOnTotalFMCScene1
                EbiOutputER(term - 1).Servicetax2 = EBIOT_ER.TaxOnTotalFMCScene2

                ' No other charges are modelled; both are set to 0 every year.
                EbiOutputER(term - 1).OtherChargeScene1 = 0.0
                EbiOutputER(term - 1).OtherChargeScene2 = 0.0
                EbiOutputER(term - 1).FundManagementChargeScene1 = EBIOT_ER.SumTotalFMCScene1
                EbiOutputER(term - 1).FundManagementChargeScene2 = EBIOT_ER.SumTotalFMCScene2
                EbiOutputER(term - 1).GuranteedChargeScene1 = EBIOT_ER.SumTotalGCScene1
                EbiOutputER(term - 1).GuranteedChargeScene2 = EBIOT_ER.SumTotalGCScene2
                EbiOutputER(term - 1).LoyaltyAdditionScene1 = EBIOT_ER.LoyaltyAdditionScene1
                EbiOutputER(term - 1).LoyaltyAdditionScene2 = EBIOT_ER.LoyaltyAdditionScene2

                ' Year-end values come from month 12 and are still unrounded here; they are
                ' rounded further down.
                EbiOutputER(term - 1).Final_FV1 = EBIARRAYMO_ER(0, term - 1, 12).Final_FV1
                EbiOutputER(term - 1).Final_FV2 = EBIARRAYMO_ER(0, term - 1, 12).Final_FV2
                EbiOutputER(term - 1).Final_FVYield1 = EBIARRAYMO_ER(0, term - 1, 12).Final_FVYield1

                ' No surrender value in years 1–4; from year 5 it is the year-end fund value,
                ' floored at 0 and rounded. Math.Round without a mode rounds halves to even, so
                ' 2.5 becomes 2 and 3.5 becomes 4.
                If term < 5 Then
                    EbiOutputER(term - 1).SurrenderValueScene1 = 0.0
                    EbiOutputER(term - 1).SurrenderValueScene2 = 0.0
                Else
                    EbiOutputER(term - 1).SurrenderValueScene1 = Round(Max(EbiOutputER(term - 1).Final_FV1, 0))
                    EbiOutputER(term - 1).SurrenderValueScene2 = Round(Max(EbiOutputER(term - 1).Final_FV2, 0))
                End If

                ' The guarantee uses the same 1.05 formula as the monthly death benefit, e.g.
                ' 325,500 in the year 3 example.
                EbiOutputER(term - 1).GuaranteedDeathBenefitScene1 = dblAssureBenefitFOp1 * (Min(term, EbiInput.PremiumPaymentTerm) * TotalPremium + totalAPA)
                EbiOutputER(term - 1).GuaranteedDeathBenefitScene2 = dblAssureBenefitFOp1 * (Min(term, EbiInput.PremiumPaymentTerm) * TotalPremium + totalAPA)

                ' The annual death benefit is the larger of that guarantee and the year-end fund
                ' value, rounded.
                EbiOutputER(term - 1).DeathBenefitScene1 = Round(Max(EbiOutputER(term - 1).Final_FV1, EbiOutputER(term - 1).GuaranteedDeathBenefitScene1))
                EbiOutputER(term - 1).DeathBenefitScene2 = Round(Max(EbiOutputER(term - 1).Final_FV2, EbiOutputER(term - 1).GuaranteedDeathBenefitScene2))

                ' Year-end value with the year's fund-management and guarantee charges, plus tax,
                ' added back and the loyalty addition taken out. It uses the unrounded annual
                ' charges, since those fields are rounded only later.
                EbiOutputER(term - 1).FundBeforeFMCScene1 = Round(EbiOutputER(term - 1).Final_FV1 + (EbiOutputER(term - 1).GuranteedChargeScene1 + EbiOutputER(term - 1).FundManagementChargeScene1) * (1 + tmpTaxRatePC * serviceTaxApplicable) - EbiOutputER(term - 1).LoyaltyAdditionScene1)
                EbiOutputER(term - 1).FundBeforeFMCScene2 = Round(EbiOutputER(term - 1).Final_FV2 + (EbiOutputER(term - 1).GuranteedChargeScene2 + EbiOutputER(term - 1).FundManagementChargeScene2) * (1 + tmpTaxRatePC * serviceTaxApplicable) - EbiOutputER(term - 1).LoyaltyAdditionScene2)

                'Applicable commission factor based on PPT, PF and premium
                If (cmbSalesChannel.Text = "Agency" Or cmbSalesChannel.Text = "CA and Brokers" Or cmbSalesChannel.Text = "CA, Brokers & Others" Or cmbSalesChannel.Text = "Brokers") And term = 1 Then

                    ' First-year rate for the four listed channels depends on the description and
                    ' TotalPremium. Annual or yearly pays 5% under 500,000, 2% from 500,000 to
                    ' under 1,000,000 and 0.5% from 1,000,000. Other frequencies pay 3%, 2% and
                    ' 0.5%.
                    If EbiInput.PremiumPaymentFrequencyDesc.ToUpper = "YEARLY" Or EbiInput.PremiumPaymentFrequencyDesc.ToUpper = "ANNUAL" Then

                        If TotalPremium < 500000 Then
                            factorApplicable = 0.05
                        ElseIf TotalPremium < 1000000 Then
                            factorApplicable = 0.02
                        Else
                            factorApplicable = 0.005
                        End If
                    Else
                        If TotalPremium < 500000 Then
                            factorApplicable = 0.03
                        ElseIf TotalPremium < 1000000 Then
                            factorApplicable = 0.02
                        Else
                            factorApplicable = 0.005
                        End If
                    End If
                Else
                    ' The first year for the channel named here uses a flat 12%.
                    If cmbSalesChannel.Text = "ICICI Bank" And term = 1 Then
                        factorApplicable = 0.12
                    ElseIf (cmbSalesChannel.Text = "Agency" Or cmbSalesChannel.Text = "CA and Brokers" Or cmbSalesChannel.Text = "CA, Brokers & Others" Or cmbSalesChannel.Text = "Brokers") And term > 1 And term <= EbiInput.PremiumPaymentTerm Then
                        ' From year 2 to the end of the paying term, the listed channels get 2%
                        ' below 1,000,000 and 0.5% from 1,000,000, whatever the frequency
                        ' description.
                        If EbiInput.PremiumPaymentFrequencyDesc.ToUpper = "YEARLY" Or EbiInput.PremiumPaymentFrequencyDesc.ToUpper = "ANNUAL" Then
                            If TotalPremium < 500000 Then
                                factorApplicable = 0.02
                            ElseIf TotalPremium < 1000000 Then
                                factorApplicable = 0.02
                            Else
                                factorApplicable = 0.005
                            End If
                        Else

                            If TotalPremium < 500000 Then
                                factorApplicable = 0.02
                            ElseIf TotalPremium < 1000000 Then
                                factorApplicable = 0.02
                            Else
                                factorApplicable = 0.005
                            End If
                        End If
                    Else
                        ' Every remaining case falls to 2%, including years after the paying term
                        ' and unlisted channels. The commission step below still sets 0 for years
                        ' after the paying term and for the Proprietary channel.
                        factorApplicable = 0.02
                    End If
                End If

                ' Commission is the rate times the annual regular premium within the paying term.
                ' A listed channel with an annual 300,000 premium earns 0.05 × 300,000 = 15,000 in
                ' year 1 and 0.02 × 300,000 = 6,000 in later paying years.
                If (cmbSalesChannel.Text = "Proprietary") Then
                    EbiOutputER(term - 1).AgentCommisiondScene1 = 0
                Else
                    If (term > EbiInput.PremiumPaymentTerm) Then
                        EbiOutputER(term - 1).AgentCommisiondScene1 = 0
                    Else
                        If (term = 1) Then
                            ' Both branches apply factorApplicable to TotalPremium; year 1 differs
                            ' only through the rate chosen above.
                            EbiOutputER(term - 1).AgentCommisiondScene1 = TotalPremium * factorApplicable
                        Else
                            EbiOutputER(term - 1).AgentCommisiondScene1 = (TotalPremium) * factorApplicable
                        End If
                    End If
                End If

                ' A 2% top-up commission is added on top, e.g. 200 on a 10,000 top-up. This test
                ' reads EbiInput.SalesChannel, while the rate above reads cmbSalesChannel.Text;
                ' the two are read independently.
                If Not (EbiInput.SalesChannel = "Proprietary") Then
                    EbiOutputER(term - 1).AgentCommisiondScene1 += EbiOutputER(term - 1).TopUp * 0.02
                End If


                ' Only the last year gets maturity figures; earlier rows get 0 in TotalFMCScene1,
                ' TotalFMCScene2 and AssuredBenefit.
                If term = EbiInput.Term Then
                    Dim EbTmp As New EBIParameters

                    Dim mat_sa As Integer
                    If EbiInput.PremiumPaymentTerm = 5 Then
                        mat_sa = 0
                    Else
                        mat_sa = 0
                    End If

                    fiveYearBlocks = CInt(EbiInput.Term / 5 - 1)
                    ' dblAssureBenefitFactor is not declared in this method, so setting it here
                    ' changes a value held outside the method.
                    dblAssureBenefitFactor = 1.01
                    ' This is the maturity amount, whatever the field name suggests: the larger of
                    ' 1.01 × paying term × TotalPremium plus addtopupDI, and the year-end fund
                    ' value. Paying term 10 and TotalPremium 100,000 give a floor of 1,010,000; a
                    ' fund of 1,400,000 is used instead.
                    EbiOutputER(term - 1).TotalFMCScene1 = Math.Max(dblAssureBenefitFactor * EbiInput.PremiumPaymentTerm * TotalPremium + addtopupDI, EbiOutputER(term - 1).Final_FV1)
                    EbiOutputER(term - 1).TotalFMCScene2 = Math.Max(dblAssureBenefitFactor * EbiInput.PremiumPaymentTerm * TotalPremium + addtopupDI, EbiOutputER(term - 1).Final_FV2)
                    ' The floor alone, rounded, is reported as the assured benefit, e.g.
                    ' 1,010,000.
                    assuredBenefitAmount = Math.Round(dblAssureBenefitFactor * EbiInput.PremiumPaymentTerm * TotalPremium + addtopupDI)
                    EbiOutputER(term - 1).AssuredBenefit = assuredBenefitAmount
                Else
                    EbiOutputER(term - 1).TotalFMCScene1 = 0.0
                    EbiOutputER(term - 1).TotalFMCScene2 = 0.0
                    EbiOutputER(term - 1).AssuredBenefit = 0.0
                End If
                ' Rounding happens only after every derived figure above has used the unrounded
                ' values.
                EbiOutputER(term - 1).FundManagementChargeScene1 = Round(EbiOutputER(term - 1).FundManagementChargeScene1)
                EbiOutputER(term - 1).FundManagementChargeScene2 = Round(EbiOutputER(term - 1).FundManagementChargeScene2)
                EbiOutputER(term - 1).Final_FV1 = Round(EbiOutputER(term - 1).Final_FV1)
                EbiOutputER(term - 1).Final_FV2 = Round(EbiOutputER(term - 1).Final_FV2)
                EbiOutputER(term - 1).LoyaltyAdditionScene1 = Round(EbiOutputER(term - 1).LoyaltyAdditionScene1)
                EbiOutputER(term - 1).LoyaltyAdditionScene2 = Round(EbiOutputER(term - 1).LoyaltyAdditionScene2)
                EbiOutputER(term - 1).GuranteedChargeScene1 = Round(EbiOutputER(term - 1).GuranteedChargeScene1)
                EbiOutputER(term - 1).GuranteedChargeScene2 = Round(EbiOutputER(term - 1).GuranteedChargeScene2)
                EbiOutputER(term - 1).TotalFMCScene1 = Round(EbiOutputER(term - 1).TotalFMCScene1)
                EbiOutputER(term - 1).TotalFMCScene2 = Round(EbiOutputER(term - 1).TotalFMCScene2)
            Next

            ' EbiInputTemp is created only to call the rate lookup. From here on, term is
            ' EbiInput.Term + 1 and J is 13, the values the For loops leave after their last pass.
            ' So term − 2 indexes the last year's row and J − 1 is month 12.
            Dim EbiInputTemp As New EBIParameters
            Dim i1 As Integer = 0
            Dim ClientxAge151 As Integer = 0

            ' Row key for the lookup: policy end age (entry age plus term), reduced by 4 for any
            ' gender other than male, and never below 45. Entry 30 with term 20 gives 50 for a
            ' male and 46 otherwise; entry 20 with term 10 gives 45.
            If UCase(Gender) = "MALE" Then
                i1 = Math.Max(45, EbiInput.Term + EbiInput.Age)
            Else
                i1 = Math.Max(45, EbiInput.Term + EbiInput.Age - 4)
            End If

            Dim i2 As Integer
            ' The +20 here cancels the +20 in the subtraction below, so the gap is Age − SpouseAge
            ' for a male and SpouseAge − Age otherwise. It reads Age, not EbiInput.Age. A male
            ' aged 40 with a spouse aged 35 gives 5.
            i2 = EbiInput.SpouseAge + 20
            Dim MortalityAdjustedYear1 As Integer = 0

            If UCase(Gender) = "MALE" Then
                MortalityAdjustedYear1 = (Age + 20) - i2
            Else
                MortalityAdjustedYear1 = -1 * ((Age + 20) - i2)
            End If

            Dim ClientxPremiumPaymentTerm1 As Long = 0

            ' The age gap is banded upward to 0, 5, 10 or 15: a gap of 3 becomes 5, 7 becomes 10
            ' and 12 becomes 15, while a gap of 0 or less becomes 0.
            If MortalityAdjustedYear1 <= 0 Then
                ClientxPremiumPaymentTerm1 = 0
            ElseIf MortalityAdjustedYear1 <= 5 Then
                ClientxPremiumPaymentTerm1 = 5
            ElseIf MortalityAdjustedYear1 <= 10 Then
                ClientxPremiumPaymentTerm1 = 10
            Else
                ClientxPremiumPaymentTerm1 = 15
            End If

            ' Column key for the lookup: 3 for band 0, otherwise 4 + band / 5 × 2 − 1, which gives
            ' 5, 7 and 9 for bands 5, 10 and 15.
            If ClientxPremiumPaymentTerm1 <= 0 Then
                ClientxAge151 = 3
            Else
                ClientxAge151 = CInt(4 + ClientxPremiumPaymentTerm1 / 5 * 2 - 1)
            End If

            ' Two rate factors are read from the named tables with the same keys. sncr feeds the
            ' Growth…Annuity8 figures and sncr_p the Growth…Annuity4 figures.
            Dim sncr As Double = EbiInputTemp.getValueLookUp("SR_Tied_8", ClientxAge151, i1)
            Dim sncr_p As Double = EbiInputTemp.getValueLookUp("SR_Tied_4", ClientxAge151, i1)

            Dim sncr8p1_p As Double = 100 * sncr / 1000
            ' Step-up thresholds scale 24,000, 48,000 and 120,000 by the factor over 1000, with
            ' small discounts. With a factor of 100 they are 2,390.4, 4,771.2 and 11,916.
            Dim sncrp2_p As Double = 24000 * sncr * 0.996 / 1000
            Dim sncrp3_p As Double = 48000 * sncr * 0.994 / 1000
            Dim sncrp4_p As Double = 120000 * sncr * 0.993 / 1000

            ' The same thresholds, built from sncr_p.
            Dim sncr8p1_p4 As Double = 100 * sncr_p / 1000
            Dim sncrp2_p4 As Double = 24000 * sncr_p * 0.996 / 1000
            Dim sncrp3_p4 As Double = 48000 * sncr_p * 0.994 / 1000
            Dim sncrp4_p4 As Double = 120000 * sncr_p * 0.993 / 1000

            ' StepupPer is shared by all four figures, so each band test below sets it afresh
            ' before its division.
            Dim StepupPer As Double = 0
            Dim StepupPer4 As Double = 0

            'If using 4% param, use Growth4Annuity4 column else use Growth8Annuity4 column
            EbiOutputER(term - 2).Growth8Annuity8 = EbiOutputER(term - 2).TotalFMCScene1 / sncr * 1000
            ' Each growth figure divides a maturity amount by its factor per 1000. Scene 1 uses
            ' TotalFMCScene1 and scene 2 uses TotalFMCScene2, both already rounded above. A factor
            ' of 0 gives infinity rather than an exception because the values are Double.
            EbiOutputER(term - 2).Growth8Annuity4 = EbiOutputER(term - 2).TotalFMCScene1 / sncr_p * 1000
            EbiOutputER(term - 2).Growth4Annuity8 = EbiOutputER(term - 2).TotalFMCScene2 / sncr * 1000
            EbiOutputER(term - 2).Growth4Annuity4 = EbiOutputER(term - 2).TotalFMCScene2 / sncr_p * 1000

            ' Larger maturity amounts get a larger step-up: 0 below the first threshold, then
            ' 0.4%, 0.6%, and 0.7% at or above the last.
            If EbiOutputER(term - 2).TotalFMCScene1 < sncrp2_p Then
                StepupPer = 0
            ElseIf EbiOutputER(term - 2).TotalFMCScene1 < sncrp3_p Then
                StepupPer = 0.004
            ElseIf EbiOutputER(term - 2).TotalFMCScene1 < sncrp4_p Then
                StepupPer = 0.006
            Else
                StepupPer = 0.007
            End If

            ' The step-up divides by (1 − StepupPer) and rounds. 1,400,000 with factor 100 gives
            ' 14,000; above 11,916 the step-up is 0.007, so 14,000 / 0.993 ≈ 14,098.7, which
            ' rounds to 14,099.
            EbiOutputER(term - 2).Growth8Annuity8 = Math.Round(EbiOutputER(term - 2).Growth8Annuity8 / (1 - StepupPer))

            ' Growth8Annuity4 tests scene 1's amount against the sncr_p thresholds.
            If EbiOutputER(term - 2).TotalFMCScene1 < sncrp2_p4 Then
                StepupPer = 0
            ElseIf EbiOutputER(term - 2).TotalFMCScene1 < sncrp3_p4 Then
                StepupPer = 0.004
            ElseIf EbiOutputER(term - 2).TotalFMCScene1 < sncrp4_p4 Then
                StepupPer = 0.006
            Else
                StepupPer = 0.007
            End If

            EbiOutputER(term - 2).Growth8Annuity4 = Math.Round(EbiOutputER(term - 2).Growth8Annuity4 / (1 - StepupPer))

            ' Scene 2 figures repeat the same bands using TotalFMCScene2.
            If EbiOutputER(term - 2).TotalFMCScene2 < sncrp2_p Then
                StepupPer = 0
            ElseIf EbiOutputER(term - 2).TotalFMCScene2 < sncrp3_p Then
                StepupPer = 0.004
            ElseIf EbiOutputER(term - 2).TotalFMCScene2 < sncrp4_p Then
                StepupPer = 0.006
            Else
                StepupPer = 0.007
            End If

            EbiOutputER(term - 2).Growth4Annuity8 = Math.Round(EbiOutputER(term - 2).Growth4Annuity8 / (1 - StepupPer))

            If EbiOutputER(term - 2).TotalFMCScene2 < sncrp2_p4 Then
                StepupPer = 0
            ElseIf EbiOutputER(term - 2).TotalFMCScene2 < sncrp3_p4 Then
                StepupPer = 0.004
            ElseIf EbiOutputER(term - 2).TotalFMCScene2 < sncrp4_p4 Then
                StepupPer = 0.006
            Else
                StepupPer = 0.007
            End If

            EbiOutputER(term - 2).Growth4Annuity4 = Math.Round(EbiOutputER(term - 2).Growth4Annuity4 / (1 - StepupPer))

            'Monthly IRR for net yield
            EbiOutputER(term - 2).FundValueForYieldScene1 = EBIARRAYMO_ER(0, term - 2, J - 1).Final_FVYield1

            ' The closing yield-track value goes into the last slot, index Term × 12, after all
            ' the monthly outflows, so the series ends with a positive inflow.
            FundArray((term - 2) * 12 + J - 1) = EbiOutputER(term - 2).FundValueForYieldScene1
            ' IRR needs at least one negative and one positive entry. If it fails, the Catch
            ' rethrows and netYield keeps its earlier value. The monthly rate is annualised
            ' by compounding: a monthly 0.5% gives (1.005^12 - 1) × 100 ≈ 6.17.
            EbiOutputER(term - 2).YieldScene1 = ((1 + IRR(FundArray, 0)) ^ 12 - 1) * 100
            Dim netYieldTmp As Double = EbiOutputER(term - 2).YieldScene1

            ' netYield is held outside this method and keeps two decimals, so 6.1678 becomes 6.17.
            netYield = Round(netYieldTmp, 2)

            startvalue = 0.0

            ' Final pass over every year row, calling each row's own Round method once all
            ' figures, including the last row's annuity and yield values, are set.
            For Each EBITERM As EBIOutputParameters In EbiOutputER
                EBITERM.Round()
            Next

        Catch ex As Exception
            Throw ex

        End Try

    End Sub


#End Region



End Class
