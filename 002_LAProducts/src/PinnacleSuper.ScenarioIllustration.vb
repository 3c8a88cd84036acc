Partial Public Class PinnacleSuper
    Inherits Product

    ''' <summary>
    ''' Projects the policy month by month for EbiInput.Term years, then writes two rows per year. A
    ''' first pass splits each year's premium across five fund groups. A second pass, for each
    ''' month, deducts allocation, admin and mortality charges, grows each group by a scenario
    ''' factor, deducts fund charges and sums the groups into a fund value. Two scenarios (suffix
    ''' 1/Plan1/FUND1 and 2/Plan2/FUND2) are driven apart only by their growth factors, and each
    ''' also keeps a Yield path built from untaxed amounts. Monthly results roll into yearly
    ''' records, two IRRs are taken from the Yield fund values, and both scenarios are inserted.
    ''' </summary>
    Private Sub EBI_Generate_Scenario_PINSUP()
        ' Both money-market pairs are filled from MoneyMarketPCT alone: 0.0075 for the fund charge
        ' and 0 for the yield part. When MoneyMarketPCT is 0 they keep VB's default Double value
        ' of 0, so the derived monthly rate is 1 - 1^(365/12) = 0, the split is skipped and the
        ' money-market fund charge is 0 all through the projection.
        Dim dblProRataAnnualChargeForMoneyMarketPlan1 As Double, dblProRataAnnualChargeForMoneyMarket As Double
        Dim dblProRataAnnualChargeForMoneyMarketPlan1_YIELD As Double, dblProRataAnnualChargeForMoneyMarket_YIELD As Double
        Dim dblAnnualCharge1MoneyMarketNAV As Double, dblAnnualCharge2MoneyMarketNAV As Double
        Dim dblAnnualCharge1MoneyMarketNAV2 As Double, dblAnnualCharge2MoneyMarketNAV2 As Double
        Dim dblNaVAnnualChargeNav As Double, dblNaVAnnualChargeNav2 As Double
        ' intYear and intMonth are also read after both loops have finished. VB leaves a For
        ' counter one step past its end, so at that point they hold Term + 1 and 13, and the IRR
        ' code relies on those values to address the last cash-flow slot.
        Dim intYear, intMonth, intCount As Integer
        Dim dblTopUpComm As Double
        Dim dblTotalInvestedAmountInRegularFund As Double, dblTotalInvestedAmountInRegularFund1 As Double
        ' Base annual rates are 0.0135 for the fund charge and 0.001 for the guarantee charge, so
        ' dblTotalChargeRate is 0.0145 before any tax gross-up.
        Dim dblFundChargeRate As Double, dblGuaranteeChargeRate As Double, dblTotalChargeRate As Double
        Dim dblFundChargeRateWithTax As Double, dblTotalChargeRateWithTax As Double, dblFundChargeRateWithoutTax As Double
        Dim dblProRataAnnualChargeForHighNav As Double, dblProRataAnnualChargeForHighNavForYield As Double
        Dim dbl_HighNAVAnnualCharges As Double, dbl_HighNAVFELCharges As Double
        Dim dblAnnualChargeOtherFund1 As Double, dblAnnualChargeOtherFund2 As Double
        Dim dblAnnualCharge1Yield As Double, dblAnnualCharge2Yield As Double
        Dim dblNAV_Annualcharges As Double
        ' These are the monthly growth multipliers of the two scenarios. Every scenario-1 fund
        ' value is multiplied by FRDFactorForFund each month and every scenario-2 value by
        ' FRDFactorForFundRGF5, whatever the fund group. The closing-NAV formulas repeat the same
        ' two numbers as literals, so a change to one place must be matched in the other.
        Dim FRDFactorForFund As Double, FRDFactorForFundRGF5 As Double
        ' These hold monthly deduction rates made from annual rates by 1 - (1 - annual / 365) ^
        ' (365 / 12), which is a daily decrement compounded over an average month. VB's / operator
        ' is floating division, so the exponent is 30.4167 and not 30.
        Dim InterestRateForAnnualChargesOnUnits As Double, InterestRateForAnnualChargesOnUnits2 As Double
        Dim InterestRateForAnnualChargesOnOtherFunds As Double, InterestRateForAnnualChargesOnUnitsHighNAV As Double
        Dim InterestRateForAnnualChargesOnUnitsForYield As Double, InterestRateForAnnualChargesOnUnitsHighNAVFund As Double
        Dim dblAllocatedPremiumForMoneyMarketFV1 As Double, dblInvestmentForMoneyMarketFV1 As Double
        Dim dblAllocatedPremiumForHighNavFV1 As Double, dblInvestmentForHighNavFV1 As Double
        Dim dblAllocatedPremiumForHighNavFV2 As Double, dblInvestmentForHighNavFV2 As Double
        Dim dblAllocatedPremiumForRGF10FV1 As Double, dblInvestmentForRGF10FV1 As Double
        Dim dblAllocatedPremiumForRGF5FV1 As Double, dblInvestmentForRGF5FV1 As Double
        ' dblSumAtRIsk1 and dblSumAtRIsk2 first hold the sum at risk. They are then overwritten
        ' with the mortality charge computed from it, and the monthly service-tax total later
        ' reads them in that second meaning.
        Dim dblSumAtRIsk1 As Double, dblSumAtRIsk2 As Double, dblSumAssured As Double
        Dim dblRGF5FV1 As Double, dblRGF5FV2 As Double
        Dim dblTopUpForDB As Double, dblTopUpForAmt As Double, dblVestingYearly As Double, dblTotalRegFund As Double, dblOtherFund As Double
        Dim dblffundChargeNAVHigh As Double, dblffundChargeNAVHighYield As Double
        Dim dblProRataAnnualChargeForHighNavPlan1 As Double, dblProRataAnnualChargeForHighNavForPlan1Yield As Double
        Dim dblNAVAnnualCharge5 As Double
        ' Despite its name, dbl_RGF5AnnualCharges is set to the combined RGF5 and RGF10
        ' percentage. It serves as a weight when the RGF share is mixed with the other-funds share
        ' of the second allocation.
        Dim dblTotalHighNav As Double, dblTotalHighNavForYield As Double, dblFund10 As Double, dblFund5 As Double, dbl_RGF5AnnualCharges As Double
        Dim dblPolicyAdminCharge As Double, dbl_PremiumAllocationCharge As Double, dbl_PremiumAllocationCharge1 As Double, dblPremiumAllocationRate As Double
        Dim dbl_RGFYielddAnnualCharges As Double, dblProRataAnnualChargeForRGF5ForYield As Double
        Dim dblAnnualCharge1 As Double, dblAnnualCharge2 As Double, dblTotalRGFPCT As Double
        ' ServiceTaxFactor follows the not-applicable flag and is either 1.1236 or 1.0.
        ' ServiceTaxRate and ServiceTaxMultiplier are fixed at 0.1236 and 1.1236 and are applied
        ' to fund-level charges whichever way the flag is set.
        Dim ServiceTaxFactor As Double, ServiceTaxPercentOfFundValRiders As Double, ServiceTaxRate As Double, ServiceTaxMultiplier As Double
        Dim dblinterestRate As Double
        Dim NAVClosingRGF5 As Double, NAVClosingRGF10 As Double
        Dim tempIRR1 As Double, tempIRR2 As Double
        Dim dblCommissionScenario2 As Double
        ' These hold the RGF5 amounts leaving that fund in the first month of year 6, one per
        ' scenario for the main and Yield paths. They are reset to zero every month, so any other
        ' month carries no transfer.
        Dim dblRGF5Transfer_FUND1 As Double, dblRGF5Transfer_FUND2 As Double, dblRGF5TransferYield_FUND1 As Double, dblRGF5TransferYield_FUND2 As Double
        'Money market fund
        Dim dblLNVForMoneyMarketFund_FUND1 As Double, dblLNVForMoneyMarketFund_FUND2 As Double
        ' Each fund group repeats one naming pattern. LNV is the group's share of the month's
        ' taxed mortality plus admin deduction on the main path, and PD is its share of the
        ' pre-tax admin charge alone on the Yield path. After those come the guarantee charge,
        ' fund management charge, service tax and closing value, each held for scenario 1 and 2
        ' and for the main and Yield paths.
        Dim dblPDForMoneyMarketFund_FUND1 As Double, dblPDForMoneyMarketFund_FUND2 As Double
        Dim dblGuaranteeChargeMoneyMarket_FUND1 As Double, dblGuaranteeChargeMoneyMarket_FUND2 As Double
        Dim dblGuaranteeChargeMoneyMarketYield_FUND1 As Double, dblGuaranteeChargeMoneyMarketYield_FUND2 As Double
        Dim dblFMCForMoneyMarket_FUND1 As Double, dblFMCForMoneyMarket_FUND2 As Double
        Dim dblFMCForMoneyMarketYield_FUND1 As Double, dblFMCForMoneyMarketYield_FUND2 As Double
        Dim dblServiceTaxOnMoneyMarket_FUND1 As Double, dblServiceTaxOnMoneyMarket_FUND2 As Double
        Dim dblServiceTaxOnMoneyMarketYield_FUND1 As Double, dblServiceTaxOnMoneyMarketYield_FUND2 As Double
        Dim dblFundValueMoneyMarket_FUND1 As Double, dblFundValueMoneyMarket_FUND2 As Double
        Dim dblFundValueMoneyMarketYield_FUND1 As Double, dblFundValueMoneyMarketYield_FUND2 As Double
        'High NAV fund
        Dim dblLNVForHighNAV_FUND1 As Double, dblLNVForHighNAV_FUND2 As Double
        Dim dblPDForHighNAV_FUND1 As Double, dblPDForHighNAV_FUND2 As Double
        Dim dblGuaranteeChargeHighNAV_FUND1 As Double, dblGuaranteeChargeHighNAV_FUND2 As Double
        Dim dblGuaranteeChargeHighNAVYield_FUND1 As Double, dblGuaranteeChargeHighNAVYield_FUND2 As Double
        Dim dblFMCForHighNAV_FUND1 As Double, dblFMCForHighNAV_FUND2 As Double
        Dim dblFMCForHighNAVYield_FUND1 As Double, dblFMCForHighNAVYield_FUND2 As Double
        Dim dblServiceTaxOnHighNAV_FUND1 As Double, dblServiceTaxOnHighNAV_FUND2 As Double
        Dim dblServiceTaxOnHighNAVYield_FUND1 As Double, dblServiceTaxOnHighNAVYield_FUND2 As Double
        Dim dblFundValueHighNAV_FUND1 As Double, dblFundValueHighNAV_FUND2 As Double
        Dim dblFundValueHighNAVYield_FUND1 As Double, dblFundValueHighNAVYield_FUND2 As Double
        'Other funds
        Dim dblOpening_NAVforOtherFund_FUND1 As Double
        Dim dblLNVForOtherFund_FUND1 As Double, dblLNVForOtherFund_FUND2 As Double
        Dim dblPDForOtherFund_FUND1 As Double, dblPDForOtherFund_FUND2 As Double
        Dim dblGuaranteeChargeOtherFund_FUND1 As Double, dblGuaranteeChargeOtherFund_FUND2 As Double
        Dim dblGuaranteeChargeOtherFundYield_FUND1 As Double, dblGuaranteeChargeOtherFundYield_FUND2 As Double
        Dim dblFMCForOtherFund_FUND1 As Double, dblFMCForOtherFund_FUND2 As Double
        Dim dblFMCForOtherFundYield_FUND1 As Double, dblFMCForOtherFundYield_FUND2 As Double
        Dim dblServiceTaxOnOtherFund_FUND1 As Double, dblServiceTaxOnOtherFund_FUND2 As Double
        Dim dblServiceTaxOnOtherFundYield_FUND1 As Double, dblServiceTaxOnOtherFundYield_FUND2 As Double
        Dim dblFundValueOtherFund_FUND1 As Double, dblFundValueOtherFund_FUND2 As Double
        Dim dblFundValueOtherFundYield_FUND1 As Double, dblFundValueOtherFundYield_FUND2 As Double
        Dim dblOtherFundPCT As Double
        'RGF10 fund
        Dim dblLNVForRGF10_Plan1 As Double, dblLNVForRGF10_Plan2 As Double
        Dim dblPDForRGF10_Plan1 As Double, dblPDForRGF10_Plan2 As Double
        Dim dblGuaranteeChargeRGF10_Plan1 As Double, dblGuaranteeChargeRGF10_Plan2 As Double
        Dim dblGuaranteeChargeRGF10Yield_Plan1 As Double, dblGuaranteeChargeRGF10Yield_Plan2 As Double
        Dim dblFMCForRGF10_Plan1 As Double, dblFMCForRGF10_Plan2 As Double
        Dim dblFMCForRGF10Yield_Plan1 As Double, dblFMCForRGF10Yield_Plan2 As Double
        Dim dblFundValueRGF10_Plan1 As Double, dblFundValueRGF10_Plan2 As Double
        Dim dblFundValueRGF10Yield_Plan1 As Double, dblFundValueRGF10Yield_Plan2 As Double
        Dim dblServiceTaxOnRGF10_Plan1 As Double, dblServiceTaxOnRGF10_Plan2 As Double
        Dim dblServiceTaxOnRGF10Yield_Plan1 As Double, dblServiceTaxOnRGF10Yield_Plan2 As Double
        'RGF5 fund
        Dim dblLNVForRGF5_Plan1 As Double, dblLNVForRGF5_Plan2 As Double
        Dim dblPDForRGF5_Plan1 As Double, dblPDForRGF5_Plan2 As Double
        Dim dblGuaranteeChargeRGF5_Plan1 As Double, dblGuaranteeChargeRGF5_Plan2 As Double
        Dim dblGuaranteeChargeRGF5Yield_Plan1 As Double, dblGuaranteeChargeRGF5Yield_Plan2 As Double
        Dim dblFMCForRGF5_Plan1 As Double, dblFMCForRGF5_Plan2 As Double
        Dim dblFMCForRGF5Yield_Plan1 As Double, dblFMCForRGF5Yield_Plan2 As Double
        Dim dblFundValueRGF5_Plan1 As Double, dblFundValueRGF5_Plan2 As Double
        Dim dblFundValueRGF5Yield_Plan1 As Double, dblFundValueRGF5Yield_Plan2 As Double
        Dim dblServiceTaxOnRGF5_Plan1 As Double, dblServiceTaxOnRGF5_Plan2 As Double
        Dim dblServiceTaxOnRGF5Yield_Plan1 As Double, dblServiceTaxOnRGF5Yield_Plan2 As Double
        ' Holds the text written to every result row as the payment mode. It is chosen from the
        ' product code once the projection has finished.
        Dim strFundCode As String

        ' Holds one record per policy year at indices 0 to Term - 1. Each record receives the
        ' yearly sums of monthly flows and the year-end values, and both database rows for that
        ' year are built from it.
        Dim arrEBIOutputParameters(EbiInput.Term - 1) As EBIOutputParameters 'To output annual data
        ' Month records are indexed (year - 1, month) with months 1 to 12, and column 0 is never
        ' filled. Month 1 of a year reads column 12 of the year before, so years must be processed
        ' strictly in order.
        Dim arrsceEBIOutputParameters(EbiInput.Term - 1, 12) As EBIOutputParameters
        Dim objEBIParameters As New EBIParameters
        ' Holds per-year premium amounts by fund group, filled by the first loop. Column 0 is the
        ' year number, 1 is RGF5, 2 is RGF10, 3 is High NAV A/B/C, 4 is the
        ' Opportunity-to-Maximizer group treated as the other funds, and 5 is money market.
        ' arrMoneyMarketData is net of the taxed allocation charge, while arrMoneyMarketData1 is
        ' net of the untaxed charge and feeds the Yield path.
        Dim arrMoneyMarketData(EbiInput.Term - 1, 6) As Double
        Dim arrMoneyMarketData1(EbiInput.Term - 1, 6) As Double
        ' Holds the monthly cash flows for the IRR and has Term * 12 + 1 slots. Each month writes
        ' to slot (year - 1) * 12 + month - 1, and the extra final slot at Term * 12 receives the
        ' terminal fund value.
        Dim dblIRRCalculation(EbiInput.Term * 12) As Double

        dblRGF5FV1 = 0
        dblRGF5FV2 = 0
        dblSumAssured = 0
        dblFundChargeRate = 0.0135
        dblGuaranteeChargeRate = 0.001
        dblTotalChargeRate = dblFundChargeRate + dblGuaranteeChargeRate
        ServiceTaxFactor = 1.1236
        dblinterestRate = 0.02
        dblProRataAnnualChargeForRGF5ForYield = 0
        ' The class-level flag is copied into EbiInput so that the yearly rounding step near the
        ' end of the year loop tests the same value that chose the tax factors here.
        EbiInput.ServiceTaxNotApplicable = ServiceTaxNotApplicable
        ' When tax applies, charges are grossed up by 1.1236 and GetTax receives 1.1236 through
        ' ULIPTaxPercent. Otherwise both become 1.0, so allocation and admin charges carry no tax
        ' and dividing by ServiceTaxFactor later leaves them unchanged.
        ' ServiceTaxPercentOfFundValRiders gets the same value in both branches.
        If EbiInput.ServiceTaxNotApplicable = False Then
            ServiceTaxFactor = 1.1236
            ServiceTaxPercentOfFundValRiders = 0.001124388
            EbiInput.ULIPTaxPercent = ServiceTaxFactor
        Else
            ServiceTaxFactor = 1.0
            ServiceTaxPercentOfFundValRiders = 0.001124388
            EbiInput.ULIPTaxPercent = 1.0
        End If

        ' These are tax-inclusive and tax-free versions of the base rates. For example, 0.0135 *
        ' 1.1236 = 0.0151686 and 0.0145 * 1.1236 = 0.0162922 when tax applies.
        dblFundChargeRateWithTax = dblFundChargeRate * ServiceTaxFactor
        dblTotalChargeRateWithTax = dblTotalChargeRate * ServiceTaxFactor
        dblFundChargeRateWithoutTax = dblFundChargeRate

        dblOtherFund = 0
        dblSumAtRIsk1 = 0
        dblSumAtRIsk2 = 0
        dbl_PremiumAllocationCharge = 0
        dbl_PremiumAllocationCharge1 = 0
        dblPolicyAdminCharge = 0
        dblTotalInvestedAmountInRegularFund = 0
        dblTotalInvestedAmountInRegularFund1 = 0
        ' ServiceTaxRate is the tax part alone (1.1236 - 1) and ServiceTaxMultiplier is the full
        ' gross-up. Neither changes with the not-applicable flag, so fund-level taxes are still
        ' computed when that flag is set.
        ServiceTaxRate = 0.1236
        ServiceTaxMultiplier = 1.1236

        FRDFactorForFundRGF5 = 1.004867550565343
        FRDFactorForFund = 1.0079741404289038
        ' This converts the 1.35% annual fund charge to a monthly rate. 0.0135 / 365 is
        ' 0.000036986 per day, and compounding it over 30.4167 days gives about 0.001124 per
        ' month.
        InterestRateForAnnualChargesOnUnits = 1 - Math.Pow(1 - dblFundChargeRate / 365, 365 / 12)
        ' The same conversion for the 0.1% guarantee charge gives about 0.0000833 per month (0.001
        ' / 365 * 30.4167).
        InterestRateForAnnualChargesOnUnits2 = 1 - Math.Pow(1 - dblGuaranteeChargeRate / 365, 365 / 12)

        dblTopUpComm = 0
        dblTopUpForAmt = 0
        dblTopUpForDB = 0
        dblVestingYearly = 0
        dblTotalRegFund = 0
        dblAnnualCharge2 = 0
        dbl_RGFYielddAnnualCharges = 0
        dblAnnualCharge1 = 0
        InterestRateForAnnualChargesOnUnitsForYield = 0
        dblTotalRGFPCT = 0

        ' These are the vesting floors. At the end of year 5 and the end of year 10, the RGF5 and
        ' RGF10 closing NAVs are raised to at least these values.
        NAVClosingRGF5 = RGFFactor5
        NAVClosingRGF10 = RGFFactor10

        dbl_HighNAVAnnualCharges = 0
        dblAnnualChargeOtherFund2 = 0
        dblProRataAnnualChargeForHighNav = 0
        dblAnnualChargeOtherFund1 = 0
        dblNAV_Annualcharges = 0
        dblNAVAnnualCharge5 = 0
        dblffundChargeNAVHighYield = 0
        dblProRataAnnualChargeForHighNavForPlan1Yield = 0
        dblffundChargeNAVHigh = 0
        dblProRataAnnualChargeForHighNavPlan1 = 0
        InterestRateForAnnualChargesOnUnitsHighNAVFund = 0

        ' RGF rates are derived only when some premium goes to RGF5 or RGF10. Otherwise
        ' dblAnnualCharge1, dblAnnualCharge2 and the RGF monthly rate stay 0, and RGF NAVs grow by
        ' the scenario factor alone.
        dblTotalRGFPCT = EbiInput.RGF5PCT + EbiInput.RGF10PCT
        If dblTotalRGFPCT > 0 Then
            ' Both funds carry the same 0.25% and 1.25% rates, so the weighted averages come out
            ' at 0.0025 and 0.0125 for any split. For example, RGF5PCT 0.3 and RGF10PCT 0.2 give
            ' (0.3 * 0.0025 + 0.2 * 0.0025) / 0.5 = 0.0025.
            dblProRataAnnualChargeForRGF5ForYield = (EbiInput.RGF5PCT * 0.0025 + EbiInput.RGF10PCT * 0.0025) / (EbiInput.RGF5PCT + EbiInput.RGF10PCT)
            dbl_RGFYielddAnnualCharges = (EbiInput.RGF5PCT * 0.0125 + EbiInput.RGF10PCT * 0.0125) / (EbiInput.RGF5PCT + EbiInput.RGF10PCT)
            ' This is the combined monthly rate for 0.0025 + 0.0125 = 0.015 a year, about 0.00125
            ' per month. Grossed up by ServiceTaxFactor, the same rate is deducted in every
            ' main-path RGF closing NAV.
            InterestRateForAnnualChargesOnUnitsForYield = 1 - Math.Pow(1 - (dblProRataAnnualChargeForRGF5ForYield + dbl_RGFYielddAnnualCharges) / 365, 365 / 12)
            ' The monthly rate is split in proportion to the two annual parts. 0.0125 / 0.015 =
            ' 5/6 gives dblAnnualCharge1 of about 0.001042, the fund share that is also used alone
            ' in Yield-path NAVs. The remaining 1/6 gives dblAnnualCharge2 of about 0.000208, the
            ' guarantee share.
            dblAnnualCharge1 = dbl_RGFYielddAnnualCharges / (dblProRataAnnualChargeForRGF5ForYield + dbl_RGFYielddAnnualCharges) * InterestRateForAnnualChargesOnUnitsForYield
            dblAnnualCharge2 = dblProRataAnnualChargeForRGF5ForYield / (dblProRataAnnualChargeForRGF5ForYield + dbl_RGFYielddAnnualCharges) * InterestRateForAnnualChargesOnUnitsForYield
        End If

        dblTotalHighNav = 0
        dblTotalHighNavForYield = 0
        dblProRataAnnualChargeForHighNavForYield = 0
        dblAnnualCharge1Yield = 0
        dblFund10 = 0
        dblFund5 = 0

        dbl_RGF5AnnualCharges = EbiInput.RGF5PCT + EbiInput.RGF10PCT
        ' dblTotalHighNav is the first-allocation percentage of the Opportunity-to-Maximizer
        ' funds, and dblTotalHighNavForYield holds the same funds' second-allocation percentages.
        ' Both feed the other-funds rate.
        dblTotalHighNav = EbiInput.OpportunityPCT + EbiInput.MultiCapGrowthPCT + EbiInput.BluechipPCT + EbiInput.MultiCapBalPCT + EbiInput.IncomePCT + EbiInput.DynamicPEPCT + EbiInput.MaximizerPCT
        dblTotalHighNavForYield = EbiInput.OpportunityPCT2 + EbiInput.MultiCapGrowthPCT2 + EbiInput.BluechipPCT2 + EbiInput.MultiCapBalPCT2 + EbiInput.IncomePCT2 + EbiInput.DynamicPEPCT2 + EbiInput.MaximizerPCT2
        ' Every fund in the group carries 0.0135, so dblFund10 / dblTotalHighNav below is always
        ' 0.0135 whenever the total is positive. dblFund5 is the same product taken over the
        ' second-allocation percentages.
        dblFund10 = (EbiInput.OpportunityPCT + EbiInput.MultiCapGrowthPCT + EbiInput.BluechipPCT + EbiInput.MultiCapBalPCT + EbiInput.IncomePCT + EbiInput.DynamicPEPCT + EbiInput.MaximizerPCT) * 0.0135
        dblFund5 = (EbiInput.OpportunityPCT2 + EbiInput.MultiCapGrowthPCT2 + EbiInput.BluechipPCT2 + EbiInput.MultiCapBalPCT2 + EbiInput.IncomePCT2 + EbiInput.DynamicPEPCT2 + EbiInput.MaximizerPCT2) * 0.0135
        ' With no allocation to the group, the rate is set to 0.0135, but
        ' InterestRateForAnnualChargesOnOtherFunds and dblAnnualChargeOtherFund1 keep their
        ' default of 0. The other-funds fund charge is therefore zero in that case.
        If dblTotalHighNav = 0 Then
            dblProRataAnnualChargeForHighNav = 0.0135
        Else
            dblProRataAnnualChargeForHighNav = dblFund10 / dblTotalHighNav
            dbl_HighNAVAnnualCharges = 0
            ' dbl_HighNAVAnnualCharges is fixed at 0 here, so the whole monthly rate (about
            ' 0.001124 for 0.0135) goes to dblAnnualChargeOtherFund1 and dblAnnualChargeOtherFund2
            ' is 0. Only the first of these is used for the other-funds fund charge.
            InterestRateForAnnualChargesOnOtherFunds = 1 - Math.Pow(1 - (dbl_HighNAVAnnualCharges + dblProRataAnnualChargeForHighNav) / 365, 365 / 12)
            dblAnnualChargeOtherFund1 = dblProRataAnnualChargeForHighNav / (dbl_HighNAVAnnualCharges + dblProRataAnnualChargeForHighNav) * InterestRateForAnnualChargesOnOtherFunds
            dblAnnualChargeOtherFund2 = dbl_HighNAVAnnualCharges / (dbl_HighNAVAnnualCharges + dblProRataAnnualChargeForHighNav) * InterestRateForAnnualChargesOnOtherFunds
        End If
        ' This mixes dblFund5, weighted by the RGF share, with the group rate, weighted by the
        ' group's share of the RGF plus group percentages. If that combined weight is 0 while the
        ' second-allocation total is positive, the Double division yields NaN instead of raising
        ' an error.
        If (dblTotalHighNav + dblTotalHighNavForYield) = 0 Then
            dblProRataAnnualChargeForHighNavForYield = 0.0135
        Else
            ' Example: RGF 0.2, group 0.8 and no second-allocation funds give 0 * 0.2 + 0.0135 *
            ' 0.8 / 1.0 = 0.0108 as the mixed annual rate.
            dblProRataAnnualChargeForHighNavForYield = dblFund5 * (dbl_RGF5AnnualCharges / (dbl_RGF5AnnualCharges + dblTotalHighNav)) + dblProRataAnnualChargeForHighNav * (dblTotalHighNav / (dbl_RGF5AnnualCharges + dblTotalHighNav))
            dbl_HighNAVFELCharges = 0
            ' dbl_HighNAVFELCharges is 0, so dblAnnualCharge1Yield takes the whole monthly rate
            ' and dblAnnualCharge2Yield is 0.
            InterestRateForAnnualChargesOnUnitsHighNAV = 1 - Math.Pow(1 - (dbl_HighNAVFELCharges + dblProRataAnnualChargeForHighNavForYield) / 365, 365 / 12)
            dblAnnualCharge1Yield = dblProRataAnnualChargeForHighNavForYield / (dbl_HighNAVFELCharges + dblProRataAnnualChargeForHighNavForYield) * InterestRateForAnnualChargesOnUnitsHighNAV
            dblAnnualCharge2Yield = dbl_HighNAVFELCharges / (dbl_HighNAVFELCharges + dblProRataAnnualChargeForHighNavForYield) * InterestRateForAnnualChargesOnUnitsHighNAV
        End If

        ' High NAV A, B and C form a group separate from the other funds. Their charge rates are
        ' derived only when their combined percentage is positive and otherwise stay 0.
        dblNAVAnnualCharge5 = EbiInput.HighNAVAPCT + EbiInput.HighNAVBPCT + EbiInput.HighNAVCPCT
        If dblNAVAnnualCharge5 > 0 Then
            ' This is a weighted fund charge of 0.0135, 0.0135 and 0.0125 plus a flat 0.005 second
            ' part. For example, A 0.5 and C 0.5 give a fund charge of (0.5 * 0.0135 + 0.5 *
            ' 0.0125) / 1.0 = 0.013, with a yield part of 0.005.
            dblffundChargeNAVHigh = (EbiInput.HighNAVAPCT * 0.0135 + EbiInput.HighNAVBPCT * 0.0135 + EbiInput.HighNAVCPCT * 0.0125) / dblNAVAnnualCharge5
            dblffundChargeNAVHighYield = (EbiInput.HighNAVAPCT * 0.005 + EbiInput.HighNAVBPCT * 0.005 + EbiInput.HighNAVCPCT * 0.005) / dblNAVAnnualCharge5
        End If

        ' This is the monthly rate for the combined annual rate. For 0.013 + 0.005 = 0.018 it is
        ' about 0.0015. With no A/B/C allocation both parts are 0 and the rate is exactly 0.
        InterestRateForAnnualChargesOnUnitsHighNAVFund = 1 - Math.Pow(1 - (dblffundChargeNAVHighYield + dblffundChargeNAVHigh) / 365, 365 / 12)
        ' The guard avoids 0 / 0 when there is no A/B/C allocation. In the example, 0.013 / 0.018
        ' * 0.0015 ≈ 0.001083 becomes the High NAV fund charge rate, and 0.005 / 0.018 * 0.0015 ≈
        ' 0.000417 becomes its guarantee rate.
        If InterestRateForAnnualChargesOnUnitsHighNAVFund > 0 Then
            dblProRataAnnualChargeForHighNavPlan1 = dblffundChargeNAVHigh / (dblffundChargeNAVHigh + dblffundChargeNAVHighYield) * InterestRateForAnnualChargesOnUnitsHighNAVFund
            dblProRataAnnualChargeForHighNavForPlan1Yield = dblffundChargeNAVHighYield / (dblffundChargeNAVHigh + dblffundChargeNAVHighYield) * InterestRateForAnnualChargesOnUnitsHighNAVFund
        End If

        ' Money-market rates are set only when some premium goes to money market; top-ups added to
        ' that group later do not switch the rate on by themselves.
        If EbiInput.MoneyMarketPCT > 0 Then
            dblProRataAnnualChargeForMoneyMarketPlan1 = 0.0075
            dblProRataAnnualChargeForMoneyMarketPlan1_YIELD = 0
        End If
        ' 0.0075 a year converts to about 0.000625 a month (0.0075 / 365 * 30.4167).
        dblNaVAnnualChargeNav = 1 - Math.Pow(1 - (dblProRataAnnualChargeForMoneyMarketPlan1_YIELD + dblProRataAnnualChargeForMoneyMarketPlan1) / 365, 365 / 12)

        ' With a yield part of 0, the whole monthly rate goes to dblAnnualCharge1MoneyMarketNAV,
        ' which is the rate the money-market fund charge uses. dblAnnualCharge2MoneyMarketNAV
        ' comes out as 0.
        If dblNaVAnnualChargeNav > 0 Then
            dblAnnualCharge1MoneyMarketNAV = dblProRataAnnualChargeForMoneyMarketPlan1 / (dblProRataAnnualChargeForMoneyMarketPlan1 + dblProRataAnnualChargeForMoneyMarketPlan1_YIELD) * dblNaVAnnualChargeNav
            dblAnnualCharge2MoneyMarketNAV = dblProRataAnnualChargeForMoneyMarketPlan1_YIELD / (dblProRataAnnualChargeForMoneyMarketPlan1 + dblProRataAnnualChargeForMoneyMarketPlan1_YIELD) * dblNaVAnnualChargeNav
        End If

        If EbiInput.MoneyMarketPCT > 0 Then
            dblProRataAnnualChargeForMoneyMarket = 0.0075
            dblProRataAnnualChargeForMoneyMarket_YIELD = 0
        End If
        dblNaVAnnualChargeNav2 = 1 - Math.Pow(1 - (dblProRataAnnualChargeForMoneyMarket_YIELD + dblProRataAnnualChargeForMoneyMarket) / 365, 365 / 12)

        If dblNaVAnnualChargeNav2 > 0 Then
            ' The second money-market pair repeats the same inputs. Its denominator uses the first
            ' pair's yield part, which is also 0, so its rate and split equal the first pair's.
            dblAnnualCharge1MoneyMarketNAV2 = dblProRataAnnualChargeForMoneyMarket / (dblProRataAnnualChargeForMoneyMarket + dblProRataAnnualChargeForMoneyMarketPlan1_YIELD) * dblNaVAnnualChargeNav2
            dblAnnualCharge2MoneyMarketNAV2 = dblProRataAnnualChargeForMoneyMarket_YIELD / (dblProRataAnnualChargeForMoneyMarket + dblProRataAnnualChargeForMoneyMarketPlan1_YIELD) * dblNaVAnnualChargeNav2
        End If

        ' These per-year allocation amounts are cleared before the allocation loop, which
        ' reassigns each of them every year.
        dblAllocatedPremiumForRGF5FV1 = 0
        dblAllocatedPremiumForRGF10FV1 = 0
        dblAllocatedPremiumForHighNavFV1 = 0
        dblAllocatedPremiumForHighNavFV2 = 0
        dblAllocatedPremiumForMoneyMarketFV1 = 0
        dblInvestmentForRGF5FV1 = 0
        dblInvestmentForRGF10FV1 = 0
        dblInvestmentForHighNavFV1 = 0
        dblInvestmentForHighNavFV2 = 0
        dblInvestmentForMoneyMarketFV1 = 0

        ' The charge rates above were derived from the fund percentages before this call, while
        ' the allocation loop below reads the percentages after it. Anything ArrangeFunds changes
        ' therefore affects allocations but not those rates.
        Call ArrangeFunds() 'This call takes care of minimum fund switch from one year to another

        ' Any exception from the projection is caught below and rethrown. As a result, the
        ' database writes after the Try block run only when the whole projection has completed.
        Try
            dblPremiumAllocationRate = 0
            ' First pass: each year's modal premium is allocated to each fund group before any
            ' monthly charges are applied. Both arrays are filled for every year up to Term.
            For intYear = 1 To EbiInput.Term
                'Populating fund wise allocation investment based on the fund rules of the product
                arrMoneyMarketData(intYear - 1, 0) = intYear
                ' The rate from GetPremiumAllocationChargesForPINSUP depends on modal premium,
                ' year and paying term. The main path deducts it grossed up by ServiceTaxFactor,
                ' and the Yield path deducts it without tax.
                dblPremiumAllocationRate = objEBIParameters.GetPremiumAllocationChargesForPINSUP(EbiInput.ModalPremium, intYear, EbiInput.PremiumPaymentTerm)
                'Allocation of amounts to RGF5 and RGF10
                If intYear > 1 Then
                    dblAllocatedPremiumForRGF5FV1 = 0
                    dblInvestmentForRGF5FV1 = 0
                Else
                    ' RGF5, and RGF10 below, receive premium only in year 1, whatever the paying
                    ' term. With ModalPremium 100000, allocation rate 0.05 and RGF5PCT 0.2, the
                    ' main path gets 0.2 * (1 - 0.05 * 1.1236) * 100000 = 18876.4 and the Yield
                    ' path gets 0.2 * 0.95 * 100000 = 19000.
                    dblAllocatedPremiumForRGF5FV1 = EbiInput.RGF5PCT * (1 - dblPremiumAllocationRate * ServiceTaxFactor) * EbiInput.ModalPremium
                    dblInvestmentForRGF5FV1 = EbiInput.RGF5PCT * (1 - dblPremiumAllocationRate) * EbiInput.ModalPremium
                End If
                ' Column 1 of both arrays holds the RGF5 amounts for every year, which are 0 after
                ' year 1.
                arrMoneyMarketData(intYear - 1, 1) = dblAllocatedPremiumForRGF5FV1
                arrMoneyMarketData1(intYear - 1, 1) = dblInvestmentForRGF5FV1
                If intYear > 1 Then
                    dblAllocatedPremiumForRGF10FV1 = 0
                    dblInvestmentForRGF10FV1 = 0
                Else
                    ' RGF10 follows RGF5, with a year-1 amount only, stored in column 2.
                    dblAllocatedPremiumForRGF10FV1 = EbiInput.RGF10PCT * (1 - dblPremiumAllocationRate * ServiceTaxFactor) * EbiInput.ModalPremium
                    dblInvestmentForRGF10FV1 = EbiInput.RGF10PCT * (1 - dblPremiumAllocationRate) * EbiInput.ModalPremium
                End If
                arrMoneyMarketData(intYear - 1, 2) = dblAllocatedPremiumForRGF10FV1
                arrMoneyMarketData1(intYear - 1, 2) = dblInvestmentForRGF10FV1

                ' The High NAV A/B/C, other-funds and money-market groups receive premium in every
                ' year up to PremiumPaymentTerm and nothing after it.
                If intYear > EbiInput.PremiumPaymentTerm Then
                    dblAllocatedPremiumForHighNavFV1 = 0
                    dblInvestmentForHighNavFV1 = 0
                Else
                    ' High NAV A/B/C take their summed percentage of the net premium, stored in
                    ' column 3.
                    dblAllocatedPremiumForHighNavFV1 = (EbiInput.HighNAVAPCT + EbiInput.HighNAVBPCT + EbiInput.HighNAVCPCT) * (EbiInput.ModalPremium * (1 - dblPremiumAllocationRate * ServiceTaxFactor))
                    dblInvestmentForHighNavFV1 = (EbiInput.HighNAVAPCT + EbiInput.HighNAVBPCT + EbiInput.HighNAVCPCT) * (EbiInput.ModalPremium * (1 - dblPremiumAllocationRate))
                End If
                arrMoneyMarketData(intYear - 1, 3) = dblAllocatedPremiumForHighNavFV1
                arrMoneyMarketData1(intYear - 1, 3) = dblInvestmentForHighNavFV1

                If intYear > EbiInput.PremiumPaymentTerm Then
                    dblAllocatedPremiumForHighNavFV2 = 0
                    dblInvestmentForHighNavFV2 = 0
                Else
                    ' The Opportunity-to-Maximizer funds take their summed first-allocation
                    ' percentage of the net premium, stored in column 4.
                    dblAllocatedPremiumForHighNavFV2 = (EbiInput.OpportunityPCT + EbiInput.MultiCapGrowthPCT + EbiInput.BluechipPCT + EbiInput.MultiCapBalPCT + EbiInput.IncomePCT + EbiInput.DynamicPEPCT + EbiInput.MaximizerPCT) * (EbiInput.ModalPremium * (1 - dblPremiumAllocationRate * ServiceTaxFactor))
                    dblInvestmentForHighNavFV2 = (EbiInput.OpportunityPCT + EbiInput.MultiCapGrowthPCT + EbiInput.BluechipPCT + EbiInput.MultiCapBalPCT + EbiInput.IncomePCT + EbiInput.DynamicPEPCT + EbiInput.MaximizerPCT) * (EbiInput.ModalPremium * (1 - dblPremiumAllocationRate))
                End If
                ' 98% of the year's top-up is added to the other-funds amount, and the same is
                ' added to the money-market amount below. This happens in every year, including
                ' years after the paying term.
                dblAllocatedPremiumForHighNavFV2 = dblAllocatedPremiumForHighNavFV2 + TheTopUpAmount(intYear) * 0.98
                dblInvestmentForHighNavFV2 = dblInvestmentForHighNavFV2 + TheTopUpAmount(intYear) * 0.98
                arrMoneyMarketData(intYear - 1, 4) = dblAllocatedPremiumForHighNavFV2
                arrMoneyMarketData1(intYear - 1, 4) = dblInvestmentForHighNavFV2

                If intYear > EbiInput.PremiumPaymentTerm Then
                    dblAllocatedPremiumForMoneyMarketFV1 = 0
                    dblInvestmentForMoneyMarketFV1 = 0
                Else
                    ' Money market takes MoneyMarketPCT of the net premium, stored in column 5.
                    dblAllocatedPremiumForMoneyMarketFV1 = EbiInput.MoneyMarketPCT * (EbiInput.ModalPremium * (1 - dblPremiumAllocationRate * ServiceTaxFactor))
                    dblInvestmentForMoneyMarketFV1 = EbiInput.MoneyMarketPCT * (EbiInput.ModalPremium * (1 - dblPremiumAllocationRate))
                End If
                dblAllocatedPremiumForMoneyMarketFV1 = dblAllocatedPremiumForMoneyMarketFV1 + TheTopUpAmount(intYear) * 0.98
                dblInvestmentForMoneyMarketFV1 = dblInvestmentForMoneyMarketFV1 + TheTopUpAmount(intYear) * 0.98
                arrMoneyMarketData(intYear - 1, 5) = dblAllocatedPremiumForMoneyMarketFV1
                arrMoneyMarketData1(intYear - 1, 5) = dblInvestmentForMoneyMarketFV1
            Next

            ' Second pass: one yearly record and twelve monthly records are built per year. Months
            ' must run in order because each month reads the previous month's fund values, and
            ' month 1 reads month 12 of the year before.
            For intYear = 1 To EbiInput.Term 'Loop to calculate the annual charges Start
                arrEBIOutputParameters(intYear - 1) = New EBIOutputParameters
                arrEBIOutputParameters(intYear - 1).Year = intYear

                ' This is the age at the start of each year; entry age 30 gives 30 in year 1 and
                ' 34 in year 5.
                arrEBIOutputParameters(intYear - 1).Age = intYear + EbiInput.Age - 1
                arrEBIOutputParameters(intYear - 1).TopUp = TheTopUpAmount(intYear)
                arrEBIOutputParameters(intYear - 1).SAOption = TheTopUpSumAssured(intYear)
                ' Year 1 takes its sum-assured option as it is, even when it is 0. Later years
                ' keep the previous sum assured when the option is 0 and replace it otherwise, so
                ' the last non-zero option carries forward. The final value also goes into each
                ' row as DeathBenefit + dblSumAssured.
                If intYear = 1 Then
                    dblSumAssured = arrEBIOutputParameters(intYear - 1).SAOption
                Else
                    ' SAOption is read through Double.Parse, which throws a FormatException for
                    ' non-numeric text. Any such exception is rethrown by the Catch below.
                    If Double.Parse(arrEBIOutputParameters(intYear - 1).SAOption) = 0 Then
                        dblSumAssured = dblSumAssured
                    Else
                        dblSumAssured = arrEBIOutputParameters(intYear - 1).SAOption
                    End If
                End If

                For intMonth = 1 To 12 'Loop to calculate the Monthly charges Start

                    ' A fresh record is created for each month. Fields that a branch does not
                    ' assign keep whatever the new object holds.
                    arrsceEBIOutputParameters(intYear - 1, intMonth) = New EBIOutputParameters
                    'if premium is stopped then Charges stops in policy month, not at end of policy year
                    If intYear > EbiInput.PremiumPaymentTerm Then
                        arrsceEBIOutputParameters(intYear - 1, intMonth).AnnualPremium = 0
                    Else
                        ' Once the paying term is over, the premium is 0 for all twelve months.
                        ' Within it, the month's premium comes from GetAnnualPremium, given the
                        ' upper-cased frequency text, year, month and modal premium.
                        arrsceEBIOutputParameters(intYear - 1, intMonth).AnnualPremium = EBIParameters.GetAnnualPremium(EbiInput.PremiumPaymentFrequencyDesc.ToUpper(), intYear, intMonth, EbiInput.ModalPremium)
                    End If
                    ' The whole year's top-up is booked in month 1 only, so every later month of
                    ' the year has a top-up of 0.
                    If intMonth = 1 Then
                        arrsceEBIOutputParameters(intYear - 1, intMonth).TopUp = arrEBIOutputParameters(intYear - 1).TopUp
                    Else
                        arrsceEBIOutputParameters(intYear - 1, intMonth).TopUp = 0
                    End If

                    ' The commission rate is 2% for a single-pay term. Otherwise it is 8% in year
                    ' 1 for "Agency", 12% in year 1 for the four listed bank and broker channels,
                    ' and 2% in every other case. The channel strings must match exactly,
                    ' including case.
                    If EbiInput.PremiumPaymentTerm = 1 Then
                        dblCommissionScenario2 = 0.02
                    Else
                        If EbiInput.SalesChannel = "Agency" And intYear = 1 Then
                            dblCommissionScenario2 = 0.08
                        ElseIf (EbiInput.SalesChannel = "OBTERO Bank" Or EbiInput.SalesChannel = "Brokers" Or EbiInput.SalesChannel = "Bajaj Capital" Or EbiInput.SalesChannel = "CA and Brokers") And intYear = 1 Then
                            dblCommissionScenario2 = 0.12
                        Else : dblCommissionScenario2 = 0.02
                        End If
                    End If

                    ' Commission is zero for "Proprietary" and zero after the paying term, and it
                    ' is only set in years 1 to 5. In year 6 or later within the paying term, the
                    ' fields keep what the new record holds. Both scenarios get the same amount;
                    ' for example, a monthly premium of 10000 at 8% plus a 5000 top-up at 2% gives
                    ' 800 + 100 = 900.
                    If EbiInput.SalesChannel = "Proprietary" Then
                        arrsceEBIOutputParameters(intYear - 1, intMonth).AgentCommisiondScene1 = 0
                        arrsceEBIOutputParameters(intYear - 1, intMonth).AgentCommisiondScene2 = 0
                    Else
                        If intYear > EbiInput.PremiumPaymentTerm Then
                            arrsceEBIOutputParameters(intYear - 1, intMonth).AgentCommisiondScene1 = 0
                            arrsceEBIOutputParameters(intYear - 1, intMonth).AgentCommisiondScene2 = 0
                        Else
                            If intYear < 6 Then
                                arrsceEBIOutputParameters(intYear - 1, intMonth).AgentCommisiondScene1 = arrsceEBIOutputParameters(intYear - 1, intMonth).AnnualPremium * dblCommissionScenario2 + arrsceEBIOutputParameters(intYear - 1, intMonth).TopUp * 0.02
                                arrsceEBIOutputParameters(intYear - 1, intMonth).AgentCommisiondScene2 = arrsceEBIOutputParameters(intYear - 1, intMonth).AnnualPremium * dblCommissionScenario2 + arrsceEBIOutputParameters(intYear - 1, intMonth).TopUp * 0.02
                            End If
                        End If
                    End If

                    ' Reset every month so that the 2% top-up commission, 100 on a 5000 top-up,
                    ' enters only month 1's allocation charge.
                    dblTopUpComm = 0

                    If arrsceEBIOutputParameters(intYear - 1, intMonth).TopUp <> 0 Then
                        dblTopUpComm = arrsceEBIOutputParameters(intYear - 1, intMonth).TopUp * 0.02
                    End If

                    ' The allocation rate is looked up again, now from this month's premium
                    ' instead of the modal premium. A month with a premium of 0 therefore gets
                    ' whatever rate the lookup returns for 0.
                    dblPremiumAllocationRate = objEBIParameters.GetPremiumAllocationChargesForPINSUP(arrsceEBIOutputParameters(intYear - 1, intMonth).AnnualPremium, intYear, EbiInput.PremiumPaymentTerm)

                    ' The allocation charge before tax is premium * rate plus the top-up
                    ' commission. Both variables get the same value, and the second one feeds the
                    ' Yield-path investment total.
                    dbl_PremiumAllocationCharge = arrsceEBIOutputParameters(intYear - 1, intMonth).AnnualPremium * dblPremiumAllocationRate + dblTopUpComm
                    dbl_PremiumAllocationCharge1 = arrsceEBIOutputParameters(intYear - 1, intMonth).AnnualPremium * dblPremiumAllocationRate + dblTopUpComm
                    arrsceEBIOutputParameters(intYear - 1, intMonth).PremiumAllocationCharge = dbl_PremiumAllocationCharge

                    ' The stored allocation charge is replaced by GetTax's result for the pre-tax
                    ' charge with ULIPTaxPercent (1.1236 or 1.0). The yearly rounding later
                    ' divides by ServiceTaxFactor to report it without tax.
                    arrsceEBIOutputParameters(intYear - 1, intMonth).PremiumAllocationCharge = objEBIParameters.GetTax(dbl_PremiumAllocationCharge, EbiInput.ULIPTaxPercent)

                    ' There are three investable amounts. The stored one uses the taxed charge and
                    ' drives main-path charge shares. The two locals use the pre-tax charge and
                    ' serve as the Yield-path totals that PD and the Yield charge shares divide
                    ' by. The top-up is added to all three.
                    arrsceEBIOutputParameters(intYear - 1, intMonth).AmountAvailableForInvestment = objEBIParameters.GetAmountAvailableForInvestment_PINSUP(arrsceEBIOutputParameters(intYear - 1, intMonth).AnnualPremium, arrsceEBIOutputParameters(intYear - 1, intMonth).PremiumAllocationCharge) + arrsceEBIOutputParameters(intYear - 1, intMonth).TopUp
                    dblTotalInvestedAmountInRegularFund = objEBIParameters.GetAmountAvailableForInvestment_PINSUP(arrsceEBIOutputParameters(intYear - 1, intMonth).AnnualPremium, dbl_PremiumAllocationCharge) + arrsceEBIOutputParameters(intYear - 1, intMonth).TopUp
                    dblTotalInvestedAmountInRegularFund1 = objEBIParameters.GetAmountAvailableForInvestment_PINSUP(arrsceEBIOutputParameters(intYear - 1, intMonth).AnnualPremium, dbl_PremiumAllocationCharge1) + arrsceEBIOutputParameters(intYear - 1, intMonth).TopUp
                    'Calculation of Policy Admin Charges
                    Dim strPolicyCharge As Double = 0
                    ' The admin charge rate applies to PremiumAmount. It is 0.25% in years 1 to 5
                    ' and 0.1% after for a 5-year paying term, and 0.12% in years 1 to 5 and 0
                    ' after for any other term. For example, PremiumAmount 100000 in year 2 of a
                    ' 5-pay plan gives 250.
                    If intYear <= 5 Then
                        If EbiInput.PremiumPaymentTerm = 5 Then
                            strPolicyCharge = 0.0025
                        Else : strPolicyCharge = 0.0012
                        End If
                    Else
                        If EbiInput.PremiumPaymentTerm = 5 Then
                            strPolicyCharge = 0.001
                        Else
                            strPolicyCharge = 0
                        End If
                    End If
                    ' The charge is capped at 500 and is deducted every month at the same amount.
                    ' PremiumAmount 300000 in year 1 of a 5-pay plan gives 750, which is capped to
                    ' 500.
                    dblPolicyAdminCharge = Math.Min(EbiInput.PremiumAmount * strPolicyCharge, 500)
                    arrsceEBIOutputParameters(intYear - 1, intMonth).PolicyAdminCharge = dblPolicyAdminCharge
                    ' As with allocation, the stored admin charge is the taxed value.
                    ' dblPolicyAdminCharge stays pre-tax and is used for the Yield-path PD
                    ' deductions.
                    arrsceEBIOutputParameters(intYear - 1, intMonth).PolicyAdminCharge = objEBIParameters.GetTax(dblPolicyAdminCharge, EbiInput.ULIPTaxPercent)

                    'Calculations of SAR
                    If intYear = 1 And intMonth = 1 Then
                        ' For a 5-year paying term the sum at risk is DeathBenefit + dblSumAssured
                        ' with no fund offset, which matches the later death-benefit rule that
                        ' pays the fund on top. Other terms offset the fund; in the first month
                        ' that means only this month's investment, since no fund exists yet, plus
                        ' the admin charge.
                        If EbiInput.PremiumPaymentTerm = 5 Then
                            dblSumAtRIsk1 = EbiInput.DeathBenefit + dblSumAssured
                            dblSumAtRIsk2 = EbiInput.DeathBenefit + dblSumAssured
                        Else
                            dblSumAtRIsk1 = EbiInput.DeathBenefit + dblSumAssured - arrsceEBIOutputParameters(intYear - 1, intMonth).AmountAvailableForInvestment + arrsceEBIOutputParameters(intYear - 1, intMonth).PolicyAdminCharge
                            dblSumAtRIsk2 = EbiInput.DeathBenefit + dblSumAssured - arrsceEBIOutputParameters(intYear - 1, intMonth).AmountAvailableForInvestment + arrsceEBIOutputParameters(intYear - 1, intMonth).PolicyAdminCharge
                        End If
                    Else
                        If intMonth = 1 Then
                            If EbiInput.PremiumPaymentTerm = 5 Then
                                dblSumAtRIsk1 = EbiInput.DeathBenefit + dblSumAssured
                                dblSumAtRIsk2 = EbiInput.DeathBenefit + dblSumAssured
                            Else
                                ' Month 1 of later years offsets the previous year's month-12 fund
                                ' value of the same scenario. For example, DeathBenefit 1000000,
                                ' sum assured 0, fund 300000, investment 50000 and admin 120 give
                                ' 650120.
                                dblSumAtRIsk1 = EbiInput.DeathBenefit + dblSumAssured - arrsceEBIOutputParameters(intYear - 2, 12).FundValueScene1 - arrsceEBIOutputParameters(intYear - 1, intMonth).AmountAvailableForInvestment + arrsceEBIOutputParameters(intYear - 1, intMonth).PolicyAdminCharge
                                dblSumAtRIsk2 = EbiInput.DeathBenefit + dblSumAssured - arrsceEBIOutputParameters(intYear - 2, 12).FundValueScene2 - arrsceEBIOutputParameters(intYear - 1, intMonth).AmountAvailableForInvestment + arrsceEBIOutputParameters(intYear - 1, intMonth).PolicyAdminCharge
                            End If
                        Else
                            If EbiInput.PremiumPaymentTerm = 5 Then
                                dblSumAtRIsk1 = EbiInput.DeathBenefit + dblSumAssured
                                dblSumAtRIsk2 = EbiInput.DeathBenefit + dblSumAssured
                            Else
                                ' Months 2 to 12 offset the previous month's fund value instead.
                                ' Once the fund exceeds the cover, the sum at risk turns negative,
                                ' and the Max below keeps the resulting charge at 0 or more.
                                dblSumAtRIsk1 = EbiInput.DeathBenefit + dblSumAssured - arrsceEBIOutputParameters(intYear - 1, intMonth - 1).FundValueScene1 - arrsceEBIOutputParameters(intYear - 1, intMonth).AmountAvailableForInvestment + arrsceEBIOutputParameters(intYear - 1, intMonth).PolicyAdminCharge
                                dblSumAtRIsk2 = EbiInput.DeathBenefit + dblSumAssured - arrsceEBIOutputParameters(intYear - 1, intMonth - 1).FundValueScene2 - arrsceEBIOutputParameters(intYear - 1, intMonth).AmountAvailableForInvestment + arrsceEBIOutputParameters(intYear - 1, intMonth).PolicyAdminCharge
                            End If
                        End If
                    End If
                    ' GetMortalityCharges_PINSUP turns the sum at risk into a charge using the age
                    ' for the year and the gender. From here on, dblSumAtRIsk1 and dblSumAtRIsk2
                    ' hold that charge, floored at 0.
                    dblSumAtRIsk1 = System.Math.Max(objEBIParameters.GetMortalityCharges_PINSUP(EbiInput.DeathBenefit, arrEBIOutputParameters(intYear - 1).Age, EbiInput.GenderID, dblSumAtRIsk1), 0)
                    dblSumAtRIsk2 = System.Math.Max(objEBIParameters.GetMortalityCharges_PINSUP(EbiInput.DeathBenefit, arrEBIOutputParameters(intYear - 1).Age, EbiInput.GenderID, dblSumAtRIsk2), 0)
                    ' The stored mortality charge is grossed up by ServiceTaxFactor. The untaxed
                    ' value left in dblSumAtRIsk1/2 is taxed separately in the monthly service-tax
                    ' total.
                    arrsceEBIOutputParameters(intYear - 1, intMonth).MortalityChargeScene1 = dblSumAtRIsk1 * ServiceTaxFactor
                    arrsceEBIOutputParameters(intYear - 1, intMonth).MortalityChargeScene2 = dblSumAtRIsk2 * ServiceTaxFactor

                    ' Every RGF5 working value is cleared each month so that no amount carries
                    ' over from the previous month or into years past 5.
                    dblLNVForRGF5_Plan1 = 0
                    dblLNVForRGF5_Plan2 = 0
                    dblGuaranteeChargeRGF5_Plan1 = 0
                    dblGuaranteeChargeRGF5_Plan2 = 0
                    dblFMCForRGF5_Plan1 = 0
                    dblFMCForRGF5_Plan2 = 0
                    dblFundValueRGF5_Plan1 = 0
                    dblFundValueRGF5_Plan2 = 0
                    dblServiceTaxOnRGF5_Plan1 = 0
                    dblServiceTaxOnRGF5_Plan2 = 0
                    dblPDForRGF5_Plan1 = 0
                    dblPDForRGF5_Plan2 = 0
                    dblGuaranteeChargeRGF5Yield_Plan1 = 0
                    dblGuaranteeChargeRGF5Yield_Plan2 = 0
                    dblFMCForRGF5Yield_Plan1 = 0
                    dblFMCForRGF5Yield_Plan2 = 0
                    dblFundValueRGF5Yield_Plan1 = 0
                    dblFundValueRGF5Yield_Plan2 = 0
                    dblServiceTaxOnRGF5Yield_Plan1 = 0
                    dblServiceTaxOnRGF5Yield_Plan2 = 0

                    ' ---- start: Calculations of charges on RGF5 --------
                    If intYear <= 5 Then
                        ' LNV is RGF5's share of the month's taxed mortality plus admin charge, in
                        ' proportion to its part of the amount invested. For example, RGF5 18876.4
                        ' of 94000 invested with 1000 of charges gives 200.8.
                        If intYear = 1 And intMonth = 1 Then
                            dblLNVForRGF5_Plan1 = arrMoneyMarketData(intYear - 1, 1) * (arrsceEBIOutputParameters(intYear - 1, intMonth).MortalityChargeScene1 + arrsceEBIOutputParameters(intYear - 1, intMonth).PolicyAdminCharge) / arrsceEBIOutputParameters(intYear - 1, intMonth).AmountAvailableForInvestment
                            dblLNVForRGF5_Plan2 = arrMoneyMarketData(intYear - 1, 1) * (arrsceEBIOutputParameters(intYear - 1, intMonth).MortalityChargeScene2 + arrsceEBIOutputParameters(intYear - 1, intMonth).PolicyAdminCharge) / arrsceEBIOutputParameters(intYear - 1, intMonth).AmountAvailableForInvestment
                            ' PD is the Yield-path counterpart: RGF5's share of the pre-tax admin
                            ' charge alone, taken against the pre-tax investment total.
                            dblPDForRGF5_Plan1 = arrMoneyMarketData1(intYear - 1, 1) * dblPolicyAdminCharge / dblTotalInvestedAmountInRegularFund1
                            dblPDForRGF5_Plan2 = arrMoneyMarketData1(intYear - 1, 1) * dblPolicyAdminCharge / dblTotalInvestedAmountInRegularFund1
                        Else
                            If intMonth = 1 Then
                                ' From month 2 of year 1, the share is last month's RGF5 value
                                ' over last month's total fund plus this month's investment. Month
                                ' 1 of a later year uses the previous year's month 12 instead.
                                dblLNVForRGF5_Plan1 = arrsceEBIOutputParameters(intYear - 2, 12).RGF5FV1 * (arrsceEBIOutputParameters(intYear - 1, intMonth).MortalityChargeScene1 + arrsceEBIOutputParameters(intYear - 1, intMonth).PolicyAdminCharge) / (arrsceEBIOutputParameters(intYear - 1, intMonth).AmountAvailableForInvestment + arrsceEBIOutputParameters(intYear - 2, 12).FundValueScene1)
                                dblLNVForRGF5_Plan2 = arrsceEBIOutputParameters(intYear - 2, 12).RGF5FV2 * (arrsceEBIOutputParameters(intYear - 1, intMonth).MortalityChargeScene2 + arrsceEBIOutputParameters(intYear - 1, intMonth).PolicyAdminCharge) / (arrsceEBIOutputParameters(intYear - 1, intMonth).AmountAvailableForInvestment + arrsceEBIOutputParameters(intYear - 2, 12).FundValueScene2)
                                dblPDForRGF5_Plan1 = arrsceEBIOutputParameters(intYear - 2, 12).RGF5FVYLD1 * dblPolicyAdminCharge / (dblTotalInvestedAmountInRegularFund1 + arrsceEBIOutputParameters(intYear - 2, 12).FundValueForYieldScene1)
                                dblPDForRGF5_Plan2 = arrsceEBIOutputParameters(intYear - 2, 12).RGF5FVYLD2 * dblPolicyAdminCharge / (dblTotalInvestedAmountInRegularFund1 + arrsceEBIOutputParameters(intYear - 2, 12).FundValueForYieldScene2)
                            Else
                                dblLNVForRGF5_Plan1 = arrsceEBIOutputParameters(intYear - 1, intMonth - 1).RGF5FV1 * (arrsceEBIOutputParameters(intYear - 1, intMonth).MortalityChargeScene1 + arrsceEBIOutputParameters(intYear - 1, intMonth).PolicyAdminCharge) / (arrsceEBIOutputParameters(intYear - 1, intMonth).AmountAvailableForInvestment + arrsceEBIOutputParameters(intYear - 1, intMonth - 1).FundValueScene1)
                                dblLNVForRGF5_Plan2 = arrsceEBIOutputParameters(intYear - 1, intMonth - 1).RGF5FV2 * (arrsceEBIOutputParameters(intYear - 1, intMonth).MortalityChargeScene2 + arrsceEBIOutputParameters(intYear - 1, intMonth).PolicyAdminCharge) / (arrsceEBIOutputParameters(intYear - 1, intMonth).AmountAvailableForInvestment + arrsceEBIOutputParameters(intYear - 1, intMonth - 1).FundValueScene2)
                                dblPDForRGF5_Plan1 = arrsceEBIOutputParameters(intYear - 1, intMonth - 1).RGF5FVYLD1 * dblPolicyAdminCharge / (dblTotalInvestedAmountInRegularFund1 + arrsceEBIOutputParameters(intYear - 1, intMonth - 1).FundValueForYieldScene1)
                                dblPDForRGF5_Plan2 = arrsceEBIOutputParameters(intYear - 1, intMonth - 1).RGF5FVYLD2 * dblPolicyAdminCharge / (dblTotalInvestedAmountInRegularFund1 + arrsceEBIOutputParameters(intYear - 1, intMonth - 1).FundValueForYieldScene2)
                            End If
                        End If
                    Else
                        ' After year 5, RGF5 carries no deduction, and its units are set to 0
                        ' further down.
                        dblLNVForRGF5_Plan1 = 0
                        dblLNVForRGF5_Plan2 = 0
                        dblPDForRGF5_Plan1 = 0
                        dblPDForRGF5_Plan2 = 0
                    End If
                    If intYear <= 5 Then
                        If intYear = 1 And intMonth = 1 Then
                            ' The guarantee charge applies to the RGF5 value after LNV. It is
                            ' grown by the scenario factor and multiplied by the guarantee share
                            ' dblAnnualCharge2 (about 0.000208) and the 1.1236 gross-up. On 10000
                            ' in scenario 1 this gives 10000 * 1.0079741 * 0.000208 * 1.1236 ≈
                            ' 2.36.
                            dblGuaranteeChargeRGF5_Plan1 = (arrMoneyMarketData(intYear - 1, 1) - dblLNVForRGF5_Plan1) * FRDFactorForFund * dblAnnualCharge2 * ServiceTaxMultiplier
                            dblGuaranteeChargeRGF5_Plan2 = (arrMoneyMarketData(intYear - 1, 1) - dblLNVForRGF5_Plan2) * FRDFactorForFundRGF5 * dblAnnualCharge2 * ServiceTaxMultiplier
                        Else
                            If intMonth = 1 Then
                                dblGuaranteeChargeRGF5_Plan1 = (arrsceEBIOutputParameters(intYear - 2, 12).RGF5FV1 - dblLNVForRGF5_Plan1) * FRDFactorForFund * dblAnnualCharge2 * ServiceTaxMultiplier
                                dblGuaranteeChargeRGF5_Plan2 = (arrsceEBIOutputParameters(intYear - 2, 12).RGF5FV2 - dblLNVForRGF5_Plan2) * FRDFactorForFundRGF5 * dblAnnualCharge2 * ServiceTaxMultiplier
                            Else
                                dblGuaranteeChargeRGF5_Plan1 = (arrsceEBIOutputParameters(intYear - 1, intMonth - 1).RGF5FV1 - dblLNVForRGF5_Plan1) * FRDFactorForFund * dblAnnualCharge2 * ServiceTaxMultiplier
                                dblGuaranteeChargeRGF5_Plan2 = (arrsceEBIOutputParameters(intYear - 1, intMonth - 1).RGF5FV2 - dblLNVForRGF5_Plan2) * FRDFactorForFundRGF5 * dblAnnualCharge2 * ServiceTaxMultiplier
                            End If
                        End If
                    Else
                        dblGuaranteeChargeRGF5_Plan1 = 0
                        dblGuaranteeChargeRGF5_Plan2 = 0
                    End If
                    ' The Yield path carries no guarantee charge on RGF5.
                    dblGuaranteeChargeRGF5Yield_Plan1 = 0
                    dblGuaranteeChargeRGF5Yield_Plan2 = 0

                    If intYear <= 5 Then
                        If intYear = 1 And intMonth = 1 Then
                            ' The fund charge uses the same base with the fund share
                            ' dblAnnualCharge1 (about 0.001042). The main path is taxed; the Yield
                            ' path is not taxed and deducts PD instead of LNV.
                            dblFMCForRGF5_Plan1 = (arrMoneyMarketData(intYear - 1, 1) - dblLNVForRGF5_Plan1) * FRDFactorForFund * dblAnnualCharge1 * ServiceTaxMultiplier
                            dblFMCForRGF5_Plan2 = (arrMoneyMarketData(intYear - 1, 1) - dblLNVForRGF5_Plan2) * FRDFactorForFundRGF5 * dblAnnualCharge1 * ServiceTaxMultiplier
                            dblFMCForRGF5Yield_Plan1 = (arrMoneyMarketData1(intYear - 1, 1) - dblPDForRGF5_Plan1) * FRDFactorForFund * dblAnnualCharge1
                            dblFMCForRGF5Yield_Plan2 = (arrMoneyMarketData1(intYear - 1, 1) - dblPDForRGF5_Plan2) * FRDFactorForFundRGF5 * dblAnnualCharge1
                        Else
                            If intMonth = 1 Then
                                dblFMCForRGF5_Plan1 = (arrsceEBIOutputParameters(intYear - 2, 12).RGF5FV1 - dblLNVForRGF5_Plan1) * FRDFactorForFund * dblAnnualCharge1 * ServiceTaxMultiplier
                                dblFMCForRGF5_Plan2 = (arrsceEBIOutputParameters(intYear - 2, 12).RGF5FV2 - dblLNVForRGF5_Plan2) * FRDFactorForFundRGF5 * dblAnnualCharge1 * ServiceTaxMultiplier
                                dblFMCForRGF5Yield_Plan1 = (arrsceEBIOutputParameters(intYear - 2, 12).RGF5FVYLD1 - dblPDForRGF5_Plan1) * FRDFactorForFund * dblAnnualCharge1
                                dblFMCForRGF5Yield_Plan2 = (arrsceEBIOutputParameters(intYear - 2, 12).RGF5FVYLD2 - dblPDForRGF5_Plan2) * FRDFactorForFundRGF5 * dblAnnualCharge1
                            Else
                                dblFMCForRGF5_Plan1 = (arrsceEBIOutputParameters(intYear - 1, intMonth - 1).RGF5FV1 - dblLNVForRGF5_Plan1) * FRDFactorForFund * dblAnnualCharge1 * ServiceTaxMultiplier
                                dblFMCForRGF5_Plan2 = (arrsceEBIOutputParameters(intYear - 1, intMonth - 1).RGF5FV2 - dblLNVForRGF5_Plan2) * FRDFactorForFundRGF5 * dblAnnualCharge1 * ServiceTaxMultiplier
                                dblFMCForRGF5Yield_Plan1 = (arrsceEBIOutputParameters(intYear - 1, intMonth - 1).RGF5FVYLD1 - dblPDForRGF5_Plan1) * FRDFactorForFund * dblAnnualCharge1
                                dblFMCForRGF5Yield_Plan2 = (arrsceEBIOutputParameters(intYear - 1, intMonth - 1).RGF5FVYLD2 - dblPDForRGF5_Plan2) * FRDFactorForFundRGF5 * dblAnnualCharge1
                            End If
                        End If
                    Else
                        dblFMCForRGF5_Plan1 = 0
                        dblFMCForRGF5_Plan2 = 0
                        dblFMCForRGF5Yield_Plan1 = 0
                        dblFMCForRGF5Yield_Plan2 = 0
                    End If

                    ' RGF5 fields from year 6 and RGF10 fields from year 11 are cleared here. The
                    ' opening NAV and monthly charge fields are assigned again further down, so
                    ' the cut-off that actually holds is the one applied to charges in units and
                    ' to final units.
                    If intYear > 5 Then
                        arrsceEBIOutputParameters(intYear - 1, intMonth).OpeningNAV1_5 = 0
                        arrsceEBIOutputParameters(intYear - 1, intMonth).OpeningNAV2_5 = 0
                        arrsceEBIOutputParameters(intYear - 1, intMonth).OpeningNAVYield1_5 = 0
                        arrsceEBIOutputParameters(intYear - 1, intMonth).OpeningNAVYield2_5 = 0
                        arrsceEBIOutputParameters(intYear - 1, intMonth).Monthly_charge1_5 = 0
                        arrsceEBIOutputParameters(intYear - 1, intMonth).Monthly_charge2_5 = 0
                        arrsceEBIOutputParameters(intYear - 1, intMonth).Monthly_chargeYield1_5 = 0
                        arrsceEBIOutputParameters(intYear - 1, intMonth).Monthly_chargeYield2_5 = 0
                    End If
                    If intYear > 10 Then
                        arrsceEBIOutputParameters(intYear - 1, intMonth).Monthly_charge1 = 0
                        arrsceEBIOutputParameters(intYear - 1, intMonth).Monthly_charge2 = 0
                        arrsceEBIOutputParameters(intYear - 1, intMonth).OpeningNAV1 = 0
                        arrsceEBIOutputParameters(intYear - 1, intMonth).OpeningNAV2 = 0
                        arrsceEBIOutputParameters(intYear - 1, intMonth).OpeningNAVYield1 = 0
                        arrsceEBIOutputParameters(intYear - 1, intMonth).OpeningNAVYield2 = 0
                        arrsceEBIOutputParameters(intYear - 1, intMonth).Monthly_chargeYield1 = 0
                        arrsceEBIOutputParameters(intYear - 1, intMonth).Monthly_chargeYield2 = 0
                    End If
                    'Calculation of Opening NAV
                    If intYear = 1 And intMonth = 1 Then
                        ' Every NAV series, on both paths and for both scenarios, starts at 10 in
                        ' the first month of the policy.
                        arrsceEBIOutputParameters(intYear - 1, intMonth).OpeningNAV1 = 10
                        arrsceEBIOutputParameters(intYear - 1, intMonth).OpeningNAV2 = 10
                        arrsceEBIOutputParameters(intYear - 1, intMonth).OpeningNAV1_5 = 10
                        arrsceEBIOutputParameters(intYear - 1, intMonth).OpeningNAV2_5 = 10
                        arrsceEBIOutputParameters(intYear - 1, intMonth).OpeningNAVYield1 = 10
                        arrsceEBIOutputParameters(intYear - 1, intMonth).OpeningNAVYield2 = 10
                        arrsceEBIOutputParameters(intYear - 1, intMonth).OpeningNAVYield1_5 = 10
                        arrsceEBIOutputParameters(intYear - 1, intMonth).OpeningNAVYield2_5 = 10
                    Else
                        If intMonth = 1 Then
                            ' NAVs chain from month to month: each month opens at the previous
                            ' month's close, and month 1 opens at the previous year's month 12.
                            arrsceEBIOutputParameters(intYear - 1, intMonth).OpeningNAV1 = arrsceEBIOutputParameters(intYear - 2, 12).ClosingNAV1
                            arrsceEBIOutputParameters(intYear - 1, intMonth).OpeningNAV2 = arrsceEBIOutputParameters(intYear - 2, 12).ClosingNAV2
                            arrsceEBIOutputParameters(intYear - 1, intMonth).OpeningNAV1_5 = arrsceEBIOutputParameters(intYear - 2, 12).ClosingNAV1_5
                            arrsceEBIOutputParameters(intYear - 1, intMonth).OpeningNAV2_5 = arrsceEBIOutputParameters(intYear - 2, 12).ClosingNAV2_5
                            arrsceEBIOutputParameters(intYear - 1, intMonth).OpeningNAVYield1 = arrsceEBIOutputParameters(intYear - 2, 12).ClosingNAVYield1
                            arrsceEBIOutputParameters(intYear - 1, intMonth).OpeningNAVYield2 = arrsceEBIOutputParameters(intYear - 2, 12).ClosingNAVYield2
                            arrsceEBIOutputParameters(intYear - 1, intMonth).OpeningNAVYield1_5 = arrsceEBIOutputParameters(intYear - 2, 12).ClosingNAVYield1_5
                            arrsceEBIOutputParameters(intYear - 1, intMonth).OpeningNAVYield2_5 = arrsceEBIOutputParameters(intYear - 2, 12).ClosingNAVYield2_5
                        Else
                            arrsceEBIOutputParameters(intYear - 1, intMonth).OpeningNAV1 = arrsceEBIOutputParameters(intYear - 1, intMonth - 1).ClosingNAV1
                            arrsceEBIOutputParameters(intYear - 1, intMonth).OpeningNAV2 = arrsceEBIOutputParameters(intYear - 1, intMonth - 1).ClosingNAV2
                            arrsceEBIOutputParameters(intYear - 1, intMonth).OpeningNAV1_5 = arrsceEBIOutputParameters(intYear - 1, intMonth - 1).ClosingNAV1_5
                            arrsceEBIOutputParameters(intYear - 1, intMonth).OpeningNAV2_5 = arrsceEBIOutputParameters(intYear - 1, intMonth - 1).ClosingNAV2_5
                            arrsceEBIOutputParameters(intYear - 1, intMonth).OpeningNAVYield1 = arrsceEBIOutputParameters(intYear - 1, intMonth - 1).ClosingNAVYield1
                            arrsceEBIOutputParameters(intYear - 1, intMonth).OpeningNAVYield2 = arrsceEBIOutputParameters(intYear - 1, intMonth - 1).ClosingNAVYield2
                            arrsceEBIOutputParameters(intYear - 1, intMonth).OpeningNAVYield1_5 = arrsceEBIOutputParameters(intYear - 1, intMonth - 1).ClosingNAVYield1_5
                            arrsceEBIOutputParameters(intYear - 1, intMonth).OpeningNAVYield2_5 = arrsceEBIOutputParameters(intYear - 1, intMonth - 1).ClosingNAVYield2_5
                        End If
                    End If
                    'Calculation of Closing NAV
                    arrsceEBIOutputParameters(intYear - 1, intMonth).ClosingNAV1 = arrsceEBIOutputParameters(intYear - 1, intMonth).OpeningNAV1 * 1.0079741404289038 * (1 - InterestRateForAnnualChargesOnUnitsForYield * ServiceTaxFactor)
                    ' Every main-path closing NAV, ClosingNAV1 included, is opening × scenario
                    ' growth × (1 − RGF monthly rate × ServiceTaxFactor). Opening at 10 in
                    ' scenario 1, with a rate of 0.00125 and a factor of 1.1236, it closes at
                    ' about 10 × 1.0079741 × 0.998596 ≈ 10.0656.
                    arrsceEBIOutputParameters(intYear - 1, intMonth).ClosingNAV2 = arrsceEBIOutputParameters(intYear - 1, intMonth).OpeningNAV2 * 1.004867550565343 * (1 - InterestRateForAnnualChargesOnUnitsForYield * ServiceTaxFactor)
                    arrsceEBIOutputParameters(intYear - 1, intMonth).ClosingNAV1_5 = arrsceEBIOutputParameters(intYear - 1, intMonth).OpeningNAV1_5 * 1.0079741404289038 * (1 - InterestRateForAnnualChargesOnUnitsForYield * ServiceTaxFactor)
                    arrsceEBIOutputParameters(intYear - 1, intMonth).ClosingNAV2_5 = arrsceEBIOutputParameters(intYear - 1, intMonth).OpeningNAV2_5 * 1.004867550565343 * (1 - InterestRateForAnnualChargesOnUnitsForYield * ServiceTaxFactor)
                    ' Yield-path NAVs deduct only the untaxed fund share dblAnnualCharge1. Opening
                    ' at 10, they close at about 10 × 1.0079741 × 0.998958 ≈ 10.069.
                    arrsceEBIOutputParameters(intYear - 1, intMonth).ClosingNAVYield1 = arrsceEBIOutputParameters(intYear - 1, intMonth).OpeningNAVYield1 * 1.0079741404289038 * (1 - dblAnnualCharge1)
                    arrsceEBIOutputParameters(intYear - 1, intMonth).ClosingNAVYield2 = arrsceEBIOutputParameters(intYear - 1, intMonth).OpeningNAVYield2 * 1.004867550565343 * (1 - dblAnnualCharge1)
                    arrsceEBIOutputParameters(intYear - 1, intMonth).ClosingNAVYield1_5 = arrsceEBIOutputParameters(intYear - 1, intMonth).OpeningNAVYield1_5 * 1.0079741404289038 * (1 - dblAnnualCharge1)
                    arrsceEBIOutputParameters(intYear - 1, intMonth).ClosingNAVYield2_5 = arrsceEBIOutputParameters(intYear - 1, intMonth).OpeningNAVYield2_5 * 1.004867550565343 * (1 - dblAnnualCharge1)

                    'Calculation of Closing NAV for RGF Fund at vesting
                    If intYear = 10 And intMonth = 12 Then
                        ' At the end of year 10, the RGF10 close is the larger of the projected
                        ' value and NAVClosingRGF10. That floored value then values the units held
                        ' at that point and becomes year 11's opening NAV.
                        arrsceEBIOutputParameters(intYear - 1, intMonth).ClosingNAV1 = Math.Max(NAVClosingRGF10, arrsceEBIOutputParameters(intYear - 1, intMonth).OpeningNAV1 * 1.0079741404289038 * (1 - InterestRateForAnnualChargesOnUnitsForYield * ServiceTaxFactor))
                        arrsceEBIOutputParameters(intYear - 1, intMonth).ClosingNAV2 = Math.Max(NAVClosingRGF10, arrsceEBIOutputParameters(intYear - 1, intMonth).OpeningNAV2 * 1.004867550565343 * (1 - InterestRateForAnnualChargesOnUnitsForYield * ServiceTaxFactor))
                        arrsceEBIOutputParameters(intYear - 1, intMonth).ClosingNAVYield1 = Math.Max(NAVClosingRGF10, arrsceEBIOutputParameters(intYear - 1, intMonth).OpeningNAVYield1 * 1.0079741404289038 * (1 - dblAnnualCharge1))
                        arrsceEBIOutputParameters(intYear - 1, intMonth).ClosingNAVYield2 = Math.Max(NAVClosingRGF10, arrsceEBIOutputParameters(intYear - 1, intMonth).OpeningNAVYield2 * 1.004867550565343 * (1 - dblAnnualCharge1))
                    End If
                    If intYear = 5 And intMonth = 12 Then
                        ' The same floor applies to RGF5 at the end of year 5, using
                        ' NAVClosingRGF5.
                        arrsceEBIOutputParameters(intYear - 1, intMonth).ClosingNAV1_5 = Math.Max(NAVClosingRGF5, arrsceEBIOutputParameters(intYear - 1, intMonth).OpeningNAV1_5 * 1.0079741404289038 * (1 - InterestRateForAnnualChargesOnUnitsForYield * ServiceTaxFactor))
                        arrsceEBIOutputParameters(intYear - 1, intMonth).ClosingNAV2_5 = Math.Max(NAVClosingRGF5, arrsceEBIOutputParameters(intYear - 1, intMonth).OpeningNAV2_5 * 1.004867550565343 * (1 - InterestRateForAnnualChargesOnUnitsForYield * ServiceTaxFactor))
                        arrsceEBIOutputParameters(intYear - 1, intMonth).ClosingNAVYield1_5 = Math.Max(NAVClosingRGF5, arrsceEBIOutputParameters(intYear - 1, intMonth).OpeningNAVYield1_5 * 1.0079741404289038 * (1 - dblAnnualCharge1))
                        arrsceEBIOutputParameters(intYear - 1, intMonth).ClosingNAVYield2_5 = Math.Max(NAVClosingRGF5, arrsceEBIOutputParameters(intYear - 1, intMonth).OpeningNAVYield2_5 * 1.004867550565343 * (1 - dblAnnualCharge1))
                    End If
                    'Calculation of Total Allocated Fund for RGF Fund
                    If intYear = 1 And intMonth = 1 Then
                        ' RGF units are bought once, in year 1 month 1, from the year-1 amounts;
                        ' every other month allocates none.
                        arrsceEBIOutputParameters(intYear - 1, intMonth).TotalAllocatedPremiumRGF1 = arrMoneyMarketData(intYear - 1, 2)
                        arrsceEBIOutputParameters(intYear - 1, intMonth).TotalAllocatedPremiumRGF2 = arrMoneyMarketData(intYear - 1, 2)
                        arrsceEBIOutputParameters(intYear - 1, intMonth).TotalAllocatedPremiumRGF1_5 = arrMoneyMarketData(intYear - 1, 1)
                        arrsceEBIOutputParameters(intYear - 1, intMonth).TotalAllocatedPremiumRGF2_5 = arrMoneyMarketData(intYear - 1, 1)
                        ' Yield-path RGF amounts are percentages of the pre-tax investment taken
                        ' from the two text boxes. Convert.ToInt64 of "30" divided by 100 gives
                        ' 0.3, because VB's / returns a Double. Text that is not a whole number
                        ' makes Convert.ToInt64 throw.
                        arrsceEBIOutputParameters(intYear - 1, intMonth).TotalAllocatedPremiumRGFYield1 = dblTotalInvestedAmountInRegularFund1 * (System.Convert.ToInt64(txtFRDRGFFund10.Text) / 100)
                        arrsceEBIOutputParameters(intYear - 1, intMonth).TotalAllocatedPremiumRGFYield2 = dblTotalInvestedAmountInRegularFund1 * (System.Convert.ToInt64(txtFRDRGFFund10.Text) / 100)
                        arrsceEBIOutputParameters(intYear - 1, intMonth).TotalAllocatedPremiumRGFYield1_5 = dblTotalInvestedAmountInRegularFund1 * (System.Convert.ToInt64(txtFRDRGFFund5.Text) / 100)
                        arrsceEBIOutputParameters(intYear - 1, intMonth).TotalAllocatedPremiumRGFYield2_5 = dblTotalInvestedAmountInRegularFund1 * (System.Convert.ToInt64(txtFRDRGFFund5.Text) / 100)
                        ' Units = amount / opening NAV of 10, so 18876.4 buys 1887.64 units.
                        arrsceEBIOutputParameters(intYear - 1, intMonth).UnitsAllocated1 = arrsceEBIOutputParameters(intYear - 1, intMonth).TotalAllocatedPremiumRGF1 / arrsceEBIOutputParameters(intYear - 1, intMonth).OpeningNAV1
                        arrsceEBIOutputParameters(intYear - 1, intMonth).UnitsAllocated2 = arrsceEBIOutputParameters(intYear - 1, intMonth).TotalAllocatedPremiumRGF2 / arrsceEBIOutputParameters(intYear - 1, intMonth).OpeningNAV2
                        arrsceEBIOutputParameters(intYear - 1, intMonth).UnitsAllocated1_5 = arrsceEBIOutputParameters(intYear - 1, intMonth).TotalAllocatedPremiumRGF1_5 / arrsceEBIOutputParameters(intYear - 1, intMonth).OpeningNAV1_5
                        arrsceEBIOutputParameters(intYear - 1, intMonth).UnitsAllocated2_5 = arrsceEBIOutputParameters(intYear - 1, intMonth).TotalAllocatedPremiumRGF2_5 / arrsceEBIOutputParameters(intYear - 1, intMonth).OpeningNAV2_5
                        arrsceEBIOutputParameters(intYear - 1, intMonth).UnitsAllocatedYield1 = arrsceEBIOutputParameters(intYear - 1, intMonth).TotalAllocatedPremiumRGFYield1 / arrsceEBIOutputParameters(intYear - 1, intMonth).OpeningNAVYield1
                        arrsceEBIOutputParameters(intYear - 1, intMonth).UnitsAllocatedYield2 = arrsceEBIOutputParameters(intYear - 1, intMonth).TotalAllocatedPremiumRGFYield2 / arrsceEBIOutputParameters(intYear - 1, intMonth).OpeningNAVYield2
                        arrsceEBIOutputParameters(intYear - 1, intMonth).UnitsAllocatedYield1_5 = arrsceEBIOutputParameters(intYear - 1, intMonth).TotalAllocatedPremiumRGFYield1_5 / arrsceEBIOutputParameters(intYear - 1, intMonth).OpeningNAVYield1_5
                        arrsceEBIOutputParameters(intYear - 1, intMonth).UnitsAllocatedYield2_5 = arrsceEBIOutputParameters(intYear - 1, intMonth).TotalAllocatedPremiumRGFYield2_5 / arrsceEBIOutputParameters(intYear - 1, intMonth).OpeningNAVYield2_5
                    Else
                        arrsceEBIOutputParameters(intYear - 1, intMonth).TotalAllocatedPremiumRGF1 = 0
                        arrsceEBIOutputParameters(intYear - 1, intMonth).TotalAllocatedPremiumRGF2 = 0
                        arrsceEBIOutputParameters(intYear - 1, intMonth).TotalAllocatedPremiumRGF1_5 = 0
                        arrsceEBIOutputParameters(intYear - 1, intMonth).TotalAllocatedPremiumRGF2_5 = 0
                        arrsceEBIOutputParameters(intYear - 1, intMonth).TotalAllocatedPremiumRGFYield1 = 0
                        arrsceEBIOutputParameters(intYear - 1, intMonth).TotalAllocatedPremiumRGFYield2 = 0
                        arrsceEBIOutputParameters(intYear - 1, intMonth).TotalAllocatedPremiumRGFYield1_5 = 0
                        arrsceEBIOutputParameters(intYear - 1, intMonth).TotalAllocatedPremiumRGFYield2_5 = 0
                        arrsceEBIOutputParameters(intYear - 1, intMonth).UnitsAllocated1 = 0
                        arrsceEBIOutputParameters(intYear - 1, intMonth).UnitsAllocated2 = 0
                        arrsceEBIOutputParameters(intYear - 1, intMonth).UnitsAllocatedYield1 = 0
                        arrsceEBIOutputParameters(intYear - 1, intMonth).UnitsAllocatedYield2 = 0
                        arrsceEBIOutputParameters(intYear - 1, intMonth).UnitsAllocated1_5 = 0
                        arrsceEBIOutputParameters(intYear - 1, intMonth).UnitsAllocated2_5 = 0
                        arrsceEBIOutputParameters(intYear - 1, intMonth).UnitsAllocatedYield1_5 = 0
                        arrsceEBIOutputParameters(intYear - 1, intMonth).UnitsAllocatedYield2_5 = 0
                    End If
                    'Calculation for monthly charges of RGF funds
                    If intYear = 1 And intMonth = 1 Then
                        ' In year 1 month 1, the RGF share of the taxed mortality plus admin
                        ' charge is the text-box percentage. Yield-path charges use the admin
                        ' charge alone, with its tax divided out.
                        arrsceEBIOutputParameters(intYear - 1, intMonth).Monthly_charge1 = (arrsceEBIOutputParameters(intYear - 1, intMonth).PolicyAdminCharge + arrsceEBIOutputParameters(intYear - 1, intMonth).MortalityChargeScene1) * (System.Convert.ToInt64(txtFRDRGFFund10.Text) / 100)
                        arrsceEBIOutputParameters(intYear - 1, intMonth).Monthly_charge2 = (arrsceEBIOutputParameters(intYear - 1, intMonth).PolicyAdminCharge + arrsceEBIOutputParameters(intYear - 1, intMonth).MortalityChargeScene2) * (System.Convert.ToInt64(txtFRDRGFFund10.Text) / 100)
                        arrsceEBIOutputParameters(intYear - 1, intMonth).Monthly_charge1_5 = (arrsceEBIOutputParameters(intYear - 1, intMonth).PolicyAdminCharge + arrsceEBIOutputParameters(intYear - 1, intMonth).MortalityChargeScene1) * (System.Convert.ToInt64(txtFRDRGFFund5.Text) / 100)
                        arrsceEBIOutputParameters(intYear - 1, intMonth).Monthly_charge2_5 = (arrsceEBIOutputParameters(intYear - 1, intMonth).PolicyAdminCharge + arrsceEBIOutputParameters(intYear - 1, intMonth).MortalityChargeScene2) * (System.Convert.ToInt64(txtFRDRGFFund5.Text) / 100)
                        arrsceEBIOutputParameters(intYear - 1, intMonth).Monthly_chargeYield1 = arrsceEBIOutputParameters(intYear - 1, intMonth).PolicyAdminCharge / ServiceTaxFactor * (System.Convert.ToInt64(txtFRDRGFFund10.Text) / 100)
                        arrsceEBIOutputParameters(intYear - 1, intMonth).Monthly_chargeYield2 = arrsceEBIOutputParameters(intYear - 1, intMonth).PolicyAdminCharge / ServiceTaxFactor * (System.Convert.ToInt64(txtFRDRGFFund10.Text) / 100)
                        arrsceEBIOutputParameters(intYear - 1, intMonth).Monthly_chargeYield1_5 = arrsceEBIOutputParameters(intYear - 1, intMonth).PolicyAdminCharge / ServiceTaxFactor * (System.Convert.ToInt64(txtFRDRGFFund5.Text) / 100)
                        arrsceEBIOutputParameters(intYear - 1, intMonth).Monthly_chargeYield2_5 = arrsceEBIOutputParameters(intYear - 1, intMonth).PolicyAdminCharge / ServiceTaxFactor * (System.Convert.ToInt64(txtFRDRGFFund5.Text) / 100)
                    Else
                        If intMonth = 1 Then
                            ' Later months charge RGF in proportion to its last value over the
                            ' last total fund plus this month's investment. For example, RGF10 at
                            ' 40000 in a 200000 fund with 10000 invested bears 40000 / 210000 ≈
                            ' 19% of the charges.
                            arrsceEBIOutputParameters(intYear - 1, intMonth).Monthly_charge1 = (arrsceEBIOutputParameters(intYear - 1, intMonth).PolicyAdminCharge + arrsceEBIOutputParameters(intYear - 1, intMonth).MortalityChargeScene1) * (arrsceEBIOutputParameters(intYear - 2, 12).RGF10FV1 / (arrsceEBIOutputParameters(intYear - 2, 12).FundValueScene1 + arrsceEBIOutputParameters(intYear - 1, intMonth).AmountAvailableForInvestment))
                            arrsceEBIOutputParameters(intYear - 1, intMonth).Monthly_charge2 = (arrsceEBIOutputParameters(intYear - 1, intMonth).PolicyAdminCharge + arrsceEBIOutputParameters(intYear - 1, intMonth).MortalityChargeScene2) * (arrsceEBIOutputParameters(intYear - 2, 12).RGF10FV2 / (arrsceEBIOutputParameters(intYear - 2, 12).FundValueScene2 + arrsceEBIOutputParameters(intYear - 1, intMonth).AmountAvailableForInvestment))
                            arrsceEBIOutputParameters(intYear - 1, intMonth).Monthly_charge1_5 = (arrsceEBIOutputParameters(intYear - 1, intMonth).PolicyAdminCharge + arrsceEBIOutputParameters(intYear - 1, intMonth).MortalityChargeScene1) * (arrsceEBIOutputParameters(intYear - 2, 12).RGF5FV1 / (arrsceEBIOutputParameters(intYear - 2, 12).FundValueScene1 + arrsceEBIOutputParameters(intYear - 1, intMonth).AmountAvailableForInvestment))
                            arrsceEBIOutputParameters(intYear - 1, intMonth).Monthly_charge2_5 = (arrsceEBIOutputParameters(intYear - 1, intMonth).PolicyAdminCharge + arrsceEBIOutputParameters(intYear - 1, intMonth).MortalityChargeScene2) * (arrsceEBIOutputParameters(intYear - 2, 12).RGF5FV2 / (arrsceEBIOutputParameters(intYear - 2, 12).FundValueScene2 + arrsceEBIOutputParameters(intYear - 1, intMonth).AmountAvailableForInvestment))
                            arrsceEBIOutputParameters(intYear - 1, intMonth).Monthly_chargeYield1 = arrsceEBIOutputParameters(intYear - 1, intMonth).PolicyAdminCharge / ServiceTaxFactor * (arrsceEBIOutputParameters(intYear - 2, 12).RGF10FVYLD1 / (arrsceEBIOutputParameters(intYear - 2, 12).FundValueScene1 + dblTotalInvestedAmountInRegularFund1))
                            arrsceEBIOutputParameters(intYear - 1, intMonth).Monthly_chargeYield2 = arrsceEBIOutputParameters(intYear - 1, intMonth).PolicyAdminCharge / ServiceTaxFactor * (arrsceEBIOutputParameters(intYear - 2, 12).RGF10FVYLD2 / (arrsceEBIOutputParameters(intYear - 2, 12).FundValueScene2 + dblTotalInvestedAmountInRegularFund1))
                            arrsceEBIOutputParameters(intYear - 1, intMonth).Monthly_chargeYield1_5 = arrsceEBIOutputParameters(intYear - 1, intMonth).PolicyAdminCharge / ServiceTaxFactor * (arrsceEBIOutputParameters(intYear - 2, 12).RGF5FVYLD1 / (arrsceEBIOutputParameters(intYear - 2, 12).FundValueScene1 + dblTotalInvestedAmountInRegularFund1))
                            arrsceEBIOutputParameters(intYear - 1, intMonth).Monthly_chargeYield2_5 = arrsceEBIOutputParameters(intYear - 1, intMonth).PolicyAdminCharge / ServiceTaxFactor * (arrsceEBIOutputParameters(intYear - 2, 12).RGF5FVYLD2 / (arrsceEBIOutputParameters(intYear - 2, 12).FundValueScene2 + dblTotalInvestedAmountInRegularFund1))
                        Else
                            arrsceEBIOutputParameters(intYear - 1, intMonth).Monthly_charge1 = (arrsceEBIOutputParameters(intYear - 1, intMonth).PolicyAdminCharge + arrsceEBIOutputParameters(intYear - 1, intMonth).MortalityChargeScene1) * (arrsceEBIOutputParameters(intYear - 1, intMonth - 1).RGF10FV1 / (arrsceEBIOutputParameters(intYear - 1, intMonth - 1).FundValueScene1 + arrsceEBIOutputParameters(intYear - 1, intMonth).AmountAvailableForInvestment))
                            arrsceEBIOutputParameters(intYear - 1, intMonth).Monthly_charge2 = (arrsceEBIOutputParameters(intYear - 1, intMonth).PolicyAdminCharge + arrsceEBIOutputParameters(intYear - 1, intMonth).MortalityChargeScene2) * (arrsceEBIOutputParameters(intYear - 1, intMonth - 1).RGF10FV2 / (arrsceEBIOutputParameters(intYear - 1, intMonth - 1).FundValueScene2 + arrsceEBIOutputParameters(intYear - 1, intMonth).AmountAvailableForInvestment))
                            arrsceEBIOutputParameters(intYear - 1, intMonth).Monthly_charge1_5 = (arrsceEBIOutputParameters(intYear - 1, intMonth).PolicyAdminCharge + arrsceEBIOutputParameters(intYear - 1, intMonth).MortalityChargeScene1) * (arrsceEBIOutputParameters(intYear - 1, intMonth - 1).RGF5FV1 / (arrsceEBIOutputParameters(intYear - 1, intMonth - 1).FundValueScene1 + arrsceEBIOutputParameters(intYear - 1, intMonth).AmountAvailableForInvestment))
                            arrsceEBIOutputParameters(intYear - 1, intMonth).Monthly_charge2_5 = (arrsceEBIOutputParameters(intYear - 1, intMonth).PolicyAdminCharge + arrsceEBIOutputParameters(intYear - 1, intMonth).MortalityChargeScene2) * (arrsceEBIOutputParameters(intYear - 1, intMonth - 1).RGF5FV2 / (arrsceEBIOutputParameters(intYear - 1, intMonth - 1).FundValueScene2 + arrsceEBIOutputParameters(intYear - 1, intMonth).AmountAvailableForInvestment))
                            arrsceEBIOutputParameters(intYear - 1, intMonth).Monthly_chargeYield1 = arrsceEBIOutputParameters(intYear - 1, intMonth).PolicyAdminCharge / ServiceTaxFactor * (arrsceEBIOutputParameters(intYear - 1, intMonth - 1).RGF10FVYLD1 / (arrsceEBIOutputParameters(intYear - 1, intMonth - 1).FundValueForYieldScene1 + dblTotalInvestedAmountInRegularFund1))
                            arrsceEBIOutputParameters(intYear - 1, intMonth).Monthly_chargeYield2 = arrsceEBIOutputParameters(intYear - 1, intMonth).PolicyAdminCharge / ServiceTaxFactor * (arrsceEBIOutputParameters(intYear - 1, intMonth - 1).RGF10FVYLD2 / (arrsceEBIOutputParameters(intYear - 1, intMonth - 1).FundValueForYieldScene2 + dblTotalInvestedAmountInRegularFund1))
                            arrsceEBIOutputParameters(intYear - 1, intMonth).Monthly_chargeYield1_5 = arrsceEBIOutputParameters(intYear - 1, intMonth).PolicyAdminCharge / ServiceTaxFactor * (arrsceEBIOutputParameters(intYear - 1, intMonth - 1).RGF5FVYLD1 / (arrsceEBIOutputParameters(intYear - 1, intMonth - 1).FundValueForYieldScene1 + dblTotalInvestedAmountInRegularFund1))
                            arrsceEBIOutputParameters(intYear - 1, intMonth).Monthly_chargeYield2_5 = arrsceEBIOutputParameters(intYear - 1, intMonth).PolicyAdminCharge / ServiceTaxFactor * (arrsceEBIOutputParameters(intYear - 1, intMonth - 1).RGF5FVYLD2 / (arrsceEBIOutputParameters(intYear - 1, intMonth - 1).FundValueForYieldScene2 + dblTotalInvestedAmountInRegularFund1))
                        End If
                    End If
                    If intYear > 5 Then
                        ' Monthly charges are converted to units at the opening NAV. After year 5
                        ' for RGF5, and after year 10 for RGF10, no units are deducted.
                        arrsceEBIOutputParameters(intYear - 1, intMonth).ChargesInUnits1_5 = 0
                        arrsceEBIOutputParameters(intYear - 1, intMonth).ChargesInUnits2_5 = 0
                        arrsceEBIOutputParameters(intYear - 1, intMonth).ChargesInUnitsYield1_5 = 0
                        arrsceEBIOutputParameters(intYear - 1, intMonth).ChargesInUnitsYield2_5 = 0
                    Else
                        arrsceEBIOutputParameters(intYear - 1, intMonth).ChargesInUnits1_5 = arrsceEBIOutputParameters(intYear - 1, intMonth).Monthly_charge1_5 / arrsceEBIOutputParameters(intYear - 1, intMonth).OpeningNAV1_5
                        arrsceEBIOutputParameters(intYear - 1, intMonth).ChargesInUnits2_5 = arrsceEBIOutputParameters(intYear - 1, intMonth).Monthly_charge2_5 / arrsceEBIOutputParameters(intYear - 1, intMonth).OpeningNAV2_5
                        arrsceEBIOutputParameters(intYear - 1, intMonth).ChargesInUnitsYield1_5 = arrsceEBIOutputParameters(intYear - 1, intMonth).Monthly_chargeYield1_5 / arrsceEBIOutputParameters(intYear - 1, intMonth).OpeningNAVYield1_5
                        arrsceEBIOutputParameters(intYear - 1, intMonth).ChargesInUnitsYield2_5 = arrsceEBIOutputParameters(intYear - 1, intMonth).Monthly_chargeYield2_5 / arrsceEBIOutputParameters(intYear - 1, intMonth).OpeningNAVYield2_5
                    End If
                    If intYear > 10 Then
                        arrsceEBIOutputParameters(intYear - 1, intMonth).ChargesInUnitsYield1 = 0
                        arrsceEBIOutputParameters(intYear - 1, intMonth).ChargesInUnitsYield2 = 0
                        arrsceEBIOutputParameters(intYear - 1, intMonth).ChargesInUnits1 = 0
                        arrsceEBIOutputParameters(intYear - 1, intMonth).ChargesInUnits2 = 0
                    Else
                        arrsceEBIOutputParameters(intYear - 1, intMonth).ChargesInUnits1 = arrsceEBIOutputParameters(intYear - 1, intMonth).Monthly_charge1 / arrsceEBIOutputParameters(intYear - 1, intMonth).OpeningNAV1
                        arrsceEBIOutputParameters(intYear - 1, intMonth).ChargesInUnits2 = arrsceEBIOutputParameters(intYear - 1, intMonth).Monthly_charge2 / arrsceEBIOutputParameters(intYear - 1, intMonth).OpeningNAV2
                        arrsceEBIOutputParameters(intYear - 1, intMonth).ChargesInUnitsYield1 = arrsceEBIOutputParameters(intYear - 1, intMonth).Monthly_chargeYield1 / arrsceEBIOutputParameters(intYear - 1, intMonth).OpeningNAVYield1
                        arrsceEBIOutputParameters(intYear - 1, intMonth).ChargesInUnitsYield2 = arrsceEBIOutputParameters(intYear - 1, intMonth).Monthly_chargeYield2 / arrsceEBIOutputParameters(intYear - 1, intMonth).OpeningNAVYield2
                    End If

                    'Calculation of Final Units Allocated
                    If intYear = 1 And intMonth = 1 Then
                        ' Units held = previous units + units bought − units deducted; in year 1
                        ' month 1 there are no previous units.
                        arrsceEBIOutputParameters(intYear - 1, intMonth).FinalUnits1 = arrsceEBIOutputParameters(intYear - 1, intMonth).UnitsAllocated1 - arrsceEBIOutputParameters(intYear - 1, intMonth).ChargesInUnits1
                        arrsceEBIOutputParameters(intYear - 1, intMonth).FinalUnits2 = arrsceEBIOutputParameters(intYear - 1, intMonth).UnitsAllocated2 - arrsceEBIOutputParameters(intYear - 1, intMonth).ChargesInUnits2
                        arrsceEBIOutputParameters(intYear - 1, intMonth).FinalUnitsYield1 = arrsceEBIOutputParameters(intYear - 1, intMonth).UnitsAllocatedYield1 - arrsceEBIOutputParameters(intYear - 1, intMonth).ChargesInUnitsYield1
                        arrsceEBIOutputParameters(intYear - 1, intMonth).FinalUnitsYield2 = arrsceEBIOutputParameters(intYear - 1, intMonth).UnitsAllocatedYield2 - arrsceEBIOutputParameters(intYear - 1, intMonth).ChargesInUnitsYield2
                        arrsceEBIOutputParameters(intYear - 1, intMonth).FinalUnits1_5 = arrsceEBIOutputParameters(intYear - 1, intMonth).UnitsAllocated1_5 - arrsceEBIOutputParameters(intYear - 1, intMonth).ChargesInUnits1_5
                        arrsceEBIOutputParameters(intYear - 1, intMonth).FinalUnits2_5 = arrsceEBIOutputParameters(intYear - 1, intMonth).UnitsAllocated2_5 - arrsceEBIOutputParameters(intYear - 1, intMonth).ChargesInUnits2_5
                        arrsceEBIOutputParameters(intYear - 1, intMonth).FinalUnitsYield1_5 = arrsceEBIOutputParameters(intYear - 1, intMonth).UnitsAllocatedYield1_5 - arrsceEBIOutputParameters(intYear - 1, intMonth).ChargesInUnitsYield1_5
                        arrsceEBIOutputParameters(intYear - 1, intMonth).FinalUnitsYield2_5 = arrsceEBIOutputParameters(intYear - 1, intMonth).UnitsAllocatedYield2_5 - arrsceEBIOutputParameters(intYear - 1, intMonth).ChargesInUnitsYield2_5
                    Else
                        If intMonth = 1 Then
                            arrsceEBIOutputParameters(intYear - 1, intMonth).FinalUnits1 = arrsceEBIOutputParameters(intYear - 2, 12).FinalUnits1 + arrsceEBIOutputParameters(intYear - 1, intMonth).UnitsAllocated1 - arrsceEBIOutputParameters(intYear - 1, intMonth).ChargesInUnits1
                            arrsceEBIOutputParameters(intYear - 1, intMonth).FinalUnits2 = arrsceEBIOutputParameters(intYear - 2, 12).FinalUnits2 + arrsceEBIOutputParameters(intYear - 1, intMonth).UnitsAllocated2 - arrsceEBIOutputParameters(intYear - 1, intMonth).ChargesInUnits2
                            arrsceEBIOutputParameters(intYear - 1, intMonth).FinalUnitsYield1 = arrsceEBIOutputParameters(intYear - 2, 12).FinalUnitsYield1 + arrsceEBIOutputParameters(intYear - 1, intMonth).UnitsAllocatedYield1 - arrsceEBIOutputParameters(intYear - 1, intMonth).ChargesInUnitsYield1
                            arrsceEBIOutputParameters(intYear - 1, intMonth).FinalUnitsYield2 = arrsceEBIOutputParameters(intYear - 2, 12).FinalUnitsYield2 + arrsceEBIOutputParameters(intYear - 1, intMonth).UnitsAllocatedYield2 - arrsceEBIOutputParameters(intYear - 1, intMonth).ChargesInUnitsYield2
                            arrsceEBIOutputParameters(intYear - 1, intMonth).FinalUnits1_5 = arrsceEBIOutputParameters(intYear - 2, 12).FinalUnits1_5 + arrsceEBIOutputParameters(intYear - 1, intMonth).UnitsAllocated1_5 - arrsceEBIOutputParameters(intYear - 1, intMonth).ChargesInUnits1_5
                            arrsceEBIOutputParameters(intYear - 1, intMonth).FinalUnits2_5 = arrsceEBIOutputParameters(intYear - 2, 12).FinalUnits2_5 + arrsceEBIOutputParameters(intYear - 1, intMonth).UnitsAllocated2_5 - arrsceEBIOutputParameters(intYear - 1, intMonth).ChargesInUnits2_5
                            arrsceEBIOutputParameters(intYear - 1, intMonth).FinalUnitsYield1_5 = arrsceEBIOutputParameters(intYear - 2, 12).FinalUnitsYield1_5 + arrsceEBIOutputParameters(intYear - 1, intMonth).UnitsAllocatedYield1_5 - arrsceEBIOutputParameters(intYear - 1, intMonth).ChargesInUnitsYield1_5
                            arrsceEBIOutputParameters(intYear - 1, intMonth).FinalUnitsYield2_5 = arrsceEBIOutputParameters(intYear - 2, 12).FinalUnitsYield2_5 + arrsceEBIOutputParameters(intYear - 1, intMonth).UnitsAllocatedYield2_5 - arrsceEBIOutputParameters(intYear - 1, intMonth).ChargesInUnitsYield2_5
                        Else
                            arrsceEBIOutputParameters(intYear - 1, intMonth).FinalUnits1 = arrsceEBIOutputParameters(intYear - 1, intMonth - 1).FinalUnits1 + arrsceEBIOutputParameters(intYear - 1, intMonth).UnitsAllocated1 - arrsceEBIOutputParameters(intYear - 1, intMonth).ChargesInUnits1
                            arrsceEBIOutputParameters(intYear - 1, intMonth).FinalUnits2 = arrsceEBIOutputParameters(intYear - 1, intMonth - 1).FinalUnits2 + arrsceEBIOutputParameters(intYear - 1, intMonth).UnitsAllocated2 - arrsceEBIOutputParameters(intYear - 1, intMonth).ChargesInUnits2
                            arrsceEBIOutputParameters(intYear - 1, intMonth).FinalUnitsYield1 = arrsceEBIOutputParameters(intYear - 1, intMonth - 1).FinalUnitsYield1 + arrsceEBIOutputParameters(intYear - 1, intMonth).UnitsAllocatedYield1 - arrsceEBIOutputParameters(intYear - 1, intMonth).ChargesInUnitsYield1
                            arrsceEBIOutputParameters(intYear - 1, intMonth).FinalUnitsYield2 = arrsceEBIOutputParameters(intYear - 1, intMonth - 1).FinalUnitsYield2 + arrsceEBIOutputParameters(intYear - 1, intMonth).UnitsAllocatedYield2 - arrsceEBIOutputParameters(intYear - 1, intMonth).ChargesInUnitsYield2
                            arrsceEBIOutputParameters(intYear - 1, intMonth).FinalUnits1_5 = arrsceEBIOutputParameters(intYear - 1, intMonth - 1).FinalUnits1_5 + arrsceEBIOutputParameters(intYear - 1, intMonth).UnitsAllocated1_5 - arrsceEBIOutputParameters(intYear - 1, intMonth).ChargesInUnits1_5
                            arrsceEBIOutputParameters(intYear - 1, intMonth).FinalUnits2_5 = arrsceEBIOutputParameters(intYear - 1, intMonth - 1).FinalUnits2_5 + arrsceEBIOutputParameters(intYear - 1, intMonth).UnitsAllocated2_5 - arrsceEBIOutputParameters(intYear - 1, intMonth).ChargesInUnits2_5
                            arrsceEBIOutputParameters(intYear - 1, intMonth).FinalUnitsYield1_5 = arrsceEBIOutputParameters(intYear - 1, intMonth - 1).FinalUnitsYield1_5 + arrsceEBIOutputParameters(intYear - 1, intMonth).UnitsAllocatedYield1_5 - arrsceEBIOutputParameters(intYear - 1, intMonth).ChargesInUnitsYield1_5
                            arrsceEBIOutputParameters(intYear - 1, intMonth).FinalUnitsYield2_5 = arrsceEBIOutputParameters(intYear - 1, intMonth - 1).FinalUnitsYield2_5 + arrsceEBIOutputParameters(intYear - 1, intMonth).UnitsAllocatedYield2_5 - arrsceEBIOutputParameters(intYear - 1, intMonth).ChargesInUnitsYield2_5
                        End If
                    End If
                    If intYear > 5 Then
                        ' After vesting, unit balances are forced to 0, so RGF5 drops out of the
                        ' fund value from year 6 and RGF10 from year 11.
                        arrsceEBIOutputParameters(intYear - 1, intMonth).FinalUnits1_5 = 0
                        arrsceEBIOutputParameters(intYear - 1, intMonth).FinalUnits2_5 = 0
                        arrsceEBIOutputParameters(intYear - 1, intMonth).FinalUnitsYield1_5 = 0
                        arrsceEBIOutputParameters(intYear - 1, intMonth).FinalUnitsYield2_5 = 0
                    End If
                    If intYear > 10 Then
                        arrsceEBIOutputParameters(intYear - 1, intMonth).FinalUnits1 = 0
                        arrsceEBIOutputParameters(intYear - 1, intMonth).FinalUnits2 = 0
                        arrsceEBIOutputParameters(intYear - 1, intMonth).FinalUnitsYield1 = 0
                        arrsceEBIOutputParameters(intYear - 1, intMonth).FinalUnitsYield2 = 0
                    End If
                    ' The value of each RGF holding is units held × closing NAV. These Final_FV
                    ' values are the ones that enter the total fund value.
                    arrsceEBIOutputParameters(intYear - 1, intMonth).Final_FV1 = arrsceEBIOutputParameters(intYear - 1, intMonth).FinalUnits1 * arrsceEBIOutputParameters(intYear - 1, intMonth).ClosingNAV1
                    arrsceEBIOutputParameters(intYear - 1, intMonth).Final_FV2 = arrsceEBIOutputParameters(intYear - 1, intMonth).FinalUnits2 * arrsceEBIOutputParameters(intYear - 1, intMonth).ClosingNAV2
                    arrsceEBIOutputParameters(intYear - 1, intMonth).Final_FV1_5 = arrsceEBIOutputParameters(intYear - 1, intMonth).FinalUnits1_5 * arrsceEBIOutputParameters(intYear - 1, intMonth).ClosingNAV1_5
                    arrsceEBIOutputParameters(intYear - 1, intMonth).Final_FV2_5 = arrsceEBIOutputParameters(intYear - 1, intMonth).FinalUnits2_5 * arrsceEBIOutputParameters(intYear - 1, intMonth).ClosingNAV2_5

                    arrsceEBIOutputParameters(intYear - 1, intMonth).Final_FVYield1 = arrsceEBIOutputParameters(intYear - 1, intMonth).FinalUnitsYield1 * arrsceEBIOutputParameters(intYear - 1, intMonth).ClosingNAVYield1
                    arrsceEBIOutputParameters(intYear - 1, intMonth).Final_FVYield2 = arrsceEBIOutputParameters(intYear - 1, intMonth).FinalUnitsYield2 * arrsceEBIOutputParameters(intYear - 1, intMonth).ClosingNAVYield2
                    arrsceEBIOutputParameters(intYear - 1, intMonth).Final_FVYield1_5 = arrsceEBIOutputParameters(intYear - 1, intMonth).FinalUnitsYield1_5 * arrsceEBIOutputParameters(intYear - 1, intMonth).ClosingNAVYield1_5
                    arrsceEBIOutputParameters(intYear - 1, intMonth).Final_FVYield2_5 = arrsceEBIOutputParameters(intYear - 1, intMonth).FinalUnitsYield2_5 * arrsceEBIOutputParameters(intYear - 1, intMonth).ClosingNAVYield2_5

                    ' A parallel amount-based RGF5 value is computed here from the monthly
                    ' charges. RGF5FV1/2 and RGF5FVYLD1/2 are instead set below from the
                    ' unit-based Final_FV values, so these locals do not carry into the next
                    ' month.
                    If intYear <= 5 Then
                        If intYear = 1 And intMonth = 1 Then
                            dblFundValueRGF5_Plan1 = (arrMoneyMarketData(intYear - 1, 1) - dblLNVForRGF5_Plan1) * FRDFactorForFund - dblFMCForRGF5_Plan1 - dblGuaranteeChargeRGF5_Plan1
                            dblFundValueRGF5_Plan2 = (arrMoneyMarketData(intYear - 1, 1) - dblLNVForRGF5_Plan2) * FRDFactorForFundRGF5 - dblFMCForRGF5_Plan2 - dblGuaranteeChargeRGF5_Plan2
                            dblFundValueRGF5Yield_Plan1 = (arrMoneyMarketData1(intYear - 1, 1) - dblPDForRGF5_Plan1) * FRDFactorForFund - dblFMCForRGF5Yield_Plan1 - dblGuaranteeChargeRGF5Yield_Plan1
                            dblFundValueRGF5Yield_Plan2 = (arrMoneyMarketData1(intYear - 1, 1) - dblPDForRGF5_Plan2) * FRDFactorForFundRGF5 - dblFMCForRGF5Yield_Plan2 - dblGuaranteeChargeRGF5Yield_Plan2
                        Else
                            If intMonth = 1 Then
                                dblFundValueRGF5_Plan1 = (arrsceEBIOutputParameters(intYear - 2, 12).RGF5FV1 - dblLNVForRGF5_Plan1) * FRDFactorForFund - dblFMCForRGF5_Plan1 - dblGuaranteeChargeRGF5_Plan1
                                dblFundValueRGF5_Plan2 = (arrsceEBIOutputParameters(intYear - 2, 12).RGF5FV2 - dblLNVForRGF5_Plan2) * FRDFactorForFundRGF5 - dblFMCForRGF5_Plan2 - dblGuaranteeChargeRGF5_Plan2
                                dblFundValueRGF5Yield_Plan1 = (arrsceEBIOutputParameters(intYear - 2, 12).RGF5FVYLD1 - dblPDForRGF5_Plan1) * FRDFactorForFund - dblFMCForRGF5Yield_Plan1 - dblGuaranteeChargeRGF5Yield_Plan1
                                dblFundValueRGF5Yield_Plan2 = (arrsceEBIOutputParameters(intYear - 2, 12).RGF5FVYLD2 - dblPDForRGF5_Plan2) * FRDFactorForFundRGF5 - dblFMCForRGF5Yield_Plan2 - dblGuaranteeChargeRGF5Yield_Plan2
                            Else
                                dblFundValueRGF5_Plan1 = (arrsceEBIOutputParameters(intYear - 1, intMonth - 1).RGF5FV1 - dblLNVForRGF5_Plan1) * FRDFactorForFund - dblFMCForRGF5_Plan1 - dblGuaranteeChargeRGF5_Plan1
                                dblFundValueRGF5_Plan2 = (arrsceEBIOutputParameters(intYear - 1, intMonth - 1).RGF5FV2 - dblLNVForRGF5_Plan2) * FRDFactorForFundRGF5 - dblFMCForRGF5_Plan2 - dblGuaranteeChargeRGF5_Plan2
                                dblFundValueRGF5Yield_Plan1 = (arrsceEBIOutputParameters(intYear - 1, intMonth - 1).RGF5FVYLD1 - dblPDForRGF5_Plan1) * FRDFactorForFund - dblFMCForRGF5Yield_Plan1 - dblGuaranteeChargeRGF5Yield_Plan1
                                dblFundValueRGF5Yield_Plan2 = (arrsceEBIOutputParameters(intYear - 1, intMonth - 1).RGF5FVYLD2 - dblPDForRGF5_Plan2) * FRDFactorForFundRGF5 - dblFMCForRGF5Yield_Plan2 - dblGuaranteeChargeRGF5Yield_Plan2
                            End If
                        End If
                    Else
                        dblFundValueRGF5_Plan1 = 0
                        dblFundValueRGF5_Plan2 = 0
                        dblFundValueRGF5Yield_Plan1 = 0
                        dblFundValueRGF5Yield_Plan2 = 0
                    End If
                    ' RGF5FV values are read next month for the charge shares and, at year 6 month
                    ' 1, as the amount moved out of RGF5.
                    arrsceEBIOutputParameters(intYear - 1, intMonth).RGF5FV1 = arrsceEBIOutputParameters(intYear - 1, intMonth).Final_FV1_5
                    arrsceEBIOutputParameters(intYear - 1, intMonth).RGF5FV2 = arrsceEBIOutputParameters(intYear - 1, intMonth).Final_FV2_5
                    arrsceEBIOutputParameters(intYear - 1, intMonth).RGF5FVYLD1 = arrsceEBIOutputParameters(intYear - 1, intMonth).Final_FVYield1_5
                    arrsceEBIOutputParameters(intYear - 1, intMonth).RGF5FVYLD2 = arrsceEBIOutputParameters(intYear - 1, intMonth).Final_FVYield2_5
                    'Service tax on RGF5 charges
                    dblServiceTaxOnRGF5_Plan1 = (dblGuaranteeChargeRGF5_Plan1 + dblFMCForRGF5_Plan1) * (1 - 1 / ServiceTaxMultiplier)
                    ' The tax part of a grossed-up charge is charge × (1 − 1/1.1236), so 112.36 of
                    ' charges contains 12.36 of tax. The Yield path has none.
                    dblServiceTaxOnRGF5_Plan2 = (dblGuaranteeChargeRGF5_Plan2 + dblFMCForRGF5_Plan2) * (1 - 1 / ServiceTaxMultiplier)
                    dblServiceTaxOnRGF5Yield_Plan1 = 0
                    dblServiceTaxOnRGF5Yield_Plan2 = 0

                    ' ---- start: Calculations of charges on RGF10 --------
                    dblLNVForRGF10_Plan1 = 0
                    ' RGF10 repeats the RGF5 steps without the year-5 cut-off. Its charges run
                    ' every year, and its units are zeroed after year 10 instead.
                    dblLNVForRGF10_Plan2 = 0
                    dblGuaranteeChargeRGF10_Plan1 = 0
                    dblGuaranteeChargeRGF10_Plan2 = 0
                    dblFMCForRGF10_Plan1 = 0
                    dblFMCForRGF10_Plan2 = 0
                    dblFundValueRGF10_Plan1 = 0
                    dblFundValueRGF10_Plan2 = 0
                    dblServiceTaxOnRGF10_Plan1 = 0
                    dblServiceTaxOnRGF10_Plan2 = 0
                    dblPDForRGF10_Plan1 = 0
                    dblPDForRGF10_Plan2 = 0
                    dblGuaranteeChargeRGF10Yield_Plan1 = 0
                    dblGuaranteeChargeRGF10Yield_Plan2 = 0
                    dblFMCForRGF10Yield_Plan1 = 0
                    dblFMCForRGF10Yield_Plan2 = 0
                    dblFundValueRGF10Yield_Plan1 = 0
                    dblFundValueRGF10Yield_Plan2 = 0
                    dblServiceTaxOnRGF10Yield_Plan1 = 0
                    dblServiceTaxOnRGF10Yield_Plan2 = 0
                    If intYear = 1 And intMonth = 1 Then
                        dblLNVForRGF10_Plan1 = arrMoneyMarketData(intYear - 1, 2) * (arrsceEBIOutputParameters(intYear - 1, intMonth).MortalityChargeScene1 + arrsceEBIOutputParameters(intYear - 1, intMonth).PolicyAdminCharge) / arrsceEBIOutputParameters(intYear - 1, intMonth).AmountAvailableForInvestment
                        dblLNVForRGF10_Plan2 = arrMoneyMarketData(intYear - 1, 2) * (arrsceEBIOutputParameters(intYear - 1, intMonth).MortalityChargeScene2 + arrsceEBIOutputParameters(intYear - 1, intMonth).PolicyAdminCharge) / arrsceEBIOutputParameters(intYear - 1, intMonth).AmountAvailableForInvestment
                        dblPDForRGF10_Plan1 = arrMoneyMarketData1(intYear - 1, 2) * dblPolicyAdminCharge / dblTotalInvestedAmountInRegularFund1
                        dblPDForRGF10_Plan2 = arrMoneyMarketData1(intYear - 1, 2) * dblPolicyAdminCharge / dblTotalInvestedAmountInRegularFund1
                    Else
                        If intMonth = 1 Then
                            dblLNVForRGF10_Plan1 = arrsceEBIOutputParameters(intYear - 2, 12).RGF10FV1 * (arrsceEBIOutputParameters(intYear - 1, intMonth).MortalityChargeScene1 + arrsceEBIOutputParameters(intYear - 1, intMonth).PolicyAdminCharge) / (arrsceEBIOutputParameters(intYear - 1, intMonth).AmountAvailableForInvestment + arrsceEBIOutputParameters(intYear - 2, 12).FundValueScene1)
                            dblLNVForRGF10_Plan2 = arrsceEBIOutputParameters(intYear - 2, 12).RGF10FV2 * (arrsceEBIOutputParameters(intYear - 1, intMonth).MortalityChargeScene2 + arrsceEBIOutputParameters(intYear - 1, intMonth).PolicyAdminCharge) / (arrsceEBIOutputParameters(intYear - 1, intMonth).AmountAvailableForInvestment + arrsceEBIOutputParameters(intYear - 2, 12).FundValueScene2)
                            dblPDForRGF10_Plan1 = arrsceEBIOutputParameters(intYear - 2, 12).RGF10FVYLD1 * dblPolicyAdminCharge / (dblTotalInvestedAmountInRegularFund1 + arrsceEBIOutputParameters(intYear - 2, 12).FundValueForYieldScene1)
                            dblPDForRGF10_Plan2 = arrsceEBIOutputParameters(intYear - 2, 12).RGF10FVYLD2 * dblPolicyAdminCharge / (dblTotalInvestedAmountInRegularFund1 + arrsceEBIOutputParameters(intYear - 2, 12).FundValueForYieldScene2)
                        Else
                            dblLNVForRGF10_Plan1 = arrsceEBIOutputParameters(intYear - 1, intMonth - 1).RGF10FV1 * (arrsceEBIOutputParameters(intYear - 1, intMonth).MortalityChargeScene1 + arrsceEBIOutputParameters(intYear - 1, intMonth).PolicyAdminCharge) / (arrsceEBIOutputParameters(intYear - 1, intMonth).AmountAvailableForInvestment + arrsceEBIOutputParameters(intYear - 1, intMonth - 1).FundValueScene1)
                            dblLNVForRGF10_Plan2 = arrsceEBIOutputParameters(intYear - 1, intMonth - 1).RGF10FV2 * (arrsceEBIOutputParameters(intYear - 1, intMonth).MortalityChargeScene2 + arrsceEBIOutputParameters(intYear - 1, intMonth).PolicyAdminCharge) / (arrsceEBIOutputParameters(intYear - 1, intMonth).AmountAvailableForInvestment + arrsceEBIOutputParameters(intYear - 1, intMonth - 1).FundValueScene2)
                            dblPDForRGF10_Plan1 = arrsceEBIOutputParameters(intYear - 1, intMonth - 1).RGF10FVYLD1 * dblPolicyAdminCharge / (dblTotalInvestedAmountInRegularFund1 + arrsceEBIOutputParameters(intYear - 1, intMonth - 1).FundValueForYieldScene1)
                            dblPDForRGF10_Plan2 = arrsceEBIOutputParameters(intYear - 1, intMonth - 1).RGF10FVYLD2 * dblPolicyAdminCharge / (dblTotalInvestedAmountInRegularFund1 + arrsceEBIOutputParameters(intYear - 1, intMonth - 1).FundValueForYieldScene2)
                        End If
                    End If
                    ' Guarantee and fund charges use the same RGF shares, dblAnnualCharge2 and
                    ' dblAnnualCharge1, as RGF5, since both funds share one derived rate.
                    If intYear = 1 And intMonth = 1 Then
                        dblGuaranteeChargeRGF10_Plan1 = (arrMoneyMarketData(intYear - 1, 2) - dblLNVForRGF10_Plan1) * FRDFactorForFund * dblAnnualCharge2 * ServiceTaxMultiplier
                        dblGuaranteeChargeRGF10_Plan2 = (arrMoneyMarketData(intYear - 1, 2) - dblLNVForRGF10_Plan2) * FRDFactorForFundRGF5 * dblAnnualCharge2 * ServiceTaxMultiplier
                    Else
                        If intMonth = 1 Then
                            dblGuaranteeChargeRGF10_Plan1 = (arrsceEBIOutputParameters(intYear - 2, 12).RGF10FV1 - dblLNVForRGF10_Plan1) * FRDFactorForFund * dblAnnualCharge2 * ServiceTaxMultiplier
                            dblGuaranteeChargeRGF10_Plan2 = (arrsceEBIOutputParameters(intYear - 2, 12).RGF10FV2 - dblLNVForRGF10_Plan2) * FRDFactorForFundRGF5 * dblAnnualCharge2 * ServiceTaxMultiplier
                        Else
                            dblGuaranteeChargeRGF10_Plan1 = (arrsceEBIOutputParameters(intYear - 1, intMonth - 1).RGF10FV1 - dblLNVForRGF10_Plan1) * FRDFactorForFund * dblAnnualCharge2 * ServiceTaxMultiplier
                            dblGuaranteeChargeRGF10_Plan2 = (arrsceEBIOutputParameters(intYear - 1, intMonth - 1).RGF10FV2 - dblLNVForRGF10_Plan2) * FRDFactorForFundRGF5 * dblAnnualCharge2 * ServiceTaxMultiplier
                        End If
                    End If
                    dblGuaranteeChargeRGF10Yield_Plan1 = 0
                    dblGuaranteeChargeRGF10Yield_Plan2 = 0
                    If intYear = 1 And intMonth = 1 Then
                        dblFMCForRGF10_Plan1 = (arrMoneyMarketData(intYear - 1, 2) - dblLNVForRGF10_Plan1) * FRDFactorForFund * dblAnnualCharge1 * ServiceTaxMultiplier
                        dblFMCForRGF10_Plan2 = (arrMoneyMarketData(intYear - 1, 2) - dblLNVForRGF10_Plan2) * FRDFactorForFundRGF5 * dblAnnualCharge1 * ServiceTaxMultiplier
                        dblFMCForRGF10Yield_Plan1 = (arrMoneyMarketData1(intYear - 1, 2) - dblPDForRGF10_Plan1) * FRDFactorForFund * dblAnnualCharge1
                        dblFMCForRGF10Yield_Plan2 = (arrMoneyMarketData1(intYear - 1, 2) - dblPDForRGF10_Plan2) * FRDFactorForFundRGF5 * dblAnnualCharge1
                    Else
                        If intMonth = 1 Then
                            dblFMCForRGF10_Plan1 = (arrsceEBIOutputParameters(intYear - 2, 12).RGF10FV1 - dblLNVForRGF10_Plan1) * FRDFactorForFund * dblAnnualCharge1 * ServiceTaxMultiplier
                            dblFMCForRGF10_Plan2 = (arrsceEBIOutputParameters(intYear - 2, 12).RGF10FV2 - dblLNVForRGF10_Plan2) * FRDFactorForFundRGF5 * dblAnnualCharge1 * ServiceTaxMultiplier
                            dblFMCForRGF10Yield_Plan1 = (arrsceEBIOutputParameters(intYear - 2, 12).RGF10FVYLD1 - dblPDForRGF10_Plan1) * FRDFactorForFund * dblAnnualCharge1
                            dblFMCForRGF10Yield_Plan2 = (arrsceEBIOutputParameters(intYear - 2, 12).RGF10FVYLD2 - dblPDForRGF10_Plan2) * FRDFactorForFundRGF5 * dblAnnualCharge1
                        Else
                            dblFMCForRGF10_Plan1 = (arrsceEBIOutputParameters(intYear - 1, intMonth - 1).RGF10FV1 - dblLNVForRGF10_Plan1) * FRDFactorForFund * dblAnnualCharge1 * ServiceTaxMultiplier
                            dblFMCForRGF10_Plan2 = (arrsceEBIOutputParameters(intYear - 1, intMonth - 1).RGF10FV2 - dblLNVForRGF10_Plan2) * FRDFactorForFundRGF5 * dblAnnualCharge1 * ServiceTaxMultiplier
                            dblFMCForRGF10Yield_Plan1 = (arrsceEBIOutputParameters(intYear - 1, intMonth - 1).RGF10FVYLD1 - dblPDForRGF10_Plan1) * FRDFactorForFund * dblAnnualCharge1
                            dblFMCForRGF10Yield_Plan2 = (arrsceEBIOutputParameters(intYear - 1, intMonth - 1).RGF10FVYLD2 - dblPDForRGF10_Plan2) * FRDFactorForFundRGF5 * dblAnnualCharge1
                        End If
                    End If
                    ' The amount-based RGF10 values are not stored. RGF10FV values below take the
                    ' unit-based Final_FV values instead.
                    If intYear = 1 And intMonth = 1 Then
                        dblFundValueRGF10_Plan1 = (arrMoneyMarketData(intYear - 1, 2) - dblLNVForRGF10_Plan1) * FRDFactorForFund - dblFMCForRGF10_Plan1 - dblGuaranteeChargeRGF10_Plan1
                        dblFundValueRGF10_Plan2 = (arrMoneyMarketData(intYear - 1, 2) - dblLNVForRGF10_Plan2) * FRDFactorForFundRGF5 - dblFMCForRGF10_Plan2 - dblGuaranteeChargeRGF10_Plan2
                        dblFundValueRGF10Yield_Plan1 = (arrMoneyMarketData1(intYear - 1, 2) - dblPDForRGF10_Plan1) * FRDFactorForFund - dblFMCForRGF10Yield_Plan1 - dblGuaranteeChargeRGF10Yield_Plan1
                        dblFundValueRGF10Yield_Plan2 = (arrMoneyMarketData1(intYear - 1, 2) - dblPDForRGF10_Plan2) * FRDFactorForFundRGF5 - dblFMCForRGF10Yield_Plan2 - dblGuaranteeChargeRGF10Yield_Plan2
                    Else
                        If intMonth = 1 Then
                            dblFundValueRGF10_Plan1 = (arrsceEBIOutputParameters(intYear - 2, 12).RGF10FV1 - dblLNVForRGF10_Plan1) * FRDFactorForFund - dblFMCForRGF10_Plan1 - dblGuaranteeChargeRGF10_Plan1
                            dblFundValueRGF10_Plan2 = (arrsceEBIOutputParameters(intYear - 2, 12).RGF10FV2 - dblLNVForRGF10_Plan2) * FRDFactorForFundRGF5 - dblFMCForRGF10_Plan2 - dblGuaranteeChargeRGF10_Plan2
                            dblFundValueRGF10Yield_Plan1 = (arrsceEBIOutputParameters(intYear - 2, 12).RGF10FVYLD1 - dblPDForRGF10_Plan1) * FRDFactorForFund - dblFMCForRGF10Yield_Plan1 - dblGuaranteeChargeRGF10Yield_Plan1
                            dblFundValueRGF10Yield_Plan2 = (arrsceEBIOutputParameters(intYear - 2, 12).RGF10FVYLD2 - dblPDForRGF10_Plan2) * FRDFactorForFundRGF5 - dblFMCForRGF10Yield_Plan2 - dblGuaranteeChargeRGF10Yield_Plan2
                        Else
                            dblFundValueRGF10_Plan1 = (arrsceEBIOutputParameters(intYear - 1, intMonth - 1).RGF10FV1 - dblLNVForRGF10_Plan1) * FRDFactorForFund - dblFMCForRGF10_Plan1 - dblGuaranteeChargeRGF10_Plan1
                            dblFundValueRGF10_Plan2 = (arrsceEBIOutputParameters(intYear - 1, intMonth - 1).RGF10FV2 - dblLNVForRGF10_Plan2) * FRDFactorForFundRGF5 - dblFMCForRGF10_Plan2 - dblGuaranteeChargeRGF10_Plan2
                            dblFundValueRGF10Yield_Plan1 = (arrsceEBIOutputParameters(intYear - 1, intMonth - 1).RGF10FVYLD1 - dblPDForRGF10_Plan1) * FRDFactorForFund - dblFMCForRGF10Yield_Plan1 - dblGuaranteeChargeRGF10Yield_Plan1
                            dblFundValueRGF10Yield_Plan2 = (arrsceEBIOutputParameters(intYear - 1, intMonth - 1).RGF10FVYLD2 - dblPDForRGF10_Plan2) * FRDFactorForFundRGF5 - dblFMCForRGF10Yield_Plan2 - dblGuaranteeChargeRGF10Yield_Plan2
                        End If
                    End If
                    ' RGF10FV values feed next month's RGF10 charge shares and the RGF10 part of
                    ' the monthly charge split.
                    arrsceEBIOutputParameters(intYear - 1, intMonth).RGF10FV1 = arrsceEBIOutputParameters(intYear - 1, intMonth).Final_FV1
                    arrsceEBIOutputParameters(intYear - 1, intMonth).RGF10FV2 = arrsceEBIOutputParameters(intYear - 1, intMonth).Final_FV2
                    arrsceEBIOutputParameters(intYear - 1, intMonth).RGF10FVYLD1 = arrsceEBIOutputParameters(intYear - 1, intMonth).Final_FVYield1
                    arrsceEBIOutputParameters(intYear - 1, intMonth).RGF10FVYLD2 = arrsceEBIOutputParameters(intYear - 1, intMonth).Final_FVYield2
                    'Service tax on RGF10 charges
                    dblServiceTaxOnRGF10_Plan1 = (dblGuaranteeChargeRGF10_Plan1 + dblFMCForRGF10_Plan1) * (1 - 1 / ServiceTaxMultiplier)
                    dblServiceTaxOnRGF10_Plan2 = (dblGuaranteeChargeRGF10_Plan2 + dblFMCForRGF10_Plan2) * (1 - 1 / ServiceTaxMultiplier)
                    dblServiceTaxOnRGF10Yield_Plan1 = 0
                    dblServiceTaxOnRGF10Yield_Plan2 = 0

                    ' ---- start: Calculations of charges on high NAV fund --------
                    dblLNVForHighNAV_FUND1 = 0
                    ' Unlike RGF, the High NAV A/B/C group is tracked as an amount, not units. Its
                    ' yearly allocation from column 3 is added in month 1 of each year.
                    dblLNVForHighNAV_FUND2 = 0
                    dblGuaranteeChargeHighNAV_FUND1 = 0
                    dblGuaranteeChargeHighNAV_FUND2 = 0
                    dblFMCForHighNAV_FUND1 = 0
                    dblFMCForHighNAV_FUND2 = 0
                    dblFundValueHighNAV_FUND1 = 0
                    dblFundValueHighNAV_FUND2 = 0
                    dblServiceTaxOnHighNAV_FUND1 = 0
                    dblServiceTaxOnHighNAV_FUND2 = 0
                    dblPDForHighNAV_FUND1 = 0
                    dblPDForHighNAV_FUND2 = 0
                    dblGuaranteeChargeHighNAVYield_FUND1 = 0
                    dblGuaranteeChargeHighNAVYield_FUND2 = 0
                    dblFMCForHighNAVYield_FUND1 = 0
                    dblFMCForHighNAVYield_FUND2 = 0
                    dblFundValueHighNAVYield_FUND1 = 0
                    dblFundValueHighNAVYield_FUND2 = 0
                    dblServiceTaxOnHighNAVYield_FUND1 = 0
                    dblServiceTaxOnHighNAVYield_FUND2 = 0
                    If intYear = 1 And intMonth = 1 Then
                        dblLNVForHighNAV_FUND1 = arrMoneyMarketData(intYear - 1, 3) * (arrsceEBIOutputParameters(intYear - 1, intMonth).MortalityChargeScene1 + arrsceEBIOutputParameters(intYear - 1, intMonth).PolicyAdminCharge) / arrsceEBIOutputParameters(intYear - 1, intMonth).AmountAvailableForInvestment
                        dblLNVForHighNAV_FUND2 = arrMoneyMarketData(intYear - 1, 3) * (arrsceEBIOutputParameters(intYear - 1, intMonth).MortalityChargeScene2 + arrsceEBIOutputParameters(intYear - 1, intMonth).PolicyAdminCharge) / arrsceEBIOutputParameters(intYear - 1, intMonth).AmountAvailableForInvestment
                        dblPDForHighNAV_FUND1 = arrMoneyMarketData1(intYear - 1, 3) * dblPolicyAdminCharge / dblTotalInvestedAmountInRegularFund1
                        dblPDForHighNAV_FUND2 = arrMoneyMarketData1(intYear - 1, 3) * dblPolicyAdminCharge / dblTotalInvestedAmountInRegularFund1
                    Else
                        If intMonth = 1 Then
                            ' Month 1 of later years adds this year's allocation to last year's
                            ' month-12 value before the share is taken. The new premium therefore
                            ' bears its part of that month's deduction.
                            dblLNVForHighNAV_FUND1 = (arrMoneyMarketData(intYear - 1, 3) + arrsceEBIOutputParameters(intYear - 2, 12).HIGHNAVFV1) * (arrsceEBIOutputParameters(intYear - 1, intMonth).MortalityChargeScene1 + arrsceEBIOutputParameters(intYear - 1, intMonth).PolicyAdminCharge) / (arrsceEBIOutputParameters(intYear - 1, intMonth).AmountAvailableForInvestment + arrsceEBIOutputParameters(intYear - 2, 12).FundValueScene1)
                            dblLNVForHighNAV_FUND2 = (arrMoneyMarketData(intYear - 1, 3) + arrsceEBIOutputParameters(intYear - 2, 12).HIGHNAVFV2) * (arrsceEBIOutputParameters(intYear - 1, intMonth).MortalityChargeScene2 + arrsceEBIOutputParameters(intYear - 1, intMonth).PolicyAdminCharge) / (arrsceEBIOutputParameters(intYear - 1, intMonth).AmountAvailableForInvestment + arrsceEBIOutputParameters(intYear - 2, 12).FundValueScene2)
                            dblPDForHighNAV_FUND1 = (arrMoneyMarketData1(intYear - 1, 3) + arrsceEBIOutputParameters(intYear - 2, 12).HIGHNAVFVYLD1) * dblPolicyAdminCharge / (dblTotalInvestedAmountInRegularFund1 + arrsceEBIOutputParameters(intYear - 2, 12).FundValueForYieldScene1)
                            dblPDForHighNAV_FUND2 = (arrMoneyMarketData1(intYear - 1, 3) + arrsceEBIOutputParameters(intYear - 2, 12).HIGHNAVFVYLD2) * dblPolicyAdminCharge / (dblTotalInvestedAmountInRegularFund1 + arrsceEBIOutputParameters(intYear - 2, 12).FundValueForYieldScene2)
                        Else
                            dblLNVForHighNAV_FUND1 = arrsceEBIOutputParameters(intYear - 1, intMonth - 1).HIGHNAVFV1 * (arrsceEBIOutputParameters(intYear - 1, intMonth).MortalityChargeScene1 + arrsceEBIOutputParameters(intYear - 1, intMonth).PolicyAdminCharge) / (arrsceEBIOutputParameters(intYear - 1, intMonth).AmountAvailableForInvestment + arrsceEBIOutputParameters(intYear - 1, intMonth - 1).FundValueScene1)
                            dblLNVForHighNAV_FUND2 = arrsceEBIOutputParameters(intYear - 1, intMonth - 1).HIGHNAVFV2 * (arrsceEBIOutputParameters(intYear - 1, intMonth).MortalityChargeScene2 + arrsceEBIOutputParameters(intYear - 1, intMonth).PolicyAdminCharge) / (arrsceEBIOutputParameters(intYear - 1, intMonth).AmountAvailableForInvestment + arrsceEBIOutputParameters(intYear - 1, intMonth - 1).FundValueScene2)
                            dblPDForHighNAV_FUND1 = arrsceEBIOutputParameters(intYear - 1, intMonth - 1).HIGHNAVFVYLD1 * dblPolicyAdminCharge / (dblTotalInvestedAmountInRegularFund1 + arrsceEBIOutputParameters(intYear - 1, intMonth - 1).FundValueForYieldScene1)
                            dblPDForHighNAV_FUND2 = arrsceEBIOutputParameters(intYear - 1, intMonth - 1).HIGHNAVFVYLD2 * dblPolicyAdminCharge / (dblTotalInvestedAmountInRegularFund1 + arrsceEBIOutputParameters(intYear - 1, intMonth - 1).FundValueForYieldScene2)
                        End If
                    End If
                    If intYear = 1 And intMonth = 1 Then
                        ' The High NAV guarantee uses the rate split from the 0.005 part, about
                        ' 0.000417 in the A/B/C example. The fund charge below uses the
                        ' 0.0135/0.0125 part. Neither is grossed up here, because tax is deducted
                        ' as a separate amount.
                        dblGuaranteeChargeHighNAV_FUND1 = (arrMoneyMarketData(intYear - 1, 3) - dblLNVForHighNAV_FUND1) * FRDFactorForFund * dblProRataAnnualChargeForHighNavForPlan1Yield
                        dblGuaranteeChargeHighNAV_FUND2 = (arrMoneyMarketData(intYear - 1, 3) - dblLNVForHighNAV_FUND2) * FRDFactorForFundRGF5 * dblProRataAnnualChargeForHighNavForPlan1Yield
                    Else
                        If intMonth = 1 Then
                            dblGuaranteeChargeHighNAV_FUND1 = (arrsceEBIOutputParameters(intYear - 2, 12).HIGHNAVFV1 + arrMoneyMarketData(intYear - 1, 3) - dblLNVForHighNAV_FUND1) * FRDFactorForFund * dblProRataAnnualChargeForHighNavForPlan1Yield
                            dblGuaranteeChargeHighNAV_FUND2 = (arrsceEBIOutputParameters(intYear - 2, 12).HIGHNAVFV2 + arrMoneyMarketData(intYear - 1, 3) - dblLNVForHighNAV_FUND2) * FRDFactorForFundRGF5 * dblProRataAnnualChargeForHighNavForPlan1Yield
                        Else
                            dblGuaranteeChargeHighNAV_FUND1 = (arrsceEBIOutputParameters(intYear - 1, intMonth - 1).HIGHNAVFV1 - dblLNVForHighNAV_FUND1) * FRDFactorForFund * dblProRataAnnualChargeForHighNavForPlan1Yield
                            dblGuaranteeChargeHighNAV_FUND2 = (arrsceEBIOutputParameters(intYear - 1, intMonth - 1).HIGHNAVFV2 - dblLNVForHighNAV_FUND2) * FRDFactorForFundRGF5 * dblProRataAnnualChargeForHighNavForPlan1Yield
                        End If
                    End If
                    dblGuaranteeChargeHighNAVYield_FUND1 = 0
                    dblGuaranteeChargeHighNAVYield_FUND2 = 0
                    If intYear = 1 And intMonth = 1 Then
                        dblFMCForHighNAV_FUND1 = (arrMoneyMarketData(intYear - 1, 3) - dblLNVForHighNAV_FUND1) * FRDFactorForFund * dblProRataAnnualChargeForHighNavPlan1
                        dblFMCForHighNAV_FUND2 = (arrMoneyMarketData(intYear - 1, 3) - dblLNVForHighNAV_FUND2) * FRDFactorForFundRGF5 * dblProRataAnnualChargeForHighNavPlan1
                        dblFMCForHighNAVYield_FUND1 = (arrMoneyMarketData1(intYear - 1, 3) - dblPDForHighNAV_FUND1) * FRDFactorForFund * dblProRataAnnualChargeForHighNavPlan1
                        dblFMCForHighNAVYield_FUND2 = (arrMoneyMarketData1(intYear - 1, 3) - dblPDForHighNAV_FUND2) * FRDFactorForFundRGF5 * dblProRataAnnualChargeForHighNavPlan1
                    Else
                        If intMonth = 1 Then
                            dblFMCForHighNAV_FUND1 = (arrsceEBIOutputParameters(intYear - 2, 12).HIGHNAVFV1 + arrMoneyMarketData(intYear - 1, 3) - dblLNVForHighNAV_FUND1) * FRDFactorForFund * dblProRataAnnualChargeForHighNavPlan1
                            dblFMCForHighNAV_FUND2 = (arrsceEBIOutputParameters(intYear - 2, 12).HIGHNAVFV2 + arrMoneyMarketData(intYear - 1, 3) - dblLNVForHighNAV_FUND2) * FRDFactorForFundRGF5 * dblProRataAnnualChargeForHighNavPlan1
                            dblFMCForHighNAVYield_FUND1 = (arrsceEBIOutputParameters(intYear - 2, 12).HIGHNAVFVYLD1 + arrMoneyMarketData1(intYear - 1, 3) - dblPDForHighNAV_FUND1) * FRDFactorForFund * dblProRataAnnualChargeForHighNavPlan1
                            dblFMCForHighNAVYield_FUND2 = (arrsceEBIOutputParameters(intYear - 2, 12).HIGHNAVFVYLD2 + arrMoneyMarketData1(intYear - 1, 3) - dblPDForHighNAV_FUND2) * FRDFactorForFundRGF5 * dblProRataAnnualChargeForHighNavPlan1
                        Else
                            dblFMCForHighNAV_FUND1 = (arrsceEBIOutputParameters(intYear - 1, intMonth - 1).HIGHNAVFV1 - dblLNVForHighNAV_FUND1) * FRDFactorForFund * dblProRataAnnualChargeForHighNavPlan1
                            dblFMCForHighNAV_FUND2 = (arrsceEBIOutputParameters(intYear - 1, intMonth - 1).HIGHNAVFV2 - dblLNVForHighNAV_FUND2) * FRDFactorForFundRGF5 * dblProRataAnnualChargeForHighNavPlan1
                            dblFMCForHighNAVYield_FUND1 = (arrsceEBIOutputParameters(intYear - 1, intMonth - 1).HIGHNAVFVYLD1 - dblPDForHighNAV_FUND1) * FRDFactorForFund * dblProRataAnnualChargeForHighNavPlan1
                            dblFMCForHighNAVYield_FUND2 = (arrsceEBIOutputParameters(intYear - 1, intMonth - 1).HIGHNAVFVYLD2 - dblPDForHighNAV_FUND2) * FRDFactorForFundRGF5 * dblProRataAnnualChargeForHighNavPlan1
                        End If
                    End If
                    ' Tax of 12.36% on the month's High NAV charges is deducted from the fund in
                    ' addition to the charges themselves.
                    dblServiceTaxOnHighNAV_FUND1 = (dblGuaranteeChargeHighNAV_FUND1 + dblFMCForHighNAV_FUND1) * 0.1236
                    dblServiceTaxOnHighNAV_FUND2 = (dblGuaranteeChargeHighNAV_FUND2 + dblFMCForHighNAV_FUND2) * 0.1236
                    If intYear = 1 And intMonth = 1 Then
                        ' Closing value = (opening amount + allocation − LNV) × growth − fund
                        ' charge − guarantee − tax. For example, 50000 after LNV in scenario 1
                        ' grows to 50398.7, then loses a fund charge of 54.6, a guarantee of 21.0
                        ' and tax of 9.3, closing at about 50313.8.
                        dblFundValueHighNAV_FUND1 = (arrMoneyMarketData(intYear - 1, 3) - dblLNVForHighNAV_FUND1) * FRDFactorForFund - dblFMCForHighNAV_FUND1 - dblGuaranteeChargeHighNAV_FUND1 - dblServiceTaxOnHighNAV_FUND1
                        dblFundValueHighNAV_FUND2 = (arrMoneyMarketData(intYear - 1, 3) - dblLNVForHighNAV_FUND2) * FRDFactorForFundRGF5 - dblFMCForHighNAV_FUND2 - dblGuaranteeChargeHighNAV_FUND2 - dblServiceTaxOnHighNAV_FUND2
                        ' The Yield path deducts PD and its untaxed fund charge, with no guarantee
                        ' and no tax.
                        dblFundValueHighNAVYield_FUND1 = (arrMoneyMarketData1(intYear - 1, 3) - dblPDForHighNAV_FUND1) * FRDFactorForFund - dblFMCForHighNAVYield_FUND1 - dblGuaranteeChargeHighNAVYield_FUND1
                        dblFundValueHighNAVYield_FUND2 = (arrMoneyMarketData1(intYear - 1, 3) - dblPDForHighNAV_FUND2) * FRDFactorForFundRGF5 - dblFMCForHighNAVYield_FUND2 - dblGuaranteeChargeHighNAVYield_FUND2
                    Else
                        If intMonth = 1 Then
                            dblFundValueHighNAV_FUND1 = (arrsceEBIOutputParameters(intYear - 2, 12).HIGHNAVFV1 + arrMoneyMarketData(intYear - 1, 3) - dblLNVForHighNAV_FUND1) * FRDFactorForFund - dblFMCForHighNAV_FUND1 - dblGuaranteeChargeHighNAV_FUND1 - dblServiceTaxOnHighNAV_FUND1
                            dblFundValueHighNAV_FUND2 = (arrsceEBIOutputParameters(intYear - 2, 12).HIGHNAVFV2 + arrMoneyMarketData(intYear - 1, 3) - dblLNVForHighNAV_FUND2) * FRDFactorForFundRGF5 - dblFMCForHighNAV_FUND2 - dblGuaranteeChargeHighNAV_FUND2 - dblServiceTaxOnHighNAV_FUND2
                            dblFundValueHighNAVYield_FUND1 = (arrsceEBIOutputParameters(intYear - 2, 12).HIGHNAVFVYLD1 + arrMoneyMarketData1(intYear - 1, 3) - dblPDForHighNAV_FUND1) * FRDFactorForFund - dblFMCForHighNAVYield_FUND1 - dblGuaranteeChargeHighNAVYield_FUND1
                            dblFundValueHighNAVYield_FUND2 = (arrsceEBIOutputParameters(intYear - 2, 12).HIGHNAVFVYLD2 + arrMoneyMarketData1(intYear - 1, 3) - dblPDForHighNAV_FUND2) * FRDFactorForFundRGF5 - dblFMCForHighNAVYield_FUND2 - dblGuaranteeChargeHighNAVYield_FUND2
                        Else
                            dblFundValueHighNAV_FUND1 = (arrsceEBIOutputParameters(intYear - 1, intMonth - 1).HIGHNAVFV1 - dblLNVForHighNAV_FUND1) * FRDFactorForFund - dblFMCForHighNAV_FUND1 - dblGuaranteeChargeHighNAV_FUND1 - dblServiceTaxOnHighNAV_FUND1
                            dblFundValueHighNAV_FUND2 = (arrsceEBIOutputParameters(intYear - 1, intMonth - 1).HIGHNAVFV2 - dblLNVForHighNAV_FUND2) * FRDFactorForFundRGF5 - dblFMCForHighNAV_FUND2 - dblGuaranteeChargeHighNAV_FUND2 - dblServiceTaxOnHighNAV_FUND2
                            dblFundValueHighNAVYield_FUND1 = (arrsceEBIOutputParameters(intYear - 1, intMonth - 1).HIGHNAVFVYLD1 - dblPDForHighNAV_FUND1) * FRDFactorForFund - dblFMCForHighNAVYield_FUND1 - dblGuaranteeChargeHighNAVYield_FUND1
                            dblFundValueHighNAVYield_FUND2 = (arrsceEBIOutputParameters(intYear - 1, intMonth - 1).HIGHNAVFVYLD2 - dblPDForHighNAV_FUND2) * FRDFactorForFundRGF5 - dblFMCForHighNAVYield_FUND2 - dblGuaranteeChargeHighNAVYield_FUND2
                        End If
                    End If
                    ' These stored values are next month's opening amounts and month 1's
                    ' carry-over for the following year.
                    arrsceEBIOutputParameters(intYear - 1, intMonth).HIGHNAVFV1 = dblFundValueHighNAV_FUND1
                    arrsceEBIOutputParameters(intYear - 1, intMonth).HIGHNAVFV2 = dblFundValueHighNAV_FUND2
                    arrsceEBIOutputParameters(intYear - 1, intMonth).HIGHNAVFVYLD1 = dblFundValueHighNAVYield_FUND1
                    arrsceEBIOutputParameters(intYear - 1, intMonth).HIGHNAVFVYLD2 = dblFundValueHighNAVYield_FUND2
                    dblServiceTaxOnHighNAVYield_FUND1 = 0
                    dblServiceTaxOnHighNAVYield_FUND2 = 0

                    'In the first month of the 6th year the vested RGF5 fund value moves to the other funds
                    dblRGF5Transfer_FUND1 = 0
                    dblRGF5Transfer_FUND2 = 0
                    dblRGF5TransferYield_FUND1 = 0
                    dblRGF5TransferYield_FUND2 = 0
                    ' At year 6 month 1, the RGF5 value from year 5 month 12 becomes a transfer on
                    ' both paths. Money market reads it only in its year-1-month-1 and
                    ' months-2-to-12 branches, so only the other-funds month-1 branch actually
                    ' receives it.
                    If intYear = 6 And intMonth = 1 Then
                        dblRGF5Transfer_FUND1 = arrsceEBIOutputParameters(intYear - 2, 12).RGF5FV1
                        dblRGF5Transfer_FUND2 = arrsceEBIOutputParameters(intYear - 2, 12).RGF5FV2
                        dblRGF5TransferYield_FUND1 = arrsceEBIOutputParameters(intYear - 2, 12).RGF5FVYLD1
                        dblRGF5TransferYield_FUND2 = arrsceEBIOutputParameters(intYear - 2, 12).RGF5FVYLD2
                    End If

                    'Calculation for Money market fund
                    dblLNVForMoneyMarketFund_FUND1 = 0
                    ' Every money-market working value is cleared each month before being
                    ' recomputed.
                    dblLNVForMoneyMarketFund_FUND2 = 0
                    dblGuaranteeChargeMoneyMarket_FUND1 = 0
                    dblGuaranteeChargeMoneyMarket_FUND2 = 0
                    dblFMCForMoneyMarket_FUND1 = 0
                    dblFMCForMoneyMarket_FUND2 = 0
                    dblFundValueMoneyMarket_FUND1 = 0
                    dblFundValueMoneyMarket_FUND2 = 0
                    dblServiceTaxOnMoneyMarket_FUND1 = 0
                    dblServiceTaxOnMoneyMarket_FUND2 = 0
                    dblPDForMoneyMarketFund_FUND1 = 0
                    dblPDForMoneyMarketFund_FUND2 = 0
                    dblGuaranteeChargeMoneyMarketYield_FUND1 = 0
                    dblGuaranteeChargeMoneyMarketYield_FUND2 = 0
                    dblFMCForMoneyMarketYield_FUND1 = 0
                    dblFMCForMoneyMarketYield_FUND2 = 0
                    dblFundValueMoneyMarketYield_FUND1 = 0
                    dblFundValueMoneyMarketYield_FUND2 = 0
                    dblServiceTaxOnMoneyMarketYield_FUND1 = 0
                    dblServiceTaxOnMoneyMarketYield_FUND2 = 0
                    If intYear = 1 And intMonth = 1 Then
                        ' Money market takes its share of the month's deduction like the other
                        ' groups. Its yearly amount from column 5, including 98% of top-ups,
                        ' enters in month 1.
                        dblLNVForMoneyMarketFund_FUND1 = arrMoneyMarketData(intYear - 1, 5) * (arrsceEBIOutputParameters(intYear - 1, intMonth).MortalityChargeScene1 + arrsceEBIOutputParameters(intYear - 1, intMonth).PolicyAdminCharge) / arrsceEBIOutputParameters(intYear - 1, intMonth).AmountAvailableForInvestment
                        dblLNVForMoneyMarketFund_FUND2 = arrMoneyMarketData(intYear - 1, 5) * (arrsceEBIOutputParameters(intYear - 1, intMonth).MortalityChargeScene2 + arrsceEBIOutputParameters(intYear - 1, intMonth).PolicyAdminCharge) / arrsceEBIOutputParameters(intYear - 1, intMonth).AmountAvailableForInvestment
                        dblPDForMoneyMarketFund_FUND1 = arrMoneyMarketData1(intYear - 1, 5) * dblPolicyAdminCharge / dblTotalInvestedAmountInRegularFund1
                        dblPDForMoneyMarketFund_FUND2 = arrMoneyMarketData1(intYear - 1, 5) * dblPolicyAdminCharge / dblTotalInvestedAmountInRegularFund1
                    Else
                        If intMonth = 1 Then
                            dblLNVForMoneyMarketFund_FUND1 = (arrMoneyMarketData(intYear - 1, 5) + arrsceEBIOutputParameters(intYear - 2, 12).MoneyMarketFV1) * (arrsceEBIOutputParameters(intYear - 1, intMonth).MortalityChargeScene1 + arrsceEBIOutputParameters(intYear - 1, intMonth).PolicyAdminCharge) / (arrsceEBIOutputParameters(intYear - 1, intMonth).AmountAvailableForInvestment + arrsceEBIOutputParameters(intYear - 2, 12).FundValueScene1)
                            dblLNVForMoneyMarketFund_FUND2 = (arrMoneyMarketData(intYear - 1, 5) + arrsceEBIOutputParameters(intYear - 2, 12).MoneyMarketFV2) * (arrsceEBIOutputParameters(intYear - 1, intMonth).MortalityChargeScene2 + arrsceEBIOutputParameters(intYear - 1, intMonth).PolicyAdminCharge) / (arrsceEBIOutputParameters(intYear - 1, intMonth).AmountAvailableForInvestment + arrsceEBIOutputParameters(intYear - 2, 12).FundValueScene2)
                            dblPDForMoneyMarketFund_FUND1 = (arrMoneyMarketData1(intYear - 1, 5) + arrsceEBIOutputParameters(intYear - 2, 12).MoneyMarketFVYLD1) * dblPolicyAdminCharge / (dblTotalInvestedAmountInRegularFund1 + arrsceEBIOutputParameters(intYear - 2, 12).FundValueForYieldScene1)
                            dblPDForMoneyMarketFund_FUND2 = (arrMoneyMarketData1(intYear - 1, 5) + arrsceEBIOutputParameters(intYear - 2, 12).MoneyMarketFVYLD2) * dblPolicyAdminCharge / (dblTotalInvestedAmountInRegularFund1 + arrsceEBIOutputParameters(intYear - 2, 12).FundValueForYieldScene2)
                        Else
                            dblLNVForMoneyMarketFund_FUND1 = (arrsceEBIOutputParameters(intYear - 1, intMonth - 1).MoneyMarketFV1 + dblRGF5Transfer_FUND1) * (arrsceEBIOutputParameters(intYear - 1, intMonth).MortalityChargeScene1 + arrsceEBIOutputParameters(intYear - 1, intMonth).PolicyAdminCharge) / (arrsceEBIOutputParameters(intYear - 1, intMonth).AmountAvailableForInvestment + arrsceEBIOutputParameters(intYear - 1, intMonth - 1).FundValueScene1)
                            dblLNVForMoneyMarketFund_FUND2 = (arrsceEBIOutputParameters(intYear - 1, intMonth - 1).MoneyMarketFV2 + dblRGF5Transfer_FUND2) * (arrsceEBIOutputParameters(intYear - 1, intMonth).MortalityChargeScene2 + arrsceEBIOutputParameters(intYear - 1, intMonth).PolicyAdminCharge) / (arrsceEBIOutputParameters(intYear - 1, intMonth).AmountAvailableForInvestment + arrsceEBIOutputParameters(intYear - 1, intMonth - 1).FundValueScene2)
                            dblPDForMoneyMarketFund_FUND1 = arrsceEBIOutputParameters(intYear - 1, intMonth - 1).MoneyMarketFVYLD1 * dblPolicyAdminCharge / (dblTotalInvestedAmountInRegularFund1 + arrsceEBIOutputParameters(intYear - 1, intMonth - 1).FundValueForYieldScene1)
                            dblPDForMoneyMarketFund_FUND2 = arrsceEBIOutputParameters(intYear - 1, intMonth - 1).MoneyMarketFVYLD2 * dblPolicyAdminCharge / (dblTotalInvestedAmountInRegularFund1 + arrsceEBIOutputParameters(intYear - 1, intMonth - 1).FundValueForYieldScene2)
                        End If
                    End If
                    ' Money market has no guarantee charge. Its fund charge uses
                    ' dblAnnualCharge1MoneyMarketNAV, about 0.000625 a month when any premium goes
                    ' there and 0 otherwise.
                    dblGuaranteeChargeMoneyMarket_FUND1 = 0
                    dblGuaranteeChargeMoneyMarket_FUND2 = 0
                    dblGuaranteeChargeMoneyMarketYield_FUND1 = 0
                    dblGuaranteeChargeMoneyMarketYield_FUND2 = 0
                    If intYear = 1 And intMonth = 1 Then
                        dblFMCForMoneyMarket_FUND1 = (dblRGF5Transfer_FUND1 + arrMoneyMarketData(intYear - 1, 5) - dblLNVForMoneyMarketFund_FUND1) * FRDFactorForFund * dblAnnualCharge1MoneyMarketNAV
                        dblFMCForMoneyMarket_FUND2 = (dblRGF5Transfer_FUND2 + arrMoneyMarketData(intYear - 1, 5) - dblLNVForMoneyMarketFund_FUND2) * FRDFactorForFundRGF5 * dblAnnualCharge1MoneyMarketNAV
                        dblFMCForMoneyMarketYield_FUND1 = (arrMoneyMarketData1(intYear - 1, 5) - dblPDForMoneyMarketFund_FUND1) * FRDFactorForFund * dblAnnualCharge1MoneyMarketNAV
                        dblFMCForMoneyMarketYield_FUND2 = (arrMoneyMarketData1(intYear - 1, 5) - dblPDForMoneyMarketFund_FUND2) * FRDFactorForFundRGF5 * dblAnnualCharge1MoneyMarketNAV
                    Else
                        If intMonth = 1 Then
                            dblFMCForMoneyMarket_FUND1 = (arrsceEBIOutputParameters(intYear - 2, 12).MoneyMarketFV1 + arrMoneyMarketData(intYear - 1, 5) - dblLNVForMoneyMarketFund_FUND1) * FRDFactorForFund * dblAnnualCharge1MoneyMarketNAV
                            dblFMCForMoneyMarket_FUND2 = (arrsceEBIOutputParameters(intYear - 2, 12).MoneyMarketFV2 + arrMoneyMarketData(intYear - 1, 5) - dblLNVForMoneyMarketFund_FUND2) * FRDFactorForFundRGF5 * dblAnnualCharge1MoneyMarketNAV
                            dblFMCForMoneyMarketYield_FUND1 = (arrsceEBIOutputParameters(intYear - 2, 12).MoneyMarketFVYLD1 + arrMoneyMarketData1(intYear - 1, 5) - dblPDForMoneyMarketFund_FUND1) * FRDFactorForFund * dblAnnualCharge1MoneyMarketNAV
                            dblFMCForMoneyMarketYield_FUND2 = (arrsceEBIOutputParameters(intYear - 2, 12).MoneyMarketFVYLD2 + arrMoneyMarketData1(intYear - 1, 5) - dblPDForMoneyMarketFund_FUND2) * FRDFactorForFundRGF5 * dblAnnualCharge1MoneyMarketNAV
                        Else
                            dblFMCForMoneyMarket_FUND1 = (dblRGF5Transfer_FUND1 + arrsceEBIOutputParameters(intYear - 1, intMonth - 1).MoneyMarketFV1 - dblLNVForMoneyMarketFund_FUND1) * FRDFactorForFund * dblAnnualCharge1MoneyMarketNAV
                            dblFMCForMoneyMarket_FUND2 = (dblRGF5Transfer_FUND2 + arrsceEBIOutputParameters(intYear - 1, intMonth - 1).MoneyMarketFV2 - dblLNVForMoneyMarketFund_FUND2) * FRDFactorForFundRGF5 * dblAnnualCharge1MoneyMarketNAV
                            dblFMCForMoneyMarketYield_FUND1 = (arrsceEBIOutputParameters(intYear - 1, intMonth - 1).MoneyMarketFVYLD1 - dblPDForMoneyMarketFund_FUND1) * FRDFactorForFund * dblAnnualCharge1MoneyMarketNAV
                            dblFMCForMoneyMarketYield_FUND2 = (arrsceEBIOutputParameters(intYear - 1, intMonth - 1).MoneyMarketFVYLD2 - dblPDForMoneyMarketFund_FUND2) * FRDFactorForFundRGF5 * dblAnnualCharge1MoneyMarketNAV
                        End If
                    End If
                    ' Tax is 12.36% of the fund charge; the guarantee term is always 0 for this
                    ' group.
                    dblServiceTaxOnMoneyMarket_FUND1 = (dblGuaranteeChargeMoneyMarket_FUND1 + dblFMCForMoneyMarket_FUND1) * ServiceTaxRate
                    dblServiceTaxOnMoneyMarket_FUND2 = (dblGuaranteeChargeMoneyMarket_FUND2 + dblFMCForMoneyMarket_FUND2) * ServiceTaxRate
                    If intYear = 1 And intMonth = 1 Then
                        ' Money-market value = (transfer + allocation or last value − LNV) ×
                        ' growth − fund charge − tax.
                        dblFundValueMoneyMarket_FUND1 = (dblRGF5Transfer_FUND1 + arrMoneyMarketData(intYear - 1, 5) - dblLNVForMoneyMarketFund_FUND1) * FRDFactorForFund - dblFMCForMoneyMarket_FUND1 - dblGuaranteeChargeMoneyMarket_FUND1 - dblServiceTaxOnMoneyMarket_FUND1
                        dblFundValueMoneyMarket_FUND2 = (dblRGF5Transfer_FUND2 + arrMoneyMarketData(intYear - 1, 5) - dblLNVForMoneyMarketFund_FUND2) * FRDFactorForFundRGF5 - dblFMCForMoneyMarket_FUND2 - dblGuaranteeChargeMoneyMarket_FUND2 - dblServiceTaxOnMoneyMarket_FUND2
                        dblFundValueMoneyMarketYield_FUND1 = (dblRGF5TransferYield_FUND1 + arrMoneyMarketData1(intYear - 1, 5) - dblPDForMoneyMarketFund_FUND1) * FRDFactorForFund - dblFMCForMoneyMarketYield_FUND1 - dblGuaranteeChargeMoneyMarketYield_FUND1
                        dblFundValueMoneyMarketYield_FUND2 = (dblRGF5TransferYield_FUND2 + arrMoneyMarketData1(intYear - 1, 5) - dblPDForMoneyMarketFund_FUND2) * FRDFactorForFundRGF5 - dblFMCForMoneyMarketYield_FUND2 - dblGuaranteeChargeMoneyMarketYield_FUND2
                    Else
                        If intMonth = 1 Then
                            dblFundValueMoneyMarket_FUND1 = (arrsceEBIOutputParameters(intYear - 2, 12).MoneyMarketFV1 + arrMoneyMarketData(intYear - 1, 5) - dblLNVForMoneyMarketFund_FUND1) * FRDFactorForFund - dblFMCForMoneyMarket_FUND1 - dblGuaranteeChargeMoneyMarket_FUND1 - dblServiceTaxOnMoneyMarket_FUND1
                            dblFundValueMoneyMarket_FUND2 = (arrsceEBIOutputParameters(intYear - 2, 12).MoneyMarketFV2 + arrMoneyMarketData(intYear - 1, 5) - dblLNVForMoneyMarketFund_FUND2) * FRDFactorForFundRGF5 - dblFMCForMoneyMarket_FUND2 - dblGuaranteeChargeMoneyMarket_FUND2 - dblServiceTaxOnMoneyMarket_FUND2
                            dblFundValueMoneyMarketYield_FUND1 = (arrsceEBIOutputParameters(intYear - 2, 12).MoneyMarketFVYLD1 + arrMoneyMarketData1(intYear - 1, 5) - dblPDForMoneyMarketFund_FUND1) * FRDFactorForFund - dblFMCForMoneyMarketYield_FUND1 - dblGuaranteeChargeMoneyMarketYield_FUND1
                            dblFundValueMoneyMarketYield_FUND2 = (arrsceEBIOutputParameters(intYear - 2, 12).MoneyMarketFVYLD2 + arrMoneyMarketData1(intYear - 1, 5) - dblPDForMoneyMarketFund_FUND2) * FRDFactorForFundRGF5 - dblFMCForMoneyMarketYield_FUND2 - dblGuaranteeChargeMoneyMarketYield_FUND2
                        Else
                            dblFundValueMoneyMarket_FUND1 = (dblRGF5Transfer_FUND1 + arrsceEBIOutputParameters(intYear - 1, intMonth - 1).MoneyMarketFV1 - dblLNVForMoneyMarketFund_FUND1) * FRDFactorForFund - dblFMCForMoneyMarket_FUND1 - dblGuaranteeChargeMoneyMarket_FUND1 - dblServiceTaxOnMoneyMarket_FUND1
                            dblFundValueMoneyMarket_FUND2 = (dblRGF5Transfer_FUND2 + arrsceEBIOutputParameters(intYear - 1, intMonth - 1).MoneyMarketFV2 - dblLNVForMoneyMarketFund_FUND2) * FRDFactorForFundRGF5 - dblFMCForMoneyMarket_FUND2 - dblGuaranteeChargeMoneyMarket_FUND2 - dblServiceTaxOnMoneyMarket_FUND2
                            dblFundValueMoneyMarketYield_FUND1 = (dblRGF5TransferYield_FUND1 + arrsceEBIOutputParameters(intYear - 1, intMonth - 1).MoneyMarketFVYLD1 - dblPDForMoneyMarketFund_FUND1) * FRDFactorForFund - dblFMCForMoneyMarketYield_FUND1 - dblGuaranteeChargeMoneyMarketYield_FUND1
                            dblFundValueMoneyMarketYield_FUND2 = (dblRGF5TransferYield_FUND2 + arrsceEBIOutputParameters(intYear - 1, intMonth - 1).MoneyMarketFVYLD2 - dblPDForMoneyMarketFund_FUND2) * FRDFactorForFundRGF5 - dblFMCForMoneyMarketYield_FUND2 - dblGuaranteeChargeMoneyMarketYield_FUND2
                        End If
                    End If
                    ' These stored values feed next month's money-market shares and the month's
                    ' total fund value.
                    arrsceEBIOutputParameters(intYear - 1, intMonth).MoneyMarketFV1 = dblFundValueMoneyMarket_FUND1
                    arrsceEBIOutputParameters(intYear - 1, intMonth).MoneyMarketFV2 = dblFundValueMoneyMarket_FUND2
                    arrsceEBIOutputParameters(intYear - 1, intMonth).MoneyMarketFVYLD1 = dblFundValueMoneyMarketYield_FUND1
                    arrsceEBIOutputParameters(intYear - 1, intMonth).MoneyMarketFVYLD2 = dblFundValueMoneyMarketYield_FUND2
                    dblServiceTaxOnMoneyMarketYield_FUND1 = 0
                    dblServiceTaxOnMoneyMarketYield_FUND2 = 0

                    'Calculation of charges for other funds
                    dblOpening_NAVforOtherFund_FUND1 = 0
                    ' Every other-funds working value is cleared each month before being
                    ' recomputed.
                    dblLNVForOtherFund_FUND1 = 0
                    dblLNVForOtherFund_FUND2 = 0
                    dblGuaranteeChargeOtherFund_FUND1 = 0
                    dblGuaranteeChargeOtherFund_FUND2 = 0
                    dblFMCForOtherFund_FUND1 = 0
                    dblFMCForOtherFund_FUND2 = 0
                    dblFundValueOtherFund_FUND1 = 0
                    dblFundValueOtherFund_FUND2 = 0
                    dblServiceTaxOnOtherFund_FUND1 = 0
                    dblServiceTaxOnOtherFund_FUND2 = 0
                    dblPDForOtherFund_FUND1 = 0
                    dblPDForOtherFund_FUND2 = 0
                    dblGuaranteeChargeOtherFundYield_FUND1 = 0
                    dblGuaranteeChargeOtherFundYield_FUND2 = 0
                    dblFMCForOtherFundYield_FUND1 = 0
                    dblFMCForOtherFundYield_FUND2 = 0
                    dblFundValueOtherFundYield_FUND1 = 0
                    dblFundValueOtherFundYield_FUND2 = 0
                    dblServiceTaxOnOtherFundYield_FUND1 = 0
                    dblServiceTaxOnOtherFundYield_FUND2 = 0
                    If intYear = 1 And intMonth = 1 Then
                        ' The other-funds group is column 4, made up of the
                        ' Opportunity-to-Maximizer allocations plus 98% of top-ups.
                        dblLNVForOtherFund_FUND1 = arrMoneyMarketData(intYear - 1, 4) * (arrsceEBIOutputParameters(intYear - 1, intMonth).MortalityChargeScene1 + arrsceEBIOutputParameters(intYear - 1, intMonth).PolicyAdminCharge) / arrsceEBIOutputParameters(intYear - 1, intMonth).AmountAvailableForInvestment
                        dblLNVForOtherFund_FUND2 = arrMoneyMarketData(intYear - 1, 4) * (arrsceEBIOutputParameters(intYear - 1, intMonth).MortalityChargeScene2 + arrsceEBIOutputParameters(intYear - 1, intMonth).PolicyAdminCharge) / arrsceEBIOutputParameters(intYear - 1, intMonth).AmountAvailableForInvestment
                        dblPDForOtherFund_FUND1 = arrMoneyMarketData1(intYear - 1, 4) * dblPolicyAdminCharge / dblTotalInvestedAmountInRegularFund1
                        dblPDForOtherFund_FUND2 = arrMoneyMarketData1(intYear - 1, 4) * dblPolicyAdminCharge / dblTotalInvestedAmountInRegularFund1
                    Else
                        If intMonth = 1 Then
                            ' At year 6 month 1, the RGF5 transfer joins this group's base. From
                            ' then on it shares in the deduction and is charged and grown with the
                            ' group.
                            dblLNVForOtherFund_FUND1 = (arrMoneyMarketData(intYear - 1, 4) + arrsceEBIOutputParameters(intYear - 2, 12).OtherFunds1 + dblRGF5Transfer_FUND1) * (arrsceEBIOutputParameters(intYear - 1, intMonth).MortalityChargeScene1 + arrsceEBIOutputParameters(intYear - 1, intMonth).PolicyAdminCharge) / (arrsceEBIOutputParameters(intYear - 1, intMonth).AmountAvailableForInvestment + arrsceEBIOutputParameters(intYear - 2, 12).FundValueScene1)
                            dblLNVForOtherFund_FUND2 = (arrMoneyMarketData(intYear - 1, 4) + arrsceEBIOutputParameters(intYear - 2, 12).OtherFunds2 + dblRGF5Transfer_FUND2) * (arrsceEBIOutputParameters(intYear - 1, intMonth).MortalityChargeScene2 + arrsceEBIOutputParameters(intYear - 1, intMonth).PolicyAdminCharge) / (arrsceEBIOutputParameters(intYear - 1, intMonth).AmountAvailableForInvestment + arrsceEBIOutputParameters(intYear - 2, 12).FundValueScene2)
                            dblPDForOtherFund_FUND1 = (arrMoneyMarketData1(intYear - 1, 4) + arrsceEBIOutputParameters(intYear - 2, 12).OtherFundsYLD1) * dblPolicyAdminCharge / (dblTotalInvestedAmountInRegularFund1 + arrsceEBIOutputParameters(intYear - 2, 12).FundValueForYieldScene1)
                            dblPDForOtherFund_FUND2 = (arrMoneyMarketData1(intYear - 1, 4) + arrsceEBIOutputParameters(intYear - 2, 12).OtherFundsYLD2) * dblPolicyAdminCharge / (dblTotalInvestedAmountInRegularFund1 + arrsceEBIOutputParameters(intYear - 2, 12).FundValueForYieldScene2)
                        Else
                            dblLNVForOtherFund_FUND1 = (arrsceEBIOutputParameters(intYear - 1, intMonth - 1).OtherFunds1 + dblRGF5Transfer_FUND1) * (arrsceEBIOutputParameters(intYear - 1, intMonth).MortalityChargeScene1 + arrsceEBIOutputParameters(intYear - 1, intMonth).PolicyAdminCharge) / (arrsceEBIOutputParameters(intYear - 1, intMonth).AmountAvailableForInvestment + arrsceEBIOutputParameters(intYear - 1, intMonth - 1).FundValueScene1)
                            dblLNVForOtherFund_FUND2 = (arrsceEBIOutputParameters(intYear - 1, intMonth - 1).OtherFunds2 + dblRGF5Transfer_FUND2) * (arrsceEBIOutputParameters(intYear - 1, intMonth).MortalityChargeScene2 + arrsceEBIOutputParameters(intYear - 1, intMonth).PolicyAdminCharge) / (arrsceEBIOutputParameters(intYear - 1, intMonth).AmountAvailableForInvestment + arrsceEBIOutputParameters(intYear - 1, intMonth - 1).FundValueScene2)
                            dblPDForOtherFund_FUND1 = arrsceEBIOutputParameters(intYear - 1, intMonth - 1).OtherFundsYLD1 * dblPolicyAdminCharge / (dblTotalInvestedAmountInRegularFund1 + arrsceEBIOutputParameters(intYear - 1, intMonth - 1).FundValueForYieldScene1)
                            dblPDForOtherFund_FUND2 = arrsceEBIOutputParameters(intYear - 1, intMonth - 1).OtherFundsYLD2 * dblPolicyAdminCharge / (dblTotalInvestedAmountInRegularFund1 + arrsceEBIOutputParameters(intYear - 1, intMonth - 1).FundValueForYieldScene2)
                        End If
                    End If
                    dblGuaranteeChargeOtherFund_FUND1 = 0
                    dblGuaranteeChargeOtherFund_FUND2 = 0
                    dblGuaranteeChargeOtherFundYield_FUND1 = 0
                    dblGuaranteeChargeOtherFundYield_FUND2 = 0
                    dblAnnualChargeOtherFund1 = dblAnnualChargeOtherFund1
                    If intYear = 1 And intMonth = 1 Then
                        ' The fund charge uses dblAnnualChargeOtherFund1, about 0.001124 a month
                        ' when the group has an allocation and 0 otherwise. The group carries no
                        ' guarantee charge.
                        dblFMCForOtherFund_FUND1 = (dblRGF5Transfer_FUND1 + arrMoneyMarketData(intYear - 1, 4) - dblLNVForOtherFund_FUND1) * FRDFactorForFund * dblAnnualChargeOtherFund1
                        dblFMCForOtherFund_FUND2 = (dblRGF5Transfer_FUND2 + arrMoneyMarketData(intYear - 1, 4) - dblLNVForOtherFund_FUND2) * FRDFactorForFundRGF5 * dblAnnualChargeOtherFund1
                        dblFMCForOtherFundYield_FUND1 = (arrMoneyMarketData1(intYear - 1, 4) - dblPDForOtherFund_FUND1) * FRDFactorForFund * dblAnnualChargeOtherFund1
                        dblFMCForOtherFundYield_FUND2 = (arrMoneyMarketData1(intYear - 1, 4) - dblPDForOtherFund_FUND2) * FRDFactorForFundRGF5 * dblAnnualChargeOtherFund1
                    Else
                        If intMonth = 1 Then
                            dblFMCForOtherFund_FUND1 = (dblRGF5Transfer_FUND1 + arrsceEBIOutputParameters(intYear - 2, 12).OtherFunds1 + arrMoneyMarketData(intYear - 1, 4) - dblLNVForOtherFund_FUND1) * FRDFactorForFund * dblAnnualChargeOtherFund1
                            dblFMCForOtherFund_FUND2 = (dblRGF5Transfer_FUND2 + arrsceEBIOutputParameters(intYear - 2, 12).OtherFunds2 + arrMoneyMarketData(intYear - 1, 4) - dblLNVForOtherFund_FUND2) * FRDFactorForFundRGF5 * dblAnnualChargeOtherFund1
                            dblFMCForOtherFundYield_FUND1 = (arrsceEBIOutputParameters(intYear - 2, 12).OtherFundsYLD1 + arrMoneyMarketData1(intYear - 1, 4) - dblPDForOtherFund_FUND1) * FRDFactorForFund * dblAnnualChargeOtherFund1
                            dblFMCForOtherFundYield_FUND2 = (arrsceEBIOutputParameters(intYear - 2, 12).OtherFundsYLD2 + arrMoneyMarketData1(intYear - 1, 4) - dblPDForOtherFund_FUND2) * FRDFactorForFundRGF5 * dblAnnualChargeOtherFund1
                        Else
                            dblFMCForOtherFund_FUND1 = (dblRGF5Transfer_FUND1 + arrsceEBIOutputParameters(intYear - 1, intMonth - 1).OtherFunds1 - dblLNVForOtherFund_FUND1) * FRDFactorForFund * dblAnnualChargeOtherFund1
                            dblFMCForOtherFund_FUND2 = (dblRGF5Transfer_FUND2 + arrsceEBIOutputParameters(intYear - 1, intMonth - 1).OtherFunds2 - dblLNVForOtherFund_FUND2) * FRDFactorForFundRGF5 * dblAnnualChargeOtherFund1
                            dblFMCForOtherFundYield_FUND1 = (arrsceEBIOutputParameters(intYear - 1, intMonth - 1).OtherFundsYLD1 - dblPDForOtherFund_FUND1) * FRDFactorForFund * dblAnnualChargeOtherFund1
                            dblFMCForOtherFundYield_FUND2 = (arrsceEBIOutputParameters(intYear - 1, intMonth - 1).OtherFundsYLD2 - dblPDForOtherFund_FUND2) * FRDFactorForFundRGF5 * dblAnnualChargeOtherFund1
                        End If
                    End If
                    ' dblOtherFundPCT ends up holding dblTotalHighNav; the sum of the four other
                    ' percentages is replaced straight away.
                    dblOtherFundPCT = EbiInput.MultiplierPCT + EbiInput.BalancerPCT + EbiInput.PreserverPCT + EbiInput.ProtectorPCT
                    dblOtherFundPCT = dblTotalHighNav
                    If intYear = 1 And intMonth = 1 Then
                        ' All three branches compute the same 12.36% of the month's fund charge.
                        dblServiceTaxOnOtherFund_FUND1 = dblFMCForOtherFund_FUND1 * ServiceTaxRate
                        dblServiceTaxOnOtherFund_FUND2 = dblFMCForOtherFund_FUND2 * ServiceTaxRate
                    Else
                        If intMonth = 1 Then
                            dblServiceTaxOnOtherFund_FUND1 = dblFMCForOtherFund_FUND1 * ServiceTaxRate
                            dblServiceTaxOnOtherFund_FUND2 = dblFMCForOtherFund_FUND2 * ServiceTaxRate
                        Else
                            dblServiceTaxOnOtherFund_FUND1 = dblFMCForOtherFund_FUND1 * ServiceTaxRate
                            dblServiceTaxOnOtherFund_FUND2 = dblFMCForOtherFund_FUND2 * ServiceTaxRate
                        End If
                    End If
                    dblServiceTaxOnOtherFundYield_FUND1 = 0
                    dblServiceTaxOnOtherFundYield_FUND2 = 0
                    If intYear = 1 And intMonth = 1 Then
                        ' Value = (transfer + allocation or last value − LNV) × growth − tax −
                        ' fund charge. The Yield path has no tax and deducts PD instead of LNV.
                        dblFundValueOtherFund_FUND1 = (dblRGF5Transfer_FUND1 + arrMoneyMarketData(intYear - 1, 4) - dblLNVForOtherFund_FUND1) * FRDFactorForFund - dblServiceTaxOnOtherFund_FUND1 - dblFMCForOtherFund_FUND1
                        dblFundValueOtherFund_FUND2 = (dblRGF5Transfer_FUND2 + arrMoneyMarketData(intYear - 1, 4) - dblLNVForOtherFund_FUND2) * FRDFactorForFundRGF5 - dblServiceTaxOnOtherFund_FUND2 - dblFMCForOtherFund_FUND2
                        dblFundValueOtherFundYield_FUND1 = (dblRGF5TransferYield_FUND1 + arrMoneyMarketData1(intYear - 1, 4) - dblPDForOtherFund_FUND1) * FRDFactorForFund - dblServiceTaxOnOtherFundYield_FUND1 - dblFMCForOtherFundYield_FUND1
                        dblFundValueOtherFundYield_FUND2 = (dblRGF5TransferYield_FUND2 + arrMoneyMarketData1(intYear - 1, 4) - dblPDForOtherFund_FUND2) * FRDFactorForFundRGF5 - dblServiceTaxOnOtherFundYield_FUND2 - dblFMCForOtherFundYield_FUND2
                    Else
                        If intMonth = 1 Then
                            dblFundValueOtherFund_FUND1 = (dblRGF5Transfer_FUND1 + arrsceEBIOutputParameters(intYear - 2, 12).OtherFunds1 + arrMoneyMarketData(intYear - 1, 4) - dblLNVForOtherFund_FUND1) * FRDFactorForFund - dblServiceTaxOnOtherFund_FUND1 - dblFMCForOtherFund_FUND1
                            dblFundValueOtherFund_FUND2 = (dblRGF5Transfer_FUND2 + arrsceEBIOutputParameters(intYear - 2, 12).OtherFunds2 + arrMoneyMarketData(intYear - 1, 4) - dblLNVForOtherFund_FUND2) * FRDFactorForFundRGF5 - dblServiceTaxOnOtherFund_FUND2 - dblFMCForOtherFund_FUND2
                            dblFundValueOtherFundYield_FUND1 = (dblRGF5TransferYield_FUND1 + arrsceEBIOutputParameters(intYear - 2, 12).OtherFundsYLD1 + arrMoneyMarketData1(intYear - 1, 4) - dblPDForOtherFund_FUND1) * FRDFactorForFund - dblServiceTaxOnOtherFundYield_FUND1 - dblFMCForOtherFundYield_FUND1
                            dblFundValueOtherFundYield_FUND2 = (dblRGF5TransferYield_FUND2 + arrsceEBIOutputParameters(intYear - 2, 12).OtherFundsYLD2 + arrMoneyMarketData1(intYear - 1, 4) - dblPDForOtherFund_FUND2) * FRDFactorForFundRGF5 - dblServiceTaxOnOtherFundYield_FUND2 - dblFMCForOtherFundYield_FUND2
                        Else
                            dblFundValueOtherFund_FUND1 = (dblRGF5Transfer_FUND1 + arrsceEBIOutputParameters(intYear - 1, intMonth - 1).OtherFunds1 - dblLNVForOtherFund_FUND1) * FRDFactorForFund - dblServiceTaxOnOtherFund_FUND1 - dblFMCForOtherFund_FUND1
                            dblFundValueOtherFund_FUND2 = (dblRGF5Transfer_FUND2 + arrsceEBIOutputParameters(intYear - 1, intMonth - 1).OtherFunds2 - dblLNVForOtherFund_FUND2) * FRDFactorForFundRGF5 - dblServiceTaxOnOtherFund_FUND2 - dblFMCForOtherFund_FUND2
                            dblFundValueOtherFundYield_FUND1 = (dblRGF5TransferYield_FUND1 + arrsceEBIOutputParameters(intYear - 1, intMonth - 1).OtherFundsYLD1 - dblPDForOtherFund_FUND1) * FRDFactorForFund - dblServiceTaxOnOtherFundYield_FUND1 - dblFMCForOtherFundYield_FUND1
                            dblFundValueOtherFundYield_FUND2 = (dblRGF5TransferYield_FUND2 + arrsceEBIOutputParameters(intYear - 1, intMonth - 1).OtherFundsYLD2 - dblPDForOtherFund_FUND2) * FRDFactorForFundRGF5 - dblServiceTaxOnOtherFundYield_FUND2 - dblFMCForOtherFundYield_FUND2
                        End If
                    End If
                    ' These stored values feed next month's other-funds shares and the month's
                    ' total fund value.
                    arrsceEBIOutputParameters(intYear - 1, intMonth).OtherFunds1 = dblFundValueOtherFund_FUND1
                    arrsceEBIOutputParameters(intYear - 1, intMonth).OtherFunds2 = dblFundValueOtherFund_FUND2
                    arrsceEBIOutputParameters(intYear - 1, intMonth).OtherFundsYLD1 = dblFundValueOtherFundYield_FUND1
                    arrsceEBIOutputParameters(intYear - 1, intMonth).OtherFundsYLD2 = dblFundValueOtherFundYield_FUND2

                    ' The month's service tax combines each group's tax, 12.36% of the untaxed
                    ' mortality charge held in dblSumAtRIsk1, and the tax inside the taxed
                    ' allocation and admin charges, computed as x / F × (F − 1); for example,
                    ' 1123.6 taxed gives 123.6. The fund-level parts use fixed rates, so they are
                    ' non-zero even when tax is flagged not applicable, and the yearly total is
                    ' set to 0 in that case.
                    arrsceEBIOutputParameters(intYear - 1, intMonth).Servicetax1 = dblServiceTaxOnRGF5_Plan1 + dblServiceTaxOnRGF10_Plan1 + dblServiceTaxOnHighNAV_FUND1 + dblServiceTaxOnOtherFund_FUND1 + dblServiceTaxOnMoneyMarket_FUND1 + dblSumAtRIsk1 * ServiceTaxRate + (arrsceEBIOutputParameters(intYear - 1, intMonth).PremiumAllocationCharge + arrsceEBIOutputParameters(intYear - 1, intMonth).PolicyAdminCharge) / ServiceTaxFactor * (ServiceTaxFactor - 1)
                    arrsceEBIOutputParameters(intYear - 1, intMonth).Servicetax2 = dblServiceTaxOnRGF5_Plan2 + dblServiceTaxOnRGF10_Plan2 + dblServiceTaxOnHighNAV_FUND2 + dblServiceTaxOnOtherFund_FUND2 + dblServiceTaxOnMoneyMarket_FUND2 + dblSumAtRIsk2 * ServiceTaxRate + (arrsceEBIOutputParameters(intYear - 1, intMonth).PremiumAllocationCharge + arrsceEBIOutputParameters(intYear - 1, intMonth).PolicyAdminCharge) / ServiceTaxFactor * (ServiceTaxFactor - 1)
                    ' Guarantee totals cover RGF5, RGF10 and High NAV, since money market and the
                    ' other funds carry none. The fund management totals below cover High NAV, the
                    ' other funds and money market only, because RGF fund charges are taken
                    ' through the NAV.
                    arrsceEBIOutputParameters(intYear - 1, intMonth).GuranteedChargeScene1 = dblGuaranteeChargeRGF5_Plan1 + dblGuaranteeChargeRGF10_Plan1 + dblGuaranteeChargeHighNAV_FUND1
                    arrsceEBIOutputParameters(intYear - 1, intMonth).GuranteedChargeScene2 = dblGuaranteeChargeRGF5_Plan2 + dblGuaranteeChargeRGF10_Plan2 + dblGuaranteeChargeHighNAV_FUND2

                    arrsceEBIOutputParameters(intYear - 1, intMonth).FundManagementChargeScene1 = dblFMCForHighNAV_FUND1 + dblFMCForOtherFund_FUND1 + dblFMCForMoneyMarket_FUND1
                    arrsceEBIOutputParameters(intYear - 1, intMonth).FundManagementChargeScene2 = dblFMCForHighNAV_FUND2 + dblFMCForOtherFund_FUND2 + dblFMCForMoneyMarket_FUND2
                    ' FMCForRGFYeild values sum the Yield-path fund charges of the same three
                    ' groups.
                    arrsceEBIOutputParameters(intYear - 1, intMonth).FMCForRGFYeildScene1 = dblFMCForHighNAVYield_FUND1 + dblFMCForOtherFundYield_FUND1 + dblFMCForMoneyMarketYield_FUND1
                    arrsceEBIOutputParameters(intYear - 1, intMonth).FMCForRGFYeildScene2 = dblFMCForHighNAVYield_FUND2 + dblFMCForOtherFundYield_FUND2 + dblFMCForMoneyMarketYield_FUND2

                    'Addition to fund at maturity
                    If intYear = EbiInput.Term And intMonth = 12 Then
                        ' Only in the last month of the term is the fund increased by 2%: a 500000
                        ' total becomes 510000, and the 10000 is stored as AdditionToFund. In
                        ' every other month the fund value is the plain sum of the five groups.
                        arrsceEBIOutputParameters(intYear - 1, intMonth).FundValueScene1 = (arrsceEBIOutputParameters(intYear - 1, intMonth).Final_FV1_5 + arrsceEBIOutputParameters(intYear - 1, intMonth).Final_FV1 + dblFundValueHighNAV_FUND1 + dblFundValueOtherFund_FUND1 + dblFundValueMoneyMarket_FUND1) * 1.02
                        arrsceEBIOutputParameters(intYear - 1, intMonth).FundValueScene2 = (arrsceEBIOutputParameters(intYear - 1, intMonth).Final_FV2_5 + arrsceEBIOutputParameters(intYear - 1, intMonth).Final_FV2 + dblFundValueHighNAV_FUND2 + dblFundValueOtherFund_FUND2 + dblFundValueMoneyMarket_FUND2) * 1.02
                        arrsceEBIOutputParameters(intYear - 1, intMonth).FundValueForYieldScene1 = (arrsceEBIOutputParameters(intYear - 1, intMonth).Final_FVYield1_5 + arrsceEBIOutputParameters(intYear - 1, intMonth).Final_FVYield1 + dblFundValueHighNAVYield_FUND1 + dblFundValueOtherFundYield_FUND1 + dblFundValueMoneyMarketYield_FUND1) * 1.02
                        arrsceEBIOutputParameters(intYear - 1, intMonth).FundValueForYieldScene2 = (arrsceEBIOutputParameters(intYear - 1, intMonth).Final_FVYield2_5 + arrsceEBIOutputParameters(intYear - 1, intMonth).Final_FVYield2 + dblFundValueHighNAVYield_FUND2 + dblFundValueOtherFundYield_FUND2 + dblFundValueMoneyMarketYield_FUND2) * 1.02
                    Else
                        arrsceEBIOutputParameters(intYear - 1, intMonth).FundValueScene1 = arrsceEBIOutputParameters(intYear - 1, intMonth).Final_FV1_5 + arrsceEBIOutputParameters(intYear - 1, intMonth).Final_FV1 + dblFundValueHighNAV_FUND1 + dblFundValueOtherFund_FUND1 + dblFundValueMoneyMarket_FUND1
                        arrsceEBIOutputParameters(intYear - 1, intMonth).FundValueScene2 = arrsceEBIOutputParameters(intYear - 1, intMonth).Final_FV2_5 + arrsceEBIOutputParameters(intYear - 1, intMonth).Final_FV2 + dblFundValueHighNAV_FUND2 + dblFundValueOtherFund_FUND2 + dblFundValueMoneyMarket_FUND2
                        arrsceEBIOutputParameters(intYear - 1, intMonth).FundValueForYieldScene1 = arrsceEBIOutputParameters(intYear - 1, intMonth).Final_FVYield1_5 + arrsceEBIOutputParameters(intYear - 1, intMonth).Final_FVYield1 + dblFundValueHighNAVYield_FUND1 + dblFundValueOtherFundYield_FUND1 + dblFundValueMoneyMarketYield_FUND1
                        arrsceEBIOutputParameters(intYear - 1, intMonth).FundValueForYieldScene2 = arrsceEBIOutputParameters(intYear - 1, intMonth).Final_FVYield2_5 + arrsceEBIOutputParameters(intYear - 1, intMonth).Final_FVYield2 + dblFundValueHighNAVYield_FUND2 + dblFundValueOtherFundYield_FUND2 + dblFundValueMoneyMarketYield_FUND2
                    End If

                    If intYear = EbiInput.Term And intMonth = 12 Then
                        arrsceEBIOutputParameters(intYear - 1, intMonth).AdditionToFundScene1 = (arrsceEBIOutputParameters(intYear - 1, intMonth).Final_FV1_5 + arrsceEBIOutputParameters(intYear - 1, intMonth).Final_FV1 + dblFundValueHighNAV_FUND1 + dblFundValueOtherFund_FUND1 + dblFundValueMoneyMarket_FUND1) * 0.02
                        arrsceEBIOutputParameters(intYear - 1, intMonth).AdditionToFundScene2 = (arrsceEBIOutputParameters(intYear - 1, intMonth).Final_FV2_5 + arrsceEBIOutputParameters(intYear - 1, intMonth).Final_FV2 + dblFundValueHighNAV_FUND2 + dblFundValueOtherFund_FUND2 + dblFundValueMoneyMarket_FUND2) * 0.02
                        arrsceEBIOutputParameters(intYear - 1, intMonth).AdditionToFundSceneYield1 = (arrsceEBIOutputParameters(intYear - 1, intMonth).Final_FVYield1_5 + arrsceEBIOutputParameters(intYear - 1, intMonth).Final_FVYield1 + dblFundValueHighNAVYield_FUND1 + dblFundValueOtherFundYield_FUND1 + dblFundValueMoneyMarketYield_FUND1) * 0.02
                        arrsceEBIOutputParameters(intYear - 1, intMonth).AdditionToFundSceneYield2 = (arrsceEBIOutputParameters(intYear - 1, intMonth).Final_FVYield2_5 + arrsceEBIOutputParameters(intYear - 1, intMonth).Final_FVYield2 + dblFundValueHighNAVYield_FUND2 + dblFundValueOtherFundYield_FUND2 + dblFundValueMoneyMarketYield_FUND2) * 0.02
                    End If

                    ' For a 5-year paying term, the death benefit pays the fund on top of
                    ' DeathBenefit. For any other term it is the larger of the two.
                    If EbiInput.PremiumPaymentTerm = 5 Then
                        arrsceEBIOutputParameters(intYear - 1, intMonth).DeathBenefitScene1 = arrsceEBIOutputParameters(intYear - 1, intMonth).FundValueScene1 + EbiInput.DeathBenefit
                        arrsceEBIOutputParameters(intYear - 1, intMonth).DeathBenefitScene2 = arrsceEBIOutputParameters(intYear - 1, intMonth).FundValueScene2 + EbiInput.DeathBenefit
                    Else
                        arrsceEBIOutputParameters(intYear - 1, intMonth).DeathBenefitScene1 = Math.Max(arrsceEBIOutputParameters(intYear - 1, intMonth).FundValueScene1, EbiInput.DeathBenefit)
                        arrsceEBIOutputParameters(intYear - 1, intMonth).DeathBenefitScene2 = Math.Max(arrsceEBIOutputParameters(intYear - 1, intMonth).FundValueScene2, EbiInput.DeathBenefit)
                    End If

                    ' Flows are summed over the months into the yearly record, and AnnualPremium
                    ' includes top-ups.
                    arrEBIOutputParameters(intYear - 1).AnnualPremium += arrsceEBIOutputParameters(intYear - 1, intMonth).AnnualPremium + arrsceEBIOutputParameters(intYear - 1, intMonth).TopUp
                    arrEBIOutputParameters(intYear - 1).PremiumAllocationCharge += arrsceEBIOutputParameters(intYear - 1, intMonth).PremiumAllocationCharge
                    arrEBIOutputParameters(intYear - 1).AmountAvailableForInvestment += arrsceEBIOutputParameters(intYear - 1, intMonth).AmountAvailableForInvestment
                    arrEBIOutputParameters(intYear - 1).PolicyAdminCharge += arrsceEBIOutputParameters(intYear - 1, intMonth).PolicyAdminCharge
                    arrEBIOutputParameters(intYear - 1).MortalityChargeScene1 += arrsceEBIOutputParameters(intYear - 1, intMonth).MortalityChargeScene1
                    arrEBIOutputParameters(intYear - 1).MortalityChargeScene2 += arrsceEBIOutputParameters(intYear - 1, intMonth).MortalityChargeScene2
                    arrEBIOutputParameters(intYear - 1).GuranteedChargeScene1 += arrsceEBIOutputParameters(intYear - 1, intMonth).GuranteedChargeScene1
                    arrEBIOutputParameters(intYear - 1).GuranteedChargeScene2 += arrsceEBIOutputParameters(intYear - 1, intMonth).GuranteedChargeScene2
                    arrEBIOutputParameters(intYear - 1).FundManagementChargeScene1 += arrsceEBIOutputParameters(intYear - 1, intMonth).FundManagementChargeScene1
                    arrEBIOutputParameters(intYear - 1).FundManagementChargeScene2 += arrsceEBIOutputParameters(intYear - 1, intMonth).FundManagementChargeScene2
                    arrEBIOutputParameters(intYear - 1).Servicetax1 += arrsceEBIOutputParameters(intYear - 1, intMonth).Servicetax1
                    arrEBIOutputParameters(intYear - 1).Servicetax2 += arrsceEBIOutputParameters(intYear - 1, intMonth).Servicetax2

                    arrEBIOutputParameters(intYear - 1).TotalChargeScene1 += arrsceEBIOutputParameters(intYear - 1, intMonth).TotalChargeScene1
                    arrEBIOutputParameters(intYear - 1).TotalChargeScene2 += arrsceEBIOutputParameters(intYear - 1, intMonth).TotalChargeScene2

                    arrEBIOutputParameters(intYear - 1).AdditionToFundScene1 += arrsceEBIOutputParameters(intYear - 1, intMonth).AdditionToFundScene1
                    arrEBIOutputParameters(intYear - 1).AdditionToFundScene2 += arrsceEBIOutputParameters(intYear - 1, intMonth).AdditionToFundScene2

                    arrEBIOutputParameters(intYear - 1).FundValueScene1 = arrsceEBIOutputParameters(intYear - 1, intMonth).FundValueScene1 'Dont sum up values as the end of year values is only req
                    arrEBIOutputParameters(intYear - 1).FundValueScene2 = arrsceEBIOutputParameters(intYear - 1, intMonth).FundValueScene2 'Dont sum up values as the end of year values is only req
                    ' Yield-path fund values, like the main ones, take the last month written, so
                    ' after month 12 they are year-end values.
                    arrEBIOutputParameters(intYear - 1).FundValueForYieldScene1 = arrsceEBIOutputParameters(intYear - 1, intMonth).FundValueForYieldScene1
                    arrEBIOutputParameters(intYear - 1).FundValueForYieldScene2 = arrsceEBIOutputParameters(intYear - 1, intMonth).FundValueForYieldScene2

                    ' Surrender value is the month's fund value from year 5 on and 0 in years 1 to
                    ' 4. Because it is assigned every month, the year keeps the month-12 value.
                    If intYear > 4 Then
                        arrEBIOutputParameters(intYear - 1).SurrenderValueScene1 = arrsceEBIOutputParameters(intYear - 1, intMonth).FundValueScene1
                        arrEBIOutputParameters(intYear - 1).SurrenderValueScene2 = arrsceEBIOutputParameters(intYear - 1, intMonth).FundValueScene2
                    Else
                        arrEBIOutputParameters(intYear - 1).SurrenderValueScene1 = 0
                        arrEBIOutputParameters(intYear - 1).SurrenderValueScene2 = 0
                    End If
                    ' The death benefit is likewise overwritten each month and ends as the
                    ' month-12 value.
                    arrEBIOutputParameters(intYear - 1).DeathBenefitScene1 = arrsceEBIOutputParameters(intYear - 1, intMonth).DeathBenefitScene1
                    arrEBIOutputParameters(intYear - 1).DeathBenefitScene2 = arrsceEBIOutputParameters(intYear - 1, intMonth).DeathBenefitScene2

                    ' Commissions are summed over the months, so a year with a top-up also
                    ' includes its 2% top-up commission.
                    arrEBIOutputParameters(intYear - 1).AgentCommisiondScene1 += arrsceEBIOutputParameters(intYear - 1, intMonth).AgentCommisiondScene1
                    arrEBIOutputParameters(intYear - 1).AgentCommisiondScene2 += arrsceEBIOutputParameters(intYear - 1, intMonth).AgentCommisiondScene2

                    ' The month's IRR cash flow is the premium plus top-up as an outflow at (year
                    ' − 1) × 12 + month − 1, so year 2 month 3 goes in slot 14. The zero written
                    ' first is then replaced.
                    dblIRRCalculation((intYear - 1) * 12 + intMonth - 1) = 0.0#
                    dblIRRCalculation((intYear - 1) * 12 + intMonth - 1) = -1 * (arrsceEBIOutputParameters(intYear - 1, intMonth).AnnualPremium + arrsceEBIOutputParameters(intYear - 1, intMonth).TopUp)
                Next

                'Calculation of rounded values of output parameter Start
                arrEBIOutputParameters(intYear - 1).PremiumAllocationCharge = System.Math.Round(arrEBIOutputParameters(intYear - 1).PremiumAllocationCharge / ServiceTaxFactor)
                ' Yearly charges are reported without tax: the summed taxed amounts are divided by
                ' ServiceTaxFactor and rounded with Math.Round, which rounds halves to even.
                ' AmountAvailableForInvestment is recomputed as premium minus that rounded
                ' allocation charge.
                arrEBIOutputParameters(intYear - 1).AmountAvailableForInvestment = arrEBIOutputParameters(intYear - 1).AnnualPremium - arrEBIOutputParameters(intYear - 1).PremiumAllocationCharge
                arrEBIOutputParameters(intYear - 1).MortalityChargeScene1 = System.Math.Round(arrEBIOutputParameters(intYear - 1).MortalityChargeScene1 / ServiceTaxFactor)
                arrEBIOutputParameters(intYear - 1).MortalityChargeScene2 = System.Math.Round(arrEBIOutputParameters(intYear - 1).MortalityChargeScene2 / ServiceTaxFactor)
                arrEBIOutputParameters(intYear - 1).PolicyAdminCharge = System.Math.Round(arrEBIOutputParameters(intYear - 1).PolicyAdminCharge / ServiceTaxFactor)
                ' Guarantee, fund charge and fund values were never grossed up in the yearly
                ' record, so they are only rounded.
                arrEBIOutputParameters(intYear - 1).GuranteedChargeScene1 = System.Math.Round(arrEBIOutputParameters(intYear - 1).GuranteedChargeScene1)
                arrEBIOutputParameters(intYear - 1).GuranteedChargeScene2 = System.Math.Round(arrEBIOutputParameters(intYear - 1).GuranteedChargeScene2)
                arrEBIOutputParameters(intYear - 1).FundManagementChargeScene1 = System.Math.Round(arrEBIOutputParameters(intYear - 1).FundManagementChargeScene1)
                arrEBIOutputParameters(intYear - 1).FundManagementChargeScene2 = System.Math.Round(arrEBIOutputParameters(intYear - 1).FundManagementChargeScene2)
                arrEBIOutputParameters(intYear - 1).FundValueScene1 = System.Math.Round(arrEBIOutputParameters(intYear - 1).FundValueScene1)
                arrEBIOutputParameters(intYear - 1).FundValueScene2 = System.Math.Round(arrEBIOutputParameters(intYear - 1).FundValueScene2)
                ' Fund before charges adds the year's fund charge and guarantee back to the
                ' year-end fund and removes the maturity addition. For example, a fund charge of
                ' 1200, fund of 100000, guarantee of 200 and addition of 0 give 101400.
                arrEBIOutputParameters(intYear - 1).FundBeforeFMCScene1 = System.Math.Round(arrEBIOutputParameters(intYear - 1).FundManagementChargeScene1 + arrEBIOutputParameters(intYear - 1).FundValueScene1 + arrEBIOutputParameters(intYear - 1).GuranteedChargeScene1 - arrEBIOutputParameters(intYear - 1).AdditionToFundScene1)
                arrEBIOutputParameters(intYear - 1).FundBeforeFMCScene2 = System.Math.Round(arrEBIOutputParameters(intYear - 1).FundManagementChargeScene2 + arrEBIOutputParameters(intYear - 1).FundValueScene2 + arrEBIOutputParameters(intYear - 1).GuranteedChargeScene2 - arrEBIOutputParameters(intYear - 1).AdditionToFundScene2)
                ' Service tax is reported only when it applies. Rounding happens before the checks
                ' below, which turn any negative total into 0.
                If EbiInput.ServiceTaxNotApplicable = False Then
                    arrEBIOutputParameters(intYear - 1).Servicetax1 = System.Math.Round(arrEBIOutputParameters(intYear - 1).Servicetax1)
                    arrEBIOutputParameters(intYear - 1).Servicetax2 = System.Math.Round(arrEBIOutputParameters(intYear - 1).Servicetax2)
                Else
                    arrEBIOutputParameters(intYear - 1).Servicetax1 = 0
                    arrEBIOutputParameters(intYear - 1).Servicetax2 = 0
                End If
                If arrEBIOutputParameters(intYear - 1).Servicetax1 < 0 Then
                    arrEBIOutputParameters(intYear - 1).Servicetax1 = 0
                End If
                If arrEBIOutputParameters(intYear - 1).Servicetax2 < 0 Then
                    arrEBIOutputParameters(intYear - 1).Servicetax2 = 0
                End If
                arrEBIOutputParameters(intYear - 1).SurrenderValueScene1 = arrEBIOutputParameters(intYear - 1).SurrenderValueScene1
                arrEBIOutputParameters(intYear - 1).SurrenderValueScene2 = arrEBIOutputParameters(intYear - 1).SurrenderValueScene2
            Next intYear

            'Yield calculation on the final fund value
            dblIRRCalculation((intYear - 2) * 12 + intMonth - 1) = arrEBIOutputParameters(intYear - 2).FundValueForYieldScene1
            ' After the loops, intYear is Term + 1 and intMonth is 13, so the index (Term − 1) ×
            ' 12 + 12 = Term × 12 is the extra last slot. The final year's Yield fund value goes
            ' there as the terminal inflow. IRR gives a monthly rate, which is annualised as ((1 +
            ' r)^12 − 1) × 100; r = 0.005 gives about 6.17.
            tempIRR1 = (Math.Pow((1 + IRR(dblIRRCalculation, 0)), 12) - 1) * 100
            ' The same array is reused with only the terminal slot replaced by scenario 2's Yield
            ' fund value, so both IRRs share the same premium flows.
            dblIRRCalculation((intYear - 2) * 12 + intMonth - 1) = arrEBIOutputParameters(intYear - 2).FundValueForYieldScene2
            tempIRR2 = (Math.Pow((1 + IRR(dblIRRCalculation, 0)), 12) - 1) * 100

            ' Each yearly record then applies its own rounding to the values already computed.
            For Each outputObject As EBIOutputParameters In arrEBIOutputParameters
                outputObject.Round() 'Round the output values
            Next
            'Calculation of rounded values of output parameter End

        Catch Exc As Exception
            ' Throw Exc rethrows the same exception object, but its stack trace restarts at this
            ' point.
            Throw Exc
        End Try

        ' Product code "U93" records the payment frequency text as the fund code; any other code
        ' records "Single Pay".
        If strProductCode = "U93" Then
            strFundCode = EbiInput.PremiumPaymentFrequencyDesc
        Else : strFundCode = "Single Pay"
        End If

        'Writing to DB
        For intCount = 0 To EbiInput.Term - 1
            ' Two rows per policy year go to PINSUP: scenario 1 with flag 0, then scenario 2 with
            ' flag 1. sarrdbsql(0) is rebuilt from empty for each row before the array is passed
            ' to ExecuteNonSql.
            sarrdbsql(0) = ""
            sarrdbsql(0) = "Insert into PINSUP"
            ' Values are inserted by position without a column list, so their order must match the
            ' table's columns. Numbers are concatenated as text, formatted by the current culture,
            ' and most sit inside quotes.
            sarrdbsql(0) += " values('" & arrEBIOutputParameters(intCount).Year & "','" & arrEBIOutputParameters(intCount).Age & "','" & arrEBIOutputParameters(intCount).AnnualPremium & "','" & arrEBIOutputParameters(intCount).PremiumAllocationCharge & "','" & arrEBIOutputParameters(intCount).AmountAvailableForInvestment & "',"
            sarrdbsql(0) += " '" & arrEBIOutputParameters(intCount).PolicyAdminCharge & "','" & arrEBIOutputParameters(intCount).MortalityChargeScene1 & "','" & arrEBIOutputParameters(intCount).FundManagementChargeScene1 & "','" & arrEBIOutputParameters(intCount).AdditionToFundScene1 & "',"
            ' GuranteedChargeScene1 is written without quotes, unlike the values around it.
            sarrdbsql(0) += " '" & arrEBIOutputParameters(intCount).FundValueScene1 & "','" & arrEBIOutputParameters(intCount).SurrenderValueScene1 & "','" & arrEBIOutputParameters(intCount).DeathBenefitScene1 & "'," & arrEBIOutputParameters(intCount).GuranteedChargeScene1 & ","
            sarrdbsql(0) += "'" & arrEBIOutputParameters(intCount).Servicetax1 & "',"
            ' Text inputs have single quotes doubled, through Replace or SqlLiteral, so a value
            ' such as it's is written as it''s. The sum-assured column is DeathBenefit plus the
            ' final dblSumAssured.
            sarrdbsql(0) += " '" & Replace(EbiInput.FirstName, "'", "''") & " " & Replace(EbiInput.LastName, "'", "''") & "','Pinnacle Super','" & EbiInput.ModalPremium & "','" & EbiInput.DeathBenefit + dblSumAssured & "','" & EbiInput.Age & "',"
            ' Scenario 1's row carries tempIRR1 and the fixed value 10; the scenario-2 row carries
            ' tempIRR2 and 6.
            sarrdbsql(0) += " '" & EbiInput.Term & "','" & EbiInput.PremiumPaymentTerm & "','" & SqlLiteral(strFundCode) & "','" & SqlLiteral(cmbSalesChannel.Text) & "','" & 0 & "','" & arrEBIOutputParameters(intCount).FundBeforeFMCScene1 & "','" & arrEBIOutputParameters(intCount).AgentCommisiondScene1 & "','" & tempIRR1 & "',10,"
            ' Val reads the leading number of each rider text box and gives 0 for empty or
            ' non-numeric text, so those columns never fail to convert.
            sarrdbsql(0) += "'" & Replace(txtFRDRiderSA3.Text, "'", "''") & "'," & Val(txtFRDRiderTerm3.Text) & "," & Val(txtFRDRiderTotalPremium.Text) & ",'" & SqlLiteral(EbiInput.Gender) & "',"
            ' Each fund name is written with a leading space inside its quotes, and the padding
            ' goes into the stored value.
            sarrdbsql(0) += "' " & SqlLiteral(Fund1) & "',' " & SqlLiteral(Fund2) & "',' " & SqlLiteral(Fund3) & "',' " & SqlLiteral(Fund4) & "',' " & SqlLiteral(Fund5) & "',"
            sarrdbsql(0) += "' " & SqlLiteral(Fund6) & "',' " & SqlLiteral(Fund7) & "',' " & SqlLiteral(Fund8) & "',' " & SqlLiteral(Fund9) & "',' " & SqlLiteral(Fund10) & "',"
            sarrdbsql(0) += "' " & SqlLiteral(Fund11) & "',' " & SqlLiteral(Fund12) & "',0,0,"
            sarrdbsql(0) += "0,0,'" & Replace(cmbPortfolio.Text, "'", "''") & "',0,"
            sarrdbsql(0) += "' " & SqlLiteral(Fund1_2) & "',' " & SqlLiteral(Fund2_2) & "',' " & SqlLiteral(Fund3_2) & "',' " & SqlLiteral(Fund4_2) & "',' " & SqlLiteral(Fund5_2) & "',"
            sarrdbsql(0) += "' " & SqlLiteral(Fund6_2) & "',' " & SqlLiteral(Fund7_2) & "')"
            ' Each row is executed on its own, so each year's scenario-1 row is sent before its
            ' scenario-2 row.
            objDB.ExecuteNonSql(sarrdbsql)

            'for yield
            sarrdbsql(0) = ""
            ' The second row repeats the same layout, with every scenario-dependent column taken
            ' from scenario 2.
            sarrdbsql(0) = "Insert into PINSUP"
            sarrdbsql(0) += " values('" & arrEBIOutputParameters(intCount).Year & "','" & arrEBIOutputParameters(intCount).Age & "','" & arrEBIOutputParameters(intCount).AnnualPremium & "','" & arrEBIOutputParameters(intCount).PremiumAllocationCharge & "','" & arrEBIOutputParameters(intCount).AmountAvailableForInvestment & "',"
            sarrdbsql(0) += " '" & arrEBIOutputParameters(intCount).PolicyAdminCharge & "','" & arrEBIOutputParameters(intCount).MortalityChargeScene2 & "','" & arrEBIOutputParameters(intCount).FundManagementChargeScene2 & "','" & arrEBIOutputParameters(intCount).AdditionToFundScene2 & "',"
            sarrdbsql(0) += " '" & arrEBIOutputParameters(intCount).FundValueScene2 & "','" & arrEBIOutputParameters(intCount).SurrenderValueScene2 & "','" & arrEBIOutputParameters(intCount).DeathBenefitScene2 & "'," & arrEBIOutputParameters(intCount).GuranteedChargeScene2 & ","
            sarrdbsql(0) += "'" & arrEBIOutputParameters(intCount).Servicetax2 & "',"
            sarrdbsql(0) += " '" & Replace(EbiInput.FirstName, "'", "''") & " " & Replace(EbiInput.LastName, "'", "''") & "','Pinnacle Super','" & EbiInput.ModalPremium & "','" & EbiInput.DeathBenefit + dblSumAssured & "','" & EbiInput.Age & "',"
            sarrdbsql(0) += " '" & EbiInput.Term & "','" & EbiInput.PremiumPaymentTerm & "','" & SqlLiteral(strFundCode) & "','" & SqlLiteral(cmbSalesChannel.Text) & "','" & 1 & "','" & arrEBIOutputParameters(intCount).FundBeforeFMCScene2 & "','" & arrEBIOutputParameters(intCount).AgentCommisiondScene2 & "','" & tempIRR2 & "',6,"
            sarrdbsql(0) += "'" & Replace(txtFRDRiderSA3.Text, "'", "''") & "'," & Val(txtFRDRiderTerm3.Text) & "," & Val(txtFRDRiderTotalPremium.Text) & ",'" & SqlLiteral(EbiInput.Gender) & "',"
            sarrdbsql(0) += "' " & SqlLiteral(Fund1) & "',' " & SqlLiteral(Fund2) & "',' " & SqlLiteral(Fund3) & "',' " & SqlLiteral(Fund4) & "',' " & SqlLiteral(Fund5) & "',"
            sarrdbsql(0) += "' " & SqlLiteral(Fund6) & "',' " & SqlLiteral(Fund7) & "',' " & SqlLiteral(Fund8) & "',' " & SqlLiteral(Fund9) & "',' " & SqlLiteral(Fund10) & "',"
            sarrdbsql(0) += "' " & SqlLiteral(Fund11) & "',' " & SqlLiteral(Fund12) & "',0,0,"
            sarrdbsql(0) += "0,0,'" & Replace(cmbPortfolio.Text, "'", "''") & "',0,"
            sarrdbsql(0) += "' " & SqlLiteral(Fund1_2) & "',' " & SqlLiteral(Fund2_2) & "',' " & SqlLiteral(Fund3_2) & "',' " & SqlLiteral(Fund4_2) & "',' " & SqlLiteral(Fund5_2) & "',"
            sarrdbsql(0) += "' " & SqlLiteral(Fund6_2) & "',' " & SqlLiteral(Fund7_2) & "')"
            objDB.ExecuteNonSql(sarrdbsql)
        Next
    End Sub

    ''' <summary>
    ''' Converts any value to text and doubles its single quotes. Convert.ToString gives an empty
    ''' string for Nothing, so a missing value is written as ''.
    ''' </summary>
    Private Shared Function SqlLiteral(ByVal value As Object) As String
        Return Replace(Convert.ToString(value), "'", "''")
    End Function
End Class
