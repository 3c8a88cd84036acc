' Projects a pension policy month by month over its whole term for two return scenarios, then
' writes two rows per policy year into the EP2 table. Rates are set up once from EbiInput. Each
' month then gets a fresh EBIOutputParameters cell whose fund values feed the next month, or month
' 1 of the next year, so the grid must be filled strictly in order. When the RGF option is on,
' years 1 to 5 keep an RGF part and an FX/LC part whose sum is the fund value; otherwise a single
' combined balance rolls on. Monthly cells are summed or snapshotted into yearly rows. A parallel
' track with the tax factor taken out feeds a cash-flow array whose IRR gives each scenario's
' yield, and the final fund values are passed to getAnnuity before the rows are inserted through
' class-level state (strSQL, objDB, Fund1 to Fund7, the annuity fields).
Option Strict Off
Option Explicit On
Imports BLL
Partial Public Class EllitePension2
    Inherits Product

    ''' <summary>
    ''' Runs the whole illustration in one pass: rate setup, the nested year and month projection,
    ''' the yield and annuity step, then the table inserts. It reads and writes shared class state,
    ''' and because RequiredYield is forced True further down, every yield branch in this method
    ''' always runs.
    ''' </summary>
    Public Sub EBI_Generate_Scenario_EP2()
        Dim dblInvestmentManagementCharge As Double
        Dim dblTax As Double
        Dim dblMortalityChargeRate As Double
        Dim dblCostOfInvestmentGuaranteeRate As Double
        Dim dblRGFChargeRate As Double
        Dim dblSurrenderChargeRate As Double
        Dim dblInterest As Double
        Dim dblPolicyAdminCharge As Double
        Dim dblPremiumAllocationCharge As Double
        Dim dblAmountAvailableForInvestment As Double
        Dim dblPolicyCalDate As Double
        Dim dblRGFFMC As Double, dblRGFCGC As Double
        Dim dblRGFCharges1, dblRGFCharges2, dblRGFChargeForYield1, dblRGFChargeForYield2 As Double
        Dim dblFundValueAtYieldScene1, dblFundValueAtYieldScene2 As Double
        Dim dblYieldScene1, dblYieldScene2 As Double
        ' One summary row per policy year, index 0 for year 1; each month's results are folded
        ' into it as that month finishes.
        Dim obj(EbiInput.Term - 1) As EBIOutputParameters
        ' Month grid indexed (year - 1, month). Months run 1 to 12, so column 0 is never filled.
        ' Each cell reads the previous cell's fund values, and month 1 reads month 12 of the year
        ' before.
        Dim objFreAlls(EbiInput.Term - 1, 12) As EBIOutputParameters, k As Integer
        Dim arrCFS() As Double
        Dim ctr As Integer

        ' Monthly cash flows for the IRR. Slots 0 to Term*12 - 1 hold minus each month's premium,
        ' and the spare slot Term*12 later receives the closing yield fund value. A 10-year term
        ' gives 121 slots, the last being slot 120.
        ReDim arrCFS(EbiInput.Term * 12)
        dblRGFCGC = 0
        dblRGFFMC = 0
        dblPolicyAdminCharge = 0
        dblPremiumAllocationCharge = 0
        dblAmountAvailableForInvestment = 0
        ' The ebi instance supplies the lookups and the GetTax and investable-amount helpers; the
        ' RGF, fund charge, fund value and surrender calls below are made on EBIParameters itself.
        Dim ebi As New EBIParameters
        '=================================================================
        'General Charge
        '=================================================================
        Dim dblTotalServiceTax As Double

        '0 = Trigger
        If EbiInput.PortfolioStratery = 0 Then
            ' The Trigger strategy (0) overwrites the caller's fund split on EbiInput, so anything
            ' that reads EbiInput after this call sees 0.75 and 0.25. The Fixed branch instead
            ' passes sumProduct the summed weights of six funds and the money-market weight,
            ' together with the charges looked up at positions 0 and 6.
            EbiInput.MultiCapGrowthPCT = 0.75
            EbiInput.IncomePCT = 0.25
            dblInterest = 0.0135		'annual interest rate
            ' In the Trigger case the annual fund charge is this rate itself; both branches hand
            ' an annual figure to the monthly conversion below.
            dblInvestmentManagementCharge = dblInterest
        Else
            'Fixed
            dblInvestmentManagementCharge = sumProduct(EbiInput.OpportunityPCT + EbiInput.MultiCapGrowthPCT + EbiInput.MultiCapBalPCT + EbiInput.BluechipPCT + EbiInput.IncomePCT + EbiInput.DynamicPEPCT, EbiInput.MoneyMarketPCT, 0.0, 0.0, ebi.getInvestmentManagmentChargesForEP2(0), ebi.getInvestmentManagmentChargesForEP2(6), 0.0, 0.0)
        End If
        ' dblTax is the flat factor used for the mortality, guarantee and RGF rates, and it is
        ' what the yield track divides out. NoServiceTax sets both tax factors to 1, which makes
        ' every Servicetax figure below come out 0.
        dblTax = 1.103
        If (NoServiceTax = True) Then
            dblTax = 1
            dblTotalServiceTax = 1
        Else
            dblTax = 1.103
            ' Blends the two loadings by the money-market weight. With MoneyMarketPCT = 0.2 the
            ' result is 1 + 0.2*0.1854 + 0.8*0.103 = 1.11948. This factor taxes the fund charge,
            ' splits service tax out of the total charges and is divided out of the yearly fund
            ' charges.
            dblTotalServiceTax = 1 + ((EbiInput.MoneyMarketPCT * 0.18539999999999998) + (1 - EbiInput.MoneyMarketPCT) * 0.103)
        End If

        ' Converts the annual charge to a monthly one by compounding a daily rate over 365/12
        ' days. For 0.0135 the result is 1 - (1 - 0.0135/365)^30.4167 ≈ 0.001124. The three rates
        ' below use the same form.
        dblInvestmentManagementCharge = 1 - (1 - dblInvestmentManagementCharge / 365) ^ (365 / 12)

        'Tax
        dblInvestmentManagementCharge = ebi.GetTax(dblInvestmentManagementCharge, dblTotalServiceTax)

        'Monthly NA Mortality Rate
        dblMortalityChargeRate = 1 - (1 - 0.0125 / 365) ^ (365 / 12)
        ' Mortality, guarantee and RGF rates take dblTax rather than the blended factor. Later,
        ' the mortality and guarantee rates are each divided by the RGF rate to split every
        ' month's RGF amount, and the mortality rate divided by dblTax also drives the yield-track
        ' RGF fund.
        dblMortalityChargeRate = ebi.GetTax(dblMortalityChargeRate, dblTax)

        'Monthly NA Cost Charge cost of gurantee
        dblCostOfInvestmentGuaranteeRate = 1 - (1 - 0.0025 / 365) ^ (365 / 12)
        dblCostOfInvestmentGuaranteeRate = ebi.GetTax(dblCostOfInvestmentGuaranteeRate, dblTax)

        'Monthly NA total RGF charge
        dblRGFChargeRate = 1 - (1 - 0.015 / 365) ^ (365 / 12)
        ' The RGF rate is the divisor for both splits. Using the untaxed monthly rates, the
        ' mortality share is about 0.001041 / 0.001249 ≈ 0.833 and the guarantee share about
        ' 0.000208 / 0.001249 ≈ 0.167.
        dblRGFChargeRate = ebi.GetTax(dblRGFChargeRate, dblTax)

        '=================================================================
        'Other parameters
        '=================================================================
        dblSurrenderChargeRate = 1.37
        ' Running totals of RGF charges over the whole RGF window, one per scenario and one per
        ' yield track. They are never reset between years, so each GetRGFFundValue call receives
        ' the cumulative total up to and including the current month.
        dblRGFCharges1 = 0
        dblRGFCharges2 = 0
        dblRGFChargeForYield1 = 0
        dblRGFChargeForYield2 = 0
        dblFundValueAtYieldScene1 = 0
        dblFundValueAtYieldScene2 = 0

        ' Forced on, so the yield track, the cash-flow closing value and the IRR are always
        ' produced here; the flag also stays set on EbiInput after the call.
        EbiInput.RequiredYield = True
        ' Runs once, before any month is projected and before Fund1 to Fund7 are read for the
        ' inserts.
        Call ArrangeFunds()

        ' Years run 1 to Term with months 1 to 12 inside. The order matters because every month's
        ' charges and fund values are built from results already stored for the previous month.
        For ctr = 1 To EbiInput.Term
            'intialize the EBIOutputPrameterArray
            obj(ctr - 1) = New EBIOutputParameters
            obj(ctr - 1).Year = ctr
            ' Attained age for the year: the entry age in year 1, so an entry age of 35 gives 35,
            ' 36, and so on.
            obj(ctr - 1).Age = ctr + EbiInput.Age - 1
            For k = 1 To 12

                objFreAlls(ctr - 1, k) = New EBIOutputParameters
                ' Premiums stop after PremiumPaymentTerm. Past that point the month's premium is
                ' 0, so its cash-flow slot is also 0, while the fund keeps rolling forward with
                ' charges.
                If ctr > EbiInput.PremiumPaymentTerm Then
                    objFreAlls(ctr - 1, k).AnnualPremium = 0
                Else
                    ' The month's premium comes from the uppercased frequency description, the
                    ' year, the month and the modal premium. Whatever GetAnnualPremium_EP2 returns
                    ' here is what is summed into the year and negated into the cash flows.
                    objFreAlls(ctr - 1, k).AnnualPremium = GetAnnualPremium_EP2(EbiInput.PremiumPaymentFrequencyDesc.ToUpper(), ctr, k, EbiInput.ModalPremium)
                End If

                'First Year
                If ctr = 1 Then
                    ' The allocation charge applies only in year 1: the month's premium times the
                    ' factor looked up for year 1 in EL2PremiumAllocationFactor.
                    dblPremiumAllocationCharge = (objFreAlls(ctr - 1, k).AnnualPremium * ebi.getValueLookUp("EL2PremiumAllocationFactor", 1, ctr))
                Else
                    ' From year 2 on, no allocation charge is taken, so the whole premium becomes
                    ' investable.
                    dblPremiumAllocationCharge = 0
                End If

                objFreAlls(ctr - 1, k).PremiumAllocationCharge = dblPremiumAllocationCharge
                objFreAlls(ctr - 1, k).AmountAvailableForInvestment = ebi.GetAmountAvailableForInvestment(objFreAlls(ctr - 1, k).AnnualPremium, objFreAlls(ctr - 1, k).PremiumAllocationCharge)
                ' The tax-free variant divides the allocation charge by dblTax before deducting
                ' it. It feeds only the yield track.
                objFreAlls(ctr - 1, k).AmountAvailableForInvestmentWithOutST = ebi.GetAmountAvailableForInvestment(objFreAlls(ctr - 1, k).AnnualPremium, objFreAlls(ctr - 1, k).PremiumAllocationCharge / dblTax)

                dblAmountAvailableForInvestment = ebi.GetAmountAvailableForInvestment(objFreAlls(ctr - 1, k).AnnualPremium, dblPremiumAllocationCharge)

                'policy admin charge
                If ctr <= 3 Then
                    ' The admin charge is 0.004 of EbiInput.PremiumAmount in every month of years
                    ' 1 to 3, whether or not a premium falls due that month. For a PremiumAmount
                    ' of 100000 that is 400 a month and 4800 a year, then 0 from year 4.
                    dblPolicyCalDate = 0.004
                    dblPolicyAdminCharge = EbiInput.PremiumAmount * dblPolicyCalDate
                    objFreAlls(ctr - 1, k).PolicyAdminCharge = dblPolicyAdminCharge
                Else
                    dblPolicyAdminCharge = 0
                    objFreAlls(ctr - 1, k).PolicyAdminCharge = 0
                End If

                'START--------------------------------------------------------
                'AGENT COMMISSION 
                If cmbSalesChannel.Text = "Proprietary" Then
                    ' The Proprietary channel pays no commission. Every other channel looks up
                    ' EL2AgentCommisionRates by premium and year, and the same figure is written
                    ' for both scenarios.
                    objFreAlls(ctr - 1, k).AgentCommisiondScene1 = 0
                    objFreAlls(ctr - 1, k).AgentCommisiondScene2 = 0
                Else
                    objFreAlls(ctr - 1, k).AgentCommisiondScene1 = ebi.GetAgentCommisionForEP2(objFreAlls(ctr - 1, k).AnnualPremium, ctr, "EL2AgentCommisionRates")
                    objFreAlls(ctr - 1, k).AgentCommisiondScene2 = ebi.GetAgentCommisionForEP2(objFreAlls(ctr - 1, k).AnnualPremium, ctr, "EL2AgentCommisionRates")
                End If
                'END----------------------------------------------------------

                objFreAlls(ctr - 1, k).MortalityChargeScene1 = 0
                ' Mortality is not charged monthly in this product path. Both values stay 0, so
                ' the yearly mortality totals also come out 0.
                objFreAlls(ctr - 1, k).MortalityChargeScene2 = 0

                'START--------------------------------------------------------
                'RGF
                '=====================================================
                'CALCULATE RGF
                '=====================================================
                If EbiInput.RGF = True And ctr <= 5 Then
                    ' RGF charges apply only when the RGF option is on and the year is 1 to 5.
                    ' Year 1 month 1 has no earlier month, so Nothing and 0 are passed as the
                    ' prior RGF fund and combined fund values.
                    If ctr = 1 And k = 1 Then
                        objFreAlls(ctr - 1, k).RGFChargesScene1 = EBIParameters.GetRGFCharges(ctr, k, objFreAlls(ctr - 1, k).PolicyAdminCharge, objFreAlls(ctr - 1, k).AmountAvailableForInvestment, Nothing, 0)
                        objFreAlls(ctr - 1, k).RGFChargesScene2 = EBIParameters.GetRGFCharges(ctr, k, objFreAlls(ctr - 1, k).PolicyAdminCharge, objFreAlls(ctr - 1, k).AmountAvailableForInvestment, Nothing, 0)

                        If EbiInput.RequiredYield Then
                            ' The yield track repeats the call with the admin charge divided by
                            ' dblTax and the tax-free investable amount, so the two tracks move in
                            ' step but stay separate.
                            objFreAlls(ctr - 1, k).RGFChargesForYieldScene1 = EBIParameters.GetRGFCharges(ctr, k, objFreAlls(ctr - 1, k).PolicyAdminCharge / dblTax, objFreAlls(ctr - 1, k).AmountAvailableForInvestmentWithOutST, Nothing, 0)
                            objFreAlls(ctr - 1, k).RGFChargesForYieldScene2 = EBIParameters.GetRGFCharges(ctr, k, objFreAlls(ctr - 1, k).PolicyAdminCharge / dblTax, objFreAlls(ctr - 1, k).AmountAvailableForInvestmentWithOutST, Nothing, 0)
                        End If
                    Else
                        If k = 1 Then
                            ' Month 1 of years 2 to 5 carries over from month 12 of the previous
                            ' year, using both its RGF fund and its combined fund value.
                            objFreAlls(ctr - 1, k).RGFChargesScene1 = EBIParameters.GetRGFCharges(ctr, k, objFreAlls(ctr - 1, k).PolicyAdminCharge, objFreAlls(ctr - 1, k).AmountAvailableForInvestment, objFreAlls(ctr - 2, 12).FundValueForRGFScene1, objFreAlls(ctr - 2, 12).FundValueScene1)
                            objFreAlls(ctr - 1, k).RGFChargesScene2 = EBIParameters.GetRGFCharges(ctr, k, objFreAlls(ctr - 1, k).PolicyAdminCharge, objFreAlls(ctr - 1, k).AmountAvailableForInvestment, objFreAlls(ctr - 2, 12).FundValueForRGFScene2, objFreAlls(ctr - 2, 12).FundValueScene2)

                            If EbiInput.RequiredYield Then
                                ' The yield charges read the previous year's yield-track RGF and
                                ' combined values, never the scenario values.
                                objFreAlls(ctr - 1, k).RGFChargesForYieldScene1 = EBIParameters.GetRGFCharges(ctr, k, objFreAlls(ctr - 1, k).PolicyAdminCharge / dblTax, objFreAlls(ctr - 1, k).AmountAvailableForInvestmentWithOutST, objFreAlls(ctr - 2, 12).FundValueForRGFYieldScene1, objFreAlls(ctr - 2, 12).FundValueForYieldScene1)
                                objFreAlls(ctr - 1, k).RGFChargesForYieldScene2 = EBIParameters.GetRGFCharges(ctr, k, objFreAlls(ctr - 1, k).PolicyAdminCharge / dblTax, objFreAlls(ctr - 1, k).AmountAvailableForInvestmentWithOutST, objFreAlls(ctr - 2, 12).FundValueForRGFYieldScene2, objFreAlls(ctr - 2, 12).FundValueForYieldScene2)
                            End If
                        Else
                            ' Months 2 to 12 read the previous month of the same year.
                            objFreAlls(ctr - 1, k).RGFChargesScene1 = EBIParameters.GetRGFCharges(ctr, k, objFreAlls(ctr - 1, k).PolicyAdminCharge, objFreAlls(ctr - 1, k).AmountAvailableForInvestment, objFreAlls(ctr - 1, k - 1).FundValueForRGFScene1, objFreAlls(ctr - 1, k - 1).FundValueScene1)
                            objFreAlls(ctr - 1, k).RGFChargesScene2 = EBIParameters.GetRGFCharges(ctr, k, objFreAlls(ctr - 1, k).PolicyAdminCharge, objFreAlls(ctr - 1, k).AmountAvailableForInvestment, objFreAlls(ctr - 1, k - 1).FundValueForRGFScene2, objFreAlls(ctr - 1, k - 1).FundValueScene2)

                            If EbiInput.RequiredYield Then
                                objFreAlls(ctr - 1, k).RGFChargesForYieldScene1 = EBIParameters.GetRGFCharges(ctr, k, objFreAlls(ctr - 1, k).PolicyAdminCharge / dblTax, objFreAlls(ctr - 1, k).AmountAvailableForInvestmentWithOutST, objFreAlls(ctr - 1, k - 1).FundValueForRGFYieldScene1, objFreAlls(ctr - 1, k - 1).FundValueForYieldScene1)
                                objFreAlls(ctr - 1, k).RGFChargesForYieldScene2 = EBIParameters.GetRGFCharges(ctr, k, objFreAlls(ctr - 1, k).PolicyAdminCharge / dblTax, objFreAlls(ctr - 1, k).AmountAvailableForInvestmentWithOutST, objFreAlls(ctr - 1, k - 1).FundValueForRGFYieldScene2, objFreAlls(ctr - 1, k - 1).FundValueForYieldScene2)
                            End If
                        End If

                    End If

                    ' Accumulated before the RGF fund values are computed later in this month, so
                    ' those calls include the current month's charge.
                    dblRGFCharges1 = dblRGFCharges1 + objFreAlls(ctr - 1, k).RGFChargesScene1
                    dblRGFCharges2 = dblRGFCharges2 + objFreAlls(ctr - 1, k).RGFChargesScene2

                    If EbiInput.RequiredYield Then
                        ' The yield totals are kept apart so the yield-track RGF fund sees only
                        ' yield-track charges.
                        dblRGFChargeForYield1 = dblRGFChargeForYield1 + objFreAlls(ctr - 1, k).RGFChargesForYieldScene1
                        dblRGFChargeForYield2 = dblRGFChargeForYield2 + objFreAlls(ctr - 1, k).RGFChargesForYieldScene2
                    End If

                    If ctr = 1 And k = 1 Then
                        ' Despite the names, dblRGFFMC holds the scenario 1 result (flag 1) and
                        ' dblRGFCGC the scenario 2 result (flag 0). Both are rebuilt each month
                        ' from the investable amount, the prior RGF fund and this month's RGF
                        ' charge.
                        dblRGFFMC = EBIParameters.GetRGFFMCandGC(ctr, k, 1, dblRGFChargeRate, objFreAlls(ctr - 1, k).AmountAvailableForInvestment, Nothing, objFreAlls(ctr - 1, k).RGFChargesScene1)
                        dblRGFCGC = EBIParameters.GetRGFFMCandGC(ctr, k, 0, dblRGFChargeRate, objFreAlls(ctr - 1, k).AmountAvailableForInvestment, Nothing, objFreAlls(ctr - 1, k).RGFChargesScene2)
                    Else
                        If k = 1 Then
                            ' For month 1 the prior RGF fund is month 12 of the previous year;
                            ' other months use the previous month.
                            dblRGFFMC = EBIParameters.GetRGFFMCandGC(ctr, k, 1, dblRGFChargeRate, objFreAlls(ctr - 1, k).AmountAvailableForInvestment, objFreAlls(ctr - 2, 12).FundValueForRGFScene1, objFreAlls(ctr - 1, k).RGFChargesScene1)
                            dblRGFCGC = EBIParameters.GetRGFFMCandGC(ctr, k, 0, dblRGFChargeRate, objFreAlls(ctr - 1, k).AmountAvailableForInvestment, objFreAlls(ctr - 2, 12).FundValueForRGFScene2, objFreAlls(ctr - 1, k).RGFChargesScene2)
                        Else
                            dblRGFFMC = EBIParameters.GetRGFFMCandGC(ctr, k, 1, dblRGFChargeRate, objFreAlls(ctr - 1, k).AmountAvailableForInvestment, objFreAlls(ctr - 1, k - 1).FundValueForRGFScene1, objFreAlls(ctr - 1, k).RGFChargesScene1)
                            dblRGFCGC = EBIParameters.GetRGFFMCandGC(ctr, k, 0, dblRGFChargeRate, objFreAlls(ctr - 1, k).AmountAvailableForInvestment, objFreAlls(ctr - 1, k - 1).FundValueForRGFScene2, objFreAlls(ctr - 1, k).RGFChargesScene2)
                        End If

                    End If

                    ' Each scenario's RGF amount is split by rate ratios. The mortality-rate share
                    ' becomes the RGF part of the fund charge, and the guarantee-rate share
                    ' becomes the cost of guarantee. An amount of 120 splits into about 100 and
                    ' 20.
                    objFreAlls(ctr - 1, k).FMCForRGFScene1 = dblRGFFMC * (dblMortalityChargeRate / dblRGFChargeRate)
                    objFreAlls(ctr - 1, k).FMCForRGFScene2 = dblRGFCGC * (dblMortalityChargeRate / dblRGFChargeRate)
                    objFreAlls(ctr - 1, k).CostOfInvestmentGuaranteeScene1 = dblRGFFMC * (dblCostOfInvestmentGuaranteeRate / dblRGFChargeRate)
                    objFreAlls(ctr - 1, k).CostOfInvestmentGuaranteeScene2 = dblRGFCGC * (dblCostOfInvestmentGuaranteeRate / dblRGFChargeRate)

                Else

                    ' Outside the RGF window the RGF charges, both scenario amounts and their
                    ' splits are zeroed, so the fund charge below comes only from the FX/LC side.
                    objFreAlls(ctr - 1, k).RGFChargesScene1 = 0
                    objFreAlls(ctr - 1, k).RGFChargesScene2 = 0
                    dblRGFFMC = 0
                    dblRGFCGC = 0
                    objFreAlls(ctr - 1, k).FMCForRGFScene1 = 0
                    objFreAlls(ctr - 1, k).FMCForRGFScene2 = 0
                    objFreAlls(ctr - 1, k).CostOfInvestmentGuaranteeScene1 = 0
                    objFreAlls(ctr - 1, k).CostOfInvestmentGuaranteeScene2 = 0

                End If
                'END--------------------------------------------------------

                'START--------------------------------------------------------
                'Fund Management Charges For FX or LC
                'FMC FOR FX
                If EbiInput.RGF = True And ctr <= 5 Then
                    ' In the RGF window the FX/LC part has no fund charge in months 1 to 6 of year
                    ' 1, matching its fund value being held at 0 for those months further down.
                    If ctr = 1 And k <= 6 Then
                        objFreAlls(ctr - 1, k).FMCForFXorLCScene1 = 0
                        objFreAlls(ctr - 1, k).FMCForFXorLCScene2 = 0
                    Else
                        If k = 1 Then
                            ' The FX/LC charge works from the previous FX/LC fund value (month 12
                            ' of last year for month 1), this month's RGF charge, the admin charge
                            ' and the monthly fund charge rate; the last argument selects the
                            ' scenario.
                            objFreAlls(ctr - 1, k).FMCForFXorLCScene1 = EBIParameters.GetFundManagementCharges(objFreAlls(ctr - 1, k).AmountAvailableForInvestment, objFreAlls(ctr - 2, 12).FundValueForFXorLCScene1, objFreAlls(ctr - 1, k).RGFChargesScene1, objFreAlls(ctr - 1, k).PolicyAdminCharge, dblInvestmentManagementCharge, ctr, 1)
                            objFreAlls(ctr - 1, k).FMCForFXorLCScene2 = EBIParameters.GetFundManagementCharges(objFreAlls(ctr - 1, k).AmountAvailableForInvestment, objFreAlls(ctr - 2, 12).FundValueForFXorLCScene2, objFreAlls(ctr - 1, k).RGFChargesScene2, objFreAlls(ctr - 1, k).PolicyAdminCharge, dblInvestmentManagementCharge, ctr, 0)

                        Else
                            objFreAlls(ctr - 1, k).FMCForFXorLCScene1 = EBIParameters.GetFundManagementCharges(objFreAlls(ctr - 1, k).AmountAvailableForInvestment, objFreAlls(ctr - 1, k - 1).FundValueForFXorLCScene1, objFreAlls(ctr - 1, k).RGFChargesScene1, objFreAlls(ctr - 1, k).PolicyAdminCharge, dblInvestmentManagementCharge, ctr, 1)
                            objFreAlls(ctr - 1, k).FMCForFXorLCScene2 = EBIParameters.GetFundManagementCharges(objFreAlls(ctr - 1, k).AmountAvailableForInvestment, objFreAlls(ctr - 1, k - 1).FundValueForFXorLCScene2, objFreAlls(ctr - 1, k).RGFChargesScene2, objFreAlls(ctr - 1, k).PolicyAdminCharge, dblInvestmentManagementCharge, ctr, 0)
                        End If
                    End If
                Else
                    'for 6 - 40 years
                    If ctr = 1 And k = 1 Then
                        ' Without RGF, or from year 6, there is no split. Year 1 month 1 starts
                        ' from 0, and every later month uses the previous combined fund value with
                        ' an RGF charge of 0. In year 6 month 1 that combined value still includes
                        ' the RGF part, so the two parts continue as one balance.
                        objFreAlls(ctr - 1, k).FMCForFXorLCScene1 = EBIParameters.GetFundManagementCharges(objFreAlls(ctr - 1, k).AmountAvailableForInvestment, 0, 0, objFreAlls(ctr - 1, k).PolicyAdminCharge, dblInvestmentManagementCharge, ctr, 1)
                        objFreAlls(ctr - 1, k).FMCForFXorLCScene2 = EBIParameters.GetFundManagementCharges(objFreAlls(ctr - 1, k).AmountAvailableForInvestment, 0, 0, objFreAlls(ctr - 1, k).PolicyAdminCharge, dblInvestmentManagementCharge, ctr, 0)

                    Else

                        If k = 1 Then
                            objFreAlls(ctr - 1, k).FMCForFXorLCScene1 = EBIParameters.GetFundManagementCharges(objFreAlls(ctr - 1, k).AmountAvailableForInvestment, objFreAlls(ctr - 2, 12).FundValueScene1, 0, objFreAlls(ctr - 1, k).PolicyAdminCharge, dblInvestmentManagementCharge, ctr, 1)
                            objFreAlls(ctr - 1, k).FMCForFXorLCScene2 = EBIParameters.GetFundManagementCharges(objFreAlls(ctr - 1, k).AmountAvailableForInvestment, objFreAlls(ctr - 2, 12).FundValueScene2, 0, objFreAlls(ctr - 1, k).PolicyAdminCharge, dblInvestmentManagementCharge, ctr, 0)

                        Else
                            objFreAlls(ctr - 1, k).FMCForFXorLCScene1 = EBIParameters.GetFundManagementCharges(objFreAlls(ctr - 1, k).AmountAvailableForInvestment, objFreAlls(ctr - 1, k - 1).FundValueScene1, 0, objFreAlls(ctr - 1, k).PolicyAdminCharge, dblInvestmentManagementCharge, ctr, 1)
                            objFreAlls(ctr - 1, k).FMCForFXorLCScene2 = EBIParameters.GetFundManagementCharges(objFreAlls(ctr - 1, k).AmountAvailableForInvestment, objFreAlls(ctr - 1, k - 1).FundValueScene2, 0, objFreAlls(ctr - 1, k).PolicyAdminCharge, dblInvestmentManagementCharge, ctr, 0)

                        End If

                    End If

                End If
                ' The monthly fund charge is the RGF share plus the FX/LC charge. The total charge
                ' then adds the cost of guarantee; the monthly mortality charge, which is 0, is
                ' not part of it.
                objFreAlls(ctr - 1, k).FundManagementChargeScene1 = objFreAlls(ctr - 1, k).FMCForRGFScene1 + (objFreAlls(ctr - 1, k).FMCForFXorLCScene1)
                objFreAlls(ctr - 1, k).FundManagementChargeScene2 = objFreAlls(ctr - 1, k).FMCForRGFScene2 + (objFreAlls(ctr - 1, k).FMCForFXorLCScene2)

                'Total Charges
                '==============
                objFreAlls(ctr - 1, k).TotalChargeScene1 = objFreAlls(ctr - 1, k).CostOfInvestmentGuaranteeScene1 + objFreAlls(ctr - 1, k).FundManagementChargeScene1
                objFreAlls(ctr - 1, k).TotalChargeScene2 = objFreAlls(ctr - 1, k).CostOfInvestmentGuaranteeScene2 + objFreAlls(ctr - 1, k).FundManagementChargeScene2

                ' Service tax is backed out of the taxed total as Total - Total / factor. A total
                ' of 1000 with a factor of 1.11948 gives 1000 - 893.27 = 106.73.
                objFreAlls(ctr - 1, k).Servicetax1 = objFreAlls(ctr - 1, k).TotalChargeScene1 - objFreAlls(ctr - 1, k).TotalChargeScene1 / dblTotalServiceTax
                objFreAlls(ctr - 1, k).Servicetax2 = objFreAlls(ctr - 1, k).TotalChargeScene2 - objFreAlls(ctr - 1, k).TotalChargeScene2 / dblTotalServiceTax

                If EbiInput.RGF = True And ctr <= 5 Then
                    ' For the first six months of year 1 under RGF, the FX/LC fund is held at 0 on
                    ' both tracks, so the combined value for those months is the RGF part alone.
                    If ctr = 1 And k <= 6 Then

                        objFreAlls(ctr - 1, k).FundValueForFXorLCScene1 = 0
                        objFreAlls(ctr - 1, k).FundValueForFXorLCScene2 = 0
                        If EbiInput.RequiredYield Then
                            objFreAlls(ctr - 1, k).FundValueForFXorLCYieldScene1 = 0
                            objFreAlls(ctr - 1, k).FundValueForFXorLCYieldScene2 = 0
                        End If
                    Else
                        If k = 1 Then

                            ' The FX/LC fund rolls forward from its own previous value (month 12
                            ' of the prior year for month 1), taking this month's admin charge,
                            ' RGF charge, allocation charge, investable amount and fund charge
                            ' rate.
                            objFreAlls(ctr - 1, k).FundValueForFXorLCScene1 = EBIParameters.GetFundValue(ctr, 0, 1, objFreAlls(ctr - 1, k).PolicyAdminCharge, objFreAlls(ctr - 1, k).RGFChargesScene1, objFreAlls(ctr - 1, k).PremiumAllocationCharge, objFreAlls(ctr - 1, k).AmountAvailableForInvestment, objFreAlls(ctr - 2, 12).FundValueForFXorLCScene1, dblInvestmentManagementCharge, 0, 0, 0)
                            objFreAlls(ctr - 1, k).FundValueForFXorLCScene2 = EBIParameters.GetFundValue(ctr, 0, 0, objFreAlls(ctr - 1, k).PolicyAdminCharge, objFreAlls(ctr - 1, k).RGFChargesScene2, objFreAlls(ctr - 1, k).PremiumAllocationCharge, objFreAlls(ctr - 1, k).AmountAvailableForInvestment, objFreAlls(ctr - 2, 12).FundValueForFXorLCScene2, dblInvestmentManagementCharge, 0, 0, 0)

                            If EbiInput.RequiredYield Then
                                ' In the yield version, the admin charge and monthly fund charge
                                ' are divided by dblTax, the investable amount is the tax-free
                                ' one, the allocation charge is passed as Nothing, and the fund
                                ' rolls from the yield-track FX/LC value.
                                objFreAlls(ctr - 1, k).FundValueForFXorLCYieldScene1 = EBIParameters.GetFundValue(ctr, 0, 1, objFreAlls(ctr - 1, k).PolicyAdminCharge / dblTax, objFreAlls(ctr - 1, k).RGFChargesForYieldScene1, Nothing, objFreAlls(ctr - 1, k).AmountAvailableForInvestmentWithOutST, objFreAlls(ctr - 2, 12).FundValueForFXorLCYieldScene1, dblInvestmentManagementCharge / dblTax, 0, 0, 0)
                                objFreAlls(ctr - 1, k).FundValueForFXorLCYieldScene2 = EBIParameters.GetFundValue(ctr, 0, 0, objFreAlls(ctr - 1, k).PolicyAdminCharge / dblTax, objFreAlls(ctr - 1, k).RGFChargesForYieldScene2, Nothing, objFreAlls(ctr - 1, k).AmountAvailableForInvestmentWithOutST, objFreAlls(ctr - 2, 12).FundValueForFXorLCYieldScene2, dblInvestmentManagementCharge / dblTax, 0, 0, 0)
                            End If
                        Else

                            objFreAlls(ctr - 1, k).FundValueForFXorLCScene1 = EBIParameters.GetFundValue(ctr, 0, 1, objFreAlls(ctr - 1, k).PolicyAdminCharge, objFreAlls(ctr - 1, k).RGFChargesScene1, objFreAlls(ctr - 1, k).PremiumAllocationCharge, objFreAlls(ctr - 1, k).AmountAvailableForInvestment, objFreAlls(ctr - 1, k - 1).FundValueForFXorLCScene1, dblInvestmentManagementCharge, 0, 0, 0)
                            objFreAlls(ctr - 1, k).FundValueForFXorLCScene2 = EBIParameters.GetFundValue(ctr, 0, 0, objFreAlls(ctr - 1, k).PolicyAdminCharge, objFreAlls(ctr - 1, k).RGFChargesScene2, objFreAlls(ctr - 1, k).PremiumAllocationCharge, objFreAlls(ctr - 1, k).AmountAvailableForInvestment, objFreAlls(ctr - 1, k - 1).FundValueForFXorLCScene2, dblInvestmentManagementCharge, 0, 0, 0)

                            If EbiInput.RequiredYield Then
                                objFreAlls(ctr - 1, k).FundValueForFXorLCYieldScene1 = EBIParameters.GetFundValue(ctr, 0, 1, objFreAlls(ctr - 1, k).PolicyAdminCharge / dblTax, objFreAlls(ctr - 1, k).RGFChargesForYieldScene1, Nothing, objFreAlls(ctr - 1, k).AmountAvailableForInvestmentWithOutST, objFreAlls(ctr - 1, k - 1).FundValueForFXorLCYieldScene1, dblInvestmentManagementCharge / dblTax, 0, 0, 0)
                                objFreAlls(ctr - 1, k).FundValueForFXorLCYieldScene2 = EBIParameters.GetFundValue(ctr, 0, 0, objFreAlls(ctr - 1, k).PolicyAdminCharge / dblTax, objFreAlls(ctr - 1, k).RGFChargesForYieldScene2, Nothing, objFreAlls(ctr - 1, k).AmountAvailableForInvestmentWithOutST, objFreAlls(ctr - 1, k - 1).FundValueForFXorLCYieldScene2, dblInvestmentManagementCharge / dblTax, 0, 0, 0)

                            End If
                        End If
                    End If
                Else
                    ' Without RGF, or after year 5, the FX/LC field carries the whole balance. It
                    ' starts from 0 in year 1 month 1 and otherwise rolls from the previous
                    ' combined value, or from the previous yield value on the yield track. No RGF
                    ' charge is passed.
                    If ctr = 1 And k = 1 Then


                        objFreAlls(ctr - 1, k).FundValueForFXorLCScene1 = EBIParameters.GetFundValue(ctr, 0, 1, objFreAlls(ctr - 1, k).PolicyAdminCharge, Nothing, objFreAlls(ctr - 1, k).PremiumAllocationCharge, objFreAlls(ctr - 1, k).AmountAvailableForInvestment, 0, dblInvestmentManagementCharge, 0, 0, 0)
                        objFreAlls(ctr - 1, k).FundValueForFXorLCScene2 = EBIParameters.GetFundValue(ctr, 0, 0, objFreAlls(ctr - 1, k).PolicyAdminCharge, Nothing, objFreAlls(ctr - 1, k).PremiumAllocationCharge, objFreAlls(ctr - 1, k).AmountAvailableForInvestment, 0, dblInvestmentManagementCharge, 0, 0, 0)

                        If EbiInput.RequiredYield Then
                            objFreAlls(ctr - 1, k).FundValueForFXorLCYieldScene1 = EBIParameters.GetFundValue(ctr, 0, 1, objFreAlls(ctr - 1, k).PolicyAdminCharge / dblTax, Nothing, Nothing, objFreAlls(ctr - 1, k).AmountAvailableForInvestmentWithOutST, 0, dblInvestmentManagementCharge / dblTax, 0, 0, 0)
                            objFreAlls(ctr - 1, k).FundValueForFXorLCYieldScene2 = EBIParameters.GetFundValue(ctr, 0, 0, objFreAlls(ctr - 1, k).PolicyAdminCharge / dblTax, Nothing, Nothing, objFreAlls(ctr - 1, k).AmountAvailableForInvestmentWithOutST, 0, dblInvestmentManagementCharge / dblTax, 0, 0, 0)

                        End If
                    Else
                        If k = 1 Then

                            ' Month 1 rolls from month 12 of the previous year. In year 6 of an
                            ' RGF policy this is where the RGF balance is absorbed into the single
                            ' fund.
                            objFreAlls(ctr - 1, k).FundValueForFXorLCScene1 = EBIParameters.GetFundValue(ctr, 0, 1, objFreAlls(ctr - 1, k).PolicyAdminCharge, Nothing, objFreAlls(ctr - 1, k).PremiumAllocationCharge, objFreAlls(ctr - 1, k).AmountAvailableForInvestment, objFreAlls(ctr - 2, 12).FundValueScene1, dblInvestmentManagementCharge, 0, 0, 0)
                            objFreAlls(ctr - 1, k).FundValueForFXorLCScene2 = EBIParameters.GetFundValue(ctr, 0, 0, objFreAlls(ctr - 1, k).PolicyAdminCharge, Nothing, objFreAlls(ctr - 1, k).PremiumAllocationCharge, objFreAlls(ctr - 1, k).AmountAvailableForInvestment, objFreAlls(ctr - 2, 12).FundValueScene2, dblInvestmentManagementCharge, 0, 0, 0)
                            If EbiInput.RequiredYield Then
                                objFreAlls(ctr - 1, k).FundValueForFXorLCYieldScene1 = EBIParameters.GetFundValue(ctr, 0, 1, objFreAlls(ctr - 1, k).PolicyAdminCharge / dblTax, Nothing, Nothing, objFreAlls(ctr - 1, k).AmountAvailableForInvestmentWithOutST, objFreAlls(ctr - 2, 12).FundValueForYieldScene1, dblInvestmentManagementCharge / dblTax, 0, 0, 0)
                                objFreAlls(ctr - 1, k).FundValueForFXorLCYieldScene2 = EBIParameters.GetFundValue(ctr, 0, 0, objFreAlls(ctr - 1, k).PolicyAdminCharge / dblTax, Nothing, Nothing, objFreAlls(ctr - 1, k).AmountAvailableForInvestmentWithOutST, objFreAlls(ctr - 2, 12).FundValueForYieldScene2, dblInvestmentManagementCharge / dblTax, 0, 0, 0)

                            End If
                        Else



                            ' Months 2 to 12 roll from the previous month's combined value on each
                            ' track.
                            objFreAlls(ctr - 1, k).FundValueForFXorLCScene1 = EBIParameters.GetFundValue(ctr, 0, 1, objFreAlls(ctr - 1, k).PolicyAdminCharge, Nothing, objFreAlls(ctr - 1, k).PremiumAllocationCharge, objFreAlls(ctr - 1, k).AmountAvailableForInvestment, objFreAlls(ctr - 1, k - 1).FundValueScene1, dblInvestmentManagementCharge, 0, 0, 0)
                            objFreAlls(ctr - 1, k).FundValueForFXorLCScene2 = EBIParameters.GetFundValue(ctr, 0, 0, objFreAlls(ctr - 1, k).PolicyAdminCharge, Nothing, objFreAlls(ctr - 1, k).PremiumAllocationCharge, objFreAlls(ctr - 1, k).AmountAvailableForInvestment, objFreAlls(ctr - 1, k - 1).FundValueScene2, dblInvestmentManagementCharge, 0, 0, 0)
                            If EbiInput.RequiredYield Then
                                objFreAlls(ctr - 1, k).FundValueForFXorLCYieldScene1 = EBIParameters.GetFundValue(ctr, 0, 1, objFreAlls(ctr - 1, k).PolicyAdminCharge / dblTax, Nothing, Nothing, objFreAlls(ctr - 1, k).AmountAvailableForInvestmentWithOutST, objFreAlls(ctr - 1, k - 1).FundValueForYieldScene1, dblInvestmentManagementCharge / dblTax, 0, 0, 0)
                                objFreAlls(ctr - 1, k).FundValueForFXorLCYieldScene2 = EBIParameters.GetFundValue(ctr, 0, 0, objFreAlls(ctr - 1, k).PolicyAdminCharge / dblTax, Nothing, Nothing, objFreAlls(ctr - 1, k).AmountAvailableForInvestmentWithOutST, objFreAlls(ctr - 1, k - 1).FundValueForYieldScene2, dblInvestmentManagementCharge / dblTax, 0, 0, 0)
                            End If


                        End If
                    End If
                End If

                If EbiInput.RGF = True And ctr <= 5 Then
                    If ctr = 1 And k = 1 Then

                        ' Computes the month's RGF fund from the investable amount, this month's
                        ' RGF charge, the previous RGF fund (Nothing in year 1 month 1), the RGF
                        ' rate, the cumulative RGF charges and dblSurrenderChargeRate. Year 1
                        ' month 1's investable amount is passed unchanged every month.
                        objFreAlls(ctr - 1, k).FundValueForRGFScene1 = EBIParameters.GetRGFFundValue(ctr, k, 1, objFreAlls(ctr - 1, k).AmountAvailableForInvestment, objFreAlls(ctr - 1, k).RGFChargesScene1, Nothing, dblRGFChargeRate, dblRGFCharges1, dblSurrenderChargeRate, objFreAlls(0, 1).AmountAvailableForInvestment)
                        objFreAlls(ctr - 1, k).FundValueForRGFScene2 = EBIParameters.GetRGFFundValue(ctr, k, 0, objFreAlls(ctr - 1, k).AmountAvailableForInvestment, objFreAlls(ctr - 1, k).RGFChargesScene2, Nothing, dblRGFChargeRate, dblRGFCharges2, dblSurrenderChargeRate, objFreAlls(0, 1).AmountAvailableForInvestment)

                        If EbiInput.RequiredYield Then

                            ' Where the scenario call passes the RGF rate, the yield version
                            ' passes the mortality rate divided by dblTax. It also passes the
                            ' yield charge total and year 1 month 1's tax-free investable amount.
                            objFreAlls(ctr - 1, k).FundValueForRGFYieldScene1 = EBIParameters.GetRGFFundValue(ctr, k, 1, objFreAlls(ctr - 1, k).AmountAvailableForInvestmentWithOutST, objFreAlls(ctr - 1, k).RGFChargesForYieldScene1, Nothing, dblMortalityChargeRate / dblTax, dblRGFChargeForYield1, dblSurrenderChargeRate, objFreAlls(0, 1).AmountAvailableForInvestmentWithOutST)
                            objFreAlls(ctr - 1, k).FundValueForRGFYieldScene2 = EBIParameters.GetRGFFundValue(ctr, k, 0, objFreAlls(ctr - 1, k).AmountAvailableForInvestmentWithOutST, objFreAlls(ctr - 1, k).RGFChargesForYieldScene2, Nothing, dblMortalityChargeRate / dblTax, dblRGFChargeForYield2, dblSurrenderChargeRate, objFreAlls(0, 1).AmountAvailableForInvestmentWithOutST)

                        End If
                    Else
                        If k = 1 Then

                            ' Month 1 of years 2 to 5 continues the RGF fund from month 12 of the
                            ' previous year.
                            objFreAlls(ctr - 1, k).FundValueForRGFScene1 = EBIParameters.GetRGFFundValue(ctr, k, 1, objFreAlls(ctr - 1, k).AmountAvailableForInvestment, objFreAlls(ctr - 1, k).RGFChargesScene1, objFreAlls(ctr - 2, 12).FundValueForRGFScene1, dblRGFChargeRate, dblRGFCharges1, dblSurrenderChargeRate, objFreAlls(0, 1).AmountAvailableForInvestment)
                            objFreAlls(ctr - 1, k).FundValueForRGFScene2 = EBIParameters.GetRGFFundValue(ctr, k, 0, objFreAlls(ctr - 1, k).AmountAvailableForInvestment, objFreAlls(ctr - 1, k).RGFChargesScene2, objFreAlls(ctr - 2, 12).FundValueForRGFScene2, dblRGFChargeRate, dblRGFCharges2, dblSurrenderChargeRate, objFreAlls(0, 1).AmountAvailableForInvestment)


                            If EbiInput.RequiredYield Then

                                objFreAlls(ctr - 1, k).FundValueForRGFYieldScene1 = EBIParameters.GetRGFFundValue(ctr, k, 1, objFreAlls(ctr - 1, k).AmountAvailableForInvestmentWithOutST, objFreAlls(ctr - 1, k).RGFChargesForYieldScene1, objFreAlls(ctr - 2, 12).FundValueForRGFYieldScene1, dblMortalityChargeRate / dblTax, dblRGFChargeForYield1, dblSurrenderChargeRate, objFreAlls(0, 1).AmountAvailableForInvestmentWithOutST)
                                objFreAlls(ctr - 1, k).FundValueForRGFYieldScene2 = EBIParameters.GetRGFFundValue(ctr, k, 0, objFreAlls(ctr - 1, k).AmountAvailableForInvestmentWithOutST, objFreAlls(ctr - 1, k).RGFChargesForYieldScene2, objFreAlls(ctr - 2, 12).FundValueForRGFYieldScene2, dblMortalityChargeRate / dblTax, dblRGFChargeForYield2, dblSurrenderChargeRate, objFreAlls(0, 1).AmountAvailableForInvestmentWithOutST)

                            End If
                        Else

                            ' Months 2 to 12 continue from the previous month, with the cumulative
                            ' charge total growing by one month each time.
                            objFreAlls(ctr - 1, k).FundValueForRGFScene1 = EBIParameters.GetRGFFundValue(ctr, k, 1, objFreAlls(ctr - 1, k).AmountAvailableForInvestment, objFreAlls(ctr - 1, k).RGFChargesScene1, objFreAlls(ctr - 1, k - 1).FundValueForRGFScene1, dblRGFChargeRate, dblRGFCharges1, dblSurrenderChargeRate, objFreAlls(0, 1).AmountAvailableForInvestment)
                            objFreAlls(ctr - 1, k).FundValueForRGFScene2 = EBIParameters.GetRGFFundValue(ctr, k, 0, objFreAlls(ctr - 1, k).AmountAvailableForInvestment, objFreAlls(ctr - 1, k).RGFChargesScene2, objFreAlls(ctr - 1, k - 1).FundValueForRGFScene2, dblRGFChargeRate, dblRGFCharges2, dblSurrenderChargeRate, objFreAlls(0, 1).AmountAvailableForInvestment)


                            If EbiInput.RequiredYield Then

                                objFreAlls(ctr - 1, k).FundValueForRGFYieldScene1 = EBIParameters.GetRGFFundValue(ctr, k, 1, objFreAlls(ctr - 1, k).AmountAvailableForInvestmentWithOutST, objFreAlls(ctr - 1, k).RGFChargesForYieldScene1, objFreAlls(ctr - 1, k - 1).FundValueForRGFYieldScene1, dblMortalityChargeRate / dblTax, dblRGFChargeForYield1, dblSurrenderChargeRate, objFreAlls(0, 1).AmountAvailableForInvestmentWithOutST)
                                objFreAlls(ctr - 1, k).FundValueForRGFYieldScene2 = EBIParameters.GetRGFFundValue(ctr, k, 0, objFreAlls(ctr - 1, k).AmountAvailableForInvestmentWithOutST, objFreAlls(ctr - 1, k).RGFChargesForYieldScene2, objFreAlls(ctr - 1, k - 1).FundValueForRGFYieldScene2, dblMortalityChargeRate / dblTax, dblRGFChargeForYield2, dblSurrenderChargeRate, objFreAlls(0, 1).AmountAvailableForInvestmentWithOutST)

                            End If
                        End If
                    End If
                End If
                'END----------------------------------------------------------

                'START--------------------------------------------------------
                'NET FUND VALUE
                objFreAlls(ctr - 1, k).FundValueScene1 = objFreAlls(ctr - 1, k).FundValueForFXorLCScene1 + objFreAlls(ctr - 1, k).FundValueForRGFScene1
                ' The combined fund value is the FX/LC part plus the RGF part. The next month, the
                ' surrender value and the yearly row all read this sum.
                objFreAlls(ctr - 1, k).FundValueScene2 = objFreAlls(ctr - 1, k).FundValueForFXorLCScene2 + objFreAlls(ctr - 1, k).FundValueForRGFScene2

                If EbiInput.RequiredYield Then
                    ' The yield-track combined value is built the same way from its own two parts;
                    ' the IRR's closing flow ends up being taken from it.
                    objFreAlls(ctr - 1, k).FundValueForYieldScene1 = objFreAlls(ctr - 1, k).FundValueForFXorLCYieldScene1 + objFreAlls(ctr - 1, k).FundValueForRGFYieldScene1
                    objFreAlls(ctr - 1, k).FundValueForYieldScene2 = objFreAlls(ctr - 1, k).FundValueForFXorLCYieldScene2 + objFreAlls(ctr - 1, k).FundValueForRGFYieldScene2
                End If
                'END----------------------------------------------------------

                'START--------------------------------------------------------
                'NET FUND VALUE
                'ADD FUND VALUE ON EVERY 5 THYEAR
                If k = 12 And ctr Mod 5 = 0 Then
                    ' In every 5th year, at month 12 only, 1.5% of the fund value is added: years
                    ' 5, 10, 15 and so on. A year-5 closing fund of 500000 gains 7500. The yield
                    ' track gets the same rate applied to its own value.
                    objFreAlls(ctr - 1, k).AdditionToFundScene1 = objFreAlls(ctr - 1, k).FundValueScene1 * 0.015
                    objFreAlls(ctr - 1, k).AdditionToFundScene2 = objFreAlls(ctr - 1, k).FundValueScene2 * 0.015

                    objFreAlls(ctr - 1, k).AdditionToFundSceneForYield1 = objFreAlls(ctr - 1, k).FundValueForYieldScene1 * 0.015
                    objFreAlls(ctr - 1, k).AdditionToFundSceneForYield2 = objFreAlls(ctr - 1, k).FundValueForYieldScene2 * 0.015
                Else
                    ' In all other months no addition is made to the scenario funds.
                    objFreAlls(ctr - 1, k).AdditionToFundScene1 = 0
                    objFreAlls(ctr - 1, k).AdditionToFundScene2 = 0
                End If
                ' The addition is applied after all charges, so it lands in the closing value that
                ' month 1 of the next year starts from.
                objFreAlls(ctr - 1, k).FundValueScene1 = objFreAlls(ctr - 1, k).FundValueScene1 + objFreAlls(ctr - 1, k).AdditionToFundScene1
                objFreAlls(ctr - 1, k).FundValueScene2 = objFreAlls(ctr - 1, k).FundValueScene2 + objFreAlls(ctr - 1, k).AdditionToFundScene2

                If EbiInput.RequiredYield Then
                    ' The yield-track addition goes into the closing yield value that the IRR
                    ' uses.
                    objFreAlls(ctr - 1, k).FundValueForYieldScene1 = objFreAlls(ctr - 1, k).FundValueForYieldScene1 + objFreAlls(ctr - 1, k).AdditionToFundSceneForYield1
                    objFreAlls(ctr - 1, k).FundValueForYieldScene2 = objFreAlls(ctr - 1, k).FundValueForYieldScene2 + objFreAlls(ctr - 1, k).AdditionToFundSceneForYield2

                End If
                'END--------------------------------------------------------


                'START--------------------------------------------------------
                'SURRENDER VALUE
                If k Mod 12 = 0 Then
                    ' At month 12 the surrender factor for the next year (ctr + 1) is used,
                    ' because the value stands at the end of the year; year 3 month 12 uses the
                    ' year-4 factor.
                    objFreAlls(ctr - 1, k).SurrenderValueScene1 = EBIParameters.GetSurrenderValueNoDiv(objFreAlls(ctr - 1, k).FundValueScene1, ctr + 1, ebi.getSurrenderValueForEP2(ctr + 1))
                    objFreAlls(ctr - 1, k).SurrenderValueScene2 = EBIParameters.GetSurrenderValueNoDiv(objFreAlls(ctr - 1, k).FundValueScene2, ctr + 1, ebi.getSurrenderValueForEP2(ctr + 1))

                Else
                    ' Months 1 to 11 use the current year's surrender factor.
                    objFreAlls(ctr - 1, k).SurrenderValueScene1 = EBIParameters.GetSurrenderValueNoDiv(objFreAlls(ctr - 1, k).FundValueScene1, ctr, ebi.getSurrenderValueForEP2(ctr))
                    objFreAlls(ctr - 1, k).SurrenderValueScene2 = EBIParameters.GetSurrenderValueNoDiv(objFreAlls(ctr - 1, k).FundValueScene2, ctr, ebi.getSurrenderValueForEP2(ctr))

                End If
                If EbiInput.RequiredYield Then
                    ' Overwritten every month, so after the loops these hold the yield values of
                    ' the last month of the last year, which become the closing cash flow for the
                    ' IRR.
                    dblFundValueAtYieldScene1 = objFreAlls(ctr - 1, k).FundValueForYieldScene1
                    dblFundValueAtYieldScene2 = objFreAlls(ctr - 1, k).FundValueForYieldScene2

                End If
                'END----------------------------------------------------------



                'START--------------------------------------------------------
                'Death BENIFIT
                objFreAlls(ctr - 1, k).DeathBenefitScene1 = objFreAlls(ctr - 1, k).FundValueScene1
                ' The death benefit shown here equals the fund value; EbiInput.DeathBenefit is
                ' written to the table separately.
                objFreAlls(ctr - 1, k).DeathBenefitScene2 = objFreAlls(ctr - 1, k).FundValueScene2

                'END----------------------------------------------------------

                obj(ctr - 1).AnnualPremium = obj(ctr - 1).AnnualPremium + objFreAlls(ctr - 1, k).AnnualPremium
                ' Flow fields (premium, charges, service tax, additions, commission) are summed
                ' over the 12 months into the yearly row.
                obj(ctr - 1).PremiumAllocationCharge = obj(ctr - 1).PremiumAllocationCharge + objFreAlls(ctr - 1, k).PremiumAllocationCharge
                obj(ctr - 1).AmountAvailableForInvestment = obj(ctr - 1).AmountAvailableForInvestment + objFreAlls(ctr - 1, k).AmountAvailableForInvestment
                obj(ctr - 1).PolicyAdminCharge = obj(ctr - 1).PolicyAdminCharge + objFreAlls(ctr - 1, k).PolicyAdminCharge
                obj(ctr - 1).Servicetax1 = obj(ctr - 1).Servicetax1 + objFreAlls(ctr - 1, k).Servicetax1
                obj(ctr - 1).Servicetax2 = obj(ctr - 1).Servicetax2 + objFreAlls(ctr - 1, k).Servicetax2
                obj(ctr - 1).MortalityChargeScene1 = obj(ctr - 1).MortalityChargeScene1 + objFreAlls(ctr - 1, k).MortalityChargeScene1
                obj(ctr - 1).MortalityChargeScene2 = obj(ctr - 1).MortalityChargeScene2 + objFreAlls(ctr - 1, k).MortalityChargeScene2
                obj(ctr - 1).CostOfInvestmentGuaranteeScene1 = obj(ctr - 1).CostOfInvestmentGuaranteeScene1 + objFreAlls(ctr - 1, k).CostOfInvestmentGuaranteeScene1
                obj(ctr - 1).CostOfInvestmentGuaranteeScene2 = obj(ctr - 1).CostOfInvestmentGuaranteeScene2 + objFreAlls(ctr - 1, k).CostOfInvestmentGuaranteeScene2
                obj(ctr - 1).FundManagementChargeScene1 = obj(ctr - 1).FundManagementChargeScene1 + objFreAlls(ctr - 1, k).FundManagementChargeScene1
                obj(ctr - 1).FundManagementChargeScene2 = obj(ctr - 1).FundManagementChargeScene2 + objFreAlls(ctr - 1, k).FundManagementChargeScene2
                obj(ctr - 1).RGFChargesScene1 = obj(ctr - 1).RGFChargesScene1 + objFreAlls(ctr - 1, k).RGFChargesScene1
                obj(ctr - 1).RGFChargesScene2 = obj(ctr - 1).RGFChargesScene2 + objFreAlls(ctr - 1, k).RGFChargesScene2
                obj(ctr - 1).TotalChargeScene1 = obj(ctr - 1).TotalChargeScene1 + objFreAlls(ctr - 1, k).TotalChargeScene1
                obj(ctr - 1).TotalChargeScene2 = obj(ctr - 1).TotalChargeScene2 + objFreAlls(ctr - 1, k).TotalChargeScene2
                obj(ctr - 1).AdditionToFundScene1 = obj(ctr - 1).AdditionToFundScene1 + objFreAlls(ctr - 1, k).AdditionToFundScene1
                obj(ctr - 1).AdditionToFundScene2 = obj(ctr - 1).AdditionToFundScene2 + objFreAlls(ctr - 1, k).AdditionToFundScene2

                ' Value fields are overwritten every month, so the yearly row ends up with the
                ' month-12 figures.
                obj(ctr - 1).FundValueScene1 = objFreAlls(ctr - 1, k).FundValueScene1
                obj(ctr - 1).FundValueScene2 = objFreAlls(ctr - 1, k).FundValueScene2
                obj(ctr - 1).FundValueForYieldScene1 = objFreAlls(ctr - 1, k).FundValueForYieldScene1
                obj(ctr - 1).FundValueForYieldScene2 = objFreAlls(ctr - 1, k).FundValueForYieldScene2

                ' The surrender values kept are therefore the month-12 ones, based on the next
                ' year's factor.
                obj(ctr - 1).SurrenderValueScene1 = objFreAlls(ctr - 1, k).SurrenderValueScene1
                obj(ctr - 1).SurrenderValueScene2 = objFreAlls(ctr - 1, k).SurrenderValueScene2

                obj(ctr - 1).DeathBenefitScene1 = objFreAlls(ctr - 1, k).DeathBenefitScene1
                obj(ctr - 1).DeathBenefitScene2 = objFreAlls(ctr - 1, k).DeathBenefitScene2

                obj(ctr - 1).AgentCommisiondScene1 = obj(ctr - 1).AgentCommisiondScene1 + objFreAlls(ctr - 1, k).AgentCommisiondScene1
                obj(ctr - 1).AgentCommisiondScene2 = obj(ctr - 1).AgentCommisiondScene2 + objFreAlls(ctr - 1, k).AgentCommisiondScene2

                ' The cash-flow slot for (year, month) is (ctr - 1)*12 + k - 1; year 2 month 3 is
                ' slot 14. Premiums are paid in, so they enter as negative amounts.
                arrCFS((ctr - 1) * 12 + k - 1) = 0
                arrCFS((ctr - 1) * 12 + k - 1) = -1 * objFreAlls(ctr - 1, k).AnnualPremium
            Next

            ' Yearly tidy-up after month 12. The allocation charge is rounded first, and the
            ' investable amount is then re-derived as annual premium minus that rounded charge,
            ' replacing the monthly sum so the row stays consistent.
            obj(ctr - 1).PremiumAllocationCharge = System.Math.Round(obj(ctr - 1).PremiumAllocationCharge)
            obj(ctr - 1).AmountAvailableForInvestment = obj(ctr - 1).AnnualPremium - obj(ctr - 1).PremiumAllocationCharge
            ' Mortality and guarantee totals are reported with dblTax divided out, and fund
            ' charges with the blended factor divided out, each rounded to whole units.
            obj(ctr - 1).MortalityChargeScene1 = System.Math.Round(obj(ctr - 1).MortalityChargeScene1 / dblTax)
            obj(ctr - 1).MortalityChargeScene2 = System.Math.Round(obj(ctr - 1).MortalityChargeScene2 / dblTax)
            obj(ctr - 1).PolicyAdminCharge = System.Math.Round(obj(ctr - 1).PolicyAdminCharge)
            obj(ctr - 1).CostOfInvestmentGuaranteeScene1 = System.Math.Round(obj(ctr - 1).CostOfInvestmentGuaranteeScene1 / dblTax)
            obj(ctr - 1).CostOfInvestmentGuaranteeScene2 = System.Math.Round(obj(ctr - 1).CostOfInvestmentGuaranteeScene2 / dblTax)

            obj(ctr - 1).FundManagementChargeScene1 = System.Math.Round(obj(ctr - 1).FundManagementChargeScene1 / dblTotalServiceTax)
            obj(ctr - 1).FundManagementChargeScene2 = System.Math.Round(obj(ctr - 1).FundManagementChargeScene2 / dblTotalServiceTax)

            ' Additions are rounded before the fund-before-charges figure uses them.
            obj(ctr - 1).AdditionToFundScene1 = System.Math.Round(obj(ctr - 1).AdditionToFundScene1)
            obj(ctr - 1).AdditionToFundScene2 = System.Math.Round(obj(ctr - 1).AdditionToFundScene2)
            ' The fund before charges is rebuilt from the closing fund value by adding back the
            ' year's net fund charge and guarantee cost and removing the addition: 100000 + 1200 +
            ' 200 - 0 = 101400.
            obj(ctr - 1).FundBeforeFMCScene1 = System.Math.Round(obj(ctr - 1).FundValueScene1 + obj(ctr - 1).FundManagementChargeScene1 + obj(ctr - 1).CostOfInvestmentGuaranteeScene1 - obj(ctr - 1).AdditionToFundScene1)
            obj(ctr - 1).FundBeforeFMCScene2 = System.Math.Round(obj(ctr - 1).FundValueScene2 + obj(ctr - 1).FundManagementChargeScene2 + obj(ctr - 1).CostOfInvestmentGuaranteeScene2 - obj(ctr - 1).AdditionToFundScene2)
            ' Service tax totals are rounded last; the fund-before-charges figure does not use
            ' them.
            obj(ctr - 1).Servicetax1 = System.Math.Round(obj(ctr - 1).Servicetax1)
            obj(ctr - 1).Servicetax2 = System.Math.Round(obj(ctr - 1).Servicetax2)

        Next
        ' After the For loops, ctr is Term + 1 and k is 13, so ctr - 2 is the last year's index
        ' and (ctr - 2)*12 + k - 1 = Term*12, the spare last cash-flow slot. The closing yield
        ' fund value goes there as the positive inflow.
        If EbiInput.RequiredYield Then
            arrCFS((ctr - 2) * 12 + k - 1) = dblFundValueAtYieldScene1
            ' IRR over the monthly flows gives a monthly rate, which is compounded to an annual
            ' percentage: a monthly 0.005 gives (1.005^12 - 1)*100 ≈ 6.17. The yield is stored on
            ' the last year's row.
            obj(ctr - 2).YieldScene1 = ((System.Math.Pow((1 + IRR(arrCFS, 0.0#)), 12) - 1) * 100)
            dblYieldScene1 = obj(ctr - 2).YieldScene1
            ' The same array is reused for scenario 2 by overwriting only the closing slot, since
            ' the premium slots are the same for both scenarios.
            arrCFS((ctr - 2) * 12 + k - 1) = dblFundValueAtYieldScene2
            obj(ctr - 2).YieldScene2 = ((System.Math.Pow((1 + IRR(arrCFS, 0.0#)), 12) - 1) * 100)
            dblYieldScene2 = obj(ctr - 2).YieldScene2
        End If
        'Annuity factors
        If EbiInput.Gender = 2 Then 'Female
            ' Prices the annuity on each scenario's final-year fund value at age Age + Term - 1
            ' (ctr + Age - 2 with ctr = Term + 1). Scenario 1 goes to dAnnuEBI10_EP2 and scenario
            ' 2 to dAnnuEBI6_EP2. Gender is passed through, and dAnnuityValue_EP2 is left holding
            ' the scenario 2 result.
            dAnnuityValue_EP2 = ebi.getAnnuity(iRepricingYears_EP2, EbiInput.PensionMode, EbiInput.PensionType, (ctr + EbiInput.Age - 2), EbiInput.SpouseAge, obj(ctr - 2).FundValueScene1, EbiInput.Term, EbiInput.PremiumAmount, EbiInput.Gender)
            dAnnuEBI10_EP2 = dAnnuityValue_EP2
            dAnnuityValue_EP2 = ebi.getAnnuity(iRepricingYears_EP2, EbiInput.PensionMode, EbiInput.PensionType, (ctr + EbiInput.Age - 2), EbiInput.SpouseAge, obj(ctr - 2).FundValueScene2, EbiInput.Term, EbiInput.PremiumAmount, EbiInput.Gender)
            dAnnuEBI6_EP2 = dAnnuityValue_EP2
        Else
            ' The same two getAnnuity calls and assignments as in the other branch.
            dAnnuityValue_EP2 = ebi.getAnnuity(iRepricingYears_EP2, EbiInput.PensionMode, EbiInput.PensionType, (ctr + EbiInput.Age - 2), EbiInput.SpouseAge, obj(ctr - 2).FundValueScene1, EbiInput.Term, EbiInput.PremiumAmount, EbiInput.Gender)
            dAnnuEBI10_EP2 = dAnnuityValue_EP2
            dAnnuityValue_EP2 = ebi.getAnnuity(iRepricingYears_EP2, EbiInput.PensionMode, EbiInput.PensionType, (ctr + EbiInput.Age - 2), EbiInput.SpouseAge, obj(ctr - 2).FundValueScene2, EbiInput.Term, EbiInput.PremiumAmount, EbiInput.Gender)
            dAnnuEBI6_EP2 = dAnnuityValue_EP2
        End If
        ' Each yearly row gets its own Round before it is written out.
        For Each objr As EBIOutputParameters In obj
            objr.Round()
        Next
        ' Each year writes two EP2 rows, scenario 2 first and then scenario 1. The value 6 or 10
        ' and the '2' or '1' tag near the end mark which scenario a row holds.
        For ctr = 1 To EbiInput.Term
            'runing a loop for loadin db with data from en arraylist
            strSQL(0) = ""

            ' Values are positional with no column list, so their order must match the EP2 table's
            ' column order. Most values are quoted as text, but the commission is inserted
            ' unquoted.
            strSQL(0) = "Insert into EP2"
            ' The premium column is AnnualPremium plus TopUp; TopUp is not assigned anywhere in
            ' this method.
            strSQL(0) += " values('" & obj(ctr - 1).Year & "','" & EbiInput.Age & "','" & (obj(ctr - 1).AnnualPremium + obj(ctr - 1).TopUp) & "',"
            strSQL(0) += " '" & obj(ctr - 1).TopUp & "','" & obj(ctr - 1).PremiumAllocationCharge & "', '" & obj(ctr - 1).PolicyAdminCharge & "',"
            ' The investable amount appears twice in the row, once after the admin charge and
            ' again after the fund charge.
            strSQL(0) += " '" & obj(ctr - 1).AmountAvailableForInvestment & "','" & obj(ctr - 1).MortalityChargeScene2 & "', '" & EbiInput.DeathBenefit & "',"
            strSQL(0) += " '" & obj(ctr - 1).CostOfInvestmentGuaranteeScene2 & "','" & obj(ctr - 1).FundManagementChargeScene2 & "', '" & obj(ctr - 1).AmountAvailableForInvestment & "',"
            strSQL(0) += " '" & obj(ctr - 1).Servicetax2 & "','" & obj(ctr - 1).AdditionToFundScene2 & "', '" & obj(ctr - 1).FundBeforeFMCScene2 & "',"
            strSQL(0) += " '" & obj(ctr - 1).FundValueScene2 & "','" & obj(ctr - 1).SurrenderValueScene2 & "', '" & obj(ctr - 1).DeathBenefitScene2 & "',"
            ' Names and the sales channel have single quotes doubled so they stay inside their SQL
            ' string literals; the other values are concatenated as they are.
            strSQL(0) += " '" & Replace(EbiInput.FirstName, "'", "''") & " " & Replace(EbiInput.LastName, "'", "''") & "','" & EbiInput.Term & "', 'Pension " & Fund1 & "',"
            strSQL(0) += " 'Pension " & Fund2 & "','Pension " & Fund3 & "', 'Pension " & Fund4 & "',"
            strSQL(0) += " 'Pension " & Fund5 & "','Pension " & Fund6 & "', 'Pension " & Fund7 & "',"
            ' The scenario 2 row carries 6, dblYieldScene2, and dAnnuEBI6_EP2 written twice.
            strSQL(0) += " '" & 6 & "','" & dblYieldScene2 & "', '" & sAnnuOpt1_EP2 & "',"
            strSQL(0) += " '" & dAnnuEBI6_EP2 & "','" & sFreqPen_EP2 & "', '" & dAnnuEBI6_EP2 & "',"
            strSQL(0) += " '" & sPensionPer_EP2 & "','" & sFreqPen_EP2 & "', '" & EbiInput.PremiumPaymentFrequencyDesc & "',"
            ' Strategy is written as Trigger or Fixed and RGF as Yes or No, followed by the
            ' scenario tag and the scenario 2 commission.
            strSQL(0) += " '" & EbiInput.ModalPremium & "','" & EbiInput.DeathBenefit & "','" _
                & EbiInput.PremiumPaymentTerm & "','" _
                & IIf(EbiInput.PortfolioStratery = 0, "Trigger", "Fixed") & "','" _
                & IIf(EbiInput.RGF, "Yes", "No") & "','2'," & obj(ctr - 1).AgentCommisiondScene2 & ",'" & Replace(cmbSalesChannel.Text, "'", "''") & "')"


            ' strSQL is passed as an array with only element 0 set. It is cleared and rebuilt
            ' before the next insert.
            objDB.ExecuteNonSql(strSQL)

            strSQL(0) = ""

            ' The scenario 1 row mirrors the one above, using the Scene1 fields, the value 10,
            ' dblYieldScene1, dAnnuEBI10_EP2, the '1' tag and the scenario 1 commission.
            strSQL(0) = "Insert into EP2"
            strSQL(0) += " values('" & obj(ctr - 1).Year & "','" & EbiInput.Age & "','" & (obj(ctr - 1).AnnualPremium + obj(ctr - 1).TopUp) & "',"
            strSQL(0) += " '" & obj(ctr - 1).TopUp & "','" & obj(ctr - 1).PremiumAllocationCharge & "', '" & obj(ctr - 1).PolicyAdminCharge & "',"
            strSQL(0) += " '" & obj(ctr - 1).AmountAvailableForInvestment & "','" & obj(ctr - 1).MortalityChargeScene1 & "', '" & EbiInput.DeathBenefit & "',"
            strSQL(0) += " '" & obj(ctr - 1).CostOfInvestmentGuaranteeScene1 & "','" & obj(ctr - 1).FundManagementChargeScene1 & "', '" & obj(ctr - 1).AmountAvailableForInvestment & "',"
            strSQL(0) += " '" & obj(ctr - 1).Servicetax1 & "','" & obj(ctr - 1).AdditionToFundScene1 & "', '" & obj(ctr - 1).FundBeforeFMCScene1 & "',"
            strSQL(0) += " '" & obj(ctr - 1).FundValueScene1 & "','" & obj(ctr - 1).SurrenderValueScene1 & "', '" & obj(ctr - 1).DeathBenefitScene1 & "',"
            strSQL(0) += " '" & Replace(EbiInput.FirstName, "'", "''") & " " & Replace(EbiInput.LastName, "'", "''") & "','" & EbiInput.Term & "', 'Pension " & Fund1 & "',"
            strSQL(0) += " 'Pension " & Fund2 & "','Pension " & Fund3 & "', 'Pension " & Fund4 & "',"
            strSQL(0) += " 'Pension " & Fund5 & "','Pension " & Fund6 & "', 'Pension " & Fund7 & "',"
            strSQL(0) += " '" & 10 & "','" & dblYieldScene1 & "', '" & sAnnuOpt1_EP2 & "',"
            strSQL(0) += " '" & dAnnuEBI10_EP2 & "','" & sFreqPen_EP2 & "', '" & dAnnuEBI10_EP2 & "',"
            strSQL(0) += " '" & sPensionPer_EP2 & "','" & sFreqPen_EP2 & "', '" & EbiInput.PremiumPaymentFrequencyDesc & "',"
            strSQL(0) += " '" & EbiInput.ModalPremium & "','" & EbiInput.DeathBenefit & "','" & EbiInput.PremiumPaymentTerm _
                & "','" _
                & IIf(EbiInput.PortfolioStratery = 0, "Trigger", "Fixed") & "','" _
                & IIf(EbiInput.RGF, "Yes", "No") & "','1'," & obj(ctr - 1).AgentCommisiondScene1 & ",'" & Replace(cmbSalesChannel.Text, "'", "''") & "')"

            ' Two inserts per year give 2*Term rows for the policy, for example 40 for a 20-year
            ' term.
            objDB.ExecuteNonSql(strSQL)
        Next
    End Sub
End Class
