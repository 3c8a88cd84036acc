' Builds a year-by-year benefit illustration for a unit-linked plan and writes two rows per policy
' year into the ER table, one for each growth scenario. GenerateEBI first annualises the premium.
' For every year it then runs twelve monthly steps over a three-layer array: layer 0 holds
' policy-level cash flows and totals, and layers 1 and 2 hold two funds whose NAVs and units carry
' from month to month. Monthly figures are summed into a yearly row, which gains commission,
' surrender and death benefit values. After the last year it derives annuity amounts from a rate
' lookup and, when asked, an IRR yield.
Partial Public Class EasyRetirement
    Inherits LAProducts.Product


    Private Sub GenerateEBI()
        ' One row per policy year, indexed term − 1; the monthly loop fills it with sums and
        ' year-end values, which are rounded and then inserted into ER.
        Dim OutputParams() As EBIOutputParameters
        ReDim OutputParams(EbiInput.Term - 1)
        Dim monthlyParams(,,) As EBIOutputParameters
        ' Indexed (layer, year, month): layer 0 carries policy-level flows, charges and totals,
        ' layer 1 the fund weighted by BalancerPct and layer 2 the one weighted by ProtectorPct.
        ' Months run 1 to 12, so month slot 0 and layer 3 are never filled.
        ReDim monthlyParams(3, EbiInput.Term - 1, 12)
        Dim PODMonthlyArray(,) As Double
        ReDim PODMonthlyArray(EbiInput.Term - 1, 5)
        Dim findata() As Double
        ' Monthly cash flows for the IRR at index (year − 1) × 12 + (month − 1); the upper bound
        ' Term × 12 leaves one slot past the last month, so a 10-year term uses 0..119 for months
        ' and slot 120 for the final yield fund value.
        ReDim findata(EbiInput.Term * 12)

        Dim PremAllocDeductionRate As Double = 0
        ' Service tax as a fraction, zero when NoServiceTax is set; a rate of 10 gives 0.1. Most
        ' tax terms also multiply by serviceTax (0 or 1), so there tax applies only when neither
        ' flag switches it off.
        Dim taxRateFactor As Double = IIf(NoServiceTax = True, 0, serviceTaxRate) / 100
        Dim FMCRate3 As Double = 0.0011243882066516164
        ' Monthly growth factors: twelve months of 1 + MonthlyGrowth8 multiply a NAV by about 1.08
        ' and twelve of 1 + MonthlyGrowth4 by about 1.04; scenario 1 and the yield series use the
        ' first, scenario 2 the second.
        Dim MonthlyGrowth4 As Double = 0.0032737397821989145
        Dim MonthlyGrowth8 As Double = 0.00643403011000343
        ' 50 / 12000
        Dim PolicyFeeMonthly As Double = 0.0004166666666666667
        Dim modalPremium As Double = 0
        Dim AnnualPrem As EBIOutputParameters
        Dim term As Integer
        Dim serviceTax As Short
        Dim PROPOSAL_NO As String = ""
        Dim AnnualRate As Double = 0.005
        Dim MonthlyRate As Double = AnnualRate / 12
        Dim AnnualCharge As Double = 0.001
        Dim MonthlyCharge As Double = AnnualCharge / 12
        Dim ChargeRate As Double = 0.0135
        ' Monthly fund charge rates on the grown NAV, FMCRate1 for layer 1 and FMCRate2 for layer
        ' 2; twelve months of FMCRate1 come to about 1.35% of NAV.
        Dim FMCRate1 As Double = 0.001124161725281925
        Dim FMCRate2 As Double = 0.0011243429056753207
        Dim TSumAssured As Double = 0
        Dim AnnuityRate4 As Double = 0.001207627565354974
        ' Works out to about 0.0000833 per month; it is the layer-2 guarantee charge rate and also
        ' prices the extra scenario-2 deduction in layer 2.
        Dim GCRate2 As Double = AnnuityRate4 * 0.001 / 0.014499999999999999
        Dim AnnuityRate8 As Double = 0.0015405179198307861
        ' Works out to about 0.000416 per month, the guarantee charge rate for layer-1 NAVs.
        Dim GCRate1 As Double = AnnuityRate8 * 0.005 / 0.0185

        Dim SA As Integer
        Dim TopUpAmount As Double
        Dim TopUpAllocChrg As Double
        Dim TopUpAllocDeductionRate As Double
        ' Top-up share for layer 1 as a fraction, from the year's BalancedFund percentage or, when
        ' a top-up entry exists, from its item 3.
        Dim balancer As Double
        ' Top-up share for layer 2 as a fraction of the year's SecuredFund percentage.
        Dim protector As Double
        ' Shares of each regular premium sent to layers 1 and 2, taken from EbiInput as given and
        ' used without dividing by 100, unlike balancer and protector.
        Dim BalancerPct As Double
        Dim ProtectorPct As Double
        Dim ProtectorTopUp As Double
        Dim YearSumAssured As Double
        Dim sumAssured As Double
        Dim AgentCom As Double
        Dim AG As Double
        Dim SumAssuredDBOpt As Double
        Dim SBT As Integer
        Dim SBT1 As Integer
        ' Set to 1.01 in the final year; it scales the final-year floor and, times 100, fills an
        ' integer column of every ER row.
        Dim SurrBenftIntrmtProjCost_float As Double
        ' Rounded final-year floor, computed once and written unchanged into every year's ER rows
        ' because the insert loop runs after all years.
        Dim RiderSurrBenftIntrmtProjCost_float As Double
        ' Never assigned in this method, so it stays 0 and adds nothing to the final-year floors.
        Dim SBR_Prem As Double
        ' Annualised yield written into every scenario-1 row; it stays 0 unless RequiredYield is
        ' set.
        Dim YScene1 As Double
        Dim YScene2 As Double

        ' Any exception from here on lands in the Catch, which shows the exception message. This
        ' includes non-numeric text boxes and an IRR with no sign change. ER rows already inserted
        ' stay, and the remaining years are not written.
        Try

            ' serviceTax is a 0/1 multiplier: with ServiceTaxNotApplicable it zeroes every tax
            ' term that multiplies by it, while terms using taxRateFactor alone are unaffected.
            If ServiceTaxNotApplicable Then
                serviceTax = 0
            Else
                serviceTax = 1
            End If

            ' Annualises the installment: frequency 0 keeps it, 1 doubles it, 2 multiplies it by
            ' 12, so 10000 paid monthly gives 120000. Any other frequency leaves modalPremium at
            ' 0, which zeroes the premium-based admin charge, commission, guarantees and floors.
            If EbiInput.PremiumPaymentFrequency = 0 Then
                modalPremium = EbiInput.ModalPremium
            ElseIf EbiInput.PremiumPaymentFrequency = 1 Then
                modalPremium = EbiInput.ModalPremium * 2
            ElseIf EbiInput.PremiumPaymentFrequency = 2 Then
                modalPremium = EbiInput.ModalPremium * 12
            End If

            BalancerPct = EbiInput.BalancerPCT
            ProtectorPct = EbiInput.ProtectorPCT

            ' Years must run in order: each year's first month reads NAVs, units, fund values and
            ' the distribution from month 12 of the year before, and the cumulative premium reads
            ' the previous row.
            For term = 1 To EbiInput.Term
                OutputParams(term - 1) = New EBIOutputParameters()
                ' Fresh accumulator each year, so the monthly sums added into it cover this year
                ' only.
                AnnualPrem = New EBIOutputParameters()
                YearSumAssured = 0
                sumAssured = 0

                If term = 10 Then
                    AgentCom = 0.02
                Else
                    AgentCom = 0.005
                End If


                '1. Year
                OutputParams(term - 1).Year = term

                '2. Age
                OutputParams(term - 1).Age = term + EbiInput.Age - 1
                '3. Top up available
                OutputParams(term - 1).TopUp = TheTopUpAmount(term)

                '22. Secured Fund
                OutputParams(term - 1).SecuredFund = TheTopUpSecuredFund(term)

                '23. Balanced Fund
                OutputParams(term - 1).BalancedFund = TheTopUpBalancedFund(term)

                ' Charge on the year's top-up at 2%, so a 10000 top-up gives 200. It is taken with
                ' tax from the month-1 top-up allocation, joins month 1's tax base and the yearly
                ' allocation charge, and is set before any top-up entry overrides the amount.
                OutputParams(term - 1).SAOption = OutputParams(term - 1).TopUp * 0.02

                ' Percentages become fractions, so 60 becomes 0.6; these split the top-up between
                ' the layers, while regular premium uses BalancerPct and ProtectorPct.
                balancer = OutputParams(term - 1).BalancedFund / 100
                protector = OutputParams(term - 1).SecuredFund / 100

                ' Past the premium paying term AnnualPremium keeps its constructed value; the
                ' top-up is added only after the monthly loop, so the fee bands below see regular
                ' premium alone.
                If term <= EbiInput.PremiumPaymentTerm Then
                    OutputParams(term - 1).AnnualPremium = modalPremium
                End If
                ' Running total of top-ups for all years so far; it raises the guaranteed death
                ' benefit of this and every later year.
                TSumAssured = TSumAssured + OutputParams(term - 1).TopUp
                Dim policyFeeRate1 As Double = 0
                Dim policyFeeRate2 As Double = 0
                Dim policyFeeRate3 As Double = 0

                Dim policyFeeRate1_NY As Double = 0
                Dim policyFeeRate2_NY As Double = 0

                ' Rates are chosen by annualised regular premium and given in percent: the
                ' first-year rate is 3 below 500000, 2 from 500000 and 0 from 1000000. A year past
                ' the paying term has premium 0 and so falls in the lowest band.
                If OutputParams(term - 1).AnnualPremium < 200000 Then
                    policyFeeRate1 = 3
                    policyFeeRate2 = 3
                    ' policyFeeRate3 is 0.6 for annual frequency and equals policyFeeRate2
                    ' otherwise; it becomes the admin rate for years 6 to 10.
                    policyFeeRate3 = IIf(EbiInput.PremiumPaymentFrequency = 0, 0.6, policyFeeRate2)

                    policyFeeRate1_NY = 3
                    policyFeeRate2_NY = 2
                ElseIf OutputParams(term - 1).AnnualPremium >= 200000 And OutputParams(term - 1).AnnualPremium < 500000 Then
                    policyFeeRate1 = 3
                    policyFeeRate2 = 3
                    policyFeeRate3 = IIf(EbiInput.PremiumPaymentFrequency = 0, 0.6, policyFeeRate2)

                    policyFeeRate1_NY = 3
                    policyFeeRate2_NY = 2
                ElseIf OutputParams(term - 1).AnnualPremium >= 500000 And OutputParams(term - 1).AnnualPremium < 1000000 Then
                    policyFeeRate1 = 2
                    policyFeeRate2 = 1.2
                    policyFeeRate3 = IIf(EbiInput.PremiumPaymentFrequency = 0, 0.6, policyFeeRate2)

                    policyFeeRate1_NY = 3
                    policyFeeRate2_NY = 3
                ElseIf OutputParams(term - 1).AnnualPremium >= 1000000 Then
                    policyFeeRate1 = 0
                    policyFeeRate2 = 0.6
                    policyFeeRate3 = IIf(EbiInput.PremiumPaymentFrequency = 0, 0.6, policyFeeRate2)

                    policyFeeRate1_NY = 2
                    policyFeeRate2_NY = 1.5
                End If

                ' Converted to fractions once, after the band is chosen, so 3 becomes 0.03.
                policyFeeRate1 /= 100
                policyFeeRate2 /= 100
                policyFeeRate3 /= 100

                policyFeeRate1_NY /= 100
                policyFeeRate2_NY /= 100

                ' Allocation rate for regular premium. With payment mode text "Yearly", a
                ' single-pay plan gets 0 and others the band's first-year rate in every paying
                ' year; otherwise years 1 and 2 use the first _NY rate and later years the second,
                ' so 300000 a year pays 3% then 2%. After the paying term the rate is 0.
                If term <= EbiInput.PremiumPaymentTerm Then
                    If cmbPODPaymentMode.Text = "Yearly" Then
                        PremAllocDeductionRate = IIf(EbiInput.PremiumPaymentTerm = 1, 0, policyFeeRate1)
                    Else
                        If term > 2 Then
                            PremAllocDeductionRate = policyFeeRate2_NY
                        Else
                            PremAllocDeductionRate = policyFeeRate1_NY
                        End If
                    End If
                Else
                    PremAllocDeductionRate = 0

                End If


                ' Rate for the monthly admin charge: years 1 to 5 use policyFeeRate2, years 6 to
                ' 10 policyFeeRate3 and later years 0, so the admin charge stops after year 10.
                If term <= 10 Then
                    If term > 5 Then
                        TopUpAllocDeductionRate = policyFeeRate3
                    Else
                        TopUpAllocDeductionRate = policyFeeRate2
                    End If

                Else
                    TopUpAllocDeductionRate = 0

                End If

                'Implementation of Topup
                If Not EbiInput.Topup Is Nothing Then
                    ' Top-up entries are keyed by the year as text ("1", "2", …), and a year with
                    ' no key gives Nothing; in an entry, item 0 is the amount, item 3 the layer-1
                    ' percentage and item 5 a layer-2 percentage.
                    Dim tp As System.Collections.ArrayList = CType(EbiInput.Topup.Item(term.ToString), System.Collections.ArrayList)
                    If Not EbiInput.Topup Is Nothing Then
                        If Not tp Is Nothing Then
                            ' An entry's amount replaces the year's top-up. An amount below 2000
                            ' only shows a message, and the calculation goes on with that amount.
                            TopUpAmount = Convert.ToDouble(tp.Item(0))

                            If TopUpAmount < 2000 Then
                                MessageBox.Show("Topup Amount cannot be less than 2000", "")
                            End If
                            ' Swaps the amount added earlier for the entry's amount, so
                            ' TSumAssured keeps one top-up per year: 5000 added before and 8000 in
                            ' the entry leave a net rise of 3000.
                            TSumAssured = TSumAssured - OutputParams(term - 1).TopUp + TopUpAmount
                            OutputParams(term - 1).TopUp = TopUpAmount

                            ' Item 3 replaces balancer; item 5 goes to ProtectorTopUp, while
                            ' protector keeps the SecuredFund fraction.
                            balancer = Convert.ToDouble(tp.Item(3)) / 100
                            ProtectorTopUp = Convert.ToDouble(tp.Item(5)) / 100
                        Else

                            ' With a top-up table present but no entry for this year, the year's
                            ' top-up is 0 for every later use in this year.
                            TopUpAmount = 0
                            OutputParams(term - 1).TopUp = 0

                        End If
                    End If
                    ' Net of a 2% charge, so 10000 becomes 9800; only TopUpAmount holds the net
                    ' figure, while OutputParams(term - 1).TopUp keeps the gross amount that the
                    ' monthly allocation uses.
                    TopUpAllocChrg = TopUpAmount * 0.02
                    TopUpAmount = TopUpAmount - TopUpAllocChrg

                End If
                '<<<Loop through monthly prem>>>
                For SA = 1 To 12
                    ' One object per layer for this month; layer 0 holds the investment amounts
                    ' that the flows into layers 1 and 2 read later in the month.
                    monthlyParams(0, term - 1, SA) = New EBIOutputParameters()
                    monthlyParams(1, term - 1, SA) = New EBIOutputParameters()
                    monthlyParams(2, term - 1, SA) = New EBIOutputParameters()
                    '6. Modal Premium (B18 to )
                    '15. Premium For Investment (C18 to )
                    'row 10 calc starts from here
                    If term <= EbiInput.PremiumPaymentTerm Then
                        ' Month 1 always gets an installment, month 7 also gets one for
                        ' half-yearly payment, and every month gets one for monthly payment. The
                        ' per-installment EbiInput.ModalPremium is used, not the annualised
                        ' figure, so half-yearly 50000 puts 50000 into months 1 and 7.
                        If SA = 1 OrElse (EbiInput.PremiumPaymentFrequency = 1 And SA = 7) OrElse EbiInput.PremiumPaymentFrequency = 2 Then
                            monthlyParams(0, term - 1, SA).ModalPremium = EbiInput.ModalPremium
                        Else
                            monthlyParams(0, term - 1, SA).ModalPremium = 0

                        End If
                    Else
                        monthlyParams(0, term - 1, SA).ModalPremium = 0
                    End If

                    'row14 calc starts from here
                    '7. Premium Allocation Charge (D18 to )
                    If term <= EbiInput.PremiumPaymentTerm Then
                        ' Allocation charge on this month's installment only; 10000 at 0.03 is
                        ' charged 300.
                        monthlyParams(0, term - 1, SA).PremiumAllocationCharge = monthlyParams(0, term - 1, SA).ModalPremium * PremAllocDeductionRate
                    Else
                        monthlyParams(0, term - 1, SA).PremiumAllocationCharge = 0
                    End If


                    ' Next come the month's amounts to invest: the installment less its allocation
                    ' charge grossed up by tax, so 10000 less 300 at a factor of 0.1 leaves 9670,
                    ' while the yield version leaves tax out. The admin charge is annual premium
                    ' times the admin rate over 12, capped at 500: 120000 at 0.03 gives 300, and
                    ' 300000 gives 750, capped to 500.
                    AnnualPrem.PremiumAllocationCharge = AnnualPrem.PremiumAllocationCharge + monthlyParams(0, term - 1, SA).PremiumAllocationCharge
                    '11. Amount Available For Investment (F18 to )


                    monthlyParams(0, term - 1, SA).AmountAvailableForInvestment = monthlyParams(0, term - 1, SA).ModalPremium - monthlyParams(0, term - 1, SA).PremiumAllocationCharge * (1 + taxRateFactor * serviceTax)
                    '13. Topup Allocation
                    If SA = 1 Then
                        ' Only month 1 receives the top-up, less its charge with tax, so 10000
                        ' with a 200 charge at a factor of 0.1 puts 9780 into the funds; other
                        ' months get 0.
                        monthlyParams(0, term - 1, SA).TopupAllocation = OutputParams(term - 1).TopUp - OutputParams(term - 1).SAOption * (1 + taxRateFactor * serviceTax)
                    Else
                        monthlyParams(0, term - 1, SA).TopupAllocation = 0
                    End If

                    '12. Amount Available For Investment Yield(G18 to )
                    monthlyParams(0, term - 1, SA).AmountAvailableForInvestmentYeild = monthlyParams(0, term - 1, SA).ModalPremium - monthlyParams(0, term - 1, SA).PremiumAllocationCharge
                    '8. Policy Admin Charge (E18 to )
                    monthlyParams(0, term - 1, SA).PolicyAdminCharge = Math.Min(500, modalPremium * TopUpAllocDeductionRate / 12)
                    ' The yearly admin charge is the sum of twelve capped monthly amounts, so it
                    ' never exceeds 6000.
                    AnnualPrem.PolicyAdminCharge = AnnualPrem.PolicyAdminCharge + monthlyParams(0, term - 1, SA).PolicyAdminCharge

                    '17. Opening NAV1 (J18 to )
                    If term = 1 And SA = 1 Then
                        ' Every NAV series starts at 10 in the first month of year 1; later months
                        ' open at the previous month's closing NAV, so each fund's NAV compounds
                        ' without breaks over the whole term.
                        monthlyParams(1, term - 1, SA).OpeningNAV1 = 10
                        monthlyParams(1, term - 1, SA).OpeningNAV2 = 10
                        monthlyParams(1, term - 1, SA).OpeningNAVYield1 = 10


                        monthlyParams(2, term - 1, SA).OpeningNAV1 = 10
                        monthlyParams(2, term - 1, SA).OpeningNAV2 = 10
                        monthlyParams(2, term - 1, SA).OpeningNAVYield1 = 10
                    Else
                        If SA = 1 Then
                            ' Year boundary: term − 2 is the previous year's index and 12 its last
                            ' month.
                            monthlyParams(1, term - 1, SA).OpeningNAV1 = monthlyParams(1, term - 2, 12).FinalNAVScene1
                            monthlyParams(1, term - 1, SA).OpeningNAV2 = monthlyParams(1, term - 2, 12).FinalNAVScene2
                            monthlyParams(1, term - 1, SA).OpeningNAVYield1 = monthlyParams(1, term - 2, 12).FinalNAVYield1

                            monthlyParams(2, term - 1, SA).OpeningNAV1 = monthlyParams(2, term - 2, 12).FinalNAVScene1
                            monthlyParams(2, term - 1, SA).OpeningNAV2 = monthlyParams(2, term - 2, 12).FinalNAVScene2
                            monthlyParams(2, term - 1, SA).OpeningNAVYield1 = monthlyParams(2, term - 2, 12).FinalNAVYield1
                        Else
                            ' Within a year the previous month's closing NAV is this month's
                            ' opening NAV, so month SA − 1 must be complete before month SA.
                            monthlyParams(1, term - 1, SA).OpeningNAV1 = monthlyParams(1, term - 1, SA - 1).FinalNAVScene1
                            monthlyParams(1, term - 1, SA).OpeningNAV2 = monthlyParams(1, term - 1, SA - 1).FinalNAVScene2
                            monthlyParams(1, term - 1, SA).OpeningNAVYield1 = monthlyParams(1, term - 1, SA - 1).FinalNAVYield1

                            monthlyParams(2, term - 1, SA).OpeningNAV1 = monthlyParams(2, term - 1, SA - 1).FinalNAVScene1
                            monthlyParams(2, term - 1, SA).OpeningNAV2 = monthlyParams(2, term - 1, SA - 1).FinalNAVScene2
                            monthlyParams(2, term - 1, SA).OpeningNAVYield1 = monthlyParams(2, term - 1, SA - 1).FinalNAVYield1
                        End If
                    End If

                    '18. Nav After Growth1 (K18 to )
                    monthlyParams(1, term - 1, SA).NAVAfterGrowthScene1 = monthlyParams(1, term - 1, SA).OpeningNAV1 * (1 + MonthlyGrowth8)
                    ' Scenario 2 grows at MonthlyGrowth4 while scenario 1 and the yield series
                    ' grow at MonthlyGrowth8; growth is where the two scenarios first part.
                    monthlyParams(1, term - 1, SA).NAVAfterGrowthScene2 = monthlyParams(1, term - 1, SA).OpeningNAV2 * (1 + MonthlyGrowth4)
                    monthlyParams(1, term - 1, SA).NAVAfterGrowthYield1 = monthlyParams(1, term - 1, SA).OpeningNAVYield1 * (1 + MonthlyGrowth8)
                    'row20 calc starts from here

                    monthlyParams(2, term - 1, SA).NAVAfterGrowthScene1 = monthlyParams(2, term - 1, SA).OpeningNAV1 * (1 + MonthlyGrowth8)
                    monthlyParams(2, term - 1, SA).NAVAfterGrowthScene2 = monthlyParams(2, term - 1, SA).OpeningNAV2 * (1 + MonthlyGrowth4)
                    monthlyParams(2, term - 1, SA).NAVAfterGrowthYield1 = monthlyParams(2, term - 1, SA).OpeningNAVYield1 * (1 + MonthlyGrowth8)

                    '19. Fund Management Charge4 (L18 to )
                    monthlyParams(1, term - 1, SA).FundManagementChargeScene1 = monthlyParams(1, term - 1, SA).NAVAfterGrowthScene1 * FMCRate1
                    ' Fund charge per unit as a rate on the grown NAV; these charges lower the
                    ' closing NAV rather than the unit count.
                    monthlyParams(1, term - 1, SA).FundManagementChargeScene2 = monthlyParams(1, term - 1, SA).NAVAfterGrowthScene2 * FMCRate1
                    monthlyParams(1, term - 1, SA).FundManagementChargeYield1 = monthlyParams(1, term - 1, SA).NAVAfterGrowthYield1 * FMCRate1
                    'row21 calc starts from here
                    monthlyParams(2, term - 1, SA).FundManagementChargeScene1 = monthlyParams(2, term - 1, SA).NAVAfterGrowthScene1 * FMCRate2
                    monthlyParams(2, term - 1, SA).FundManagementChargeScene2 = monthlyParams(2, term - 1, SA).NAVAfterGrowthScene2 * FMCRate2
                    monthlyParams(2, term - 1, SA).FundManagementChargeYield1 = monthlyParams(2, term - 1, SA).NAVAfterGrowthYield1 * FMCRate2

                    '19. Guranteed Charge4 (L18 to )
                    monthlyParams(1, term - 1, SA).GCScene1 = monthlyParams(1, term - 1, SA).NAVAfterGrowthScene1 * GCRate1
                    ' Guarantee charge per unit on the grown NAV, GCRate1 in layer 1 and GCRate2
                    ' in layer 2; the yield series carries none.
                    monthlyParams(1, term - 1, SA).GCScene2 = monthlyParams(1, term - 1, SA).NAVAfterGrowthScene2 * GCRate1
                    monthlyParams(1, term - 1, SA).GCYield1 = 0
                    'row21 calc starts from here
                    monthlyParams(2, term - 1, SA).GCScene1 = monthlyParams(2, term - 1, SA).NAVAfterGrowthScene1 * GCRate2
                    monthlyParams(2, term - 1, SA).GCScene2 = monthlyParams(2, term - 1, SA).NAVAfterGrowthScene2 * GCRate2
                    monthlyParams(2, term - 1, SA).GCYield1 = 0

                    ' Tax on the per-unit fund and guarantee charges; the yield series carries no
                    ' tax here.
                    monthlyParams(1, term - 1, SA).TotalTaxOnFMCScene1 = (monthlyParams(1, term - 1, SA).FundManagementChargeScene1 + monthlyParams(1, term - 1, SA).GCScene1) * taxRateFactor * serviceTax
                    monthlyParams(1, term - 1, SA).TotalTaxOnFMCScene2 = (monthlyParams(1, term - 1, SA).FundManagementChargeScene2 + monthlyParams(1, term - 1, SA).GCScene2) * taxRateFactor * serviceTax
                    monthlyParams(1, term - 1, SA).TotalTaxOnFMCYield1 = 0

                    'row26 calc starts from here
                    monthlyParams(2, term - 1, SA).TotalTaxOnFMCScene1 = (monthlyParams(2, term - 1, SA).FundManagementChargeScene1 + monthlyParams(2, term - 1, SA).GCScene1) * taxRateFactor * serviceTax
                    monthlyParams(2, term - 1, SA).TotalTaxOnFMCScene2 = (monthlyParams(2, term - 1, SA).FundManagementChargeScene2 + monthlyParams(2, term - 1, SA).GCScene2) * taxRateFactor * serviceTax
                    monthlyParams(2, term - 1, SA).TotalTaxOnFMCYield1 = 0

                    AnnualPrem.TotalTaxOnFMCScene1 = AnnualPrem.TotalTaxOnFMCScene1 + monthlyParams(1, term - 1, SA).TotalTaxOnFMCScene1
                    AnnualPrem.TotalTaxOnFMCScene2 = AnnualPrem.TotalTaxOnFMCScene2 + monthlyParams(1, term - 1, SA).TotalTaxOnFMCScene2
                    AnnualPrem.TotalTaxOnFMCYield1 = AnnualPrem.TotalTaxOnFMCYield1 + monthlyParams(2, term - 1, SA).TotalTaxOnFMCYield1
                    ' Closing NAV is the grown NAV less fund charge, guarantee charge and tax.
                    ' From 10 in layer 1, growth gives 10.0643, less 0.0113 fund charge, 0.0042
                    ' guarantee charge and, at a factor of 0.1, 0.0016 tax, closing near 10.0473.
                    monthlyParams(1, term - 1, SA).FinalNAVScene1 = monthlyParams(1, term - 1, SA).NAVAfterGrowthScene1 - monthlyParams(1, term - 1, SA).FundManagementChargeScene1 - monthlyParams(1, term - 1, SA).GCScene1 - monthlyParams(1, term - 1, SA).TotalTaxOnFMCScene1
                    monthlyParams(1, term - 1, SA).FinalNAVScene2 = monthlyParams(1, term - 1, SA).NAVAfterGrowthScene2 - monthlyParams(1, term - 1, SA).FundManagementChargeScene2 - monthlyParams(1, term - 1, SA).GCScene2 - monthlyParams(1, term - 1, SA).TotalTaxOnFMCScene2
                    monthlyParams(1, term - 1, SA).FinalNAVYield1 = monthlyParams(1, term - 1, SA).NAVAfterGrowthYield1 - monthlyParams(1, term - 1, SA).FundManagementChargeYield1 - monthlyParams(1, term - 1, SA).TotalTaxOnFMCYield1

                    'row28 calc starts from here
                    monthlyParams(2, term - 1, SA).FinalNAVScene1 = monthlyParams(2, term - 1, SA).NAVAfterGrowthScene1 - monthlyParams(2, term - 1, SA).FundManagementChargeScene1 - monthlyParams(2, term - 1, SA).GCScene1 - monthlyParams(2, term - 1, SA).TotalTaxOnFMCScene1
                    monthlyParams(2, term - 1, SA).FinalNAVScene2 = monthlyParams(2, term - 1, SA).NAVAfterGrowthScene2 - monthlyParams(2, term - 1, SA).FundManagementChargeScene2 - monthlyParams(2, term - 1, SA).GCScene2 - monthlyParams(2, term - 1, SA).TotalTaxOnFMCScene2
                    monthlyParams(2, term - 1, SA).FinalNAVYield1 = monthlyParams(2, term - 1, SA).NAVAfterGrowthYield1 - monthlyParams(2, term - 1, SA).FundManagementChargeYield1 - monthlyParams(2, term - 1, SA).TotalTaxOnFMCYield1

                    monthlyParams(2, term - 1, SA).FinalNAVYield2 = monthlyParams(2, term - 1, SA).NAVAfterGrowthYield2 - monthlyParams(2, term - 1, SA).FundManagementChargeYield2 - monthlyParams(2, term - 1, SA).TotalTaxOnFMCYield2

                    '20. Premium Flow (M18)
                    monthlyParams(1, term - 1, SA).PremiumFlowScene1 = monthlyParams(0, term - 1, SA).AmountAvailableForInvestment * BalancerPct + monthlyParams(0, term - 1, SA).TopupAllocation * balancer

                    ' Scenarios 1 and 2 receive the same cash and differ only in growth and the
                    ' charges taken from it; layer 1 takes BalancerPct of the regular investment
                    ' and balancer of the top-up allocation.
                    monthlyParams(1, term - 1, SA).PremiumFlowScene2 = monthlyParams(0, term - 1, SA).AmountAvailableForInvestment * BalancerPct + monthlyParams(0, term - 1, SA).TopupAllocation * balancer

                    monthlyParams(1, term - 1, SA).PremiumFlowYield1 = monthlyParams(0, term - 1, SA).AmountAvailableForInvestmentYeild * BalancerPct + monthlyParams(0, term - 1, SA).TopupAllocation * balancer

                    'row30 calc starts from here

                    monthlyParams(2, term - 1, SA).PremiumFlowScene1 = monthlyParams(0, term - 1, SA).AmountAvailableForInvestment * ProtectorPct + monthlyParams(0, term - 1, SA).TopupAllocation * protector
                    ' Layer 2 takes ProtectorPct of the regular investment and protector of the
                    ' top-up allocation.
                    monthlyParams(2, term - 1, SA).PremiumFlowScene2 = monthlyParams(0, term - 1, SA).AmountAvailableForInvestment * ProtectorPct + monthlyParams(0, term - 1, SA).TopupAllocation * protector
                    monthlyParams(2, term - 1, SA).PremiumFlowYield1 = monthlyParams(0, term - 1, SA).AmountAvailableForInvestmentYeild * ProtectorPct + monthlyParams(0, term - 1, SA).TopupAllocation * protector

                    '21. Opening Units1 (N18)
                    If term = 1 And SA = 1 Then
                        ' First month of year 1: units are the inflow bought at the opening NAV of
                        ' 10, so 9670 buys 967 units.
                        monthlyParams(1, term - 1, SA).OpeningUnitsScene1 = monthlyParams(1, term - 1, SA).PremiumFlowScene1 / monthlyParams(1, term - 1, SA).OpeningNAV1
                        monthlyParams(1, term - 1, SA).OpeningUnitsScene2 = monthlyParams(1, term - 1, SA).PremiumFlowScene2 / monthlyParams(1, term - 1, SA).OpeningNAV2
                        monthlyParams(1, term - 1, SA).OpeningUnitsYield1 = monthlyParams(1, term - 1, SA).PremiumFlowYield1 / monthlyParams(1, term - 1, SA).OpeningNAVYield1

                        monthlyParams(2, term - 1, SA).OpeningUnitsScene1 = monthlyParams(2, term - 1, SA).PremiumFlowScene1 / monthlyParams(2, term - 1, SA).OpeningNAV1
                        monthlyParams(2, term - 1, SA).OpeningUnitsScene2 = monthlyParams(2, term - 1, SA).PremiumFlowScene2 / monthlyParams(2, term - 1, SA).OpeningNAV2
                        monthlyParams(2, term - 1, SA).OpeningUnitsYield1 = monthlyParams(2, term - 1, SA).PremiumFlowYield1 / monthlyParams(2, term - 1, SA).OpeningNAVYield1

                    Else

                        If SA = 1 Then
                            ' Month 1 of a later year carries last year's month-12 units and buys
                            ' new units with this month's inflow plus the layer's share of last
                            ' year's month-12 distribution, which is where a loyalty addition
                            ' enters the funds.
                            monthlyParams(1, term - 1, SA).OpeningUnitsScene1 = monthlyParams(1, term - 2, 12).FinalUnits1 + (monthlyParams(1, term - 1, SA).PremiumFlowScene1 + monthlyParams(0, term - 2, 12).DistributionFundsScene1 * BalancerPct) / monthlyParams(1, term - 1, SA).OpeningNAV1
                            monthlyParams(1, term - 1, SA).OpeningUnitsScene2 = monthlyParams(1, term - 2, 12).FinalUnits2 + (monthlyParams(1, term - 1, SA).PremiumFlowScene2 + monthlyParams(0, term - 2, 12).DistributionFundsScene2 * BalancerPct) / monthlyParams(1, term - 1, SA).OpeningNAV2
                            monthlyParams(1, term - 1, SA).OpeningUnitsYield1 = monthlyParams(1, term - 2, 12).FinalUnitsYield1 + (monthlyParams(1, term - 1, SA).PremiumFlowYield1 + monthlyParams(0, term - 2, 12).DistributionFundsYield1 * BalancerPct) / monthlyParams(1, term - 1, SA).OpeningNAVYield1

                            monthlyParams(2, term - 1, SA).OpeningUnitsScene1 = monthlyParams(2, term - 2, 12).FinalUnits1 + (monthlyParams(2, term - 1, SA).PremiumFlowScene1 + monthlyParams(0, term - 2, 12).DistributionFundsScene1 * ProtectorPct) / monthlyParams(2, term - 1, SA).OpeningNAV1
                            monthlyParams(2, term - 1, SA).OpeningUnitsScene2 = monthlyParams(2, term - 2, 12).FinalUnits2 + (monthlyParams(2, term - 1, SA).PremiumFlowScene2 + monthlyParams(0, term - 2, 12).DistributionFundsScene2 * ProtectorPct) / monthlyParams(2, term - 1, SA).OpeningNAV2
                            monthlyParams(2, term - 1, SA).OpeningUnitsYield1 = monthlyParams(2, term - 2, 12).FinalUnitsYield1 + (monthlyParams(2, term - 1, SA).PremiumFlowYield1 + monthlyParams(0, term - 2, 12).DistributionFundsYield1 * ProtectorPct) / monthlyParams(2, term - 1, SA).OpeningNAVYield1

                        Else
                            ' Other months add units bought with this month's inflow to the
                            ' previous month's closing units; the distribution term is 0 here
                            ' because distribution is set only in month 12.
                            monthlyParams(1, term - 1, SA).OpeningUnitsScene1 = monthlyParams(1, term - 1, SA - 1).FinalUnits1 + (monthlyParams(1, term - 1, SA).PremiumFlowScene1 + monthlyParams(0, term - 1, SA - 1).DistributionFundsScene1 * BalancerPct) / monthlyParams(1, term - 1, SA).OpeningNAV1
                            monthlyParams(1, term - 1, SA).OpeningUnitsScene2 = monthlyParams(1, term - 1, SA - 1).FinalUnits2 + (monthlyParams(1, term - 1, SA).PremiumFlowScene2 + monthlyParams(0, term - 1, SA - 1).DistributionFundsScene2 * BalancerPct) / monthlyParams(1, term - 1, SA).OpeningNAV2
                            monthlyParams(1, term - 1, SA).OpeningUnitsYield1 = monthlyParams(1, term - 1, SA - 1).FinalUnitsYield1 + (monthlyParams(1, term - 1, SA).PremiumFlowYield1 + monthlyParams(0, term - 1, SA - 1).DistributionFundsYield1 * BalancerPct) / monthlyParams(1, term - 1, SA).OpeningNAVYield1

                            monthlyParams(2, term - 1, SA).OpeningUnitsScene1 = monthlyParams(2, term - 1, SA - 1).FinalUnits1 + (monthlyParams(2, term - 1, SA).PremiumFlowScene1 + monthlyParams(0, term - 1, SA - 1).DistributionFundsScene1 * ProtectorPct) / monthlyParams(2, term - 1, SA).OpeningNAV1
                            monthlyParams(2, term - 1, SA).OpeningUnitsScene2 = monthlyParams(2, term - 1, SA - 1).FinalUnits2 + (monthlyParams(2, term - 1, SA).PremiumFlowScene2 + monthlyParams(0, term - 1, SA - 1).DistributionFundsScene2 * ProtectorPct) / monthlyParams(2, term - 1, SA).OpeningNAV2
                            monthlyParams(2, term - 1, SA).OpeningUnitsYield1 = monthlyParams(2, term - 1, SA - 1).FinalUnitsYield1 + (monthlyParams(2, term - 1, SA).PremiumFlowYield1 + monthlyParams(0, term - 1, SA - 1).DistributionFundsYield1 * ProtectorPct) / monthlyParams(2, term - 1, SA).OpeningNAVYield1
                        End If
                    End If
                    '22. Opening FV1 (O18)
                    monthlyParams(1, term - 1, SA).OpeningFVScene1 = monthlyParams(1, term - 1, SA).OpeningUnitsScene1 * monthlyParams(1, term - 1, SA).OpeningNAV1
                    ' Opening value is units at the opening NAV; it sets each layer's share of the
                    ' admin charge below.
                    monthlyParams(1, term - 1, SA).OpeningFVScene2 = monthlyParams(1, term - 1, SA).OpeningUnitsScene2 * monthlyParams(1, term - 1, SA).OpeningNAV2
                    monthlyParams(1, term - 1, SA).OpeningFVYield1 = monthlyParams(1, term - 1, SA).OpeningUnitsYield1 * monthlyParams(1, term - 1, SA).OpeningNAVYield1

                    monthlyParams(2, term - 1, SA).OpeningFVScene1 = monthlyParams(2, term - 1, SA).OpeningUnitsScene1 * monthlyParams(2, term - 1, SA).OpeningNAV1
                    monthlyParams(2, term - 1, SA).OpeningFVScene2 = monthlyParams(2, term - 1, SA).OpeningUnitsScene2 * monthlyParams(2, term - 1, SA).OpeningNAV2
                    monthlyParams(2, term - 1, SA).OpeningFVYield1 = monthlyParams(2, term - 1, SA).OpeningUnitsYield1 * monthlyParams(2, term - 1, SA).OpeningNAVYield1

                    ' Policy-level total at the start of the month: this month's regular
                    ' investment plus last month's final fund value, or last year's month-12 value
                    ' in a year's first month. It is the denominator that turns each layer's
                    ' opening value into its share of the admin charge; a zero total makes these
                    ' Double divisions give NaN or Infinity rather than throw.
                    If term = 1 And SA = 1 Then
                        monthlyParams(0, term - 1, SA).BmTotalFVatMonthBeginScene1 = monthlyParams(0, term - 1, SA).AmountAvailableForInvestment
                        monthlyParams(0, term - 1, SA).BmTotalFVatMonthBeginScene2 = monthlyParams(0, term - 1, SA).AmountAvailableForInvestment
                        monthlyParams(0, term - 1, SA).BmTotalFVatMonthBeginYield1 = monthlyParams(0, term - 1, SA).AmountAvailableForInvestmentYeild

                    Else
                        If SA = 1 Then
                            monthlyParams(0, term - 1, SA).BmTotalFVatMonthBeginScene1 = monthlyParams(0, term - 1, SA).AmountAvailableForInvestment + monthlyParams(0, term - 2, 12).Final_FV1
                            monthlyParams(0, term - 1, SA).BmTotalFVatMonthBeginScene2 = monthlyParams(0, term - 1, SA).AmountAvailableForInvestment + monthlyParams(0, term - 2, 12).Final_FV2
                            monthlyParams(0, term - 1, SA).BmTotalFVatMonthBeginYield1 = monthlyParams(0, term - 1, SA).AmountAvailableForInvestmentYeild + monthlyParams(0, term - 2, 12).Final_FVYield1

                        Else
                            monthlyParams(0, term - 1, SA).BmTotalFVatMonthBeginScene1 = monthlyParams(0, term - 1, SA).AmountAvailableForInvestment + monthlyParams(0, term - 1, SA - 1).Final_FV1
                            monthlyParams(0, term - 1, SA).BmTotalFVatMonthBeginScene2 = monthlyParams(0, term - 1, SA).AmountAvailableForInvestment + monthlyParams(0, term - 1, SA - 1).Final_FV2
                            monthlyParams(0, term - 1, SA).BmTotalFVatMonthBeginYield1 = monthlyParams(0, term - 1, SA).AmountAvailableForInvestmentYeild + monthlyParams(0, term - 1, SA - 1).Final_FVYield1
                        End If
                    End If
                    ' Layer 1's admin charge in money for each scenario: PolicyAdminCharge with
                    ' tax, times the layer's opening value over the start-of-month total.
                    monthlyParams(1, term - 1, SA).AbsoluteChargesScene1 = monthlyParams(0, term - 1, SA).PolicyAdminCharge * (1 + taxRateFactor) * serviceTax * monthlyParams(1, term - 1, SA).OpeningFVScene1 / monthlyParams(0, term - 1, SA).BmTotalFVatMonthBeginScene1
                    monthlyParams(1, term - 1, SA).AbsoluteChargesScene2 = monthlyParams(0, term - 1, SA).PolicyAdminCharge * (1 + taxRateFactor) * serviceTax * monthlyParams(1, term - 1, SA).OpeningFVScene2 / monthlyParams(0, term - 1, SA).BmTotalFVatMonthBeginScene2
                    ' The yield series takes the same share without tax.
                    monthlyParams(1, term - 1, SA).AbsoluteChargesYield1 = monthlyParams(0, term - 1, SA).PolicyAdminCharge * (monthlyParams(1, term - 1, SA).OpeningFVYield1 / monthlyParams(0, term - 1, SA).BmTotalFVatMonthBeginYield1)

                    ' Layer 2's scenario-1 share with the usual tax gross-up.
                    monthlyParams(2, term - 1, SA).AbsoluteChargesScene1 = monthlyParams(0, term - 1, SA).PolicyAdminCharge * (1 + taxRateFactor * serviceTax) * monthlyParams(2, term - 1, SA).OpeningFVScene1 / monthlyParams(0, term - 1, SA).BmTotalFVatMonthBeginScene1

                    ' Layer 2 scenario 2 adds a second part: the layer's opening value less its
                    ' admin share, grown one month at MonthlyGrowth4, times GCRate2 and tax.
                    monthlyParams(2, term - 1, SA).AbsoluteChargesScene2 = monthlyParams(0, term - 1, SA).PolicyAdminCharge * (1 + taxRateFactor * serviceTax) * monthlyParams(2, term - 1, SA).OpeningFVScene2 / monthlyParams(0, term - 1, SA).BmTotalFVatMonthBeginScene2 + (monthlyParams(2, term - 1, SA).OpeningFVScene2 - monthlyParams(0, term - 1, SA).PolicyAdminCharge * (1 + taxRateFactor * serviceTax) * monthlyParams(2, term - 1, SA).OpeningFVScene2 / monthlyParams(0, term - 1, SA).BmTotalFVatMonthBeginScene2) * (1 + MonthlyGrowth4) * GCRate2 * (1 + taxRateFactor * serviceTax)

                    monthlyParams(2, term - 1, SA).AbsoluteChargesYield1 = monthlyParams(0, term - 1, SA).PolicyAdminCharge * (monthlyParams(2, term - 1, SA).OpeningFVYield1 / monthlyParams(0, term - 1, SA).BmTotalFVatMonthBeginYield1)

                    ' Units cancelled for the admin charge are the money share divided by the
                    ' opening NAV: a 300 charge with a factor of 0.1, a layer holding half the
                    ' total and NAV 10 gives 330 × 0.5 / 10 = 16.5 units.
                    monthlyParams(1, term - 1, SA).UnitsDeductedScene1 = monthlyParams(0, term - 1, SA).PolicyAdminCharge * (1 + taxRateFactor * serviceTax) * monthlyParams(1, term - 1, SA).OpeningFVScene1 / monthlyParams(0, term - 1, SA).BmTotalFVatMonthBeginScene1 / monthlyParams(1, term - 1, SA).OpeningNAV1
                    monthlyParams(1, term - 1, SA).UnitsDeductedScene2 = monthlyParams(0, term - 1, SA).PolicyAdminCharge * (1 + taxRateFactor * serviceTax) * monthlyParams(1, term - 1, SA).OpeningFVScene2 / monthlyParams(0, term - 1, SA).BmTotalFVatMonthBeginScene2 / monthlyParams(1, term - 1, SA).OpeningNAV2
                    ' Yield units use the untaxed charge.
                    monthlyParams(1, term - 1, SA).UnitsDeductedYield1 = monthlyParams(1, term - 1, SA).AbsoluteChargesYield1 / monthlyParams(1, term - 1, SA).OpeningNAVYield1

                    monthlyParams(2, term - 1, SA).UnitsDeductedScene1 = monthlyParams(0, term - 1, SA).PolicyAdminCharge * (1 + taxRateFactor * serviceTax) * monthlyParams(2, term - 1, SA).OpeningFVScene1 / monthlyParams(0, term - 1, SA).BmTotalFVatMonthBeginScene1 / monthlyParams(2, term - 1, SA).OpeningNAV1

                    ' The second part for layer 2 scenario 2 is turned into units at this month's
                    ' closing NAV, while the admin share uses the opening NAV.
                    monthlyParams(2, term - 1, SA).UnitsDeductedScene2 = monthlyParams(0, term - 1, SA).PolicyAdminCharge * (1 + taxRateFactor * serviceTax) * monthlyParams(2, term - 1, SA).OpeningFVScene2 / monthlyParams(0, term - 1, SA).BmTotalFVatMonthBeginScene2 / monthlyParams(2, term - 1, SA).OpeningNAV2 + (monthlyParams(2, term - 1, SA).OpeningFVScene2 - monthlyParams(0, term - 1, SA).PolicyAdminCharge * (1 + taxRateFactor * serviceTax) * monthlyParams(2, term - 1, SA).OpeningFVScene2 / monthlyParams(0, term - 1, SA).BmTotalFVatMonthBeginScene2) * (1 + MonthlyGrowth4) * GCRate2 * (1 + taxRateFactor * serviceTax) / monthlyParams(2, term - 1, SA).FinalNAVScene2

                    monthlyParams(2, term - 1, SA).UnitsDeductedYield1 = monthlyParams(2, term - 1, SA).AbsoluteChargesYield1 / monthlyParams(2, term - 1, SA).OpeningNAVYield1

                    ' Closing units after admin deductions; fund and guarantee charges are already
                    ' inside the closing NAV and do not reduce units.
                    monthlyParams(1, term - 1, SA).FinalUnits1 = monthlyParams(1, term - 1, SA).OpeningUnitsScene1 - monthlyParams(1, term - 1, SA).UnitsDeductedScene1
                    monthlyParams(1, term - 1, SA).FinalUnits2 = monthlyParams(1, term - 1, SA).OpeningUnitsScene2 - monthlyParams(1, term - 1, SA).UnitsDeductedScene2
                    monthlyParams(1, term - 1, SA).FinalUnitsYield1 = monthlyParams(1, term - 1, SA).OpeningUnitsYield1 - monthlyParams(1, term - 1, SA).UnitsDeductedYield1

                    monthlyParams(2, term - 1, SA).FinalUnits1 = monthlyParams(2, term - 1, SA).OpeningUnitsScene1 - monthlyParams(2, term - 1, SA).UnitsDeductedScene1
                    monthlyParams(2, term - 1, SA).FinalUnits2 = monthlyParams(2, term - 1, SA).OpeningUnitsScene2 - monthlyParams(2, term - 1, SA).UnitsDeductedScene2
                    monthlyParams(2, term - 1, SA).FinalUnitsYield1 = monthlyParams(2, term - 1, SA).OpeningUnitsYield1 - monthlyParams(2, term - 1, SA).UnitsDeductedYield1
                    'Row 32 Calculation Starts here
                    monthlyParams(1, term - 1, SA).FinalFVScene1 = monthlyParams(1, term - 1, SA).FinalUnits1 * monthlyParams(1, term - 1, SA).FinalNAVScene1
                    ' Closing value is closing units at closing NAV; each layer's month-12 value
                    ' in the final year becomes part of the illustrated fund.
                    monthlyParams(1, term - 1, SA).FinalFVScene2 = monthlyParams(1, term - 1, SA).FinalUnits2 * monthlyParams(1, term - 1, SA).FinalNAVScene2
                    monthlyParams(1, term - 1, SA).FinalFVYield1 = monthlyParams(1, term - 1, SA).FinalUnitsYield1 * monthlyParams(1, term - 1, SA).FinalNAVYield1

                    monthlyParams(2, term - 1, SA).FinalFVScene1 = monthlyParams(2, term - 1, SA).FinalUnits1 * monthlyParams(2, term - 1, SA).FinalNAVScene1
                    monthlyParams(2, term - 1, SA).FinalFVScene2 = monthlyParams(2, term - 1, SA).FinalUnits2 * monthlyParams(2, term - 1, SA).FinalNAVScene2
                    monthlyParams(2, term - 1, SA).FinalFVYield1 = monthlyParams(2, term - 1, SA).FinalUnitsYield1 * monthlyParams(2, term - 1, SA).FinalNAVYield1

                    '<<<<<<<<<<<<<Row 33.....SumTotalFMC>>>>>>>>>>>>>>>>>>>

                    monthlyParams(0, term - 1, SA).SumTotalFMCScene1 = monthlyParams(1, term - 1, SA).FundManagementChargeScene1 * monthlyParams(1, term - 1, SA).FinalUnits1 + monthlyParams(2, term - 1, SA).FundManagementChargeScene1 * monthlyParams(2, term - 1, SA).FinalUnits1
                    ' Fund charge in money is the per-unit charge times closing units, summed over
                    ' both layers and then over the year in AnnualPrem.
                    monthlyParams(0, term - 1, SA).SumTotalFMCScene2 = monthlyParams(1, term - 1, SA).FundManagementChargeScene2 * monthlyParams(1, term - 1, SA).FinalUnits2 + monthlyParams(2, term - 1, SA).FundManagementChargeScene2 * monthlyParams(2, term - 1, SA).FinalUnits2
                    monthlyParams(0, term - 1, SA).SumTotalFMCYield1 = monthlyParams(1, term - 1, SA).FundManagementChargeYield1 * monthlyParams(1, term - 1, SA).FinalUnitsYield1 + monthlyParams(2, term - 1, SA).FundManagementChargeYield1 * monthlyParams(2, term - 1, SA).FinalUnitsYield1

                    AnnualPrem.SumTotalFMCScene1 = AnnualPrem.SumTotalFMCScene1 + monthlyParams(0, term - 1, SA).SumTotalFMCScene1
                    AnnualPrem.SumTotalFMCScene2 = AnnualPrem.SumTotalFMCScene2 + monthlyParams(0, term - 1, SA).SumTotalFMCScene2
                    AnnualPrem.SumTotalFMCYield1 = AnnualPrem.SumTotalFMCYield1 + monthlyParams(0, term - 1, SA).SumTotalFMCYield1
                    'Row 34
                    monthlyParams(0, term - 1, SA).SumTotalGCScene1 = monthlyParams(2, term - 1, SA).GCScene1 * monthlyParams(2, term - 1, SA).FinalUnits1 + monthlyParams(1, term - 1, SA).GCScene1 * monthlyParams(1, term - 1, SA).FinalUnits1
                    ' Guarantee charge in money is built the same way; the yield series has no
                    ' guarantee charge, so its sum is 0.
                    monthlyParams(0, term - 1, SA).SumTotalGCScene2 = monthlyParams(2, term - 1, SA).GCScene2 * monthlyParams(2, term - 1, SA).FinalUnits2 + monthlyParams(1, term - 1, SA).GCScene2 * monthlyParams(1, term - 1, SA).FinalUnits2
                    monthlyParams(0, term - 1, SA).SumTotalGCYield1 = monthlyParams(1, term - 1, SA).GCYield1 + monthlyParams(2, term - 1, SA).GCYield1

                    AnnualPrem.SumTotalGCScene1 = AnnualPrem.SumTotalGCScene1 + monthlyParams(0, term - 1, SA).SumTotalGCScene1
                    AnnualPrem.SumTotalGCScene2 = AnnualPrem.SumTotalGCScene2 + monthlyParams(0, term - 1, SA).SumTotalGCScene2
                    AnnualPrem.SumTotalGCYield1 = AnnualPrem.SumTotalGCYield1 + monthlyParams(0, term - 1, SA).SumTotalGCYield1

                    'Row 35....Tax on SumTotalFMC
                    If SA = 1 Then
                        ' Month 1 taxes the top-up charge SAOption along with allocation, admin,
                        ' fund and guarantee charges; other months leave SAOption out, so it is
                        ' taxed once a year. The yearly sums become Servicetax1 and Servicetax2.
                        monthlyParams(0, term - 1, SA).TaxOnTotalFMCScene1 = (monthlyParams(0, term - 1, SA).PremiumAllocationCharge + OutputParams(term - 1).SAOption + monthlyParams(0, term - 1, SA).PolicyAdminCharge + monthlyParams(0, term - 1, SA).SumTotalFMCScene1 + monthlyParams(0, term - 1, SA).SumTotalGCScene1) * taxRateFactor * serviceTax
                        monthlyParams(0, term - 1, SA).TaxOnTotalFMCScene2 = (monthlyParams(0, term - 1, SA).PremiumAllocationCharge + OutputParams(term - 1).SAOption + monthlyParams(0, term - 1, SA).PolicyAdminCharge + monthlyParams(0, term - 1, SA).SumTotalFMCScene2 + monthlyParams(0, term - 1, SA).SumTotalGCScene2) * taxRateFactor * serviceTax
                        monthlyParams(0, term - 1, SA).TaxOnTotalFMCYield1 = 0
                    Else
                        monthlyParams(0, term - 1, SA).TaxOnTotalFMCScene1 = (monthlyParams(0, term - 1, SA).PremiumAllocationCharge + monthlyParams(0, term - 1, SA).PolicyAdminCharge + monthlyParams(0, term - 1, SA).SumTotalFMCScene1 + monthlyParams(0, term - 1, SA).SumTotalGCScene1) * taxRateFactor * serviceTax
                        monthlyParams(0, term - 1, SA).TaxOnTotalFMCScene2 = (monthlyParams(0, term - 1, SA).PremiumAllocationCharge + monthlyParams(0, term - 1, SA).PolicyAdminCharge + monthlyParams(0, term - 1, SA).SumTotalFMCScene2 + monthlyParams(0, term - 1, SA).SumTotalGCScene2) * taxRateFactor * serviceTax
                        monthlyParams(0, term - 1, SA).TaxOnTotalFMCYield1 = 0
                    End If
                    AnnualPrem.TaxOnTotalFMCScene1 = AnnualPrem.TaxOnTotalFMCScene1 + monthlyParams(0, term - 1, SA).TaxOnTotalFMCScene1
                    AnnualPrem.TaxOnTotalFMCScene2 = AnnualPrem.TaxOnTotalFMCScene2 + monthlyParams(0, term - 1, SA).TaxOnTotalFMCScene2
                    AnnualPrem.TaxOnTotalFMCYield1 = AnnualPrem.TaxOnTotalFMCYield1 + monthlyParams(0, term - 1, SA).TaxOnTotalFMCYield1

                    'Row 36...Total Fund Value before Loyalty Addition
                    monthlyParams(0, term - 1, SA).TotalFVBeforeLAScene1 = monthlyParams(1, term - 1, SA).FinalFVScene1 + monthlyParams(2, term - 1, SA).FinalFVScene1
                    ' Fund before loyalty addition, both layers together, for each series.
                    monthlyParams(0, term - 1, SA).TotalFVBeforeLAScene2 = monthlyParams(1, term - 1, SA).FinalFVScene2 + monthlyParams(2, term - 1, SA).FinalFVScene2
                    monthlyParams(0, term - 1, SA).TotalFVBeforeLAYield1 = monthlyParams(1, term - 1, SA).FinalFVYield1 + monthlyParams(2, term - 1, SA).FinalFVYield1

                    'Row 37...Loyalty Addition

                    Dim LoyaltyRate40 As Double = 0.05


                    Dim LoyaltyRate As Double


                    ' The rate is 5% only in years that are multiples of 5 from 10 on (10, 15, 20,
                    ' …); year 5 gets 0 because of the term < 6 test.
                    LoyaltyRate = IIf(term < 6, 0, IIf(term Mod 5 = 0, LoyaltyRate40, 0))

                    ' Loyalty is credited once a year in month 12, as the average of the year's
                    ' twelve pre-loyalty totals times the rate; an average of 1000000 in year 10
                    ' adds 50000. All twelve monthly totals exist only by month 12.
                    If term > 5 And SA = 12 Then
                        monthlyParams(0, term - 1, SA).LoyaltyAdditionScene1 = (monthlyParams(0, term - 1, 1).TotalFVBeforeLAScene1 + monthlyParams(0, term - 1, 2).TotalFVBeforeLAScene1 + monthlyParams(0, term - 1, 3).TotalFVBeforeLAScene1 + monthlyParams(0, term - 1, 4).TotalFVBeforeLAScene1 + monthlyParams(0, term - 1, 5).TotalFVBeforeLAScene1 + monthlyParams(0, term - 1, 6).TotalFVBeforeLAScene1 + monthlyParams(0, term - 1, 7).TotalFVBeforeLAScene1 + monthlyParams(0, term - 1, 8).TotalFVBeforeLAScene1 + monthlyParams(0, term - 1, 9).TotalFVBeforeLAScene1 + monthlyParams(0, term - 1, 10).TotalFVBeforeLAScene1 + monthlyParams(0, term - 1, 11).TotalFVBeforeLAScene1 + monthlyParams(0, term - 1, 12).TotalFVBeforeLAScene1) / 12 * LoyaltyRate
                        monthlyParams(0, term - 1, SA).LoyaltyAdditionScene2 = (monthlyParams(0, term - 1, 1).TotalFVBeforeLAScene2 + monthlyParams(0, term - 1, 2).TotalFVBeforeLAScene2 + monthlyParams(0, term - 1, 3).TotalFVBeforeLAScene2 + monthlyParams(0, term - 1, 4).TotalFVBeforeLAScene2 + monthlyParams(0, term - 1, 5).TotalFVBeforeLAScene2 + monthlyParams(0, term - 1, 6).TotalFVBeforeLAScene2 + monthlyParams(0, term - 1, 7).TotalFVBeforeLAScene2 + monthlyParams(0, term - 1, 8).TotalFVBeforeLAScene2 + monthlyParams(0, term - 1, 9).TotalFVBeforeLAScene2 + monthlyParams(0, term - 1, 10).TotalFVBeforeLAScene2 + monthlyParams(0, term - 1, 11).TotalFVBeforeLAScene2 + monthlyParams(0, term - 1, 12).TotalFVBeforeLAScene2) / 12 * LoyaltyRate
                        monthlyParams(0, term - 1, SA).LoyaltyAdditionYield1 = (monthlyParams(0, term - 1, 1).TotalFVBeforeLAYield1 + monthlyParams(0, term - 1, 2).TotalFVBeforeLAYield1 + monthlyParams(0, term - 1, 3).TotalFVBeforeLAYield1 + monthlyParams(0, term - 1, 4).TotalFVBeforeLAYield1 + monthlyParams(0, term - 1, 5).TotalFVBeforeLAYield1 + monthlyParams(0, term - 1, 6).TotalFVBeforeLAYield1 + monthlyParams(0, term - 1, 7).TotalFVBeforeLAYield1 + monthlyParams(0, term - 1, 8).TotalFVBeforeLAYield1 + monthlyParams(0, term - 1, 9).TotalFVBeforeLAYield1 + monthlyParams(0, term - 1, 10).TotalFVBeforeLAYield1 + monthlyParams(0, term - 1, 11).TotalFVBeforeLAYield1 + monthlyParams(0, term - 1, 12).TotalFVBeforeLAYield1) / 12 * LoyaltyRate
                    Else
                        ' Months 1 to 11, and every month of years 1 to 5, credit no loyalty.
                        monthlyParams(0, term - 1, SA).LoyaltyAdditionScene1 = 0
                        monthlyParams(0, term - 1, SA).LoyaltyAdditionScene2 = 0
                        monthlyParams(0, term - 1, SA).LoyaltyAdditionYield1 = 0

                    End If

                    '<<<<<<<<<<<<<<<Row43 Distribution Fund>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>
                    monthlyParams(0, term - 1, SA).DistributionFundsScene1 = monthlyParams(0, term - 1, SA).LoyaltyAdditionScene1
                    ' Distribution equals the loyalty addition; month 1 of the next year turns it
                    ' into units in each layer by BalancerPct and ProtectorPct.
                    monthlyParams(0, term - 1, SA).DistributionFundsScene2 = monthlyParams(0, term - 1, SA).LoyaltyAdditionScene2
                    monthlyParams(0, term - 1, SA).DistributionFundsYield1 = monthlyParams(0, term - 1, SA).LoyaltyAdditionYield1

                    AnnualPrem.LoyaltyAdditionScene1 = AnnualPrem.LoyaltyAdditionScene1 + monthlyParams(0, term - 1, SA).LoyaltyAdditionScene1
                    AnnualPrem.LoyaltyAdditionScene2 = AnnualPrem.LoyaltyAdditionScene2 + monthlyParams(0, term - 1, SA).LoyaltyAdditionScene2
                    AnnualPrem.LoyaltyAdditionYield1 = AnnualPrem.LoyaltyAdditionYield1 + monthlyParams(0, term - 1, SA).LoyaltyAdditionYield1

                    '<<<<<<< Row47 Final FV for Main Product >>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>
                    monthlyParams(0, term - 1, SA).Final_FV1 = monthlyParams(0, term - 1, SA).TotalFVBeforeLAScene1 + monthlyParams(0, term - 1, SA).LoyaltyAdditionScene1
                    ' Policy fund value is the pre-loyalty total plus loyalty; it feeds next
                    ' month's start-of-month total and the death benefit.
                    monthlyParams(0, term - 1, SA).Final_FV2 = monthlyParams(0, term - 1, SA).TotalFVBeforeLAScene2 + monthlyParams(0, term - 1, SA).LoyaltyAdditionScene2

                    monthlyParams(0, term - 1, SA).Final_FVYield1 = monthlyParams(0, term - 1, SA).TotalFVBeforeLAYield1 + monthlyParams(0, term - 1, SA).LoyaltyAdditionYield1

                    '<<<<<<<<<<<<<DeathBenefitScene1>>>>>>>>>>>>>>>>>
                    SumAssuredDBOpt = 1.05

                    ' Death benefit is the larger of the fund and 1.05 times premiums paid so far
                    ' plus all top-ups to date, with paid years capped at the premium paying term;
                    ' year 3 of a 5-year plan at 100000 with no top-ups guarantees 315000.
                    monthlyParams(0, term - 1, SA).DeathBenefitScene1 = Math.Max(SumAssuredDBOpt * (Math.Min(term, EbiInput.PremiumPaymentTerm) * modalPremium + TSumAssured), monthlyParams(0, term - 1, SA).Final_FV1)
                    monthlyParams(0, term - 1, SA).DeathBenefitScene2 = Math.Max(SumAssuredDBOpt * (Math.Min(term, EbiInput.PremiumPaymentTerm) * modalPremium + TSumAssured), monthlyParams(0, term - 1, SA).Final_FV2)

                    ' Assigning Nothing to a Double stores 0; the branch below then sets the
                    ' month's flow.
                    findata(((term - 1) * 12) + (SA - 1)) = Nothing
                    If SA = 1 Then
                        ' IRR flows are negative: month 1 pays the installment plus the gross
                        ' top-up, other months the installment or 0. Year 2 month 1 lands at index
                        ' 12.
                        findata(((term - 1) * 12) + (SA - 1)) = (-1) * (monthlyParams(0, term - 1, SA).ModalPremium + OutputParams(term - 1).TopUp)
                    Else
                        findata(((term - 1) * 12) + (SA - 1)) = (-1) * monthlyParams(0, term - 1, SA).ModalPremium
                    End If

                Next
                ' The top-up joins AnnualPremium only now, after the fee bands and monthly flows
                ' have used regular premium alone.
                OutputParams(term - 1).AnnualPremium = OutputParams(term - 1).AnnualPremium + OutputParams(term - 1).TopUp
                'AnnualPremium
                'A18 calculation begins from here

                If term = 1 Then
                    ' Running premium total, top-ups included.
                    OutputParams(term - 1).Cumulitive_AnnualPremium = OutputParams(term - 1).AnnualPremium
                Else
                    OutputParams(term - 1).Cumulitive_AnnualPremium = OutputParams(term - 2).Cumulitive_AnnualPremium + OutputParams(term - 1).AnnualPremium
                End If

                'D18 calculation begins from here
                OutputParams(term - 1).PremiumAllocationCharge = AnnualPrem.PremiumAllocationCharge + OutputParams(term - 1).SAOption


                '5. Amount Available For Investment (E10 to )
                '6. Premium For Investment (F10 to )

                OutputParams(term - 1).AmountAvailableForInvestment = OutputParams(term - 1).AnnualPremium - OutputParams(term - 1).PremiumAllocationCharge * (1 + taxRateFactor * serviceTax)

                ' Yearly admin charge is the sum of the monthly amounts; the yearly allocation
                ' charge just before adds SAOption to the monthly sum, and the yearly investment
                ' amount takes that total with tax from premium plus top-up.
                OutputParams(term - 1).PolicyAdminCharge = AnnualPrem.PolicyAdminCharge

                '22. TaxOnTotalFMC1 (I18 to )
                OutputParams(term - 1).Servicetax1 = AnnualPrem.TaxOnTotalFMCScene1
                ' One tax figure per scenario; the yield series has no tax column.
                OutputParams(term - 1).Servicetax2 = AnnualPrem.TaxOnTotalFMCScene2

                ' Other charges are written as 0 in both scenarios.
                OutputParams(term - 1).OtherChargeScene1 = 0
                OutputParams(term - 1).OtherChargeScene2 = 0


                '23. Total FMC1 (J18 to )
                OutputParams(term - 1).FundManagementChargeScene1 = AnnualPrem.SumTotalFMCScene1
                ' Yearly fund charges, guarantee charges and loyalty copy the twelve-month sums,
                ' while year-end fund values take month 12.
                OutputParams(term - 1).FundManagementChargeScene2 = AnnualPrem.SumTotalFMCScene2
                OutputParams(term - 1).GuranteedChargeScene1 = AnnualPrem.SumTotalGCScene1
                OutputParams(term - 1).GuranteedChargeScene2 = AnnualPrem.SumTotalGCScene2

                OutputParams(term - 1).LoyaltyAdditionScene1 = AnnualPrem.LoyaltyAdditionScene1
                OutputParams(term - 1).LoyaltyAdditionScene2 = AnnualPrem.LoyaltyAdditionScene2
                '19. Final Fund Value1 (M18 to )
                OutputParams(term - 1).Final_FV1 = monthlyParams(0, term - 1, 12).Final_FV1
                OutputParams(term - 1).Final_FV2 = monthlyParams(0, term - 1, 12).Final_FV2

                ' Final_FVYield1 is not rounded with the other year-end figures below.
                OutputParams(term - 1).Final_FVYield1 = monthlyParams(0, term - 1, 12).Final_FVYield1



                'Surrender value is considered 0 till 5th anniversary
                If term < 5 Then
                    ' Surrender value is 0 for years 1 to 4 and, from year 5 on, the year-end fund
                    ' floored at 0 and rounded.
                    OutputParams(term - 1).SurrenderValueScene1 = 0
                    OutputParams(term - 1).SurrenderValueScene2 = 0
                Else
                    ' Math.Round without a mode rounds halves to the even neighbour, so 2.5 gives
                    ' 2 and 3.5 gives 4.
                    OutputParams(term - 1).SurrenderValueScene1 = Math.Round(Math.Max(OutputParams(term - 1).Final_FV1, 0))
                    OutputParams(term - 1).SurrenderValueScene2 = Math.Round(Math.Max(OutputParams(term - 1).Final_FV2, 0))
                End If

                '20. Total1 (K18 to )
                OutputParams(term - 1).GuaranteedDeathBenefitScene1 = SumAssuredDBOpt * (Math.Min(term, EbiInput.PremiumPaymentTerm) * modalPremium + TSumAssured)
                ' Same formula as the monthly guarantee, at year end: year 7 of a 5-year plan at
                ' 100000 with 20000 of top-ups gives 1.05 × 520000 = 546000.
                OutputParams(term - 1).GuaranteedDeathBenefitScene2 = SumAssuredDBOpt * (Math.Min(term, EbiInput.PremiumPaymentTerm) * modalPremium + TSumAssured)

                ' Reported death benefit is the larger of the unrounded fund and the guarantee,
                ' then rounded.
                OutputParams(term - 1).DeathBenefitScene1 = Math.Round(Math.Max(OutputParams(term - 1).Final_FV1, OutputParams(term - 1).GuaranteedDeathBenefitScene1))
                OutputParams(term - 1).DeathBenefitScene2 = Math.Round(Math.Max(OutputParams(term - 1).Final_FV2, OutputParams(term - 1).GuaranteedDeathBenefitScene2))


                ' Fund before charges: year-end fund plus fund and guarantee charges grossed up by
                ' tax, less loyalty. It reads the unrounded charges and fund, so it must stay
                ' ahead of the rounding at the end of the year.
                OutputParams(term - 1).FundBeforeFMCScene1 = Math.Round(OutputParams(term - 1).Final_FV1 + (OutputParams(term - 1).GuranteedChargeScene1 + OutputParams(term - 1).FundManagementChargeScene1) * (1 + taxRateFactor * serviceTax) - OutputParams(term - 1).LoyaltyAdditionScene1)
                OutputParams(term - 1).FundBeforeFMCScene2 = Math.Round(OutputParams(term - 1).Final_FV2 + (OutputParams(term - 1).GuranteedChargeScene2 + OutputParams(term - 1).FundManagementChargeScene2) * (1 + taxRateFactor * serviceTax) - OutputParams(term - 1).LoyaltyAdditionScene2)

                ' First-year commission for agency and broker channels depends on payment mode and
                ' modalPremium band. For example, 5% applies below 500000 paid "Yearly", so 300000
                ' pays 15000. "OBTERO Bank" pays 12% in year 1. Later paying years pay 2% below
                ' 1000000 and 0.5% from 1000000, and every other case falls to 2%. Channel texts
                ' must match exactly.
                If ((EbiInput.SalesChannel = "Agency" Or EbiInput.SalesChannel = "CA and Brokers" Or EbiInput.SalesChannel = "CA, Brokers & Others" Or EbiInput.SalesChannel = "Brokers") And term = 1) Then
                    If cmbPODPaymentMode.Text = "Yearly" Then

                        If modalPremium < 500000 Then
                            AG = 0.05
                        ElseIf modalPremium < 1000000 Then
                            AG = 0.02
                        Else
                            AG = 0.005
                        End If
                    Else
                        If modalPremium < 500000 Then
                            AG = 0.03
                        ElseIf modalPremium < 1000000 Then
                            AG = 0.02
                        Else
                            AG = 0.005
                        End If
                    End If
                ElseIf EbiInput.SalesChannel = "OBTERO Bank" And term = 1 Then
                    AG = 0.12
                ElseIf (EbiInput.SalesChannel = "Agency" Or EbiInput.SalesChannel = "CA and Brokers" Or EbiInput.SalesChannel = "CA, Brokers & Others" Or EbiInput.SalesChannel = "Brokers") And (term > 1) And term <= EbiInput.PremiumPaymentTerm Then
                    If cmbPODPaymentMode.Text = "Yearly" Then
                        If modalPremium < 500000 Then

                            AG = 0.02
                        ElseIf modalPremium < 1000000 Then

                            AG = 0.02
                        Else
                            AG = 0.005
                        End If
                    Else
                        If modalPremium < 500000 Then

                            AG = 0.02
                        ElseIf modalPremium < 1000000 Then

                            AG = 0.02
                        Else
                            AG = 0.005
                        End If

                    End If
                Else
                    AG = 0.02

                End If

                ' Proprietary sales and years after the paying term get Nothing, the property
                ' type's default; otherwise commission is the annualised premium times AG, so
                ' 300000 at 5% gives 15000.
                If EbiInput.SalesChannel = "Proprietary" Then
                    OutputParams(term - 1).AgentCommisiondScene1 = Nothing
                ElseIf term > EbiInput.PremiumPaymentTerm Then
                    OutputParams(term - 1).AgentCommisiondScene1 = Nothing
                ElseIf term = 1 Then
                    OutputParams(term - 1).AgentCommisiondScene1 = modalPremium * AG
                Else
                    OutputParams(term - 1).AgentCommisiondScene1 = modalPremium * AG
                End If

                ' Non-proprietary channels also earn 2% of the gross top-up in every year,
                ' including years after the paying term; 15000 plus 2% of 10000 gives 15200.
                If EbiInput.SalesChannel <> "Proprietary" Then
                    OutputParams(term - 1).AgentCommisiondScene1 += OutputParams(term - 1).TopUp * 0.02
                End If


                ' Only the final year gets TotalFMC: the larger of 1.01 × paying term × annualised
                ' premium and each scenario's fund. Five years at 100000 give a floor of 505000,
                ' so a fund of 480000 reports 505000; earlier years get 0.
                If term = EbiInput.Term Then
                    Dim mret As New EBIParameters

                    If EbiInput.PremiumPaymentTerm = 5 Then
                        SBT1 = 0
                    Else
                        SBT1 = 0

                    End If
                    SBT = EbiInput.Term / 5 - 1

                    ' Multiplier for the final-year floor; it also goes into every ER row as 101.
                    SurrBenftIntrmtProjCost_float = 1.01

                    OutputParams(term - 1).TotalFMCScene1 = Math.Max(SurrBenftIntrmtProjCost_float * EbiInput.PremiumPaymentTerm * modalPremium + SBR_Prem, OutputParams(term - 1).Final_FV1)
                    OutputParams(term - 1).TotalFMCScene2 = Math.Max(SurrBenftIntrmtProjCost_float * EbiInput.PremiumPaymentTerm * modalPremium + SBR_Prem, OutputParams(term - 1).Final_FV2)

                    ' Rounded here so its text holds no fraction when Long.Parse reads it in the
                    ' insert loop.
                    RiderSurrBenftIntrmtProjCost_float = Math.Round(SurrBenftIntrmtProjCost_float * EbiInput.PremiumPaymentTerm * modalPremium + SBR_Prem)
                Else
                    OutputParams(term - 1).TotalFMCScene1 = 0
                    OutputParams(term - 1).TotalFMCScene2 = 0
                End If


                ' Yearly figures are rounded only after every unrounded use in this year,
                ' including surrender, death benefit and fund before charges.
                OutputParams(term - 1).FundManagementChargeScene1 = Math.Round(OutputParams(term - 1).FundManagementChargeScene1)
                OutputParams(term - 1).FundManagementChargeScene2 = Math.Round(OutputParams(term - 1).FundManagementChargeScene2)

                OutputParams(term - 1).Final_FV1 = Math.Round(OutputParams(term - 1).Final_FV1)
                OutputParams(term - 1).Final_FV2 = Math.Round(OutputParams(term - 1).Final_FV2)

                OutputParams(term - 1).LoyaltyAdditionScene1 = Math.Round(OutputParams(term - 1).LoyaltyAdditionScene1)
                OutputParams(term - 1).LoyaltyAdditionScene2 = Math.Round(OutputParams(term - 1).LoyaltyAdditionScene2)

                OutputParams(term - 1).GuranteedChargeScene1 = Math.Round(OutputParams(term - 1).GuranteedChargeScene1)
                OutputParams(term - 1).GuranteedChargeScene2 = Math.Round(OutputParams(term - 1).GuranteedChargeScene2)

                OutputParams(term - 1).TotalFMCScene1 = Math.Round(OutputParams(term - 1).TotalFMCScene1)
                OutputParams(term - 1).TotalFMCScene2 = Math.Round(OutputParams(term - 1).TotalFMCScene2)


            Next

            ' After the loop term is Term + 1 and SA is 13, so term − 2 is the last year's index
            ' and SA − 1 is month 12; the annuity and yield steps below depend on that.
            Dim mretLookup As New EBIParameters
            Dim QREG1 As Integer = 0
            Dim BAR As Integer = 0
            Dim QREG2 As Integer

            ' Age index for the rate lookup: term plus entry age, at least 45, and four years
            ' lower when Gender is not "MALE" in any case; entry age 35 over 20 years gives 55, or
            ' 51.
            If UCase(Gender) = "MALE" Then
                QREG1 = Math.Max(45, EbiInput.Term + EbiInput.Age)
            Else
                QREG1 = Math.Max(45, EbiInput.Term + EbiInput.Age - 4)

            End If

            ' Spouse age at the end of the term from form text, so 33 + 20 gives 53.
            QREG2 = Convert.ToInt64(txtPODSpouseAge.Text) + Convert.ToInt64(cmbPolicyTerm.Text)

            Dim LQREG6 As Integer = 0

            If UCase(Gender) = "MALE" Then
                ' Age gap at the end of the term is own age plus term minus the spouse's, with the
                ' sign flipped when Gender is not "MALE"; Age here is the class member, not
                ' EbiInput.Age. Entry at 40 with the figures above gives 60 − 53 = 7.
                LQREG6 = Age + Convert.ToInt64(cmbPolicyTerm.Text) - QREG2
            Else
                LQREG6 = (-1) * (Age + Convert.ToInt64(cmbPolicyTerm.Text) - QREG2)
            End If

            Dim QREG7 As Long = 0

            ' Gap bands: 0 or less gives 0, up to 5 gives 5, up to 10 gives 10 and anything larger
            ' 15, so a gap of 7 gives 10.
            If LQREG6 <= 0 Then
                QREG7 = 0
            ElseIf LQREG6 <= 5 Then
                QREG7 = 5
            ElseIf LQREG6 <= 10 Then
                QREG7 = 10
            Else
                QREG7 = 15
            End If

            ' Table code chosen by exact option text. Joint life without return maps gap band 0 to
            ' 4 and bands 5, 10, 15 to 6, 8, 10; any text not listed reaches the final branch,
            ' which gives 3 or one less than the joint-life code (5, 7, 9).
            If cmbAnnuityOption.Text = "Life Annuity without Return of Purchase Price" Then
                BAR = 2
            ElseIf cmbAnnuityOption.Text = "Life Annuity with Return of Purchase Price" Then
                BAR = 1
            ElseIf cmbAnnuityOption.Text = "Life Annuity Guaranteed for 5 years" Then
                BAR = 11
            ElseIf cmbAnnuityOption.Text = "Life Annuity Guaranteed for 10 years" Then
                BAR = 12
            ElseIf cmbAnnuityOption.Text = "Life Annuity Guaranteed for 15 years" Then
                BAR = 13
            ElseIf cmbAnnuityOption.Text = "Joint Life, Last Survivor without Return of Purchase Price" Then
                If QREG7 <= 0 Then
                    BAR = 4
                Else
                    BAR = (4 + ((QREG7 / 5) * 2))
                End If

            Else
                If QREG7 <= 0 Then
                    BAR = 3
                Else
                    BAR = (4 + ((QREG7 / 5) * 2) - 1)
                End If

            End If

            ' Rates come from getValueLookUp by table name, table code and age index; the amounts
            ' below divide by them, so a 0 rate gives Infinity or NaN.
            Dim GCRate4Act As Double = mretLookup.getValueLookUp("SR_Tied_8", BAR, QREG1)
            Dim GCRate8Act As Double = mretLookup.getValueLookUp("SR_Tied_4", BAR, QREG1)

            ' Band limits: fixed amounts times the first rate, less a small percentage, per 1000;
            ' with a rate of 60, 24000 × 60 × 0.996 / 1000 = 1434.24.
            Dim Growth4Annuity8RY4 As Double = 100 * GCRate4Act / 1000
            Dim Growth8Annuity8RY4 As Double = 24000 * GCRate4Act * 0.996 / 1000
            Dim Growth4Annuity4RY4 As Double = 48000 * GCRate4Act * 0.994 / 1000
            Dim Growth8Annuity4RY4 As Double = 120000 * GCRate4Act * 0.993 / 1000


            ' The same limits priced with the second rate.
            Dim Growth4Annuity8RY8 As Double = 100 * GCRate8Act / 1000
            Dim Growth8Annuity8RY8 As Double = 24000 * GCRate8Act * 0.996 / 1000
            Dim Growth4Annuity4RY8 As Double = 48000 * GCRate8Act * 0.994 / 1000
            Dim Growth8Annuity4RY8 As Double = 120000 * GCRate8Act * 0.993 / 1000

            Dim BFC As Double = 0
            Dim BFC8 As Double = 0

            ' Annuity amounts per 1000 of rate: final-year TotalFMCScene1 feeds the Growth8 pair
            ' and TotalFMCScene2 the Growth4 pair.
            OutputParams(term - 2).Growth8Annuity8 = OutputParams(term - 2).TotalFMCScene1 / GCRate4Act * 1000
            OutputParams(term - 2).Growth8Annuity4 = OutputParams(term - 2).TotalFMCScene1 / GCRate8Act * 1000
            OutputParams(term - 2).Growth4Annuity8 = OutputParams(term - 2).TotalFMCScene2 / GCRate4Act * 1000
            OutputParams(term - 2).Growth4Annuity4 = OutputParams(term - 2).TotalFMCScene2 / GCRate8Act * 1000

            ' Band by the final-year amount: below the first limit 0, then 0.4%, then 0.6%, and
            ' 0.7% from the last limit. The annuity is divided by 1 − BFC and rounded, so 100000
            ' with BFC 0.004 becomes 100402.
            If OutputParams(term - 2).TotalFMCScene1 < Growth8Annuity8RY4 Then
                BFC = 0
            ElseIf OutputParams(term - 2).TotalFMCScene1 < Growth4Annuity4RY4 Then
                BFC = 0.004
            ElseIf OutputParams(term - 2).TotalFMCScene1 < Growth8Annuity4RY4 Then
                BFC = 0.006
            Else
                BFC = 0.007

            End If
            OutputParams(term - 2).Growth8Annuity8 = Math.Round(OutputParams(term - 2).Growth8Annuity8 / (1 - BFC))

            ' Same banding against the second rate's limits, for Growth8Annuity4.
            If OutputParams(term - 2).TotalFMCScene1 < Growth8Annuity8RY8 Then
                BFC = 0
            ElseIf OutputParams(term - 2).TotalFMCScene1 < Growth4Annuity4RY8 Then
                BFC = 0.004
            ElseIf OutputParams(term - 2).TotalFMCScene1 < Growth8Annuity4RY8 Then
                BFC = 0.006
            Else
                BFC = 0.007

            End If

            OutputParams(term - 2).Growth8Annuity4 = Math.Round(OutputParams(term - 2).Growth8Annuity4 / (1 - BFC))

            '''''''''''''''for Return of Purchase Price
            If OutputParams(term - 2).TotalFMCScene2 < Growth8Annuity8RY4 Then
                ' Scenario 2 is banded the same way against TotalFMCScene2.
                BFC = 0
            ElseIf OutputParams(term - 2).TotalFMCScene2 < Growth4Annuity4RY4 Then
                BFC = 0.004
            ElseIf OutputParams(term - 2).TotalFMCScene2 < Growth8Annuity4RY4 Then
                BFC = 0.006
            Else
                BFC = 0.007

            End If

            OutputParams(term - 2).Growth4Annuity8 = Math.Round(OutputParams(term - 2).Growth4Annuity8 / (1 - BFC))

            If OutputParams(term - 2).TotalFMCScene2 < Growth8Annuity8RY8 Then
                BFC = 0
            ElseIf OutputParams(term - 2).TotalFMCScene2 < Growth4Annuity4RY8 Then
                BFC = 0.004
            ElseIf OutputParams(term - 2).TotalFMCScene2 < Growth8Annuity4RY8 Then
                BFC = 0.006
            Else
                BFC = 0.007

            End If

            OutputParams(term - 2).Growth4Annuity4 = Math.Round(OutputParams(term - 2).Growth4Annuity4 / (1 - BFC))


            ' Month 12 of the final year, reached through SA − 1.
            OutputParams(term - 2).FundValueForYieldScene1 = monthlyParams(0, term - 2, SA - 1).Final_FVYield1
            'Yield is calculated 
            If EbiInput.RequiredYield Then
                ' The final yield fund value goes into findata's trailing slot as the one inflow
                ' after all monthly outflows.
                findata((term - 2) * 12 + (SA - 1)) = OutputParams(term - 2).FundValueForYieldScene1
                ' IRR with a guess of 0 returns a monthly rate; ((1 + r)^12 − 1) × 100 annualises
                ' it, so 0.5% a month gives about 6.17.
                OutputParams(term - 2).YieldScene1 = (((1 + IRR(findata, 0)) ^ 12) - 1) * 100
                YScene1 = OutputParams(term - 2).YieldScene1

                ' Scenario 2's yield is written as 0; without RequiredYield both stay 0.
                YScene2 = 0
            End If

            ' Each row's Round runs only after the annuity and yield steps have read the unrounded
            ' values.
            For Each outParam As EBIOutputParameters In OutputParams
                outParam.Round()
            Next

            ' Two ER rows per year: scenario 1 tagged 8 with YScene1 and Growth8Annuity8, then
            ' scenario 2 tagged 4 with YScene2 and Growth4Annuity4. Annuity amounts are set only
            ' on the last year's row; other rows carry their constructed values.
            For term = 1 To EbiInput.Term
                strSQL(0) = ""
                ' strSQL is shared state, so each statement is rebuilt from scratch and
                ' ExecuteNonSql receives the whole array.
                strSQL(0) = "Insert into ER "

                '<<<<<<<<<<<<For ER YIELD>>>>>>
                strSQL(0) &= " values('" & OutputParams(term - 1).Year & "','" & EbiInput.Age + term - 1 & "','" & OutputParams(term - 1).AnnualPremium & "','" & OutputParams(term - 1).Cumulitive_AnnualPremium & "','" & OutputParams(term - 1).PremiumAllocationCharge & "','"

                ' Values are matched to ER columns by position, so both statements must keep the
                ' same order.
                strSQL(0) &= OutputParams(term - 1).PolicyAdminCharge & "','" & OutputParams(term - 1).AmountAvailableForInvestment & "','"

                strSQL(0) &= OutputParams(term - 1).Servicetax1 & "','" & OutputParams(term - 1).OtherChargeScene1 & "','" & Math.Round(OutputParams(term - 1).FundBeforeFMCScene1) & "','"

                strSQL(0) &= OutputParams(term - 1).FundManagementChargeScene1 & "','" & OutputParams(term - 1).GuranteedChargeScene1 & "','" & OutputParams(term - 1).LoyaltyAdditionScene1 & "','" & OutputParams(term - 1).Final_FV1 & "','" & OutputParams(term - 1).GCScene1 & "','" & OutputParams(term - 1).SurrenderValueScene1 & "','"

                ' Text values double their single quotes before going inside quoted literals.
                strSQL(0) &= OutputParams(term - 1).GuaranteedDeathBenefitScene1 & "','" & OutputParams(term - 1).DeathBenefitScene1 & "','" & OutputParams(term - 1).TotalFMCScene1 & "','" & Replace(EbiInput.FirstName, "'", "''") & " " & Replace(EbiInput.LastName, "'", "''") & "','" & EbiInput.Term & "','" & EbiInput.PremiumPaymentTerm & "','" & EbiInput.ModalPremium & "','"

                strSQL(0) &= Replace(EbiInput.PremiumPaymentFrequencyDesc, "'", "''") & "','" & 8 & "','" & YScene1 & "','"
                ' The 0 here and the 1 in the second statement mark the two scenarios.
                strSQL(0) &= 0 & "','" & OutputParams(term - 1).AgentCommisiondScene1 & "','" & Replace(EbiInput.SalesChannel, "'", "''") & "','" & Replace(cmbPremPayOption.Text, "'", "''") & "','"

                strSQL(0) &= Replace(EbiInput.Gender, "'", "''") & "','"

                ' Integer.Parse reads the text of 1.01 × 100, which is 101, and Long.Parse the
                ' rounded final-year floor; both are set in the last year, so every row gets the
                ' same pair. The fund percentages are converted from form text for each row.
                strSQL(0) &= "'," & Integer.Parse(SurrBenftIntrmtProjCost_float * 100) & "," & Long.Parse(RiderSurrBenftIntrmtProjCost_float) & "," & OutputParams(term - 1).Growth8Annuity8 & "," & 8 & ",'" & Replace(cmbAnnuityOption.Text, "'", "''") _
                             & "'," & Convert.ToInt64(TxtBalancedFund.Text) & "," & Convert.ToInt64(TxtSecureFund.Text) & ",'" & serviceTaxRate & "')"

                ' Rows are written one at a time, scenario 1 before scenario 2 of the same year.
                objDB.ExecuteNonSql(strSQL)

                strSQL(0) = ""
                strSQL(0) = "Insert into ER "

                '<<<<<<<<<<<<For ER YIELD>>>>>>
                strSQL(0) &= " values('" & OutputParams(term - 1).Year & "','" & EbiInput.Age + term - 1 & "','" & OutputParams(term - 1).AnnualPremium & "','" & OutputParams(term - 1).Cumulitive_AnnualPremium & "','" & OutputParams(term - 1).PremiumAllocationCharge & "','"

                strSQL(0) &= OutputParams(term - 1).PolicyAdminCharge & "','" & OutputParams(term - 1).AmountAvailableForInvestment & "','"

                ' Scenario-2 values mirror the first statement field for field.
                strSQL(0) &= OutputParams(term - 1).Servicetax2 & "','" & OutputParams(term - 1).OtherChargeScene2 & "','" & Math.Round(OutputParams(term - 1).FundBeforeFMCScene2) & "','"

                strSQL(0) &= OutputParams(term - 1).FundManagementChargeScene2 & "','" & OutputParams(term - 1).GuranteedChargeScene2 & "','" & OutputParams(term - 1).LoyaltyAdditionScene2 & "','" & OutputParams(term - 1).Final_FV2 & "','" & OutputParams(term - 1).GCScene2 & "','" & OutputParams(term - 1).SurrenderValueScene2 & "','"

                strSQL(0) &= OutputParams(term - 1).GuaranteedDeathBenefitScene2 & "','" & OutputParams(term - 1).DeathBenefitScene2 & "','" & OutputParams(term - 1).TotalFMCScene2 & "','" & Replace(EbiInput.FirstName, "'", "''") & " " & Replace(EbiInput.LastName, "'", "''") & "','"

                strSQL(0) &= EbiInput.Term & "','" & EbiInput.PremiumPaymentTerm & "','" & EbiInput.ModalPremium & "','"

                ' Scenario 2 carries the tag 4 and YScene2.
                strSQL(0) &= Replace(EbiInput.PremiumPaymentFrequencyDesc, "'", "''") & "','" & 4 & "','" & YScene2 & "','"

                strSQL(0) &= 1 & "','" & OutputParams(term - 1).AgentCommisiondScene1 & "','" & Replace(EbiInput.SalesChannel, "'", "''") & "','" & Replace(cmbPremPayOption.Text, "'", "''") & "','"

                strSQL(0) &= Replace(EbiInput.Gender, "'", "''") & "','"

                strSQL(0) &= "'," & Integer.Parse(SurrBenftIntrmtProjCost_float * 100) & "," & Long.Parse(RiderSurrBenftIntrmtProjCost_float) & "," & OutputParams(term - 1).Growth4Annuity4 & "," & 4 & ",'" & Replace(cmbAnnuityOption.Text, "'", "''") _
                             & "'," & Convert.ToInt64(TxtBalancedFund.Text) & "," & Convert.ToInt64(TxtSecureFund.Text) & ",'" & serviceTaxRate & "')"

                ' Scenario 2's row for this year is written before the next year starts.
                objDB.ExecuteNonSql(strSQL)
            Next
        Catch ex As Exception
            MessageBox.Show(ex.Message, "")
        End Try
    End Sub


End Class
