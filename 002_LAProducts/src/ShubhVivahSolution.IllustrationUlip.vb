Option Explicit On
Imports System.Math

Partial Public Class ShubhVivahSolution
    Inherits Product

#Region "GSIP Calculations"


#Region "ULIP"

    ''' <summary>
    ''' Projects the illustration month by month for two growth paths. Scene 1 uses MonthlyGrowth10
    ''' and scene 2 uses MonthlyGrowth6. Each path has a charged version and a separate yield
    ''' version that leaves out mortality and taxes. The results are rolled up into yearly records,
    ''' two yields are taken from the monthly cash flows, and the output is written into the
    ''' InvestmentReturn2, PremiumSummary2 and Fund1 tables.
    ''' </summary>
    Private Sub EBI_Generate_Scenario_PINSUP()
        Dim IR1 As Double, IR2 As Double
        ' Each money market rate has a second copy. The first set feeds the monthly money market
        ' FMC in the projection loop. The second set is worked out the same way just after it,
        ' from the same MoneyMarketPCT test.
        Dim MoneyMarketFMCRate As Double, MoneyMarketFMCRate2 As Double
        Dim MoneyMarketGuaranteeRate As Double, MoneyMarketGuaranteeRate2 As Double
        Dim MoneyMarketMonthlyFMC As Double, MoneyMarketMonthlyFMC2 As Double
        Dim MoneyMarketMonthlyGuarantee As Double, MoneyMarketMonthlyGuarantee2 As Double
        Dim MoneyMarketMonthlyCharge As Double, MoneyMarketMonthlyCharge2 As Double
        Dim intYear As Integer
        Dim intMonth As Integer

        Dim TopUpPremium As Double
        ' AmountAvailableForInvestment holds the month's investable amount net of the untaxed
        ' allocation charge. AmountAvailableForInvestment2 is worked out from AllocationCharge2,
        ' which is computed the same way, and it is the divisor in every yield-path charge share.
        ' The record's own AmountAvailableForInvestment field is worked from the taxed charge
        ' instead, and it divides the scene charge shares.
        Dim AmountAvailableForInvestment As Double, AmountAvailableForInvestment2 As Double
        Dim MarketYieldAdjusted As Double, MYR As Double, EDCYield As Double
        Dim OtherFundFMCRate As Double, OtherFund2FMCRate As Double
        Dim OtherFundGuaranteeRate As Double, OtherFund2GuaranteeRate As Double
        Dim OtherFundMonthlyFMC As Double, OtherFund2MonthlyFMC As Double
        Dim OtherFundMonthlyGuarantee As Double, OtherFund2MonthlyGuarantee As Double
        Dim OtherFundDeduction As Double
        Dim OtherFundMonthlyCharge As Double, OtherFund2MonthlyCharge As Double
        Dim MonthlyGrowth10 As Double, MonthlyGrowth6 As Double
        Dim GuaranteeRate As Double
        Dim MonthlyFMC As Double, MonthlyGuaranteeCharge As Double
        Dim InvestmentInMoneyMarket As Double, InvestmentInMoneyMarket2 As Double
        ' Each of these first holds a sum at risk and is then overwritten with the charge returned
        ' for it, so the value changes meaning partway through each month. The 6 and 10 suffixes
        ' do not follow the growth paths: MortalityCharge6 works with the fund grown by
        ' MonthlyGrowth10.
        Dim MortalityCharge6 As Double, MortalityCharge10 As Double
        Dim InvestmentInHighNavFund As Double, InvestmentInHighNavFund2 As Double
        Dim InvestmentAmtInfund As Double, InvestmentAmtInfund2 As Double
        Dim HighNAVFMCRate As Double, HighNAVGuaranteeRate As Double
        Dim HighNAVMonthlyFMC As Double, HighNAVMonthlyGuarantee As Double
        Dim HighNAVTotalPCT As Double, HighNAVMonthlyCharge As Double
        Dim DepositValue As Double, DepositValue2 As Double
        Dim InvestmentInOpportunity As Double, InvestmentInOpportunity2 As Double
        Dim OtherFundPCT As Double, OtherFundPCT2 As Double
        Dim FMCRate As Double
        Dim PolicyAdminCharge As Double
        Dim AllocationCharge As Double, AllocationCharge2 As Double
        ' These hold the year's allocation into each RGF fund. The plain copies deduct the
        ' allocation charge grossed by ULIPTaxPercent, and the 2 copies deduct it untaxed. The
        ' allocation loop makes both non-zero only in year 1.
        Dim RGF10Money As Double, RGF10Money2 As Double
        Dim RGF5Money As Double, RGF5Money2 As Double
        Dim RGFFMCRate As Double, RGFGuaranteeRate As Double
        Dim RGFMonthlyFMC As Double, RGFMonthlyGuarantee As Double
        Dim RGFTotalPCT As Double, RGFMonthlyCharge As Double
        Dim GrowthRate As Double
        Dim ULIPTaxPercent As Double, GurntdFundTaxPerct As Double
        Dim ServiceTaxRate As Double, ServiceTaxFactor As Double
        Dim RWOL As Double, RWOL2 As Double
        Dim TotalChargeRate As Double
        Dim NetCharges As Double

        ' Both arrays are sized from Term, so Term must be at least 1. The monthly array's second
        ' index runs from 0 to 12, and only 1 to 12 are used.
        Dim arrEBIPackage(EbiInput_PinSup.Term - 1) As EBIOutputParameters
        Dim arrEBIPackage2(EbiInput_PinSup.Term - 1, 12) As EBIOutputParameters
        Dim OtherFundFMCWeighted As Double, OtherFundFMCWeighted2 As Double
        Dim PremiumAllocationChargePerc As Double
        ' ObjEBI supplies the allocation charge rate, the tax gross-up, the amount for investment
        ' and the mortality charge lookups used in both loops. It is created once and reused for
        ' every year and month.
        Dim ObjEBI As New EBIParameters
        ' Both allocation tables are indexed by policy year from 0 and by a column that names the
        ' fund bucket. The allocation loop fills them for every year before the projection loop
        ' reads any row, so that loop has to run first.
        Dim PremiumAllocationCharge(EbiInput_PinSup.Term - 1, 6) As Double
        Dim PremiumAllocationCharge2(EbiInput_PinSup.Term - 1, 6) As Double
        ' Holds Term * 12 + 1 slots: one per month for premiums, plus a last slot for the closing
        ' fund value.
        Dim Yldcashflows(EbiInput_PinSup.Term * 12) As Double
        Dim AdditionRate As Double

        RWOL2 = 0
        GrowthRate = 0
        RWOL = 0
        ' FMCRate and GuaranteeRate are annual rates, and their sum of 0.0145 is TotalChargeRate.
        ' FMCRate alone also feeds MonthlyFMC and EDCYield, and GuaranteeRate feeds
        ' MonthlyGuaranteeCharge.
        FMCRate = 0.0135
        GuaranteeRate = 0.001
        TotalChargeRate = FMCRate + GuaranteeRate
        ' The service-tax branch below assigns ULIPTaxPercent again, so this starting value is
        ' replaced before any charge uses it.
        ULIPTaxPercent = 1.1236
        AdditionRate = 0.02
        RGFGuaranteeRate = 0

        Dim FundValueAtYear10_1 As Double, FundValueAtYear10_2 As Double
        Dim NetYield6 As Double, NetYield2 As Double
        Dim Desc As String
        Dim RGFPCT As Double
        ' These receive the annualised scene 1 and scene 2 yields in percent. They are worked out
        ' after the projection, from the monthly premium outflows and each scene's closing yield
        ' fund value.
        Dim YieldOneYearBack As Double, YieldOneYearBack2 As Double
        Dim RcommRate As Double
        Dim RGF5Matured1 As Double, RGF5Matured2 As Double
        Dim RGF5MaturedYield1 As Double, RGF5MaturedYield2 As Double

        ' Each fund bucket has a charge share, FMC, guarantee, closing balance and service tax for
        ' scenes 1 and 2, plus Yield twins for the yield path. The month loop resets every one of
        ' them to 0 at the start of that bucket's step, so no value from the previous month or
        ' bucket carries over unless a branch assigns it again.
        Dim MMCharge1 As Double, MMCharge2 As Double, MMChargeYield1 As Double, MMChargeYield2 As Double
        Dim MMFMC1 As Double, MMFMC2 As Double, MMFMCYield1 As Double, MMFMCYield2 As Double
        Dim MMFund1 As Double, MMFund2 As Double, MMFundYield1 As Double, MMFundYield2 As Double
        Dim MMGuarantee1 As Double, MMGuarantee2 As Double, MMGuaranteeYield1 As Double, MMGuaranteeYield2 As Double
        Dim MMServiceTax1 As Double, MMServiceTax2 As Double, MMServiceTaxYield1 As Double, MMServiceTaxYield2 As Double

        Dim HNAVCharge1 As Double, HNAVCharge2 As Double, HNAVChargeYield1 As Double, HNAVChargeYield2 As Double
        Dim HNAVFMC1 As Double, HNAVFMC2 As Double, HNAVFMCYield1 As Double, HNAVFMCYield2 As Double
        Dim HNAVFund1 As Double, HNAVFund2 As Double, HNAVFundYield1 As Double, HNAVFundYield2 As Double
        Dim HNAVGuarantee1 As Double, HNAVGuarantee2 As Double, HNAVGuaranteeYield1 As Double, HNAVGuaranteeYield2 As Double
        Dim HNAVServiceTax1 As Double, HNAVServiceTax2 As Double, HNAVServiceTaxYield1 As Double, HNAVServiceTaxYield2 As Double

        Dim OFCharge1 As Double, OFCharge2 As Double, OFChargeYield1 As Double, OFChargeYield2 As Double
        Dim OtherFundCharge As Double
        Dim OFFMC1 As Double, OFFMC2 As Double, OFFMCYield1 As Double, OFFMCYield2 As Double
        Dim OFFund1 As Double, OFFund2 As Double, OFFundYield1 As Double, OFFundYield2 As Double
        Dim OFGuarantee1 As Double, OFGuarantee2 As Double, OFGuaranteeYield1 As Double, OFGuaranteeYield2 As Double
        Dim OFServiceTax1 As Double, OFServiceTax2 As Double, OFServiceTaxYield1 As Double, OFServiceTaxYield2 As Double

        Dim RGF10Charge1 As Double, RGF10Charge2 As Double, RGF10ChargeYield1 As Double, RGF10ChargeYield2 As Double
        Dim RGF10FMC1 As Double, RGF10FMC2 As Double, RGF10FMCYield1 As Double, RGF10FMCYield2 As Double
        Dim RGF10Fund1 As Double, RGF10Fund2 As Double, RGF10FundYield1 As Double, RGF10FundYield2 As Double
        Dim RGF10Guarantee1 As Double, RGF10Guarantee2 As Double, RGF10GuaranteeYield1 As Double, RGF10GuaranteeYield2 As Double
        Dim RGF10ServiceTax1 As Double, RGF10ServiceTax2 As Double, RGF10ServiceTaxYield1 As Double, RGF10ServiceTaxYield2 As Double

        Dim RGF5Charge1 As Double, RGF5Charge2 As Double, RGF5ChargeYield1 As Double, RGF5ChargeYield2 As Double
        Dim RGF5FMC1 As Double, RGF5FMC2 As Double, RGF5FMCYield1 As Double, RGF5FMCYield2 As Double
        Dim RGF5Fund1 As Double, RGF5Fund2 As Double, RGF5FundYield1 As Double, RGF5FundYield2 As Double
        Dim RGF5Guarantee1 As Double, RGF5Guarantee2 As Double, RGF5GuaranteeYield1 As Double, RGF5GuaranteeYield2 As Double
        Dim RGF5ServiceTax1 As Double, RGF5ServiceTax2 As Double, RGF5ServiceTaxYield1 As Double, RGF5ServiceTaxYield2 As Double
        Dim OtherFundTotalPCT As Double

        ' objArrEBIPackage is the loop variable used to call Round on every yearly record once
        ' both yields are known.
        Dim objArrEBIPackage As EBIOutputParameters
        Dim objDrInvestmentReturn As DataRow
        Dim objDrPremiumSummary2 As DataRow
        Dim eduCess As Double
        Dim serviceTax As Double
        Dim objDrFund1 As DataRow
        Dim objDataTableInvestmentReturn2 As DataTable
        Dim objDataTablePremiumSummary2 As DataTable
        Dim objDataTableFund1 As DataTable

        ' When service tax does not apply, the gross-up factor becomes 1. That removes the
        ' gross-up from the allocation, admin and mortality charges and from the RGF NAV
        ' deduction. The fixed tax rates in the fund steps are not affected.
        If EbiInput_PinSup.ServiceTaxNotApplicable = False Then
            ULIPTaxPercent = 1.1236
            GurntdFundTaxPerct = 0.001124388
            ' GetTax reads ULIPTaxPercent from EbiInput_PinSup during the monthly loop, so the
            ' input must carry the value chosen here before that loop starts.
            EbiInput_PinSup.ULIPTaxPercent = ULIPTaxPercent
        Else
            ULIPTaxPercent = 1
            GurntdFundTaxPerct = 0.001124388
            EbiInput_PinSup.ULIPTaxPercent = 1
        End If

        ' With the 1.1236 gross-up, MarketYieldAdjusted is 0.0135 * 1.1236, about 0.015169, and
        ' MYR is 0.0145 * 1.1236, about 0.016292. With service tax off the factor is 1, so they
        ' equal the plain rates 0.0135 and 0.0145.
        MarketYieldAdjusted = FMCRate * ULIPTaxPercent
        MYR = TotalChargeRate * ULIPTaxPercent
        EDCYield = FMCRate
        ' The charge and investment locals start at 0. In the loop each is reassigned every month
        ' before it is read rather than added to, so these starting values only matter before the
        ' first month.
        NetCharges = 0
        MortalityCharge6 = 0
        MortalityCharge10 = 0
        AllocationCharge = 0
        AllocationCharge2 = 0
        PolicyAdminCharge = 0
        AmountAvailableForInvestment = 0
        AmountAvailableForInvestment2 = 0
        ' ServiceTaxRate and ServiceTaxFactor are fixed here and do not depend on
        ' ServiceTaxNotApplicable. ServiceTaxFactor grosses the RGF FMC and guarantee.
        ' ServiceTaxRate taxes the money market and other-fund FMC and the ungrossed mortality
        ' charge in the monthly total.
        ServiceTaxRate = 0.1236
        ServiceTaxFactor = 1.1236
        ' These are the per-month growth factors. Scene 1 uses MonthlyGrowth10 and scene 2 uses
        ' MonthlyGrowth6 everywhere below. The NAV steps repeat the same numbers as literals, so a
        ' change to either value has to be made in both places.
        MonthlyGrowth6 = 1.004867550565343
        ' Raised to the twelfth power, MonthlyGrowth10 gives about 1.10 and MonthlyGrowth6 about
        ' 1.06. A balance left uncharged for twelve months therefore grows by about 10% or 6%:
        ' 100,000 becomes about 110,000 on scene 1 and 106,000 on scene 2.
        MonthlyGrowth10 = 1.0079741404289038
        ' Turns an annual rate into a monthly deduction by compounding a daily rate over 365/12
        ' days. 0.0135 gives about 0.0011244 a month, and 0.001 gives about 0.0000833.
        MonthlyFMC = 1 - (1 - FMCRate / 365) ^ (365 / 12)
        MonthlyGuaranteeCharge = 1 - (1 - GuaranteeRate / 365) ^ (365 / 12)
        ' TopUpPremium is recomputed in every month of the loop from that month's top-up, so this
        ' starting value is never read by a charge.
        TopUpPremium = 0
        InvestmentAmtInfund = 0
        InvestmentAmtInfund2 = 0
        DepositValue = 0
        DepositValue2 = 0
        ' The RGF monthly rates start at 0 and are set only when some RGF percentage is held. With
        ' none they stay 0, so the NAV steps apply growth with no deduction and every RGF FMC and
        ' guarantee amount is 0.
        RGFMonthlyGuarantee = 0
        RGFFMCRate = 0
        RGFMonthlyFMC = 0
        RGFMonthlyCharge = 0
        RGFTotalPCT = 0
        ' These two values become the NAV floors at the end of year 5 and year 10.
        NetYield2 = RGFFactor5
        NetYield6 = RGFFactor10
        ' The other-fund and High NAV rates are reset here so that the guarded blocks below can
        ' leave them at 0 when their funds are not held.
        OtherFundGuaranteeRate = 0
        OtherFundMonthlyGuarantee = 0
        OtherFundFMCRate = 0
        OtherFundMonthlyFMC = 0
        OtherFundDeduction = 0
        HighNAVTotalPCT = 0
        HighNAVGuaranteeRate = 0
        HighNAVMonthlyGuarantee = 0
        HighNAVFMCRate = 0
        HighNAVMonthlyFMC = 0
        HighNAVMonthlyCharge = 0

        ' The guard keeps the weighted-average divisions from running on a zero total; with no RGF
        ' money every RGF monthly rate stays 0. Both RGF funds share the same rates, so any split
        ' gives 0.0025 guarantee and 0.0125 FMC.
        RGFTotalPCT = EbiInput_PinSup.RGF5PCT + EbiInput_PinSup.RGF10PCT
        If RGFTotalPCT > 0 Then
            RGFGuaranteeRate = (EbiInput_PinSup.RGF5PCT * 0.0025 + EbiInput_PinSup.RGF10PCT * 0.0025) / (EbiInput_PinSup.RGF5PCT + EbiInput_PinSup.RGF10PCT)
            RGFFMCRate = (EbiInput_PinSup.RGF5PCT * 0.0125 + EbiInput_PinSup.RGF10PCT * 0.0125) / (EbiInput_PinSup.RGF5PCT + EbiInput_PinSup.RGF10PCT)
            ' The combined monthly charge is split in proportion to the annual rates, so the two
            ' parts add back to it. 0.015 a year gives about 0.0012492 a month. Five sixths of
            ' that, about 0.0010410, is FMC and one sixth, about 0.0002082, is guarantee.
            RGFMonthlyCharge = 1 - (1 - (RGFGuaranteeRate + RGFFMCRate) / 365) ^ (365 / 12)
            RGFMonthlyFMC = RGFFMCRate / (RGFGuaranteeRate + RGFFMCRate) * RGFMonthlyCharge
            RGFMonthlyGuarantee = RGFGuaranteeRate / (RGFGuaranteeRate + RGFFMCRate) * RGFMonthlyCharge
        End If

        ' Both other-fund totals and both weighted FMCs start at 0 and are rebuilt from the input
        ' percentages just below.
        OtherFundPCT = 0
        OtherFundPCT2 = 0
        OtherFund2FMCRate = 0
        OtherFund2MonthlyFMC = 0
        OtherFundFMCWeighted = 0
        OtherFundFMCWeighted2 = 0

        ' RGFPCT is the same RGF5PCT plus RGF10PCT sum as RGFTotalPCT. Here it is the RGF weight
        ' in the blended second other-fund rate.
        RGFPCT = EbiInput_PinSup.RGF5PCT + EbiInput_PinSup.RGF10PCT
        ' Fund percentages are multiplied straight into the premium below, so they act as
        ' fractions: 0.2 puts a fifth of the net premium in a fund.
        OtherFundPCT = EbiInput_PinSup.OpportunityPCT + EbiInput_PinSup.MultiCapGrowthPCT + EbiInput_PinSup.BluechipPCT + EbiInput_PinSup.MultiCapBalPCT + EbiInput_PinSup.IncomePCT + EbiInput_PinSup.DynamicPEPCT + EbiInput_PinSup.MaximizerPCT
        ' OtherFundPCT2 sums the seven second-set percentages, whose names end in 2. It enters
        ' only the guard of the second blend, while the second weighted FMC is built from the same
        ' inputs on the next lines.
        OtherFundPCT2 = EbiInput_PinSup.OpportunityPCT2 + EbiInput_PinSup.MultiCapGrowthPCT2 + EbiInput_PinSup.BluechipPCT2 + EbiInput_PinSup.MultiCapBalPCT2 + EbiInput_PinSup.IncomePCT2 + EbiInput_PinSup.DynamicPEPCT2 + EbiInput_PinSup.MaximizerPCT2
        ' The weighted FMC is the held share times 0.0135. A total of 0.6 gives 0.0081, and
        ' dividing that by the same 0.6 in the Else branch below gives back 0.0135.
        OtherFundFMCWeighted = (EbiInput_PinSup.OpportunityPCT + EbiInput_PinSup.MultiCapGrowthPCT + EbiInput_PinSup.BluechipPCT + EbiInput_PinSup.MultiCapBalPCT + EbiInput_PinSup.IncomePCT + EbiInput_PinSup.DynamicPEPCT + EbiInput_PinSup.MaximizerPCT) * 0.0135
        OtherFundFMCWeighted2 = (EbiInput_PinSup.OpportunityPCT2 + EbiInput_PinSup.MultiCapGrowthPCT2 + EbiInput_PinSup.BluechipPCT2 + EbiInput_PinSup.MultiCapBalPCT2 + EbiInput_PinSup.IncomePCT2 + EbiInput_PinSup.DynamicPEPCT2 + EbiInput_PinSup.MaximizerPCT2) * 0.0135

        ' All seven funds use 0.0135, so the weighted rate is 0.0135 whenever any of them is held.
        ' The monthly FMC is set only in the Else branch; with nothing held it stays 0.
        If OtherFundPCT = 0 Then
            OtherFundFMCRate = 0.0135
        Else
            OtherFundFMCRate = OtherFundFMCWeighted / OtherFundPCT
            OtherFundGuaranteeRate = 0
            ' The guarantee rate is 0 here, so the monthly charge comes entirely from the 0.0135
            ' FMC, about 0.0011244 a month. The split then gives all of it to FMC and nothing to
            ' guarantee.
            OtherFundMonthlyCharge = 1 - (1 - (OtherFundGuaranteeRate + OtherFundFMCRate) / 365) ^ (365 / 12)
            OtherFundMonthlyFMC = OtherFundFMCRate / (OtherFundGuaranteeRate + OtherFundFMCRate) * OtherFundMonthlyCharge
            OtherFundMonthlyGuarantee = OtherFundGuaranteeRate / (OtherFundGuaranteeRate + OtherFundFMCRate) * OtherFundMonthlyCharge
        End If

        If OtherFundPCT + OtherFundPCT2 = 0 Then
            OtherFund2FMCRate = 0.0135
        Else
            ' Blends the second-set weighted FMC with the first-set rate by the RGF and other-fund
            ' weights. With RGFPCT 0.4, OtherFundPCT 0.6 and a second-set total of 0.5, the
            ' weighted FMC is 0.00675, giving 0.00675 * 0.4 + 0.0135 * 0.6 = 0.0027 + 0.0081 =
            ' 0.0108.
            OtherFund2FMCRate = OtherFundFMCWeighted2 * (RGFPCT / (RGFPCT + OtherFundPCT)) + OtherFundFMCRate * (OtherFundPCT / (RGFPCT + OtherFundPCT))
            OtherFund2GuaranteeRate = 0
            ' The second set's monthly charge uses the same daily-compounding formula: 0.0108 a
            ' year gives about 0.0008996 a month. Its guarantee rate is 0, so the whole charge
            ' becomes FMC.
            OtherFund2MonthlyCharge = 1 - (1 - (OtherFund2GuaranteeRate + OtherFund2FMCRate) / 365) ^ (365 / 12)
            OtherFund2MonthlyFMC = OtherFund2FMCRate / (OtherFund2GuaranteeRate + OtherFund2FMCRate) * OtherFund2MonthlyCharge
            OtherFund2MonthlyGuarantee = OtherFund2GuaranteeRate / (OtherFund2GuaranteeRate + OtherFund2FMCRate) * OtherFund2MonthlyCharge
        End If

        ' HighNAVTotalPCT is the divisor for both High NAV weighted rates, so those rates are
        ' worked out only when it is positive.
        HighNAVTotalPCT = EbiInput_PinSup.HighNAVAPCT + EbiInput_PinSup.HighNAVBPCT + EbiInput_PinSup.HighNAVCPCT
        ' High NAV A and B carry 0.0135 FMC and C carries 0.0125, all with a 0.005 guarantee. With
        ' everything in B the monthly charge is about 0.0015405, split into about 0.0011241 FMC
        ' and 0.0004164 guarantee. With no High NAV money the rates stay 0.
        If HighNAVTotalPCT > 0 Then
            ' Each rate is weighted by the fund shares. With 0.2 in A and 0.2 in C, the FMC is
            ' (0.2 * 0.0135 + 0.2 * 0.0125) / 0.4 = 0.013. The guarantee is 0.005 for any mix,
            ' since all three funds use that rate.
            HighNAVFMCRate = (EbiInput_PinSup.HighNAVAPCT * 0.0135 + EbiInput_PinSup.HighNAVBPCT * 0.0135 + EbiInput_PinSup.HighNAVCPCT * 0.0125) / HighNAVTotalPCT
            HighNAVGuaranteeRate = (EbiInput_PinSup.HighNAVAPCT * 0.005 + EbiInput_PinSup.HighNAVBPCT * 0.005 + EbiInput_PinSup.HighNAVCPCT * 0.005) / HighNAVTotalPCT
        End If
        ' This line runs even with no High NAV money. Then both rates are 0 and the formula gives
        ' 1 - 1 = 0.
        HighNAVMonthlyCharge = 1 - (1 - (HighNAVGuaranteeRate + HighNAVFMCRate) / 365) ^ (365 / 12)
        ' With no High NAV money the charge is zero, and this guard keeps the split from dividing
        ' 0 by 0.
        If HighNAVMonthlyCharge > 0 Then
            ' The split keeps the FMC share at FMC / (FMC + guarantee) of the combined monthly
            ' charge. With everything in B that share is 0.0135 / 0.0185, about 73%.
            HighNAVMonthlyFMC = HighNAVFMCRate / (HighNAVFMCRate + HighNAVGuaranteeRate) * HighNAVMonthlyCharge
            HighNAVMonthlyGuarantee = HighNAVGuaranteeRate / (HighNAVFMCRate + HighNAVGuaranteeRate) * HighNAVMonthlyCharge
        End If

        ' The money market FMC of 0.0075 a year gives about 0.0006248 a month. With no money
        ' market share the rates stay 0, and the guard below skips the split.
        If EbiInput_PinSup.MoneyMarketPCT > 0 Then
            ' Money market carries only an FMC, so with any money market share its guarantee stays
            ' 0 and the split gives the whole monthly charge to FMC.
            MoneyMarketFMCRate = 0.0075
            MoneyMarketGuaranteeRate = 0
        End If
        MoneyMarketMonthlyCharge = 1 - (1 - (MoneyMarketGuaranteeRate + MoneyMarketFMCRate) / 365) ^ (365 / 12)
        If MoneyMarketMonthlyCharge > 0 Then
            MoneyMarketMonthlyFMC = MoneyMarketFMCRate / (MoneyMarketFMCRate + MoneyMarketGuaranteeRate) * MoneyMarketMonthlyCharge
            MoneyMarketMonthlyGuarantee = MoneyMarketGuaranteeRate / (MoneyMarketFMCRate + MoneyMarketGuaranteeRate) * MoneyMarketMonthlyCharge
        End If

        ' The second money market set is tested on the same MoneyMarketPCT with the same 0.0075
        ' and 0 rates. Its monthly charge and FMC therefore come out equal to the first set's.
        If EbiInput_PinSup.MoneyMarketPCT > 0 Then
            MoneyMarketFMCRate2 = 0.0075
            MoneyMarketGuaranteeRate2 = 0
        End If
        MoneyMarketMonthlyCharge2 = 1 - (1 - (MoneyMarketGuaranteeRate2 + MoneyMarketFMCRate2) / 365) ^ (365 / 12)
        If MoneyMarketMonthlyCharge2 > 0 Then
            MoneyMarketMonthlyFMC2 = MoneyMarketFMCRate2 / (MoneyMarketFMCRate2 + MoneyMarketGuaranteeRate) * MoneyMarketMonthlyCharge2
            MoneyMarketMonthlyGuarantee2 = MoneyMarketGuaranteeRate2 / (MoneyMarketFMCRate2 + MoneyMarketGuaranteeRate) * MoneyMarketMonthlyCharge2
        End If

        ' The allocation locals are zeroed before the allocation loop. That loop assigns each of
        ' them in every year, in both branches of each test, so these zeros are always replaced.
        RGF5Money = 0
        RGF10Money = 0
        InvestmentInHighNavFund = 0
        InvestmentInOpportunity = 0
        InvestmentInMoneyMarket = 0
        RGF5Money2 = 0
        RGF10Money2 = 0
        InvestmentInHighNavFund2 = 0
        InvestmentInOpportunity2 = 0
        InvestmentInMoneyMarket2 = 0

        ' ArrangeFunds runs after the fund rates above are fixed and before the allocation loop
        ' reads the input percentages again. Any change it makes to those percentages therefore
        ' reaches the allocation amounts but not the rates already worked out.
        ArrangeFunds()

        Try
            ' PremiumAllocationChargePerc is reused. The allocation loop sets it once per year
            ' from the modal premium, and the projection loop sets it again each month from that
            ' month's premium.
            PremiumAllocationChargePerc = 0

            ' Builds the yearly fund-level allocation table. Column 0 is the year, 1 is RGF5, 2 is
            ' RGF10, 3 is High NAV, 4 is other funds and 5 is money market.
            ' PremiumAllocationCharge deducts the allocation charge grossed by ULIPTaxPercent and
            ' feeds the projection. PremiumAllocationCharge2 deducts it untaxed and feeds the
            ' yield path.
            For intYear = 1 To EbiInput_PinSup.Term

                ' Column 0 of the first table holds the policy year itself. The second table's
                ' column 0 is never assigned, so it keeps its default.
                PremiumAllocationCharge(intYear - 1, 0) = intYear
                ' The allocation rate depends on the modal premium, the policy year and the
                ' premium term. The same rate serves every fund column in this year's row of both
                ' tables.
                PremiumAllocationChargePerc = ObjEBI.GetPremiumAllocationChargesForPINSUP(EbiInput_PinSup.ModalPremium, intYear, EbiInput_PinSup.PremiumPaymentTerm)

                'Premium allocation
                If intYear <= 1 Then
                    ' RGF money is allocated only in year 1. With a modal premium of 100,000, a 5%
                    ' allocation charge and RGF5PCT of 0.2, the first table gets 0.2 * (1 - 0.05 *
                    ' 1.1236) * 100,000 = 18,876.40 and the second gets 19,000.
                    RGF5Money = EbiInput_PinSup.RGF5PCT * (1 - PremiumAllocationChargePerc * ULIPTaxPercent) * EbiInput_PinSup.ModalPremium
                    RGF5Money2 = EbiInput_PinSup.RGF5PCT * (1 - PremiumAllocationChargePerc) * EbiInput_PinSup.ModalPremium
                Else
                    RGF5Money = 0
                    RGF5Money2 = 0
                End If
                PremiumAllocationCharge(intYear - 1, 1) = RGF5Money
                PremiumAllocationCharge2(intYear - 1, 1) = RGF5Money2
                If intYear <= 1 Then
                    ' RGF10 money follows the RGF5 rule with RGF10PCT, so only year 1 has a
                    ' non-zero RGF10 column in either table.
                    RGF10Money = EbiInput_PinSup.RGF10PCT * (1 - PremiumAllocationChargePerc * ULIPTaxPercent) * EbiInput_PinSup.ModalPremium
                    RGF10Money2 = EbiInput_PinSup.RGF10PCT * (1 - PremiumAllocationChargePerc) * EbiInput_PinSup.ModalPremium
                Else
                    RGF10Money = 0
                    RGF10Money2 = 0
                End If
                PremiumAllocationCharge(intYear - 1, 2) = RGF10Money
                PremiumAllocationCharge2(intYear - 1, 2) = RGF10Money2

                ' High NAV, other funds and money market receive money every year up to
                ' PremiumPaymentTerm and nothing after it.
                If intYear <= EbiInput_PinSup.PremiumPaymentTerm Then
                    ' The High NAV share is the sum of the three High NAV percentages times the
                    ' net premium. With 0.3 held, a 5% rate and a modal premium of 100,000, the
                    ' first table gets 0.3 * 100,000 * (1 - 0.05618) = 28,314.60 and the second
                    ' gets 28,500.
                    InvestmentInHighNavFund = (EbiInput_PinSup.HighNAVAPCT + EbiInput_PinSup.HighNAVBPCT + EbiInput_PinSup.HighNAVCPCT) * (EbiInput_PinSup.ModalPremium * (1 - PremiumAllocationChargePerc * ULIPTaxPercent))
                    InvestmentInHighNavFund2 = (EbiInput_PinSup.HighNAVAPCT + EbiInput_PinSup.HighNAVBPCT + EbiInput_PinSup.HighNAVCPCT) * (EbiInput_PinSup.ModalPremium * (1 - PremiumAllocationChargePerc))
                Else
                    InvestmentInHighNavFund = 0
                    InvestmentInHighNavFund2 = 0

                End If
                PremiumAllocationCharge(intYear - 1, 3) = InvestmentInHighNavFund
                PremiumAllocationCharge2(intYear - 1, 3) = InvestmentInHighNavFund2

                If intYear <= EbiInput_PinSup.PremiumPaymentTerm Then
                    ' Other-fund money is the seven-fund share times the net premium. With 0.4
                    ' held, a 5% rate and 100,000 of modal premium, the first table gets 0.4 *
                    ' 94,382 = 37,752.80 and the second 0.4 * 95,000 = 38,000.
                    InvestmentInOpportunity = (EbiInput_PinSup.OpportunityPCT + EbiInput_PinSup.MultiCapGrowthPCT + EbiInput_PinSup.BluechipPCT + EbiInput_PinSup.MultiCapBalPCT + EbiInput_PinSup.IncomePCT + EbiInput_PinSup.DynamicPEPCT + EbiInput_PinSup.MaximizerPCT) * (EbiInput_PinSup.ModalPremium * (1 - PremiumAllocationChargePerc * ULIPTaxPercent))
                    InvestmentInOpportunity2 = (EbiInput_PinSup.OpportunityPCT + EbiInput_PinSup.MultiCapGrowthPCT + EbiInput_PinSup.BluechipPCT + EbiInput_PinSup.MultiCapBalPCT + EbiInput_PinSup.IncomePCT + EbiInput_PinSup.DynamicPEPCT + EbiInput_PinSup.MaximizerPCT) * (EbiInput_PinSup.ModalPremium * (1 - PremiumAllocationChargePerc))
                Else
                    InvestmentInOpportunity = 0
                    InvestmentInOpportunity2 = 0

                End If
                InvestmentInOpportunity += 0  'TopUp
                InvestmentInOpportunity2 += 0 'TopUp

                PremiumAllocationCharge(intYear - 1, 4) = InvestmentInOpportunity
                PremiumAllocationCharge2(intYear - 1, 4) = InvestmentInOpportunity2

                If intYear <= EbiInput_PinSup.PremiumPaymentTerm Then
                    ' Money market money follows the same rule with its single percentage, and it
                    ' is 0 after the premium term.
                    InvestmentInMoneyMarket = EbiInput_PinSup.MoneyMarketPCT * (EbiInput_PinSup.ModalPremium * (1 - PremiumAllocationChargePerc * ULIPTaxPercent))
                    InvestmentInMoneyMarket2 = EbiInput_PinSup.MoneyMarketPCT * (EbiInput_PinSup.ModalPremium * (1 - PremiumAllocationChargePerc))
                Else
                    InvestmentInMoneyMarket = 0
                    InvestmentInMoneyMarket2 = 0

                End If
                InvestmentInMoneyMarket += 0  'TopUp
                InvestmentInMoneyMarket2 += 0 'TopUp

                PremiumAllocationCharge(intYear - 1, 5) = InvestmentInMoneyMarket
                PremiumAllocationCharge2(intYear - 1, 5) = InvestmentInMoneyMarket2

            Next

            ' Main projection. Each year is built from twelve monthly records, and every month
            ' reads the previous month, or for month 1 the previous year's month 12, so years and
            ' months must run in order.
            For intYear = 1 To EbiInput_PinSup.Term

                ' A fresh yearly record is created each year, so the += roll-ups in the month loop
                ' start from a new record rather than from last year's totals.
                arrEBIPackage(intYear - 1) = New EBIOutputParameters

                arrEBIPackage(intYear - 1).Year = intYear
                ' Age is the entry age plus the policy year minus 1; year 1 shows the entry age.
                arrEBIPackage(intYear - 1).Age = intYear + EbiInput_PinSup.Age - 1
                ' TopUp and SAOption are fixed at 0 on the yearly record. The month-1 TopUp below
                ' and the RWOL test just after both read these fields.
                arrEBIPackage(intYear - 1).TopUp = 0
                arrEBIPackage(intYear - 1).SAOption = 0

                ' SAOption is set to 0 just above, so RWOL stays 0. In a later year a non-zero
                ' SAOption would replace RWOL and a zero keeps the previous year's value.
                If intYear = 1 Then
                    ' In year 1, RWOL is taken straight from the year's SAOption. RWOL is the term
                    ' added to DeathBenefit in every sum at risk and, for other terms, before the
                    ' fund is deducted.
                    RWOL = arrEBIPackage(intYear - 1).SAOption
                Else
                    If Double.Parse(CStr(arrEBIPackage(intYear - 1).SAOption)) = 0 Then
                        RWOL = RWOL
                    Else
                        RWOL = arrEBIPackage(intYear - 1).SAOption
                    End If
                End If

                ' Months run from 1 to 12, and each month's record is completed before the next
                ' one starts. The following month reads this month's closing NAVs, units,
                ' fund-bucket balances and total fund value.
                For intMonth = 1 To 12

                    ' The month index runs from 1 to 12, and slot 0 of each year is never filled.
                    ' Month 1 of a year looks back to slot 12 of the year before.
                    arrEBIPackage2(intYear - 1, intMonth) = New EBIOutputParameters

                    ' Past the premium term the month's premium is 0. That makes this month's
                    ' allocation charge and premium cash flow 0, and the commission branch below
                    ' sets commission to 0 for those years as well.
                    If intYear > EbiInput_PinSup.PremiumPaymentTerm Then
                        arrEBIPackage2(intYear - 1, intMonth).AnnualPremium = 0
                    Else
                        ' GetAnnualPremium receives the frequency text in upper case along with
                        ' the year, month and modal premium. Its result is the premium for this
                        ' one month, and summing the twelve months in the roll-up gives the year's
                        ' premium.
                        arrEBIPackage2(intYear - 1, intMonth).AnnualPremium = EBIParameters.GetAnnualPremium(EbiInput_PinSup.PremiumPaymentFrequencyDesc.ToUpper, intYear, intMonth, EbiInput_PinSup.ModalPremium)
                    End If

                    If intMonth = 1 Then
                        ' Any yearly top-up is placed in month 1 only, so it is counted once in
                        ' the year's premium sum and once in the cash flows.
                        arrEBIPackage2(intYear - 1, intMonth).TopUp = arrEBIPackage(intYear - 1).TopUp
                    Else
                        arrEBIPackage2(intYear - 1, intMonth).TopUp = 0
                    End If

                    ' A premium term of 1 is tested first, so single pay gets 2% even in year 1 on
                    ' every channel. Agency gets 8% and the four listed channels 12%, in year 1
                    ' only; every other case gets 2%.
                    If EbiInput_PinSup.PremiumPaymentTerm = 1 Then
                        RcommRate = 0.02
                    ElseIf EbiInput_PinSup.SalesChannel = "Agency" And intYear = 1 Then
                        RcommRate = 0.08
                    ElseIf (EbiInput_PinSup.SalesChannel = "OBTERO Bank" Or EbiInput_PinSup.SalesChannel = "Brokers" _
                            Or EbiInput_PinSup.SalesChannel = "Bajaj Capital" _
                            Or EbiInput_PinSup.SalesChannel = "CA and Brokers") _
                            And intYear = 1 Then
                        RcommRate = 0.12
                    Else
                        RcommRate = 0.02
                    End If
                    ' The Proprietary channel gets no commission in any year, whatever rate the
                    ' tests above chose.
                    If EbiInput_PinSup.SalesChannel = "Proprietary" Then
                        arrEBIPackage2(intYear - 1, intMonth).AgentCommisiondScene1 = 0
                        arrEBIPackage2(intYear - 1, intMonth).AgentCommisiondScene2 = 0
                    Else
                        ' Past the premium term the commission is set to 0 for both scenes, since
                        ' the month carries no premium.
                        If intYear > EbiInput_PinSup.PremiumPaymentTerm Then
                            arrEBIPackage2(intYear - 1, intMonth).AgentCommisiondScene1 = 0
                            arrEBIPackage2(intYear - 1, intMonth).AgentCommisiondScene2 = 0
                        Else
                            ' Commission is set only in years 1 to 5 within the premium term; this
                            ' branch leaves it unassigned after that.
                            If intYear < 6 Then
                                ' A month with a premium of 100,000 on the Agency channel earns
                                ' 8,000 in year 1. The same month in year 2 earns 2,000, provided
                                ' year 2 is within the premium term.
                                arrEBIPackage2(intYear - 1, intMonth).AgentCommisiondScene1 = (arrEBIPackage2(intYear - 1, intMonth).AnnualPremium * RcommRate) + arrEBIPackage2(intYear - 1, intMonth).TopUp * 0.02
                                arrEBIPackage2(intYear - 1, intMonth).AgentCommisiondScene2 = (arrEBIPackage2(intYear - 1, intMonth).AnnualPremium * RcommRate) + arrEBIPackage2(intYear - 1, intMonth).TopUp * 0.02
                            End If
                        End If

                    End If

                    TopUpPremium = 0
                    ' Top-ups bear a 2% charge, which is added to the allocation charge. Top-up is
                    ' 0 throughout this method.
                    If arrEBIPackage2(intYear - 1, intMonth).TopUp <> 0 Then
                        ' A top-up of 10,000 would add 200 to the month's allocation charge.
                        TopUpPremium = (arrEBIPackage2(intYear - 1, intMonth).TopUp * 0.02)
                    End If

                    ' The rate is looked up again for each month's premium. After the premium term
                    ' that premium is 0, so the charge is 0.
                    PremiumAllocationChargePerc = ObjEBI.GetPremiumAllocationChargesForPINSUP(arrEBIPackage2(intYear - 1, intMonth).AnnualPremium, intYear, EbiInput_PinSup.PremiumPaymentTerm)

                    ' Both allocation-charge locals come out the same: the month's premium times
                    ' the rate, plus the top-up charge. A premium of 100,000 at a 5% rate gives
                    ' 5,000.
                    AllocationCharge = arrEBIPackage2(intYear - 1, intMonth).AnnualPremium * PremiumAllocationChargePerc + TopUpPremium
                    AllocationCharge2 = arrEBIPackage2(intYear - 1, intMonth).AnnualPremium * PremiumAllocationChargePerc + TopUpPremium
                    arrEBIPackage2(intYear - 1, intMonth).PremiumAllocationCharge = AllocationCharge
                    ' The record keeps the charge as returned by GetTax, and the local
                    ' AllocationCharge stays untaxed. The yearly roll-up divides the summed charge
                    ' by ULIPTaxPercent before reporting it.
                    arrEBIPackage2(intYear - 1, intMonth).PremiumAllocationCharge = ObjEBI.GetTax(AllocationCharge, EbiInput_PinSup.ULIPTaxPercent)

                    ' The record's amount for investment is worked from the taxed charge stored on
                    ' the record. The two locals use the untaxed charges, and they are equal
                    ' because those charges are equal.
                    arrEBIPackage2(intYear - 1, intMonth).AmountAvailableForInvestment = ObjEBI.GetAmountAvailableForInvestment_PINSUP(arrEBIPackage2(intYear - 1, intMonth).AnnualPremium, arrEBIPackage2(intYear - 1, intMonth).PremiumAllocationCharge) + arrEBIPackage2(intYear - 1, intMonth).TopUp
                    AmountAvailableForInvestment = ObjEBI.GetAmountAvailableForInvestment_PINSUP(arrEBIPackage2(intYear - 1, intMonth).AnnualPremium, AllocationCharge) + arrEBIPackage2(intYear - 1, intMonth).TopUp
                    AmountAvailableForInvestment2 = ObjEBI.GetAmountAvailableForInvestment_PINSUP(arrEBIPackage2(intYear - 1, intMonth).AnnualPremium, AllocationCharge2) + arrEBIPackage2(intYear - 1, intMonth).TopUp
                    Dim POAPercent As Double

                    ' POAPercent is declared inside the month loop, and Visual Basic keeps such a
                    ' local's value between iterations. It is therefore reset to 0 each month
                    ' before the year test sets it.
                    POAPercent = 0
                    ' Years 1 to 5 use 0.25% for a 5-year premium term and 0.12% otherwise. From
                    ' year 6 the rates are 0.1% and 0.
                    If intYear <= 5 Then
                        If EbiInput_PinSup.PremiumPaymentTerm = 5 Then
                            POAPercent = 0.0025
                        Else
                            POAPercent = 0.0012
                        End If
                    Else
                        If EbiInput_PinSup.PremiumPaymentTerm = 5 Then
                            POAPercent = 0.001
                        Else
                            POAPercent = 0.0
                        End If
                    End If

                    ' The admin charge is a share of PremiumAmount, capped at 500 each month, and
                    ' it is taken every month whether or not a premium falls due. A PremiumAmount
                    ' of 100,000 in year 1 with a 5-year term gives 250. 300,000 would give 750,
                    ' so the cap of 500 applies.
                    PolicyAdminCharge = Min(EbiInput_PinSup.PremiumAmount * POAPercent, 500)

                    arrEBIPackage2(intYear - 1, intMonth).PolicyAdminCharge = PolicyAdminCharge
                    ' As with the allocation charge, the record keeps the GetTax result, while the
                    ' local PolicyAdminCharge stays untaxed for the yield path.
                    arrEBIPackage2(intYear - 1, intMonth).PolicyAdminCharge = ObjEBI.GetTax(PolicyAdminCharge, EbiInput_PinSup.ULIPTaxPercent)

                    'Mortality charge
                    If intYear <= 1 And intMonth <= 1 Then

                        ' With a 5-year premium term the sum at risk is DeathBenefit plus RWOL,
                        ' with no deduction for the fund. For other terms, the fund entering the
                        ' month (last month's value plus this month's investment) is deducted, and
                        ' the admin charge taken that month is added back.
                        If EbiInput_PinSup.PremiumPaymentTerm = 5 Then
                            MortalityCharge6 = EbiInput_PinSup.DeathBenefit + RWOL
                            MortalityCharge10 = EbiInput_PinSup.DeathBenefit + RWOL
                        Else
                            MortalityCharge6 = EbiInput_PinSup.DeathBenefit + RWOL - arrEBIPackage2(intYear - 1, intMonth).AmountAvailableForInvestment + arrEBIPackage2(intYear - 1, intMonth).PolicyAdminCharge
                            MortalityCharge10 = EbiInput_PinSup.DeathBenefit + RWOL - arrEBIPackage2(intYear - 1, intMonth).AmountAvailableForInvestment + arrEBIPackage2(intYear - 1, intMonth).PolicyAdminCharge
                        End If
                    Else
                        If intMonth = 1 Then
                            If EbiInput_PinSup.PremiumPaymentTerm = 5 Then
                                MortalityCharge6 = EbiInput_PinSup.DeathBenefit + RWOL
                                MortalityCharge10 = EbiInput_PinSup.DeathBenefit + RWOL
                            Else
                                ' Month 1 of a later year takes the prior fund from December of
                                ' the year before. Scene 1 deducts FundValueScene1 and scene 2
                                ' deducts FundValueScene2, so each path's sum at risk follows its
                                ' own fund.
                                MortalityCharge6 = EbiInput_PinSup.DeathBenefit + RWOL - arrEBIPackage2(intYear - 2, 12).FundValueScene1 - arrEBIPackage2(intYear - 1, intMonth).AmountAvailableForInvestment + arrEBIPackage2(intYear - 1, intMonth).PolicyAdminCharge
                                MortalityCharge10 = EbiInput_PinSup.DeathBenefit + RWOL - arrEBIPackage2(intYear - 2, 12).FundValueScene2 - arrEBIPackage2(intYear - 1, intMonth).AmountAvailableForInvestment + arrEBIPackage2(intYear - 1, intMonth).PolicyAdminCharge
                            End If
                        Else
                            If EbiInput_PinSup.PremiumPaymentTerm = 5 Then
                                MortalityCharge6 = EbiInput_PinSup.DeathBenefit + RWOL
                                MortalityCharge10 = EbiInput_PinSup.DeathBenefit + RWOL
                            Else
                                ' Months 2 to 12 deduct the previous month's closing fund of the
                                ' same year, again one fund per scene.
                                MortalityCharge6 = EbiInput_PinSup.DeathBenefit + RWOL - arrEBIPackage2(intYear - 1, intMonth - 1).FundValueScene1 - arrEBIPackage2(intYear - 1, intMonth).AmountAvailableForInvestment + arrEBIPackage2(intYear - 1, intMonth).PolicyAdminCharge
                                MortalityCharge10 = EbiInput_PinSup.DeathBenefit + RWOL - arrEBIPackage2(intYear - 1, intMonth - 1).FundValueScene2 - arrEBIPackage2(intYear - 1, intMonth).AmountAvailableForInvestment + arrEBIPackage2(intYear - 1, intMonth).PolicyAdminCharge
                            End If
                        End If
                    End If
                    ' A negative result from the mortality rate lookup is replaced by zero.
                    ' MortalityCharge6 feeds scene 1 and MortalityCharge10 feeds scene 2.
                    MortalityCharge6 = Max(ObjEBI.GetMortalityCharges_PINSUP(EbiInput_PinSup.DeathBenefit, arrEBIPackage(intYear - 1).Age, EbiInput_PinSup.GenderID, MortalityCharge6), 0)
                    MortalityCharge10 = Max(ObjEBI.GetMortalityCharges_PINSUP(EbiInput_PinSup.DeathBenefit, arrEBIPackage(intYear - 1).Age, EbiInput_PinSup.GenderID, MortalityCharge10), 0)
                    ' The record stores mortality gross of ULIPTaxPercent. The locals stay
                    ' ungrossed and feed the service-tax total.
                    arrEBIPackage2(intYear - 1, intMonth).MortalityChargeScene1 = MortalityCharge6 * ULIPTaxPercent
                    arrEBIPackage2(intYear - 1, intMonth).MortalityChargeScene2 = MortalityCharge10 * ULIPTaxPercent

                    ' Every RGF5 amount is reset at the start of each month. After year 5 the
                    ' branches below assign only some of them, so this reset keeps last month's
                    ' figures out of the service-tax and fund totals.
                    RGF5Charge1 = 0
                    RGF5Charge2 = 0
                    RGF5Guarantee1 = 0
                    RGF5Guarantee2 = 0
                    RGF5FMC1 = 0
                    RGF5FMC2 = 0
                    RGF5Fund1 = 0
                    RGF5Fund2 = 0
                    RGF5ServiceTax1 = 0
                    RGF5ServiceTax2 = 0
                    RGF5ChargeYield1 = 0
                    RGF5ChargeYield2 = 0
                    RGF5GuaranteeYield1 = 0
                    RGF5GuaranteeYield2 = 0
                    RGF5FMCYield1 = 0
                    RGF5FMCYield2 = 0
                    RGF5FundYield1 = 0
                    RGF5FundYield2 = 0
                    RGF5ServiceTaxYield1 = 0
                    RGF5ServiceTaxYield2 = 0

                    ' The 5-year RGF block runs only in years 1 to 5. In later years all its
                    ' amounts stay at the zero set just above.
                    If intYear <= 5 Then
                        If intYear = 1 And intMonth = 1 Then
                            ' In the first month an RGF fund's charge share is its allocation over
                            ' the month's amount for investment, since there is no prior fund.
                            ' This needs a non-zero AmountAvailableForInvestment in that month.
                            ' With Double division a zero gives infinity or NaN, which would then
                            ' carry into every later month.
                            RGF5Charge1 = PremiumAllocationCharge(intYear - 1, 1) * (arrEBIPackage2(intYear - 1, intMonth).MortalityChargeScene1 + arrEBIPackage2(intYear - 1, intMonth).PolicyAdminCharge) / arrEBIPackage2(intYear - 1, intMonth).AmountAvailableForInvestment
                            RGF5Charge2 = PremiumAllocationCharge(intYear - 1, 1) * (arrEBIPackage2(intYear - 1, intMonth).MortalityChargeScene2 + arrEBIPackage2(intYear - 1, intMonth).PolicyAdminCharge) / arrEBIPackage2(intYear - 1, intMonth).AmountAvailableForInvestment
                            ' Yield-path charge shares use only the untaxed admin charge and
                            ' AmountAvailableForInvestment2. Mortality is left out of all yield
                            ' figures.
                            RGF5ChargeYield1 = PremiumAllocationCharge2(intYear - 1, 1) * PolicyAdminCharge / AmountAvailableForInvestment2
                            RGF5ChargeYield2 = PremiumAllocationCharge2(intYear - 1, 1) * PolicyAdminCharge / AmountAvailableForInvestment2
                        Else
                            ' Month 1 of years 2 to 5 reads the December balances of the year
                            ' before. The share is the RGF5 balance over that December total fund
                            ' plus this month's investment, times the month's grossed mortality
                            ' and admin charges. With 20,000 of 100,000 and 5,000 invested, a
                            ' charge of 630 puts 120 on RGF5.
                            If intMonth = 1 Then
                                RGF5Charge1 = arrEBIPackage2(intYear - 2, 12).RGF5FV1 * (arrEBIPackage2(intYear - 1, intMonth).MortalityChargeScene1 + arrEBIPackage2(intYear - 1, intMonth).PolicyAdminCharge) / (arrEBIPackage2(intYear - 1, intMonth).AmountAvailableForInvestment + arrEBIPackage2(intYear - 2, 12).FundValueScene1)
                                RGF5Charge2 = arrEBIPackage2(intYear - 2, 12).RGF5FV2 * (arrEBIPackage2(intYear - 1, intMonth).MortalityChargeScene2 + arrEBIPackage2(intYear - 1, intMonth).PolicyAdminCharge) / (arrEBIPackage2(intYear - 1, intMonth).AmountAvailableForInvestment + arrEBIPackage2(intYear - 2, 12).FundValueScene2)
                                RGF5ChargeYield1 = arrEBIPackage2(intYear - 2, 12).RGF5FVYLD1 * PolicyAdminCharge / (AmountAvailableForInvestment2 + arrEBIPackage2(intYear - 2, 12).FundValueForYieldScene1)
                                RGF5ChargeYield2 = arrEBIPackage2(intYear - 2, 12).RGF5FVYLD2 * PolicyAdminCharge / (AmountAvailableForInvestment2 + arrEBIPackage2(intYear - 2, 12).FundValueForYieldScene2)
                            Else
                                ' Months 2 to 12 take the same share from the previous month of
                                ' the same year.
                                RGF5Charge1 = arrEBIPackage2(intYear - 1, intMonth - 1).RGF5FV1 * (arrEBIPackage2(intYear - 1, intMonth).MortalityChargeScene1 + arrEBIPackage2(intYear - 1, intMonth).PolicyAdminCharge) / (arrEBIPackage2(intYear - 1, intMonth).AmountAvailableForInvestment + arrEBIPackage2(intYear - 1, intMonth - 1).FundValueScene1)
                                RGF5Charge2 = arrEBIPackage2(intYear - 1, intMonth - 1).RGF5FV2 * (arrEBIPackage2(intYear - 1, intMonth).MortalityChargeScene2 + arrEBIPackage2(intYear - 1, intMonth).PolicyAdminCharge) / (arrEBIPackage2(intYear - 1, intMonth).AmountAvailableForInvestment + arrEBIPackage2(intYear - 1, intMonth - 1).FundValueScene2)
                                RGF5ChargeYield1 = arrEBIPackage2(intYear - 1, intMonth - 1).RGF5FVYLD1 * PolicyAdminCharge / (AmountAvailableForInvestment2 + arrEBIPackage2(intYear - 1, intMonth - 1).FundValueForYieldScene1)
                                RGF5ChargeYield2 = arrEBIPackage2(intYear - 1, intMonth - 1).RGF5FVYLD2 * PolicyAdminCharge / (AmountAvailableForInvestment2 + arrEBIPackage2(intYear - 1, intMonth - 1).FundValueForYieldScene2)
                            End If
                        End If
                    Else
                        RGF5Charge1 = 0
                        RGF5Charge2 = 0
                        RGF5ChargeYield1 = 0
                        RGF5ChargeYield2 = 0
                    End If

                    If intYear <= 5 Then
                        If intYear = 1 And intMonth = 1 Then
                            ' The RGF guarantee and FMC are taken on the post-charge balance after
                            ' one month's growth, then grossed by ServiceTaxFactor. Throughout
                            ' this method scene 1 uses MonthlyGrowth10 and scene 2 uses
                            ' MonthlyGrowth6.
                            RGF5Guarantee1 = (PremiumAllocationCharge(intYear - 1, 1) - RGF5Charge1) * MonthlyGrowth10 * RGFMonthlyGuarantee * ServiceTaxFactor
                            RGF5Guarantee2 = (PremiumAllocationCharge(intYear - 1, 1) - RGF5Charge2) * MonthlyGrowth6 * RGFMonthlyGuarantee * ServiceTaxFactor
                        Else
                            If intMonth = 1 Then
                                ' Month 1 grows the prior December RGF5 balance less this month's
                                ' charge share. With a balance of 20,000 and a share of 120, scene
                                ' 1 has 19,880 * 1.0079741, about 20,038.53. Times 0.0002082 and
                                ' 1.1236, that gives about 4.69 of guarantee.
                                RGF5Guarantee1 = (arrEBIPackage2(intYear - 2, 12).RGF5FV1 - RGF5Charge1) * MonthlyGrowth10 * RGFMonthlyGuarantee * ServiceTaxFactor
                                RGF5Guarantee2 = (arrEBIPackage2(intYear - 2, 12).RGF5FV2 - RGF5Charge2) * MonthlyGrowth6 * RGFMonthlyGuarantee * ServiceTaxFactor
                            Else
                                RGF5Guarantee1 = (arrEBIPackage2(intYear - 1, intMonth - 1).RGF5FV1 - RGF5Charge1) * MonthlyGrowth10 * RGFMonthlyGuarantee * ServiceTaxFactor
                                RGF5Guarantee2 = (arrEBIPackage2(intYear - 1, intMonth - 1).RGF5FV2 - RGF5Charge2) * MonthlyGrowth6 * RGFMonthlyGuarantee * ServiceTaxFactor
                            End If
                        End If
                    Else
                        RGF5Guarantee1 = 0
                        RGF5Guarantee2 = 0
                    End If

                    ' The yield path takes no guarantee charge, so both RGF5 yield guarantees are
                    ' 0 in every month.
                    RGF5GuaranteeYield1 = 0
                    RGF5GuaranteeYield2 = 0

                    If intYear <= 5 Then
                        If intYear = 1 And intMonth = 1 Then
                            ' On the same 20,038.53 as the guarantee example, the FMC is 20,038.53
                            ' * 0.0010410 * 1.1236, about 23.44 on scene 1. The yield FMCs use the
                            ' untaxed allocation from the second table and have no
                            ' ServiceTaxFactor.
                            RGF5FMC1 = (PremiumAllocationCharge(intYear - 1, 1) - RGF5Charge1) * MonthlyGrowth10 * RGFMonthlyFMC * ServiceTaxFactor
                            RGF5FMC2 = (PremiumAllocationCharge(intYear - 1, 1) - RGF5Charge2) * MonthlyGrowth6 * RGFMonthlyFMC * ServiceTaxFactor
                            RGF5FMCYield1 = (PremiumAllocationCharge2(intYear - 1, 1) - RGF5ChargeYield1) * MonthlyGrowth10 * RGFMonthlyFMC
                            RGF5FMCYield2 = (PremiumAllocationCharge2(intYear - 1, 1) - RGF5ChargeYield2) * MonthlyGrowth6 * RGFMonthlyFMC
                        Else
                            If intMonth = 1 Then
                                RGF5FMC1 = (arrEBIPackage2(intYear - 2, 12).RGF5FV1 - RGF5Charge1) * MonthlyGrowth10 * RGFMonthlyFMC * ServiceTaxFactor
                                RGF5FMC2 = (arrEBIPackage2(intYear - 2, 12).RGF5FV2 - RGF5Charge2) * MonthlyGrowth6 * RGFMonthlyFMC * ServiceTaxFactor
                                RGF5FMCYield1 = (arrEBIPackage2(intYear - 2, 12).RGF5FVYLD1 - RGF5ChargeYield1) * MonthlyGrowth10 * RGFMonthlyFMC
                                RGF5FMCYield2 = (arrEBIPackage2(intYear - 2, 12).RGF5FVYLD2 - RGF5ChargeYield2) * MonthlyGrowth6 * RGFMonthlyFMC
                            Else
                                RGF5FMC1 = (arrEBIPackage2(intYear - 1, intMonth - 1).RGF5FV1 - RGF5Charge1) * MonthlyGrowth10 * RGFMonthlyFMC * ServiceTaxFactor
                                RGF5FMC2 = (arrEBIPackage2(intYear - 1, intMonth - 1).RGF5FV2 - RGF5Charge2) * MonthlyGrowth6 * RGFMonthlyFMC * ServiceTaxFactor
                                RGF5FMCYield1 = (arrEBIPackage2(intYear - 1, intMonth - 1).RGF5FVYLD1 - RGF5ChargeYield1) * MonthlyGrowth10 * RGFMonthlyFMC
                                RGF5FMCYield2 = (arrEBIPackage2(intYear - 1, intMonth - 1).RGF5FVYLD2 - RGF5ChargeYield2) * MonthlyGrowth6 * RGFMonthlyFMC
                            End If
                        End If
                    Else
                        RGF5FMC1 = 0
                        RGF5FMC2 = 0
                        RGF5FMCYield1 = 0
                        RGF5FMCYield2 = 0
                    End If

                    If intYear > 5 Then
                        arrEBIPackage2(intYear - 1, intMonth).OpeningNAV1_5 = 0
                        arrEBIPackage2(intYear - 1, intMonth).OpeningNAV2_5 = 0
                        arrEBIPackage2(intYear - 1, intMonth).OpeningNAVYield1_5 = 0
                        arrEBIPackage2(intYear - 1, intMonth).OpeningNAVYield2_5 = 0

                        arrEBIPackage2(intYear - 1, intMonth).Monthly_charge1_5 = 0
                        arrEBIPackage2(intYear - 1, intMonth).Monthly_charge2_5 = 0
                        arrEBIPackage2(intYear - 1, intMonth).Monthly_chargeYield1_5 = 0
                        arrEBIPackage2(intYear - 1, intMonth).Monthly_chargeYield2_5 = 0
                    End If

                    If intYear > 10 Then
                        arrEBIPackage2(intYear - 1, intMonth).Monthly_charge1 = 0
                        arrEBIPackage2(intYear - 1, intMonth).Monthly_charge2 = 0
                        arrEBIPackage2(intYear - 1, intMonth).OpeningNAV1 = 0
                        arrEBIPackage2(intYear - 1, intMonth).OpeningNAV2 = 0
                        arrEBIPackage2(intYear - 1, intMonth).OpeningNAVYield1 = 0
                        arrEBIPackage2(intYear - 1, intMonth).OpeningNAVYield2 = 0

                        arrEBIPackage2(intYear - 1, intMonth).Monthly_chargeYield1 = 0
                        arrEBIPackage2(intYear - 1, intMonth).Monthly_chargeYield2 = 0

                    End If

                    ' Every NAV series opens at 10 in the first month. Units are bought at this
                    ' NAV, so it fixes the per-unit scale that the year-5 and year-10 floors are
                    ' compared against.
                    If intYear = 1 And intMonth = 1 Then
                        arrEBIPackage2(intYear - 1, intMonth).OpeningNAV1 = 10
                        arrEBIPackage2(intYear - 1, intMonth).OpeningNAV2 = 10
                        arrEBIPackage2(intYear - 1, intMonth).OpeningNAV1_5 = 10
                        arrEBIPackage2(intYear - 1, intMonth).OpeningNAV2_5 = 10

                        arrEBIPackage2(intYear - 1, intMonth).OpeningNAVYield1 = 10
                        arrEBIPackage2(intYear - 1, intMonth).OpeningNAVYield2 = 10
                        arrEBIPackage2(intYear - 1, intMonth).OpeningNAVYield1_5 = 10
                        arrEBIPackage2(intYear - 1, intMonth).OpeningNAVYield2_5 = 10
                    Else
                        ' In month 1 of later years each NAV opens at the prior December's closing
                        ' NAV, including a value floored at the end of year 5 or year 10.
                        If intMonth = 1 Then

                            arrEBIPackage2(intYear - 1, intMonth).OpeningNAV1 = arrEBIPackage2(intYear - 2, 12).ClosingNAV1
                            arrEBIPackage2(intYear - 1, intMonth).OpeningNAV2 = arrEBIPackage2(intYear - 2, 12).ClosingNAV2
                            arrEBIPackage2(intYear - 1, intMonth).OpeningNAV1_5 = arrEBIPackage2(intYear - 2, 12).ClosingNAV1_5
                            arrEBIPackage2(intYear - 1, intMonth).OpeningNAV2_5 = arrEBIPackage2(intYear - 2, 12).ClosingNAV2_5
                            arrEBIPackage2(intYear - 1, intMonth).OpeningNAVYield1 = arrEBIPackage2(intYear - 2, 12).ClosingNAVYield1
                            arrEBIPackage2(intYear - 1, intMonth).OpeningNAVYield2 = arrEBIPackage2(intYear - 2, 12).ClosingNAVYield2
                            arrEBIPackage2(intYear - 1, intMonth).OpeningNAVYield1_5 = arrEBIPackage2(intYear - 2, 12).ClosingNAVYield1_5
                            arrEBIPackage2(intYear - 1, intMonth).OpeningNAVYield2_5 = arrEBIPackage2(intYear - 2, 12).ClosingNAVYield2_5

                        Else
                            ' Months 2 to 12 open at the previous month's close, so each NAV
                            ' series compounds month after month.
                            arrEBIPackage2(intYear - 1, intMonth).OpeningNAV1 = arrEBIPackage2(intYear - 1, intMonth - 1).ClosingNAV1
                            arrEBIPackage2(intYear - 1, intMonth).OpeningNAV2 = arrEBIPackage2(intYear - 1, intMonth - 1).ClosingNAV2
                            arrEBIPackage2(intYear - 1, intMonth).OpeningNAV1_5 = arrEBIPackage2(intYear - 1, intMonth - 1).ClosingNAV1_5
                            arrEBIPackage2(intYear - 1, intMonth).OpeningNAV2_5 = arrEBIPackage2(intYear - 1, intMonth - 1).ClosingNAV2_5
                            arrEBIPackage2(intYear - 1, intMonth).OpeningNAVYield1 = arrEBIPackage2(intYear - 1, intMonth - 1).ClosingNAVYield1
                            arrEBIPackage2(intYear - 1, intMonth).OpeningNAVYield2 = arrEBIPackage2(intYear - 1, intMonth - 1).ClosingNAVYield2
                            arrEBIPackage2(intYear - 1, intMonth).OpeningNAVYield1_5 = arrEBIPackage2(intYear - 1, intMonth - 1).ClosingNAVYield1_5
                            arrEBIPackage2(intYear - 1, intMonth).OpeningNAVYield2_5 = arrEBIPackage2(intYear - 1, intMonth - 1).ClosingNAVYield2_5
                        End If
                    End If
                    ' With any RGF percentage set, the RGF monthly charge is about 0.0012492, or
                    ' 0.0014036 after the 1.1236 gross-up. So a NAV of 10 closes the first month
                    ' at about 10 * 1.00797414 * 0.9985964, which is about 10.0656 on scene 1.
                    ' With no RGF percentage the charge is zero and the NAV only grows. RGF value
                    ' is held as units, so its charges come out through this NAV step.
                    arrEBIPackage2(intYear - 1, intMonth).ClosingNAV1 = arrEBIPackage2(intYear - 1, intMonth).OpeningNAV1 * 1.0079741404289038 * (1 - RGFMonthlyCharge * ULIPTaxPercent)
                    arrEBIPackage2(intYear - 1, intMonth).ClosingNAV2 = arrEBIPackage2(intYear - 1, intMonth).OpeningNAV2 * 1.004867550565343 * (1 - RGFMonthlyCharge * ULIPTaxPercent)
                    arrEBIPackage2(intYear - 1, intMonth).ClosingNAV1_5 = arrEBIPackage2(intYear - 1, intMonth).OpeningNAV1_5 * 1.0079741404289038 * (1 - RGFMonthlyCharge * ULIPTaxPercent)
                    arrEBIPackage2(intYear - 1, intMonth).ClosingNAV2_5 = arrEBIPackage2(intYear - 1, intMonth).OpeningNAV2_5 * 1.004867550565343 * (1 - RGFMonthlyCharge * ULIPTaxPercent)

                    ' The yield NAVs deduct only the RGF FMC share, with no guarantee part and no
                    ' tax gross-up.
                    arrEBIPackage2(intYear - 1, intMonth).ClosingNAVYield1 = arrEBIPackage2(intYear - 1, intMonth).OpeningNAVYield1 * 1.0079741404289038 * (1 - RGFMonthlyFMC)
                    arrEBIPackage2(intYear - 1, intMonth).ClosingNAVYield2 = arrEBIPackage2(intYear - 1, intMonth).OpeningNAVYield2 * 1.004867550565343 * (1 - RGFMonthlyFMC)
                    arrEBIPackage2(intYear - 1, intMonth).ClosingNAVYield1_5 = arrEBIPackage2(intYear - 1, intMonth).OpeningNAVYield1_5 * 1.0079741404289038 * (1 - RGFMonthlyFMC)
                    arrEBIPackage2(intYear - 1, intMonth).ClosingNAVYield2_5 = arrEBIPackage2(intYear - 1, intMonth).OpeningNAVYield2_5 * 1.004867550565343 * (1 - RGFMonthlyFMC)

                    ' At the end of year 10 the 10-year NAVs are floored at NetYield6, which holds
                    ' RGFFactor10. The floor is compared with a per-unit NAV that starts at 10, so
                    ' the factor has to be on that per-unit scale. The floored value opens the
                    ' next month, but the 10-year units are zeroed after year 10, so it moves no
                    ' fund value after that.
                    If intYear = 10 And intMonth = 12 Then
                        arrEBIPackage2(intYear - 1, intMonth).ClosingNAV1 = Max(NetYield6, arrEBIPackage2(intYear - 1, intMonth).OpeningNAV1 * 1.0079741404289038 * (1 - RGFMonthlyCharge * ULIPTaxPercent))
                        arrEBIPackage2(intYear - 1, intMonth).ClosingNAV2 = Max(NetYield6, arrEBIPackage2(intYear - 1, intMonth).OpeningNAV2 * 1.004867550565343 * (1 - RGFMonthlyCharge * ULIPTaxPercent))
                        arrEBIPackage2(intYear - 1, intMonth).ClosingNAVYield1 = Max(NetYield6, arrEBIPackage2(intYear - 1, intMonth).OpeningNAVYield1 * 1.0079741404289038 * (1 - RGFMonthlyFMC))
                        arrEBIPackage2(intYear - 1, intMonth).ClosingNAVYield2 = Max(NetYield6, arrEBIPackage2(intYear - 1, intMonth).OpeningNAVYield2 * 1.004867550565343 * (1 - RGFMonthlyFMC))
                    End If

                    ' At the end of year 5 the 5-year NAVs are floored at NetYield2, which holds
                    ' RGFFactor5, on the same per-unit scale. This runs before the units are
                    ' valued further down, so the floored NAV sets the December year-5 RGF5
                    ' balance that is released in year 6.
                    If intYear = 5 And intMonth = 12 Then
                        arrEBIPackage2(intYear - 1, intMonth).ClosingNAV1_5 = Max(NetYield2, arrEBIPackage2(intYear - 1, intMonth).OpeningNAV1_5 * 1.0079741404289038 * (1 - RGFMonthlyCharge * ULIPTaxPercent))
                        arrEBIPackage2(intYear - 1, intMonth).ClosingNAV2_5 = Max(NetYield2, arrEBIPackage2(intYear - 1, intMonth).OpeningNAV2_5 * 1.004867550565343 * (1 - RGFMonthlyCharge * ULIPTaxPercent))
                        arrEBIPackage2(intYear - 1, intMonth).ClosingNAVYield1_5 = Max(NetYield2, arrEBIPackage2(intYear - 1, intMonth).OpeningNAVYield1_5 * 1.0079741404289038 * (1 - RGFMonthlyFMC))
                        arrEBIPackage2(intYear - 1, intMonth).ClosingNAVYield2_5 = Max(NetYield2, arrEBIPackage2(intYear - 1, intMonth).OpeningNAVYield2_5 * 1.004867550565343 * (1 - RGFMonthlyFMC))
                    End If

                    ' RGF money buys units only in the first month of year 1, matching the
                    ' allocation table, whose RGF columns are zero after year 1. An allocation of
                    ' 18,876.40 buys 1,887.64 units at the opening NAV of 10.
                    If intYear = 1 And intMonth = 1 Then
                        ' The series without a suffix takes column 2, the RGF10 allocation, and
                        ' the _5 series takes column 1, the RGF5 allocation. Both scenes start
                        ' from the same allocation and differ only in NAV growth.
                        arrEBIPackage2(intYear - 1, intMonth).TotalAllocatedPremiumRGF1 = PremiumAllocationCharge(intYear - 1, 2)
                        arrEBIPackage2(intYear - 1, intMonth).TotalAllocatedPremiumRGF2 = PremiumAllocationCharge(intYear - 1, 2)
                        arrEBIPackage2(intYear - 1, intMonth).TotalAllocatedPremiumRGF1_5 = PremiumAllocationCharge(intYear - 1, 1)
                        arrEBIPackage2(intYear - 1, intMonth).TotalAllocatedPremiumRGF2_5 = PremiumAllocationCharge(intYear - 1, 1)

                        ' Each of these is multiplied by zero, so the yield path allocates no RGF
                        ' units and its RGF balances stay zero in every month.
                        arrEBIPackage2(intYear - 1, intMonth).TotalAllocatedPremiumRGFYield1 = AmountAvailableForInvestment2 * 0
                        arrEBIPackage2(intYear - 1, intMonth).TotalAllocatedPremiumRGFYield2 = AmountAvailableForInvestment2 * 0
                        arrEBIPackage2(intYear - 1, intMonth).TotalAllocatedPremiumRGFYield1_5 = AmountAvailableForInvestment2 * 0
                        arrEBIPackage2(intYear - 1, intMonth).TotalAllocatedPremiumRGFYield2_5 = AmountAvailableForInvestment2 * 0

                        ' Units are the allocated amount over the opening NAV of 10. After this
                        ' month the unit count is each RGF fund's size, and every later value is
                        ' units times that month's closing NAV.
                        arrEBIPackage2(intYear - 1, intMonth).UnitsAllocated1 = arrEBIPackage2(intYear - 1, intMonth).TotalAllocatedPremiumRGF1 / arrEBIPackage2(intYear - 1, intMonth).OpeningNAV1
                        arrEBIPackage2(intYear - 1, intMonth).UnitsAllocated2 = arrEBIPackage2(intYear - 1, intMonth).TotalAllocatedPremiumRGF2 / arrEBIPackage2(intYear - 1, intMonth).OpeningNAV2

                        arrEBIPackage2(intYear - 1, intMonth).UnitsAllocated1_5 = arrEBIPackage2(intYear - 1, intMonth).TotalAllocatedPremiumRGF1_5 / arrEBIPackage2(intYear - 1, intMonth).OpeningNAV1_5
                        arrEBIPackage2(intYear - 1, intMonth).UnitsAllocated2_5 = arrEBIPackage2(intYear - 1, intMonth).TotalAllocatedPremiumRGF2_5 / arrEBIPackage2(intYear - 1, intMonth).OpeningNAV2_5

                        arrEBIPackage2(intYear - 1, intMonth).UnitsAllocatedYield1 = arrEBIPackage2(intYear - 1, intMonth).TotalAllocatedPremiumRGFYield1 / arrEBIPackage2(intYear - 1, intMonth).OpeningNAVYield1
                        arrEBIPackage2(intYear - 1, intMonth).UnitsAllocatedYield2 = arrEBIPackage2(intYear - 1, intMonth).TotalAllocatedPremiumRGFYield2 / arrEBIPackage2(intYear - 1, intMonth).OpeningNAVYield2

                        arrEBIPackage2(intYear - 1, intMonth).UnitsAllocatedYield1_5 = arrEBIPackage2(intYear - 1, intMonth).TotalAllocatedPremiumRGFYield1_5 / arrEBIPackage2(intYear - 1, intMonth).OpeningNAVYield1_5
                        arrEBIPackage2(intYear - 1, intMonth).UnitsAllocatedYield2_5 = arrEBIPackage2(intYear - 1, intMonth).TotalAllocatedPremiumRGFYield2_5 / arrEBIPackage2(intYear - 1, intMonth).OpeningNAVYield2_5

                    Else
                        ' In every other month no RGF premium is allocated. The allocation and
                        ' unit fields are set to 0 so the cumulative unit step below adds nothing
                        ' for them.
                        arrEBIPackage2(intYear - 1, intMonth).TotalAllocatedPremiumRGF1 = 0
                        arrEBIPackage2(intYear - 1, intMonth).TotalAllocatedPremiumRGF2 = 0
                        arrEBIPackage2(intYear - 1, intMonth).TotalAllocatedPremiumRGF1_5 = 0
                        arrEBIPackage2(intYear - 1, intMonth).TotalAllocatedPremiumRGF2_5 = 0

                        arrEBIPackage2(intYear - 1, intMonth).TotalAllocatedPremiumRGFYield1 = 0
                        arrEBIPackage2(intYear - 1, intMonth).TotalAllocatedPremiumRGFYield2 = 0
                        arrEBIPackage2(intYear - 1, intMonth).TotalAllocatedPremiumRGFYield1_5 = 0
                        arrEBIPackage2(intYear - 1, intMonth).TotalAllocatedPremiumRGFYield2_5 = 0

                        arrEBIPackage2(intYear - 1, intMonth).UnitsAllocated1 = 0
                        arrEBIPackage2(intYear - 1, intMonth).UnitsAllocated2 = 0
                        arrEBIPackage2(intYear - 1, intMonth).UnitsAllocatedYield1 = 0
                        arrEBIPackage2(intYear - 1, intMonth).UnitsAllocatedYield2 = 0

                        arrEBIPackage2(intYear - 1, intMonth).UnitsAllocated1_5 = 0
                        arrEBIPackage2(intYear - 1, intMonth).UnitsAllocated2_5 = 0
                        arrEBIPackage2(intYear - 1, intMonth).UnitsAllocatedYield1_5 = 0
                        arrEBIPackage2(intYear - 1, intMonth).UnitsAllocatedYield2_5 = 0

                    End If

                    ' Each of these is multiplied by zero, so the first month's admin and
                    ' mortality charges take no RGF units. From month 2 on, the RGF funds carry
                    ' their share.
                    If intYear = 1 And intMonth = 1 Then
                        arrEBIPackage2(intYear - 1, intMonth).Monthly_charge1 = (arrEBIPackage2(intYear - 1, intMonth).PolicyAdminCharge + arrEBIPackage2(intYear - 1, intMonth).MortalityChargeScene1) * 0
                        arrEBIPackage2(intYear - 1, intMonth).Monthly_charge2 = (arrEBIPackage2(intYear - 1, intMonth).PolicyAdminCharge + arrEBIPackage2(intYear - 1, intMonth).MortalityChargeScene2) * 0

                        arrEBIPackage2(intYear - 1, intMonth).Monthly_charge1_5 = (arrEBIPackage2(intYear - 1, intMonth).PolicyAdminCharge + arrEBIPackage2(intYear - 1, intMonth).MortalityChargeScene1) * 0
                        arrEBIPackage2(intYear - 1, intMonth).Monthly_charge2_5 = (arrEBIPackage2(intYear - 1, intMonth).PolicyAdminCharge + arrEBIPackage2(intYear - 1, intMonth).MortalityChargeScene2) * 0
                        arrEBIPackage2(intYear - 1, intMonth).Monthly_chargeYield1 = arrEBIPackage2(intYear - 1, intMonth).PolicyAdminCharge / ULIPTaxPercent * 0
                        arrEBIPackage2(intYear - 1, intMonth).Monthly_chargeYield2 = arrEBIPackage2(intYear - 1, intMonth).PolicyAdminCharge / ULIPTaxPercent * 0

                        arrEBIPackage2(intYear - 1, intMonth).Monthly_chargeYield1_5 = arrEBIPackage2(intYear - 1, intMonth).PolicyAdminCharge / ULIPTaxPercent * 0
                        arrEBIPackage2(intYear - 1, intMonth).Monthly_chargeYield2_5 = arrEBIPackage2(intYear - 1, intMonth).PolicyAdminCharge / ULIPTaxPercent * 0

                    Else
                        If intMonth = 1 Then
                            ' An RGF fund's share of the month's admin and mortality charge is its
                            ' previous balance over the previous total fund plus this month's
                            ' investment. With 20,000 in RGF out of 80,000, plus 20,000 newly
                            ' invested, a charge of 1,000 puts 200 on the fund. ChargesInUnits
                            ' then turns that share into units at the opening NAV.
                            arrEBIPackage2(intYear - 1, intMonth).Monthly_charge1 = (arrEBIPackage2(intYear - 1, intMonth).PolicyAdminCharge + arrEBIPackage2(intYear - 1, intMonth).MortalityChargeScene1) * (arrEBIPackage2(intYear - 2, 12).RGF10FV1 / (arrEBIPackage2(intYear - 2, 12).FundValueScene1 + arrEBIPackage2(intYear - 1, intMonth).AmountAvailableForInvestment))
                            arrEBIPackage2(intYear - 1, intMonth).Monthly_charge2 = (arrEBIPackage2(intYear - 1, intMonth).PolicyAdminCharge + arrEBIPackage2(intYear - 1, intMonth).MortalityChargeScene2) * (arrEBIPackage2(intYear - 2, 12).RGF10FV2 / (arrEBIPackage2(intYear - 2, 12).FundValueScene2 + arrEBIPackage2(intYear - 1, intMonth).AmountAvailableForInvestment))

                            arrEBIPackage2(intYear - 1, intMonth).Monthly_charge1_5 = (arrEBIPackage2(intYear - 1, intMonth).PolicyAdminCharge + arrEBIPackage2(intYear - 1, intMonth).MortalityChargeScene1) * (arrEBIPackage2(intYear - 2, 12).RGF5FV1 / (arrEBIPackage2(intYear - 2, 12).FundValueScene1 + arrEBIPackage2(intYear - 1, intMonth).AmountAvailableForInvestment))
                            arrEBIPackage2(intYear - 1, intMonth).Monthly_charge2_5 = (arrEBIPackage2(intYear - 1, intMonth).PolicyAdminCharge + arrEBIPackage2(intYear - 1, intMonth).MortalityChargeScene2) * (arrEBIPackage2(intYear - 2, 12).RGF5FV2 / (arrEBIPackage2(intYear - 2, 12).FundValueScene2 + arrEBIPackage2(intYear - 1, intMonth).AmountAvailableForInvestment))

                            ' The yield shares divide the stored admin charge by ULIPTaxPercent to
                            ' get it untaxed, and they leave mortality out. The yield RGF balances
                            ' stay 0, so these shares come out 0 whenever the divisor is non-zero.
                            arrEBIPackage2(intYear - 1, intMonth).Monthly_chargeYield1 = arrEBIPackage2(intYear - 1, intMonth).PolicyAdminCharge / ULIPTaxPercent * (arrEBIPackage2(intYear - 2, 12).RGF10FVYLD1 / (arrEBIPackage2(intYear - 2, 12).FundValueScene1 + AmountAvailableForInvestment2))
                            arrEBIPackage2(intYear - 1, intMonth).Monthly_chargeYield2 = arrEBIPackage2(intYear - 1, intMonth).PolicyAdminCharge / ULIPTaxPercent * (arrEBIPackage2(intYear - 2, 12).RGF10FVYLD2 / (arrEBIPackage2(intYear - 2, 12).FundValueScene2 + AmountAvailableForInvestment2))

                            arrEBIPackage2(intYear - 1, intMonth).Monthly_chargeYield1_5 = arrEBIPackage2(intYear - 1, intMonth).PolicyAdminCharge / ULIPTaxPercent * (arrEBIPackage2(intYear - 2, 12).RGF5FVYLD1 / (arrEBIPackage2(intYear - 2, 12).FundValueScene1 + AmountAvailableForInvestment2))
                            arrEBIPackage2(intYear - 1, intMonth).Monthly_chargeYield2_5 = arrEBIPackage2(intYear - 1, intMonth).PolicyAdminCharge / ULIPTaxPercent * (arrEBIPackage2(intYear - 2, 12).RGF5FVYLD2 / (arrEBIPackage2(intYear - 2, 12).FundValueScene2 + AmountAvailableForInvestment2))

                        Else
                            ' Months 2 to 12 use the previous month's RGF and total fund balances
                            ' in place of the prior December's.
                            arrEBIPackage2(intYear - 1, intMonth).Monthly_charge1 = (arrEBIPackage2(intYear - 1, intMonth).PolicyAdminCharge + arrEBIPackage2(intYear - 1, intMonth).MortalityChargeScene1) * (arrEBIPackage2(intYear - 1, intMonth - 1).RGF10FV1 / (arrEBIPackage2(intYear - 1, intMonth - 1).FundValueScene1 + arrEBIPackage2(intYear - 1, intMonth).AmountAvailableForInvestment))
                            arrEBIPackage2(intYear - 1, intMonth).Monthly_charge2 = (arrEBIPackage2(intYear - 1, intMonth).PolicyAdminCharge + arrEBIPackage2(intYear - 1, intMonth).MortalityChargeScene2) * (arrEBIPackage2(intYear - 1, intMonth - 1).RGF10FV2 / (arrEBIPackage2(intYear - 1, intMonth - 1).FundValueScene2 + arrEBIPackage2(intYear - 1, intMonth).AmountAvailableForInvestment))

                            arrEBIPackage2(intYear - 1, intMonth).Monthly_charge1_5 = (arrEBIPackage2(intYear - 1, intMonth).PolicyAdminCharge + arrEBIPackage2(intYear - 1, intMonth).MortalityChargeScene1) * (arrEBIPackage2(intYear - 1, intMonth - 1).RGF5FV1 / (arrEBIPackage2(intYear - 1, intMonth - 1).FundValueScene1 + arrEBIPackage2(intYear - 1, intMonth).AmountAvailableForInvestment))
                            arrEBIPackage2(intYear - 1, intMonth).Monthly_charge2_5 = (arrEBIPackage2(intYear - 1, intMonth).PolicyAdminCharge + arrEBIPackage2(intYear - 1, intMonth).MortalityChargeScene2) * (arrEBIPackage2(intYear - 1, intMonth - 1).RGF5FV2 / (arrEBIPackage2(intYear - 1, intMonth - 1).FundValueScene2 + arrEBIPackage2(intYear - 1, intMonth).AmountAvailableForInvestment))

                            arrEBIPackage2(intYear - 1, intMonth).Monthly_chargeYield1 = arrEBIPackage2(intYear - 1, intMonth).PolicyAdminCharge / ULIPTaxPercent * (arrEBIPackage2(intYear - 1, intMonth - 1).RGF10FVYLD1 / (arrEBIPackage2(intYear - 1, intMonth - 1).FundValueForYieldScene1 + AmountAvailableForInvestment2))
                            arrEBIPackage2(intYear - 1, intMonth).Monthly_chargeYield2 = arrEBIPackage2(intYear - 1, intMonth).PolicyAdminCharge / ULIPTaxPercent * (arrEBIPackage2(intYear - 1, intMonth - 1).RGF10FVYLD2 / (arrEBIPackage2(intYear - 1, intMonth - 1).FundValueForYieldScene2 + AmountAvailableForInvestment2))

                            arrEBIPackage2(intYear - 1, intMonth).Monthly_chargeYield1_5 = arrEBIPackage2(intYear - 1, intMonth).PolicyAdminCharge / ULIPTaxPercent * (arrEBIPackage2(intYear - 1, intMonth - 1).RGF5FVYLD1 / (arrEBIPackage2(intYear - 1, intMonth - 1).FundValueForYieldScene1 + AmountAvailableForInvestment2))
                            arrEBIPackage2(intYear - 1, intMonth).Monthly_chargeYield2_5 = arrEBIPackage2(intYear - 1, intMonth).PolicyAdminCharge / ULIPTaxPercent * (arrEBIPackage2(intYear - 1, intMonth - 1).RGF5FVYLD2 / (arrEBIPackage2(intYear - 1, intMonth - 1).FundValueForYieldScene2 + AmountAvailableForInvestment2))

                        End If

                    End If

                    ' Up to year 5 the 5-year charge amount is turned into units at the month's
                    ' opening NAV. A share of 200 at a NAV of 10.5 is about 19.05 units. From year
                    ' 6 no 5-year units are charged.
                    If intYear > 5 Then

                        arrEBIPackage2(intYear - 1, intMonth).ChargesInUnits1_5 = 0
                        arrEBIPackage2(intYear - 1, intMonth).ChargesInUnits2_5 = 0
                        arrEBIPackage2(intYear - 1, intMonth).ChargesInUnitsYield1_5 = 0
                        arrEBIPackage2(intYear - 1, intMonth).ChargesInUnitsYield2_5 = 0
                    Else

                        arrEBIPackage2(intYear - 1, intMonth).ChargesInUnits1_5 = arrEBIPackage2(intYear - 1, intMonth).Monthly_charge1_5 / arrEBIPackage2(intYear - 1, intMonth).OpeningNAV1_5
                        arrEBIPackage2(intYear - 1, intMonth).ChargesInUnits2_5 = arrEBIPackage2(intYear - 1, intMonth).Monthly_charge2_5 / arrEBIPackage2(intYear - 1, intMonth).OpeningNAV2_5
                        arrEBIPackage2(intYear - 1, intMonth).ChargesInUnitsYield1_5 = arrEBIPackage2(intYear - 1, intMonth).Monthly_chargeYield1_5 / arrEBIPackage2(intYear - 1, intMonth).OpeningNAVYield1_5
                        arrEBIPackage2(intYear - 1, intMonth).ChargesInUnitsYield2_5 = arrEBIPackage2(intYear - 1, intMonth).Monthly_chargeYield2_5 / arrEBIPackage2(intYear - 1, intMonth).OpeningNAVYield2_5
                    End If

                    ' The 10-year series follows the same rule, with its cut-off after year 10.
                    If intYear > 10 Then

                        arrEBIPackage2(intYear - 1, intMonth).ChargesInUnitsYield1 = 0
                        arrEBIPackage2(intYear - 1, intMonth).ChargesInUnitsYield2 = 0

                        arrEBIPackage2(intYear - 1, intMonth).ChargesInUnits1 = 0
                        arrEBIPackage2(intYear - 1, intMonth).ChargesInUnits2 = 0

                    Else
                        arrEBIPackage2(intYear - 1, intMonth).ChargesInUnits1 = arrEBIPackage2(intYear - 1, intMonth).Monthly_charge1 / arrEBIPackage2(intYear - 1, intMonth).OpeningNAV1
                        arrEBIPackage2(intYear - 1, intMonth).ChargesInUnits2 = arrEBIPackage2(intYear - 1, intMonth).Monthly_charge2 / arrEBIPackage2(intYear - 1, intMonth).OpeningNAV2
                        arrEBIPackage2(intYear - 1, intMonth).ChargesInUnitsYield1 = arrEBIPackage2(intYear - 1, intMonth).Monthly_chargeYield1 / arrEBIPackage2(intYear - 1, intMonth).OpeningNAVYield1
                        arrEBIPackage2(intYear - 1, intMonth).ChargesInUnitsYield2 = arrEBIPackage2(intYear - 1, intMonth).Monthly_chargeYield2 / arrEBIPackage2(intYear - 1, intMonth).OpeningNAVYield2

                    End If

                    ' FinalUnits carries the unit count forward as the previous month's units plus
                    ' units allocated minus units charged. The year 1 month 1 branch stands apart
                    ' because it has no previous month.
                    If intYear = 1 And intMonth = 1 Then
                        ' In year 1 month 1 there are no previous units and the month's charge
                        ' share is 0. The units held are therefore just those allocated, 1,887.64
                        ' in the allocation example.
                        arrEBIPackage2(intYear - 1, intMonth).FinalUnits1 = arrEBIPackage2(intYear - 1, intMonth).UnitsAllocated1 - arrEBIPackage2(intYear - 1, intMonth).ChargesInUnits1
                        arrEBIPackage2(intYear - 1, intMonth).FinalUnits2 = arrEBIPackage2(intYear - 1, intMonth).UnitsAllocated2 - arrEBIPackage2(intYear - 1, intMonth).ChargesInUnits2

                        arrEBIPackage2(intYear - 1, intMonth).FinalUnitsYield1 = arrEBIPackage2(intYear - 1, intMonth).UnitsAllocatedYield1 - arrEBIPackage2(intYear - 1, intMonth).ChargesInUnitsYield1
                        arrEBIPackage2(intYear - 1, intMonth).FinalUnitsYield2 = arrEBIPackage2(intYear - 1, intMonth).UnitsAllocatedYield2 - arrEBIPackage2(intYear - 1, intMonth).ChargesInUnitsYield2

                        arrEBIPackage2(intYear - 1, intMonth).FinalUnits1_5 = arrEBIPackage2(intYear - 1, intMonth).UnitsAllocated1_5 - arrEBIPackage2(intYear - 1, intMonth).ChargesInUnits1_5
                        arrEBIPackage2(intYear - 1, intMonth).FinalUnits2_5 = arrEBIPackage2(intYear - 1, intMonth).UnitsAllocated2_5 - arrEBIPackage2(intYear - 1, intMonth).ChargesInUnits2_5

                        arrEBIPackage2(intYear - 1, intMonth).FinalUnitsYield1_5 = arrEBIPackage2(intYear - 1, intMonth).UnitsAllocatedYield1_5 - arrEBIPackage2(intYear - 1, intMonth).ChargesInUnitsYield1_5
                        arrEBIPackage2(intYear - 1, intMonth).FinalUnitsYield2_5 = arrEBIPackage2(intYear - 1, intMonth).UnitsAllocatedYield2_5 - arrEBIPackage2(intYear - 1, intMonth).ChargesInUnitsYield2_5
                    Else

                        If intMonth = 1 Then

                            ' Month 1 of a later year starts from December's unit count. 1,887.64
                            ' units less a charge of 1.90 units leaves 1,885.74.
                            arrEBIPackage2(intYear - 1, intMonth).FinalUnits1 = arrEBIPackage2(intYear - 2, 12).FinalUnits1 + arrEBIPackage2(intYear - 1, intMonth).UnitsAllocated1 - arrEBIPackage2(intYear - 1, intMonth).ChargesInUnits1
                            arrEBIPackage2(intYear - 1, intMonth).FinalUnits2 = arrEBIPackage2(intYear - 2, 12).FinalUnits2 + arrEBIPackage2(intYear - 1, intMonth).UnitsAllocated2 - arrEBIPackage2(intYear - 1, intMonth).ChargesInUnits2

                            arrEBIPackage2(intYear - 1, intMonth).FinalUnitsYield1 = arrEBIPackage2(intYear - 2, 12).FinalUnitsYield1 + arrEBIPackage2(intYear - 1, intMonth).UnitsAllocatedYield1 - arrEBIPackage2(intYear - 1, intMonth).ChargesInUnitsYield1
                            arrEBIPackage2(intYear - 1, intMonth).FinalUnitsYield2 = arrEBIPackage2(intYear - 2, 12).FinalUnitsYield2 + arrEBIPackage2(intYear - 1, intMonth).UnitsAllocatedYield2 - arrEBIPackage2(intYear - 1, intMonth).ChargesInUnitsYield2

                            arrEBIPackage2(intYear - 1, intMonth).FinalUnits1_5 = arrEBIPackage2(intYear - 2, 12).FinalUnits1_5 + arrEBIPackage2(intYear - 1, intMonth).UnitsAllocated1_5 - arrEBIPackage2(intYear - 1, intMonth).ChargesInUnits1_5
                            arrEBIPackage2(intYear - 1, intMonth).FinalUnits2_5 = arrEBIPackage2(intYear - 2, 12).FinalUnits2_5 + arrEBIPackage2(intYear - 1, intMonth).UnitsAllocated2_5 - arrEBIPackage2(intYear - 1, intMonth).ChargesInUnits2_5

                            arrEBIPackage2(intYear - 1, intMonth).FinalUnitsYield1_5 = arrEBIPackage2(intYear - 2, 12).FinalUnitsYield1_5 + arrEBIPackage2(intYear - 1, intMonth).UnitsAllocatedYield1_5 - arrEBIPackage2(intYear - 1, intMonth).ChargesInUnitsYield1_5
                            arrEBIPackage2(intYear - 1, intMonth).FinalUnitsYield2_5 = arrEBIPackage2(intYear - 2, 12).FinalUnitsYield2_5 + arrEBIPackage2(intYear - 1, intMonth).UnitsAllocatedYield2_5 - arrEBIPackage2(intYear - 1, intMonth).ChargesInUnitsYield2_5

                        Else
                            ' Months 2 to 12 carry forward the previous month's count of the same
                            ' year.
                            arrEBIPackage2(intYear - 1, intMonth).FinalUnits1 = arrEBIPackage2(intYear - 1, intMonth - 1).FinalUnits1 + arrEBIPackage2(intYear - 1, intMonth).UnitsAllocated1 - arrEBIPackage2(intYear - 1, intMonth).ChargesInUnits1
                            arrEBIPackage2(intYear - 1, intMonth).FinalUnits2 = arrEBIPackage2(intYear - 1, intMonth - 1).FinalUnits2 + arrEBIPackage2(intYear - 1, intMonth).UnitsAllocated2 - arrEBIPackage2(intYear - 1, intMonth).ChargesInUnits2

                            arrEBIPackage2(intYear - 1, intMonth).FinalUnitsYield1 = arrEBIPackage2(intYear - 1, intMonth - 1).FinalUnitsYield1 + arrEBIPackage2(intYear - 1, intMonth).UnitsAllocatedYield1 - arrEBIPackage2(intYear - 1, intMonth).ChargesInUnitsYield1
                            arrEBIPackage2(intYear - 1, intMonth).FinalUnitsYield2 = arrEBIPackage2(intYear - 1, intMonth - 1).FinalUnitsYield2 + arrEBIPackage2(intYear - 1, intMonth).UnitsAllocatedYield2 - arrEBIPackage2(intYear - 1, intMonth).ChargesInUnitsYield2

                            arrEBIPackage2(intYear - 1, intMonth).FinalUnits1_5 = arrEBIPackage2(intYear - 1, intMonth - 1).FinalUnits1_5 + arrEBIPackage2(intYear - 1, intMonth).UnitsAllocated1_5 - arrEBIPackage2(intYear - 1, intMonth).ChargesInUnits1_5
                            arrEBIPackage2(intYear - 1, intMonth).FinalUnits2_5 = arrEBIPackage2(intYear - 1, intMonth - 1).FinalUnits2_5 + arrEBIPackage2(intYear - 1, intMonth).UnitsAllocated2_5 - arrEBIPackage2(intYear - 1, intMonth).ChargesInUnits2_5

                            arrEBIPackage2(intYear - 1, intMonth).FinalUnitsYield1_5 = arrEBIPackage2(intYear - 1, intMonth - 1).FinalUnitsYield1_5 + arrEBIPackage2(intYear - 1, intMonth).UnitsAllocatedYield1_5 - arrEBIPackage2(intYear - 1, intMonth).ChargesInUnitsYield1_5
                            arrEBIPackage2(intYear - 1, intMonth).FinalUnitsYield2_5 = arrEBIPackage2(intYear - 1, intMonth - 1).FinalUnitsYield2_5 + arrEBIPackage2(intYear - 1, intMonth).UnitsAllocatedYield2_5 - arrEBIPackage2(intYear - 1, intMonth).ChargesInUnitsYield2_5
                        End If
                    End If

                    ' After year 5 the 5-year units are zeroed, so Final_FV1_5 and the carried
                    ' RGF5 balances are zero from month 1 of year 6; that money has moved through
                    ' RGF5Matured. This reset must stay after the cumulative unit step, or that
                    ' step would rebuild the units.
                    If intYear > 5 Then
                        arrEBIPackage2(intYear - 1, intMonth).FinalUnits1_5 = 0
                        arrEBIPackage2(intYear - 1, intMonth).FinalUnits2_5 = 0
                        arrEBIPackage2(intYear - 1, intMonth).FinalUnitsYield1_5 = 0
                        arrEBIPackage2(intYear - 1, intMonth).FinalUnitsYield2_5 = 0
                    End If

                    ' After year 10 the 10-year units are zeroed the same way. Because the RGF10
                    ' charge shares read RGF10FV, they also become zero from then on.
                    If intYear > 10 Then
                        arrEBIPackage2(intYear - 1, intMonth).FinalUnits1 = 0
                        arrEBIPackage2(intYear - 1, intMonth).FinalUnits2 = 0
                        arrEBIPackage2(intYear - 1, intMonth).FinalUnitsYield1 = 0
                        arrEBIPackage2(intYear - 1, intMonth).FinalUnitsYield2 = 0
                    End If

                    ' Each series' value is its remaining units times this month's closing NAV, so
                    ' 1,885.74 units at 10.1 are worth about 19,045.97. From year 6 the _5 values
                    ' are 0, and after year 10 the plain values are 0, because their units were
                    ' zeroed above.
                    arrEBIPackage2(intYear - 1, intMonth).Final_FV1 = arrEBIPackage2(intYear - 1, intMonth).FinalUnits1 * arrEBIPackage2(intYear - 1, intMonth).ClosingNAV1
                    arrEBIPackage2(intYear - 1, intMonth).Final_FV2 = arrEBIPackage2(intYear - 1, intMonth).FinalUnits2 * arrEBIPackage2(intYear - 1, intMonth).ClosingNAV2
                    arrEBIPackage2(intYear - 1, intMonth).Final_FV1_5 = arrEBIPackage2(intYear - 1, intMonth).FinalUnits1_5 * arrEBIPackage2(intYear - 1, intMonth).ClosingNAV1_5
                    arrEBIPackage2(intYear - 1, intMonth).Final_FV2_5 = arrEBIPackage2(intYear - 1, intMonth).FinalUnits2_5 * arrEBIPackage2(intYear - 1, intMonth).ClosingNAV2_5

                    arrEBIPackage2(intYear - 1, intMonth).Final_FVYield1 = arrEBIPackage2(intYear - 1, intMonth).FinalUnitsYield1 * arrEBIPackage2(intYear - 1, intMonth).ClosingNAVYield1
                    arrEBIPackage2(intYear - 1, intMonth).Final_FVYield2 = arrEBIPackage2(intYear - 1, intMonth).FinalUnitsYield2 * arrEBIPackage2(intYear - 1, intMonth).ClosingNAVYield2
                    arrEBIPackage2(intYear - 1, intMonth).Final_FVYield1_5 = arrEBIPackage2(intYear - 1, intMonth).FinalUnitsYield1_5 * arrEBIPackage2(intYear - 1, intMonth).ClosingNAVYield1_5
                    arrEBIPackage2(intYear - 1, intMonth).Final_FVYield2_5 = arrEBIPackage2(intYear - 1, intMonth).FinalUnitsYield2_5 * arrEBIPackage2(intYear - 1, intMonth).ClosingNAVYield2_5

                    ' RGF5Fund1 and its siblings roll a balance forward directly: the previous
                    ' RGF5 balance less the charge share, grown one month, less FMC and guarantee.
                    ' With the numbers above that is 20,038.53 - 23.44 - 4.69, about 20,010.40.
                    If intYear <= 5 Then
                        If intYear = 1 And intMonth = 1 Then
                            RGF5Fund1 = (PremiumAllocationCharge(intYear - 1, 1) - RGF5Charge1) * MonthlyGrowth10 - RGF5FMC1 - RGF5Guarantee1
                            RGF5Fund2 = (PremiumAllocationCharge(intYear - 1, 1) - RGF5Charge2) * MonthlyGrowth6 - RGF5FMC2 - RGF5Guarantee2
                            RGF5FundYield1 = (PremiumAllocationCharge2(intYear - 1, 1) - RGF5ChargeYield1) * MonthlyGrowth10 - RGF5FMCYield1 - RGF5GuaranteeYield1
                            RGF5FundYield2 = (PremiumAllocationCharge2(intYear - 1, 1) - RGF5ChargeYield2) * MonthlyGrowth6 - RGF5FMCYield2 - RGF5GuaranteeYield2
                        Else
                            If intMonth = 1 Then
                                RGF5Fund1 = (arrEBIPackage2(intYear - 2, 12).RGF5FV1 - RGF5Charge1) * MonthlyGrowth10 - RGF5FMC1 - RGF5Guarantee1
                                RGF5Fund2 = (arrEBIPackage2(intYear - 2, 12).RGF5FV2 - RGF5Charge2) * MonthlyGrowth6 - RGF5FMC2 - RGF5Guarantee2
                                RGF5FundYield1 = (arrEBIPackage2(intYear - 2, 12).RGF5FVYLD1 - RGF5ChargeYield1) * MonthlyGrowth10 - RGF5FMCYield1 - RGF5GuaranteeYield1
                                RGF5FundYield2 = (arrEBIPackage2(intYear - 2, 12).RGF5FVYLD2 - RGF5ChargeYield2) * MonthlyGrowth6 - RGF5FMCYield2 - RGF5GuaranteeYield2
                            Else
                                RGF5Fund1 = (arrEBIPackage2(intYear - 1, intMonth - 1).RGF5FV1 - RGF5Charge1) * MonthlyGrowth10 - RGF5FMC1 - RGF5Guarantee1
                                RGF5Fund2 = (arrEBIPackage2(intYear - 1, intMonth - 1).RGF5FV2 - RGF5Charge2) * MonthlyGrowth6 - RGF5FMC2 - RGF5Guarantee2
                                RGF5FundYield1 = (arrEBIPackage2(intYear - 1, intMonth - 1).RGF5FVYLD1 - RGF5ChargeYield1) * MonthlyGrowth10 - RGF5FMCYield1 - RGF5GuaranteeYield1
                                RGF5FundYield2 = (arrEBIPackage2(intYear - 1, intMonth - 1).RGF5FVYLD2 - RGF5ChargeYield2) * MonthlyGrowth6 - RGF5FMCYield2 - RGF5GuaranteeYield2
                            End If
                        End If
                    Else
                        RGF5Fund1 = 0
                        RGF5Fund2 = 0
                        RGF5FundYield1 = 0
                        RGF5FundYield2 = 0
                    End If

                    ' The carried RGF5 balance is units times closing NAV, not RGF5Fund1. Next
                    ' month's charge shares, FMC, guarantee and the year-6 release all read these
                    ' fields.
                    arrEBIPackage2(intYear - 1, intMonth).RGF5FV1 = arrEBIPackage2(intYear - 1, intMonth).Final_FV1_5
                    arrEBIPackage2(intYear - 1, intMonth).RGF5FV2 = arrEBIPackage2(intYear - 1, intMonth).Final_FV2_5
                    arrEBIPackage2(intYear - 1, intMonth).RGF5FVYLD1 = arrEBIPackage2(intYear - 1, intMonth).Final_FVYield1_5
                    arrEBIPackage2(intYear - 1, intMonth).RGF5FVYLD2 = arrEBIPackage2(intYear - 1, intMonth).Final_FVYield2_5

                    ' The RGF FMC and guarantee amounts already include ServiceTaxFactor, so this
                    ' takes their tax content rather than adding tax. 1 - 1 / 1.1236 is about
                    ' 0.1100, so a grossed charge of 112.36 yields 12.36. These amounts only feed
                    ' the monthly service-tax total; the RGF balance itself comes from units and
                    ' NAV.
                    RGF5ServiceTax1 = (RGF5Guarantee1 + RGF5FMC1) * (1 - 1 / ServiceTaxFactor)
                    RGF5ServiceTax2 = (RGF5Guarantee2 + RGF5FMC2) * (1 - 1 / ServiceTaxFactor)
                    RGF5ServiceTaxYield1 = 0
                    RGF5ServiceTaxYield2 = 0

                    ' Every RGF10 amount is zeroed each month before its branches assign it, so
                    ' nothing carries over from the RGF5 block or from the previous month.
                    RGF10Charge1 = 0
                    RGF10Charge2 = 0
                    RGF10Guarantee1 = 0
                    RGF10Guarantee2 = 0
                    RGF10FMC1 = 0
                    RGF10FMC2 = 0
                    RGF10Fund1 = 0
                    RGF10Fund2 = 0
                    RGF10ServiceTax1 = 0
                    RGF10ServiceTax2 = 0
                    RGF10ChargeYield1 = 0
                    RGF10ChargeYield2 = 0
                    RGF10GuaranteeYield1 = 0
                    RGF10GuaranteeYield2 = 0
                    RGF10FMCYield1 = 0
                    RGF10FMCYield2 = 0
                    RGF10FundYield1 = 0
                    RGF10FundYield2 = 0
                    RGF10ServiceTaxYield1 = 0
                    RGF10ServiceTaxYield2 = 0

                    ' The 10-year block has no year bound. After year 10 its balances are zero, so
                    ' these amounts come out as zero too.
                    If intYear = 1 And intMonth = 1 Then
                        ' Year 1 month 1 uses the RGF10 allocation from column 2, with no prior
                        ' fund in the divisor. With an allocation of 20,000 out of 100,000
                        ' available and charges of 600, RGF10 bears 120.
                        RGF10Charge1 = PremiumAllocationCharge(intYear - 1, 2) * (arrEBIPackage2(intYear - 1, intMonth).MortalityChargeScene1 + arrEBIPackage2(intYear - 1, intMonth).PolicyAdminCharge) / arrEBIPackage2(intYear - 1, intMonth).AmountAvailableForInvestment
                        RGF10Charge2 = PremiumAllocationCharge(intYear - 1, 2) * (arrEBIPackage2(intYear - 1, intMonth).MortalityChargeScene2 + arrEBIPackage2(intYear - 1, intMonth).PolicyAdminCharge) / arrEBIPackage2(intYear - 1, intMonth).AmountAvailableForInvestment
                        RGF10ChargeYield1 = PremiumAllocationCharge2(intYear - 1, 2) * PolicyAdminCharge / AmountAvailableForInvestment2
                        RGF10ChargeYield2 = PremiumAllocationCharge2(intYear - 1, 2) * PolicyAdminCharge / AmountAvailableForInvestment2
                    Else
                        If intMonth = 1 Then
                            ' Month 1 of later years uses the prior December's RGF10 balance and
                            ' total fund. After year 10 that balance is 0, so the share is 0.
                            RGF10Charge1 = arrEBIPackage2(intYear - 2, 12).RGF10FV1 * (arrEBIPackage2(intYear - 1, intMonth).MortalityChargeScene1 + arrEBIPackage2(intYear - 1, intMonth).PolicyAdminCharge) / (arrEBIPackage2(intYear - 1, intMonth).AmountAvailableForInvestment + arrEBIPackage2(intYear - 2, 12).FundValueScene1)
                            RGF10Charge2 = arrEBIPackage2(intYear - 2, 12).RGF10FV2 * (arrEBIPackage2(intYear - 1, intMonth).MortalityChargeScene2 + arrEBIPackage2(intYear - 1, intMonth).PolicyAdminCharge) / (arrEBIPackage2(intYear - 1, intMonth).AmountAvailableForInvestment + arrEBIPackage2(intYear - 2, 12).FundValueScene2)
                            RGF10ChargeYield1 = arrEBIPackage2(intYear - 2, 12).RGF10FVYLD1 * PolicyAdminCharge / (AmountAvailableForInvestment2 + arrEBIPackage2(intYear - 2, 12).FundValueForYieldScene1)
                            RGF10ChargeYield2 = arrEBIPackage2(intYear - 2, 12).RGF10FVYLD2 * PolicyAdminCharge / (AmountAvailableForInvestment2 + arrEBIPackage2(intYear - 2, 12).FundValueForYieldScene2)
                        Else
                            ' Months 2 to 12 read the previous month of the same year in the same
                            ' way.
                            RGF10Charge1 = arrEBIPackage2(intYear - 1, intMonth - 1).RGF10FV1 * (arrEBIPackage2(intYear - 1, intMonth).MortalityChargeScene1 + arrEBIPackage2(intYear - 1, intMonth).PolicyAdminCharge) / (arrEBIPackage2(intYear - 1, intMonth).AmountAvailableForInvestment + arrEBIPackage2(intYear - 1, intMonth - 1).FundValueScene1)
                            RGF10Charge2 = arrEBIPackage2(intYear - 1, intMonth - 1).RGF10FV2 * (arrEBIPackage2(intYear - 1, intMonth).MortalityChargeScene2 + arrEBIPackage2(intYear - 1, intMonth).PolicyAdminCharge) / (arrEBIPackage2(intYear - 1, intMonth).AmountAvailableForInvestment + arrEBIPackage2(intYear - 1, intMonth - 1).FundValueScene2)
                            RGF10ChargeYield1 = arrEBIPackage2(intYear - 1, intMonth - 1).RGF10FVYLD1 * PolicyAdminCharge / (AmountAvailableForInvestment2 + arrEBIPackage2(intYear - 1, intMonth - 1).FundValueForYieldScene1)
                            RGF10ChargeYield2 = arrEBIPackage2(intYear - 1, intMonth - 1).RGF10FVYLD2 * PolicyAdminCharge / (AmountAvailableForInvestment2 + arrEBIPackage2(intYear - 1, intMonth - 1).FundValueForYieldScene2)
                        End If
                    End If

                    ' RGF10's guarantee follows the RGF5 rule on the RGF10 balance. It has no year
                    ' bound, but after year 10 its balance and share are 0, so it comes out 0.
                    If intYear = 1 And intMonth = 1 Then
                        RGF10Guarantee1 = (PremiumAllocationCharge(intYear - 1, 2) - RGF10Charge1) * MonthlyGrowth10 * RGFMonthlyGuarantee * ServiceTaxFactor
                        RGF10Guarantee2 = (PremiumAllocationCharge(intYear - 1, 2) - RGF10Charge2) * MonthlyGrowth6 * RGFMonthlyGuarantee * ServiceTaxFactor
                    Else
                        If intMonth = 1 Then
                            RGF10Guarantee1 = (arrEBIPackage2(intYear - 2, 12).RGF10FV1 - RGF10Charge1) * MonthlyGrowth10 * RGFMonthlyGuarantee * ServiceTaxFactor
                            RGF10Guarantee2 = (arrEBIPackage2(intYear - 2, 12).RGF10FV2 - RGF10Charge2) * MonthlyGrowth6 * RGFMonthlyGuarantee * ServiceTaxFactor
                        Else
                            RGF10Guarantee1 = (arrEBIPackage2(intYear - 1, intMonth - 1).RGF10FV1 - RGF10Charge1) * MonthlyGrowth10 * RGFMonthlyGuarantee * ServiceTaxFactor
                            RGF10Guarantee2 = (arrEBIPackage2(intYear - 1, intMonth - 1).RGF10FV2 - RGF10Charge2) * MonthlyGrowth6 * RGFMonthlyGuarantee * ServiceTaxFactor
                        End If
                    End If

                    RGF10GuaranteeYield1 = 0
                    RGF10GuaranteeYield2 = 0

                    ' RGF10 FMC is grossed by ServiceTaxFactor like RGF5's. The yield versions use
                    ' the untaxed allocation from the second table with no gross-up.
                    If intYear = 1 And intMonth = 1 Then
                        RGF10FMC1 = (PremiumAllocationCharge(intYear - 1, 2) - RGF10Charge1) * MonthlyGrowth10 * RGFMonthlyFMC * ServiceTaxFactor
                        RGF10FMC2 = (PremiumAllocationCharge(intYear - 1, 2) - RGF10Charge2) * MonthlyGrowth6 * RGFMonthlyFMC * ServiceTaxFactor
                        RGF10FMCYield1 = (PremiumAllocationCharge2(intYear - 1, 2) - RGF10ChargeYield1) * MonthlyGrowth10 * RGFMonthlyFMC
                        RGF10FMCYield2 = (PremiumAllocationCharge2(intYear - 1, 2) - RGF10ChargeYield2) * MonthlyGrowth6 * RGFMonthlyFMC
                    Else
                        If intMonth = 1 Then
                            RGF10FMC1 = (arrEBIPackage2(intYear - 2, 12).RGF10FV1 - RGF10Charge1) * MonthlyGrowth10 * RGFMonthlyFMC * ServiceTaxFactor
                            RGF10FMC2 = (arrEBIPackage2(intYear - 2, 12).RGF10FV2 - RGF10Charge2) * MonthlyGrowth6 * RGFMonthlyFMC * ServiceTaxFactor
                            RGF10FMCYield1 = (arrEBIPackage2(intYear - 2, 12).RGF10FVYLD1 - RGF10ChargeYield1) * MonthlyGrowth10 * RGFMonthlyFMC
                            RGF10FMCYield2 = (arrEBIPackage2(intYear - 2, 12).RGF10FVYLD2 - RGF10ChargeYield2) * MonthlyGrowth6 * RGFMonthlyFMC
                        Else
                            RGF10FMC1 = (arrEBIPackage2(intYear - 1, intMonth - 1).RGF10FV1 - RGF10Charge1) * MonthlyGrowth10 * RGFMonthlyFMC * ServiceTaxFactor
                            RGF10FMC2 = (arrEBIPackage2(intYear - 1, intMonth - 1).RGF10FV2 - RGF10Charge2) * MonthlyGrowth6 * RGFMonthlyFMC * ServiceTaxFactor
                            RGF10FMCYield1 = (arrEBIPackage2(intYear - 1, intMonth - 1).RGF10FVYLD1 - RGF10ChargeYield1) * MonthlyGrowth10 * RGFMonthlyFMC
                            RGF10FMCYield2 = (arrEBIPackage2(intYear - 1, intMonth - 1).RGF10FVYLD2 - RGF10ChargeYield2) * MonthlyGrowth6 * RGFMonthlyFMC
                        End If
                    End If

                    ' RGF10Fund1 and its siblings repeat the RGF5 roll-forward on the RGF10
                    ' balance: opening less share, grown one month, less FMC and guarantee.
                    If intYear = 1 And intMonth = 1 Then
                        RGF10Fund1 = (PremiumAllocationCharge(intYear - 1, 2) - RGF10Charge1) * MonthlyGrowth10 - RGF10FMC1 - RGF10Guarantee1
                        RGF10Fund2 = (PremiumAllocationCharge(intYear - 1, 2) - RGF10Charge2) * MonthlyGrowth6 - RGF10FMC2 - RGF10Guarantee2
                        RGF10FundYield1 = (PremiumAllocationCharge2(intYear - 1, 2) - RGF10ChargeYield1) * MonthlyGrowth10 - RGF10FMCYield1 - RGF10GuaranteeYield1
                        RGF10FundYield2 = (PremiumAllocationCharge2(intYear - 1, 2) - RGF10ChargeYield2) * MonthlyGrowth6 - RGF10FMCYield2 - RGF10GuaranteeYield2
                    Else
                        If intMonth = 1 Then
                            RGF10Fund1 = (arrEBIPackage2(intYear - 2, 12).RGF10FV1 - RGF10Charge1) * MonthlyGrowth10 - RGF10FMC1 - RGF10Guarantee1
                            RGF10Fund2 = (arrEBIPackage2(intYear - 2, 12).RGF10FV2 - RGF10Charge2) * MonthlyGrowth6 - RGF10FMC2 - RGF10Guarantee2
                            RGF10FundYield1 = (arrEBIPackage2(intYear - 2, 12).RGF10FVYLD1 - RGF10ChargeYield1) * MonthlyGrowth10 - RGF10FMCYield1 - RGF10GuaranteeYield1
                            RGF10FundYield2 = (arrEBIPackage2(intYear - 2, 12).RGF10FVYLD2 - RGF10ChargeYield2) * MonthlyGrowth6 - RGF10FMCYield2 - RGF10GuaranteeYield2
                        Else
                            RGF10Fund1 = (arrEBIPackage2(intYear - 1, intMonth - 1).RGF10FV1 - RGF10Charge1) * MonthlyGrowth10 - RGF10FMC1 - RGF10Guarantee1
                            RGF10Fund2 = (arrEBIPackage2(intYear - 1, intMonth - 1).RGF10FV2 - RGF10Charge2) * MonthlyGrowth6 - RGF10FMC2 - RGF10Guarantee2
                            RGF10FundYield1 = (arrEBIPackage2(intYear - 1, intMonth - 1).RGF10FVYLD1 - RGF10ChargeYield1) * MonthlyGrowth10 - RGF10FMCYield1 - RGF10GuaranteeYield1
                            RGF10FundYield2 = (arrEBIPackage2(intYear - 1, intMonth - 1).RGF10FVYLD2 - RGF10ChargeYield2) * MonthlyGrowth6 - RGF10FMCYield2 - RGF10GuaranteeYield2
                        End If
                    End If

                    ' The carried RGF10 balance is likewise units times closing NAV.
                    arrEBIPackage2(intYear - 1, intMonth).RGF10FV1 = arrEBIPackage2(intYear - 1, intMonth).Final_FV1
                    arrEBIPackage2(intYear - 1, intMonth).RGF10FV2 = arrEBIPackage2(intYear - 1, intMonth).Final_FV2
                    arrEBIPackage2(intYear - 1, intMonth).RGF10FVYLD1 = arrEBIPackage2(intYear - 1, intMonth).Final_FVYield1
                    arrEBIPackage2(intYear - 1, intMonth).RGF10FVYLD2 = arrEBIPackage2(intYear - 1, intMonth).Final_FVYield2

                    ' This takes the tax content of the grossed amounts. An FMC of 23.44 and a
                    ' guarantee of 4.69 give 28.13 * 0.110004, about 3.09.
                    RGF10ServiceTax1 = (RGF10Guarantee1 + RGF10FMC1) * (1 - 1 / ServiceTaxFactor)
                    RGF10ServiceTax2 = (RGF10Guarantee2 + RGF10FMC2) * (1 - 1 / ServiceTaxFactor)
                    RGF10ServiceTaxYield1 = 0
                    RGF10ServiceTaxYield2 = 0

                    'High NAV funds
                    HNAVCharge1 = 0
                    HNAVCharge2 = 0
                    HNAVGuarantee1 = 0
                    HNAVGuarantee2 = 0
                    HNAVFMC1 = 0
                    HNAVFMC2 = 0
                    HNAVFund1 = 0
                    HNAVFund2 = 0
                    HNAVServiceTax1 = 0
                    HNAVServiceTax2 = 0
                    HNAVChargeYield1 = 0
                    HNAVChargeYield2 = 0
                    HNAVGuaranteeYield1 = 0
                    HNAVGuaranteeYield2 = 0
                    HNAVFMCYield1 = 0
                    HNAVFMCYield2 = 0
                    HNAVFundYield1 = 0
                    HNAVFundYield2 = 0
                    HNAVServiceTaxYield1 = 0
                    HNAVServiceTaxYield2 = 0

                    ' High NAV is tracked as a plain balance, not in units, so its charges are
                    ' taken directly from the balance.
                    If intYear = 1 And intMonth = 1 Then
                        ' Year 1 month 1 uses this year's High NAV allocation from column 3 over
                        ' the month's amount for investment. With 30,000 of 100,000 and charges of
                        ' 600, High NAV bears 180.
                        HNAVCharge1 = PremiumAllocationCharge(intYear - 1, 3) * (arrEBIPackage2(intYear - 1, intMonth).MortalityChargeScene1 + arrEBIPackage2(intYear - 1, intMonth).PolicyAdminCharge) / arrEBIPackage2(intYear - 1, intMonth).AmountAvailableForInvestment
                        HNAVCharge2 = PremiumAllocationCharge(intYear - 1, 3) * (arrEBIPackage2(intYear - 1, intMonth).MortalityChargeScene2 + arrEBIPackage2(intYear - 1, intMonth).PolicyAdminCharge) / arrEBIPackage2(intYear - 1, intMonth).AmountAvailableForInvestment
                        HNAVChargeYield1 = PremiumAllocationCharge2(intYear - 1, 3) * PolicyAdminCharge / AmountAvailableForInvestment2
                        HNAVChargeYield2 = PremiumAllocationCharge2(intYear - 1, 3) * PolicyAdminCharge / AmountAvailableForInvestment2
                    Else
                        If intMonth = 1 Then
                            ' Fund-level premiums for High NAV, money market and other funds enter
                            ' only in month 1 of each year, as the full yearly allocation from the
                            ' table. Months 2 to 12 only roll the balance forward. So the month-1
                            ' charge share counts this year's allocation together with last
                            ' December's balance.
                            HNAVCharge1 = (PremiumAllocationCharge(intYear - 1, 3) + arrEBIPackage2(intYear - 2, 12).HIGHNAVFV1) * (arrEBIPackage2(intYear - 1, intMonth).MortalityChargeScene1 + arrEBIPackage2(intYear - 1, intMonth).PolicyAdminCharge) / (arrEBIPackage2(intYear - 1, intMonth).AmountAvailableForInvestment + arrEBIPackage2(intYear - 2, 12).FundValueScene1)
                            HNAVCharge2 = (PremiumAllocationCharge(intYear - 1, 3) + arrEBIPackage2(intYear - 2, 12).HIGHNAVFV2) * (arrEBIPackage2(intYear - 1, intMonth).MortalityChargeScene2 + arrEBIPackage2(intYear - 1, intMonth).PolicyAdminCharge) / (arrEBIPackage2(intYear - 1, intMonth).AmountAvailableForInvestment + arrEBIPackage2(intYear - 2, 12).FundValueScene2)
                            HNAVChargeYield1 = (PremiumAllocationCharge2(intYear - 1, 3) + arrEBIPackage2(intYear - 2, 12).HIGHNAVFVYLD1) * PolicyAdminCharge / (AmountAvailableForInvestment2 + arrEBIPackage2(intYear - 2, 12).FundValueForYieldScene1)
                            HNAVChargeYield2 = (PremiumAllocationCharge2(intYear - 1, 3) + arrEBIPackage2(intYear - 2, 12).HIGHNAVFVYLD2) * PolicyAdminCharge / (AmountAvailableForInvestment2 + arrEBIPackage2(intYear - 2, 12).FundValueForYieldScene2)
                        Else
                            ' Months 2 to 12 add no new premium to High NAV. The share is last
                            ' month's High NAV balance over last month's total fund plus this
                            ' month's investment.
                            HNAVCharge1 = arrEBIPackage2(intYear - 1, intMonth - 1).HIGHNAVFV1 * (arrEBIPackage2(intYear - 1, intMonth).MortalityChargeScene1 + arrEBIPackage2(intYear - 1, intMonth).PolicyAdminCharge) / (arrEBIPackage2(intYear - 1, intMonth).AmountAvailableForInvestment + arrEBIPackage2(intYear - 1, intMonth - 1).FundValueScene1)
                            HNAVCharge2 = arrEBIPackage2(intYear - 1, intMonth - 1).HIGHNAVFV2 * (arrEBIPackage2(intYear - 1, intMonth).MortalityChargeScene2 + arrEBIPackage2(intYear - 1, intMonth).PolicyAdminCharge) / (arrEBIPackage2(intYear - 1, intMonth).AmountAvailableForInvestment + arrEBIPackage2(intYear - 1, intMonth - 1).FundValueScene2)
                            HNAVChargeYield1 = arrEBIPackage2(intYear - 1, intMonth - 1).HIGHNAVFVYLD1 * PolicyAdminCharge / (AmountAvailableForInvestment2 + arrEBIPackage2(intYear - 1, intMonth - 1).FundValueForYieldScene1)
                            HNAVChargeYield2 = arrEBIPackage2(intYear - 1, intMonth - 1).HIGHNAVFVYLD2 * PolicyAdminCharge / (AmountAvailableForInvestment2 + arrEBIPackage2(intYear - 1, intMonth - 1).FundValueForYieldScene2)
                        End If
                    End If

                    If intYear = 1 And intMonth = 1 Then
                        ' High NAV FMC and guarantee use the monthly rates with no
                        ' ServiceTaxFactor; their tax is added separately below.
                        HNAVGuarantee1 = (PremiumAllocationCharge(intYear - 1, 3) - HNAVCharge1) * MonthlyGrowth10 * HighNAVMonthlyGuarantee
                        HNAVGuarantee2 = (PremiumAllocationCharge(intYear - 1, 3) - HNAVCharge2) * MonthlyGrowth6 * HighNAVMonthlyGuarantee
                    Else
                        If intMonth = 1 Then
                            ' Month 1 of later years grows the prior December balance plus this
                            ' year's allocation, less the charge share. The new premium therefore
                            ' earns a full month of growth before the guarantee is taken.
                            HNAVGuarantee1 = (arrEBIPackage2(intYear - 2, 12).HIGHNAVFV1 + PremiumAllocationCharge(intYear - 1, 3) - HNAVCharge1) * MonthlyGrowth10 * HighNAVMonthlyGuarantee
                            HNAVGuarantee2 = (arrEBIPackage2(intYear - 2, 12).HIGHNAVFV2 + PremiumAllocationCharge(intYear - 1, 3) - HNAVCharge2) * MonthlyGrowth6 * HighNAVMonthlyGuarantee
                        Else
                            HNAVGuarantee1 = (arrEBIPackage2(intYear - 1, intMonth - 1).HIGHNAVFV1 - HNAVCharge1) * MonthlyGrowth10 * HighNAVMonthlyGuarantee
                            HNAVGuarantee2 = (arrEBIPackage2(intYear - 1, intMonth - 1).HIGHNAVFV2 - HNAVCharge2) * MonthlyGrowth6 * HighNAVMonthlyGuarantee
                        End If
                    End If

                    ' The yield path takes no High NAV guarantee, so both yield guarantees stay 0.
                    HNAVGuaranteeYield1 = 0
                    HNAVGuaranteeYield2 = 0

                    If intYear = 1 And intMonth = 1 Then
                        ' FMC uses the same growth base as the guarantee. With a base of 59,700
                        ' grown to about 60,176.05 and everything in B, the FMC is about 67.64 and
                        ' the guarantee about 25.06.
                        HNAVFMC1 = (PremiumAllocationCharge(intYear - 1, 3) - HNAVCharge1) * MonthlyGrowth10 * HighNAVMonthlyFMC
                        HNAVFMC2 = (PremiumAllocationCharge(intYear - 1, 3) - HNAVCharge2) * MonthlyGrowth6 * HighNAVMonthlyFMC
                        HNAVFMCYield1 = (PremiumAllocationCharge2(intYear - 1, 3) - HNAVChargeYield1) * MonthlyGrowth10 * HighNAVMonthlyFMC
                        HNAVFMCYield2 = (PremiumAllocationCharge2(intYear - 1, 3) - HNAVChargeYield2) * MonthlyGrowth6 * HighNAVMonthlyFMC
                    Else
                        If intMonth = 1 Then
                            HNAVFMC1 = (arrEBIPackage2(intYear - 2, 12).HIGHNAVFV1 + PremiumAllocationCharge(intYear - 1, 3) - HNAVCharge1) * MonthlyGrowth10 * HighNAVMonthlyFMC
                            HNAVFMC2 = (arrEBIPackage2(intYear - 2, 12).HIGHNAVFV2 + PremiumAllocationCharge(intYear - 1, 3) - HNAVCharge2) * MonthlyGrowth6 * HighNAVMonthlyFMC
                            HNAVFMCYield1 = (arrEBIPackage2(intYear - 2, 12).HIGHNAVFVYLD1 + PremiumAllocationCharge2(intYear - 1, 3) - HNAVChargeYield1) * MonthlyGrowth10 * HighNAVMonthlyFMC
                            HNAVFMCYield2 = (arrEBIPackage2(intYear - 2, 12).HIGHNAVFVYLD2 + PremiumAllocationCharge2(intYear - 1, 3) - HNAVChargeYield2) * MonthlyGrowth6 * HighNAVMonthlyFMC
                        Else
                            HNAVFMC1 = (arrEBIPackage2(intYear - 1, intMonth - 1).HIGHNAVFV1 - HNAVCharge1) * MonthlyGrowth10 * HighNAVMonthlyFMC
                            HNAVFMC2 = (arrEBIPackage2(intYear - 1, intMonth - 1).HIGHNAVFV2 - HNAVCharge2) * MonthlyGrowth6 * HighNAVMonthlyFMC
                            HNAVFMCYield1 = (arrEBIPackage2(intYear - 1, intMonth - 1).HIGHNAVFVYLD1 - HNAVChargeYield1) * MonthlyGrowth10 * HighNAVMonthlyFMC
                            HNAVFMCYield2 = (arrEBIPackage2(intYear - 1, intMonth - 1).HIGHNAVFVYLD2 - HNAVChargeYield2) * MonthlyGrowth6 * HighNAVMonthlyFMC
                        End If
                    End If

                    ' Unlike the RGF blocks, High NAV tax is added on top of the ungrossed FMC and
                    ' guarantee, and HNAVFund then subtracts all three. A combined charge of 100
                    ' adds 12.36. The rate is the literal 0.1236, so it does not follow
                    ' ServiceTaxRate or ServiceTaxNotApplicable.
                    HNAVServiceTax1 = (HNAVGuarantee1 + HNAVFMC1) * 0.1236
                    HNAVServiceTax2 = (HNAVGuarantee2 + HNAVFMC2) * 0.1236

                    If intYear = 1 And intMonth = 1 Then
                        ' The balance is the grown base less FMC, guarantee and their tax. In the
                        ' example, 60,176.05 - 67.64 - 25.06 - 11.46 is about 60,071.89. The yield
                        ' version takes off only its FMC and the zero guarantee, with no tax.
                        HNAVFund1 = (PremiumAllocationCharge(intYear - 1, 3) - HNAVCharge1) * MonthlyGrowth10 - HNAVFMC1 - HNAVGuarantee1 - HNAVServiceTax1
                        HNAVFund2 = (PremiumAllocationCharge(intYear - 1, 3) - HNAVCharge2) * MonthlyGrowth6 - HNAVFMC2 - HNAVGuarantee2 - HNAVServiceTax2
                        HNAVFundYield1 = (PremiumAllocationCharge2(intYear - 1, 3) - HNAVChargeYield1) * MonthlyGrowth10 - HNAVFMCYield1 - HNAVGuaranteeYield1
                        HNAVFundYield2 = (PremiumAllocationCharge2(intYear - 1, 3) - HNAVChargeYield2) * MonthlyGrowth6 - HNAVFMCYield2 - HNAVGuaranteeYield2
                    Else
                        If intMonth = 1 Then
                            HNAVFund1 = (arrEBIPackage2(intYear - 2, 12).HIGHNAVFV1 + PremiumAllocationCharge(intYear - 1, 3) - HNAVCharge1) * MonthlyGrowth10 - HNAVFMC1 - HNAVGuarantee1 - HNAVServiceTax1
                            HNAVFund2 = (arrEBIPackage2(intYear - 2, 12).HIGHNAVFV2 + PremiumAllocationCharge(intYear - 1, 3) - HNAVCharge2) * MonthlyGrowth6 - HNAVFMC2 - HNAVGuarantee2 - HNAVServiceTax2
                            HNAVFundYield1 = (arrEBIPackage2(intYear - 2, 12).HIGHNAVFVYLD1 + PremiumAllocationCharge2(intYear - 1, 3) - HNAVChargeYield1) * MonthlyGrowth10 - HNAVFMCYield1 - HNAVGuaranteeYield1
                            HNAVFundYield2 = (arrEBIPackage2(intYear - 2, 12).HIGHNAVFVYLD2 + PremiumAllocationCharge2(intYear - 1, 3) - HNAVChargeYield2) * MonthlyGrowth6 - HNAVFMCYield2 - HNAVGuaranteeYield2
                        Else
                            HNAVFund1 = (arrEBIPackage2(intYear - 1, intMonth - 1).HIGHNAVFV1 - HNAVCharge1) * MonthlyGrowth10 - HNAVFMC1 - HNAVGuarantee1 - HNAVServiceTax1
                            HNAVFund2 = (arrEBIPackage2(intYear - 1, intMonth - 1).HIGHNAVFV2 - HNAVCharge2) * MonthlyGrowth6 - HNAVFMC2 - HNAVGuarantee2 - HNAVServiceTax2
                            HNAVFundYield1 = (arrEBIPackage2(intYear - 1, intMonth - 1).HIGHNAVFVYLD1 - HNAVChargeYield1) * MonthlyGrowth10 - HNAVFMCYield1 - HNAVGuaranteeYield1
                            HNAVFundYield2 = (arrEBIPackage2(intYear - 1, intMonth - 1).HIGHNAVFVYLD2 - HNAVChargeYield2) * MonthlyGrowth6 - HNAVFMCYield2 - HNAVGuaranteeYield2
                        End If
                    End If

                    ' These stored balances are what next month's High NAV charge share,
                    ' guarantee, FMC and balance read as the previous value, and what month 1 of
                    ' next year reads from December.
                    arrEBIPackage2(intYear - 1, intMonth).HIGHNAVFV1 = HNAVFund1
                    arrEBIPackage2(intYear - 1, intMonth).HIGHNAVFV2 = HNAVFund2
                    arrEBIPackage2(intYear - 1, intMonth).HIGHNAVFVYLD1 = HNAVFundYield1
                    arrEBIPackage2(intYear - 1, intMonth).HIGHNAVFVYLD2 = HNAVFundYield2

                    HNAVServiceTaxYield1 = 0
                    HNAVServiceTaxYield2 = 0

                    'Matured 5 year RGF money moves to the other funds
                    RGF5Matured1 = 0
                    RGF5Matured2 = 0
                    RGF5MaturedYield1 = 0
                    RGF5MaturedYield2 = 0
                    ' In month 1 of year 6 the whole December year-5 RGF5 balance is released. The
                    ' 5-year units are reset to zero from year 6, so this balance no longer
                    ' appears in Final_FV1_5. These values are non-zero only in this one month, so
                    ' the RGF5Matured terms in the months 2 to 12 branches below add nothing.
                    If intYear = 6 And intMonth = 1 Then
                        RGF5Matured1 = arrEBIPackage2(intYear - 2, 12).RGF5FV1
                        RGF5Matured2 = arrEBIPackage2(intYear - 2, 12).RGF5FV2
                        RGF5MaturedYield1 = arrEBIPackage2(intYear - 2, 12).RGF5FVYLD1
                        RGF5MaturedYield2 = arrEBIPackage2(intYear - 2, 12).RGF5FVYLD2
                    End If

                    'Money market fund
                    MMCharge1 = 0
                    MMCharge2 = 0
                    MMGuarantee1 = 0
                    MMGuarantee2 = 0
                    MMFMC1 = 0
                    MMFMC2 = 0
                    MMFund1 = 0
                    MMFund2 = 0
                    MMServiceTax1 = 0
                    MMServiceTax2 = 0
                    MMChargeYield1 = 0
                    MMChargeYield2 = 0
                    MMGuaranteeYield1 = 0
                    MMGuaranteeYield2 = 0
                    MMFMCYield1 = 0
                    MMFMCYield2 = 0
                    MMFundYield1 = 0
                    MMFundYield2 = 0
                    MMServiceTaxYield1 = 0
                    MMServiceTaxYield2 = 0

                    ' The money market bucket follows the High NAV steps with its own FMC rate and
                    ' no guarantee.
                    If intYear = 1 And intMonth = 1 Then
                        ' Year 1 month 1 uses the money market allocation from column 5 in the
                        ' same way as the other buckets, over the month's amount for investment.
                        MMCharge1 = PremiumAllocationCharge(intYear - 1, 5) * (arrEBIPackage2(intYear - 1, intMonth).MortalityChargeScene1 + arrEBIPackage2(intYear - 1, intMonth).PolicyAdminCharge) / arrEBIPackage2(intYear - 1, intMonth).AmountAvailableForInvestment
                        MMCharge2 = PremiumAllocationCharge(intYear - 1, 5) * (arrEBIPackage2(intYear - 1, intMonth).MortalityChargeScene2 + arrEBIPackage2(intYear - 1, intMonth).PolicyAdminCharge) / arrEBIPackage2(intYear - 1, intMonth).AmountAvailableForInvestment
                        ' The yield shares use the untaxed local admin charge over
                        ' AmountAvailableForInvestment2, with no mortality.
                        MMChargeYield1 = PremiumAllocationCharge2(intYear - 1, 5) * PolicyAdminCharge / AmountAvailableForInvestment2
                        MMChargeYield2 = PremiumAllocationCharge2(intYear - 1, 5) * PolicyAdminCharge / AmountAvailableForInvestment2
                    Else
                        If intMonth = 1 Then
                            ' Month 1 of later years counts this year's money market allocation
                            ' together with the prior December balance in the charge base.
                            MMCharge1 = (PremiumAllocationCharge(intYear - 1, 5) + arrEBIPackage2(intYear - 2, 12).MoneyMarketFV1 + RGF5Matured1) * (arrEBIPackage2(intYear - 1, intMonth).MortalityChargeScene1 + arrEBIPackage2(intYear - 1, intMonth).PolicyAdminCharge) / (arrEBIPackage2(intYear - 1, intMonth).AmountAvailableForInvestment + arrEBIPackage2(intYear - 2, 12).FundValueScene1)
                            MMCharge2 = (PremiumAllocationCharge(intYear - 1, 5) + arrEBIPackage2(intYear - 2, 12).MoneyMarketFV2 + RGF5Matured2) * (arrEBIPackage2(intYear - 1, intMonth).MortalityChargeScene2 + arrEBIPackage2(intYear - 1, intMonth).PolicyAdminCharge) / (arrEBIPackage2(intYear - 1, intMonth).AmountAvailableForInvestment + arrEBIPackage2(intYear - 2, 12).FundValueScene2)
                            MMChargeYield1 = (PremiumAllocationCharge2(intYear - 1, 5) + arrEBIPackage2(intYear - 2, 12).MoneyMarketFVYLD1) * PolicyAdminCharge / (AmountAvailableForInvestment2 + arrEBIPackage2(intYear - 2, 12).FundValueForYieldScene1)
                            MMChargeYield2 = (PremiumAllocationCharge2(intYear - 1, 5) + arrEBIPackage2(intYear - 2, 12).MoneyMarketFVYLD2) * PolicyAdminCharge / (AmountAvailableForInvestment2 + arrEBIPackage2(intYear - 2, 12).FundValueForYieldScene2)
                        Else
                            MMCharge1 = (arrEBIPackage2(intYear - 1, intMonth - 1).MoneyMarketFV1 + RGF5Matured1) * (arrEBIPackage2(intYear - 1, intMonth).MortalityChargeScene1 + arrEBIPackage2(intYear - 1, intMonth).PolicyAdminCharge) / (arrEBIPackage2(intYear - 1, intMonth).AmountAvailableForInvestment + arrEBIPackage2(intYear - 1, intMonth - 1).FundValueScene1)
                            MMCharge2 = (arrEBIPackage2(intYear - 1, intMonth - 1).MoneyMarketFV2 + RGF5Matured2) * (arrEBIPackage2(intYear - 1, intMonth).MortalityChargeScene2 + arrEBIPackage2(intYear - 1, intMonth).PolicyAdminCharge) / (arrEBIPackage2(intYear - 1, intMonth).AmountAvailableForInvestment + arrEBIPackage2(intYear - 1, intMonth - 1).FundValueScene2)
                            MMChargeYield1 = arrEBIPackage2(intYear - 1, intMonth - 1).MoneyMarketFVYLD1 * PolicyAdminCharge / (AmountAvailableForInvestment2 + arrEBIPackage2(intYear - 1, intMonth - 1).FundValueForYieldScene1)
                            MMChargeYield2 = arrEBIPackage2(intYear - 1, intMonth - 1).MoneyMarketFVYLD2 * PolicyAdminCharge / (AmountAvailableForInvestment2 + arrEBIPackage2(intYear - 1, intMonth - 1).FundValueForYieldScene2)
                        End If
                    End If

                    ' Money market carries no guarantee, so these are set to 0 again here. The
                    ' guarantee terms in the tax and balance steps below always subtract 0.
                    MMGuarantee1 = 0
                    MMGuarantee2 = 0
                    MMGuaranteeYield1 = 0
                    MMGuaranteeYield2 = 0

                    If intYear = 1 And intMonth = 1 Then
                        ' RGF5Matured1 and 2 are always zero in year 1, so here they add nothing.
                        MMFMC1 = (RGF5Matured1 + PremiumAllocationCharge(intYear - 1, 5) - MMCharge1) * MonthlyGrowth10 * MoneyMarketMonthlyFMC
                        MMFMC2 = (RGF5Matured2 + PremiumAllocationCharge(intYear - 1, 5) - MMCharge2) * MonthlyGrowth6 * MoneyMarketMonthlyFMC
                        MMFMCYield1 = (PremiumAllocationCharge2(intYear - 1, 5) - MMChargeYield1) * MonthlyGrowth10 * MoneyMarketMonthlyFMC
                        MMFMCYield2 = (PremiumAllocationCharge2(intYear - 1, 5) - MMChargeYield2) * MonthlyGrowth6 * MoneyMarketMonthlyFMC
                    Else
                        If intMonth = 1 Then
                            ' Month 1 of later years grows the prior December balance plus this
                            ' year's allocation, less the charge share, before the FMC is taken.
                            MMFMC1 = (RGF5Matured1 + arrEBIPackage2(intYear - 2, 12).MoneyMarketFV1 + PremiumAllocationCharge(intYear - 1, 5) - MMCharge1) * MonthlyGrowth10 * MoneyMarketMonthlyFMC
                            MMFMC2 = (RGF5Matured2 + arrEBIPackage2(intYear - 2, 12).MoneyMarketFV2 + PremiumAllocationCharge(intYear - 1, 5) - MMCharge2) * MonthlyGrowth6 * MoneyMarketMonthlyFMC
                            MMFMCYield1 = (arrEBIPackage2(intYear - 2, 12).MoneyMarketFVYLD1 + PremiumAllocationCharge2(intYear - 1, 5) - MMChargeYield1) * MonthlyGrowth10 * MoneyMarketMonthlyFMC
                            MMFMCYield2 = (arrEBIPackage2(intYear - 2, 12).MoneyMarketFVYLD2 + PremiumAllocationCharge2(intYear - 1, 5) - MMChargeYield2) * MonthlyGrowth6 * MoneyMarketMonthlyFMC
                        Else
                            ' Months 2 to 12 grow last month's balance less the charge share.
                            MMFMC1 = (RGF5Matured1 + arrEBIPackage2(intYear - 1, intMonth - 1).MoneyMarketFV1 - MMCharge1) * MonthlyGrowth10 * MoneyMarketMonthlyFMC
                            MMFMC2 = (RGF5Matured2 + arrEBIPackage2(intYear - 1, intMonth - 1).MoneyMarketFV2 - MMCharge2) * MonthlyGrowth6 * MoneyMarketMonthlyFMC
                            MMFMCYield1 = (arrEBIPackage2(intYear - 1, intMonth - 1).MoneyMarketFVYLD1 - MMChargeYield1) * MonthlyGrowth10 * MoneyMarketMonthlyFMC
                            MMFMCYield2 = (arrEBIPackage2(intYear - 1, intMonth - 1).MoneyMarketFVYLD2 - MMChargeYield2) * MonthlyGrowth6 * MoneyMarketMonthlyFMC
                        End If
                    End If

                    ' Money market tax is the fixed ServiceTaxRate on the FMC. On a base of 10,000
                    ' grown to 10,079.74, the FMC is about 6.30 and the tax about 0.78.
                    MMServiceTax1 = (MMGuarantee1 + MMFMC1) * ServiceTaxRate
                    MMServiceTax2 = (MMGuarantee2 + MMFMC2) * ServiceTaxRate

                    If intYear = 1 And intMonth = 1 Then
                        ' The closing balance is the grown base less FMC, guarantee and tax. In
                        ' the example, 10,079.74 - 6.30 - 0.78 leaves about 10,072.66. The yield
                        ' version has no tax term.
                        MMFund1 = (RGF5Matured1 + PremiumAllocationCharge(intYear - 1, 5) - MMCharge1) * MonthlyGrowth10 - MMFMC1 - MMGuarantee1 - MMServiceTax1
                        MMFund2 = (RGF5Matured2 + PremiumAllocationCharge(intYear - 1, 5) - MMCharge2) * MonthlyGrowth6 - MMFMC2 - MMGuarantee2 - MMServiceTax2
                        MMFundYield1 = (RGF5MaturedYield1 + PremiumAllocationCharge2(intYear - 1, 5) - MMChargeYield1) * MonthlyGrowth10 - MMFMCYield1 - MMGuaranteeYield1
                        MMFundYield2 = (RGF5MaturedYield2 + PremiumAllocationCharge2(intYear - 1, 5) - MMChargeYield2) * MonthlyGrowth6 - MMFMCYield2 - MMGuaranteeYield2
                    Else
                        If intMonth = 1 Then
                            MMFund1 = (RGF5Matured1 + arrEBIPackage2(intYear - 2, 12).MoneyMarketFV1 + PremiumAllocationCharge(intYear - 1, 5) - MMCharge1) * MonthlyGrowth10 - MMFMC1 - MMGuarantee1 - MMServiceTax1
                            MMFund2 = (RGF5Matured2 + arrEBIPackage2(intYear - 2, 12).MoneyMarketFV2 + PremiumAllocationCharge(intYear - 1, 5) - MMCharge2) * MonthlyGrowth6 - MMFMC2 - MMGuarantee2 - MMServiceTax2
                            MMFundYield1 = (RGF5MaturedYield1 + arrEBIPackage2(intYear - 2, 12).MoneyMarketFVYLD1 + PremiumAllocationCharge2(intYear - 1, 5) - MMChargeYield1) * MonthlyGrowth10 - MMFMCYield1 - MMGuaranteeYield1
                            MMFundYield2 = (RGF5MaturedYield2 + arrEBIPackage2(intYear - 2, 12).MoneyMarketFVYLD2 + PremiumAllocationCharge2(intYear - 1, 5) - MMChargeYield2) * MonthlyGrowth6 - MMFMCYield2 - MMGuaranteeYield2
                        Else
                            MMFund1 = (RGF5Matured1 + arrEBIPackage2(intYear - 1, intMonth - 1).MoneyMarketFV1 - MMCharge1) * MonthlyGrowth10 - MMFMC1 - MMGuarantee1 - MMServiceTax1
                            MMFund2 = (RGF5Matured2 + arrEBIPackage2(intYear - 1, intMonth - 1).MoneyMarketFV2 - MMCharge2) * MonthlyGrowth6 - MMFMC2 - MMGuarantee2 - MMServiceTax2
                            MMFundYield1 = (RGF5MaturedYield1 + arrEBIPackage2(intYear - 1, intMonth - 1).MoneyMarketFVYLD1 - MMChargeYield1) * MonthlyGrowth10 - MMFMCYield1 - MMGuaranteeYield1
                            MMFundYield2 = (RGF5MaturedYield2 + arrEBIPackage2(intYear - 1, intMonth - 1).MoneyMarketFVYLD2 - MMChargeYield2) * MonthlyGrowth6 - MMFMCYield2 - MMGuaranteeYield2
                        End If
                    End If

                    ' These balances are the previous value read by next month's money market
                    ' steps and by month 1 of next year.
                    arrEBIPackage2(intYear - 1, intMonth).MoneyMarketFV1 = MMFund1
                    arrEBIPackage2(intYear - 1, intMonth).MoneyMarketFV2 = MMFund2
                    arrEBIPackage2(intYear - 1, intMonth).MoneyMarketFVYLD1 = MMFundYield1
                    arrEBIPackage2(intYear - 1, intMonth).MoneyMarketFVYLD2 = MMFundYield2

                    MMServiceTaxYield1 = 0
                    MMServiceTaxYield2 = 0

                    'Other funds
                    OtherFundCharge = 0
                    OFCharge1 = 0
                    OFCharge2 = 0
                    OFGuarantee1 = 0
                    OFGuarantee2 = 0
                    OFFMC1 = 0
                    OFFMC2 = 0
                    OFFund1 = 0
                    OFFund2 = 0
                    OFServiceTax1 = 0
                    OFServiceTax2 = 0
                    OFChargeYield1 = 0
                    OFChargeYield2 = 0
                    OFGuaranteeYield1 = 0
                    OFGuaranteeYield2 = 0
                    OFFMCYield1 = 0
                    OFFMCYield2 = 0
                    OFFundYield1 = 0
                    OFFundYield2 = 0
                    OFServiceTaxYield1 = 0
                    OFServiceTaxYield2 = 0

                    If intYear = 1 And intMonth = 1 Then
                        ' Other funds take column 4 of the allocation table, with the same
                        ' first-month charge share as the other buckets.
                        OFCharge1 = PremiumAllocationCharge(intYear - 1, 4) * (arrEBIPackage2(intYear - 1, intMonth).MortalityChargeScene1 + arrEBIPackage2(intYear - 1, intMonth).PolicyAdminCharge) / arrEBIPackage2(intYear - 1, intMonth).AmountAvailableForInvestment
                        OFCharge2 = PremiumAllocationCharge(intYear - 1, 4) * (arrEBIPackage2(intYear - 1, intMonth).MortalityChargeScene2 + arrEBIPackage2(intYear - 1, intMonth).PolicyAdminCharge) / arrEBIPackage2(intYear - 1, intMonth).AmountAvailableForInvestment
                        OFChargeYield1 = PremiumAllocationCharge2(intYear - 1, 4) * PolicyAdminCharge / AmountAvailableForInvestment2
                        OFChargeYield2 = PremiumAllocationCharge2(intYear - 1, 4) * PolicyAdminCharge / AmountAvailableForInvestment2
                    Else
                        If intMonth = 1 Then
                            ' Month 1 of later years bases the share on this year's other-fund
                            ' allocation plus the prior December other-fund balance.
                            OFCharge1 = (PremiumAllocationCharge(intYear - 1, 4) + arrEBIPackage2(intYear - 2, 12).OtherFunds1 + RGF5Matured1) * (arrEBIPackage2(intYear - 1, intMonth).MortalityChargeScene1 + arrEBIPackage2(intYear - 1, intMonth).PolicyAdminCharge) / (arrEBIPackage2(intYear - 1, intMonth).AmountAvailableForInvestment + arrEBIPackage2(intYear - 2, 12).FundValueScene1)
                            OFCharge2 = (PremiumAllocationCharge(intYear - 1, 4) + arrEBIPackage2(intYear - 2, 12).OtherFunds2 + RGF5Matured2) * (arrEBIPackage2(intYear - 1, intMonth).MortalityChargeScene2 + arrEBIPackage2(intYear - 1, intMonth).PolicyAdminCharge) / (arrEBIPackage2(intYear - 1, intMonth).AmountAvailableForInvestment + arrEBIPackage2(intYear - 2, 12).FundValueScene2)
                            OFChargeYield1 = (PremiumAllocationCharge2(intYear - 1, 4) + arrEBIPackage2(intYear - 2, 12).OtherFundsYLD1) * PolicyAdminCharge / (AmountAvailableForInvestment2 + arrEBIPackage2(intYear - 2, 12).FundValueForYieldScene1)
                            OFChargeYield2 = (PremiumAllocationCharge2(intYear - 1, 4) + arrEBIPackage2(intYear - 2, 12).OtherFundsYLD2) * PolicyAdminCharge / (AmountAvailableForInvestment2 + arrEBIPackage2(intYear - 2, 12).FundValueForYieldScene2)
                        Else
                            OFCharge1 = (arrEBIPackage2(intYear - 1, intMonth - 1).OtherFunds1 + RGF5Matured1) * (arrEBIPackage2(intYear - 1, intMonth).MortalityChargeScene1 + arrEBIPackage2(intYear - 1, intMonth).PolicyAdminCharge) / (arrEBIPackage2(intYear - 1, intMonth).AmountAvailableForInvestment + arrEBIPackage2(intYear - 1, intMonth - 1).FundValueScene1)
                            OFCharge2 = (arrEBIPackage2(intYear - 1, intMonth - 1).OtherFunds2 + RGF5Matured2) * (arrEBIPackage2(intYear - 1, intMonth).MortalityChargeScene2 + arrEBIPackage2(intYear - 1, intMonth).PolicyAdminCharge) / (arrEBIPackage2(intYear - 1, intMonth).AmountAvailableForInvestment + arrEBIPackage2(intYear - 1, intMonth - 1).FundValueScene2)
                            OFChargeYield1 = arrEBIPackage2(intYear - 1, intMonth - 1).OtherFundsYLD1 * PolicyAdminCharge / (AmountAvailableForInvestment2 + arrEBIPackage2(intYear - 1, intMonth - 1).FundValueForYieldScene1)
                            OFChargeYield2 = arrEBIPackage2(intYear - 1, intMonth - 1).OtherFundsYLD2 * PolicyAdminCharge / (AmountAvailableForInvestment2 + arrEBIPackage2(intYear - 1, intMonth - 1).FundValueForYieldScene2)
                        End If
                    End If

                    ' Other funds carry no guarantee, so these stay 0 and only the FMC and its tax
                    ' come off the balance.
                    OFGuarantee1 = 0
                    OFGuarantee2 = 0
                    OFGuaranteeYield1 = 0
                    OFGuaranteeYield2 = 0
                    ' OtherFundMonthlyFMC is set only when OtherFundPCT is non-zero. With nothing
                    ' in those seven funds it stays at its starting 0, so this bucket bears no FMC
                    ' or FMC service tax, including on any matured RGF5 money it receives.
                    OtherFundMonthlyFMC = OtherFundMonthlyFMC

                    If intYear = 1 And intMonth = 1 Then
                        ' With all seven funds at 0.0135, OtherFundMonthlyFMC is about 0.0011244,
                        ' so a grown base of 50,000 bears about 56.22 of FMC.
                        OFFMC1 = (RGF5Matured1 + PremiumAllocationCharge(intYear - 1, 4) - OFCharge1) * MonthlyGrowth10 * OtherFundMonthlyFMC
                        OFFMC2 = (RGF5Matured2 + PremiumAllocationCharge(intYear - 1, 4) - OFCharge2) * MonthlyGrowth6 * OtherFundMonthlyFMC
                        OFFMCYield1 = (PremiumAllocationCharge2(intYear - 1, 4) - OFChargeYield1) * MonthlyGrowth10 * OtherFundMonthlyFMC
                        OFFMCYield2 = (PremiumAllocationCharge2(intYear - 1, 4) - OFChargeYield2) * MonthlyGrowth6 * OtherFundMonthlyFMC
                    Else
                        If intMonth = 1 Then
                            OFFMC1 = (RGF5Matured1 + arrEBIPackage2(intYear - 2, 12).OtherFunds1 + PremiumAllocationCharge(intYear - 1, 4) - OFCharge1) * MonthlyGrowth10 * OtherFundMonthlyFMC
                            OFFMC2 = (RGF5Matured2 + arrEBIPackage2(intYear - 2, 12).OtherFunds2 + PremiumAllocationCharge(intYear - 1, 4) - OFCharge2) * MonthlyGrowth6 * OtherFundMonthlyFMC
                            OFFMCYield1 = (arrEBIPackage2(intYear - 2, 12).OtherFundsYLD1 + PremiumAllocationCharge2(intYear - 1, 4) - OFChargeYield1) * MonthlyGrowth10 * OtherFundMonthlyFMC
                            OFFMCYield2 = (arrEBIPackage2(intYear - 2, 12).OtherFundsYLD2 + PremiumAllocationCharge2(intYear - 1, 4) - OFChargeYield2) * MonthlyGrowth6 * OtherFundMonthlyFMC
                        Else
                            OFFMC1 = (RGF5Matured1 + arrEBIPackage2(intYear - 1, intMonth - 1).OtherFunds1 - OFCharge1) * MonthlyGrowth10 * OtherFundMonthlyFMC
                            OFFMC2 = (RGF5Matured2 + arrEBIPackage2(intYear - 1, intMonth - 1).OtherFunds2 - OFCharge2) * MonthlyGrowth6 * OtherFundMonthlyFMC
                            OFFMCYield1 = (arrEBIPackage2(intYear - 1, intMonth - 1).OtherFundsYLD1 - OFChargeYield1) * MonthlyGrowth10 * OtherFundMonthlyFMC
                            OFFMCYield2 = (arrEBIPackage2(intYear - 1, intMonth - 1).OtherFundsYLD2 - OFChargeYield2) * MonthlyGrowth6 * OtherFundMonthlyFMC
                        End If
                    End If

                    OtherFundTotalPCT = EbiInput_PinSup.MultiplierPCT + EbiInput_PinSup.BalancerPCT + EbiInput_PinSup.PreserverPCT + EbiInput_PinSup.ProtectorPCT
                    OtherFundTotalPCT = OtherFundPCT

                    ' All three branches take ServiceTaxRate on the FMC alone, since these funds
                    ' carry no guarantee.
                    If intYear = 1 And intMonth = 1 Then
                        OFServiceTax1 = OFFMC1 * ServiceTaxRate
                        OFServiceTax2 = OFFMC2 * ServiceTaxRate
                    Else
                        If intMonth = 1 Then
                            OFServiceTax1 = OFFMC1 * ServiceTaxRate
                            OFServiceTax2 = OFFMC2 * ServiceTaxRate
                        Else
                            OFServiceTax1 = OFFMC1 * ServiceTaxRate
                            OFServiceTax2 = OFFMC2 * ServiceTaxRate
                        End If
                    End If

                    ' The yield path takes no tax on other-fund FMC, so both yield taxes stay 0.
                    OFServiceTaxYield1 = 0
                    OFServiceTaxYield2 = 0

                    If intYear = 1 And intMonth = 1 Then
                        ' The balance is the grown base less the FMC tax and the FMC. With the
                        ' 56.22 FMC above, the tax is about 6.95, so a grown base of 50,000 closes
                        ' at about 49,936.83.
                        OFFund1 = (RGF5Matured1 + PremiumAllocationCharge(intYear - 1, 4) - OFCharge1) * MonthlyGrowth10 - OFServiceTax1 - OFFMC1
                        OFFund2 = (RGF5Matured2 + PremiumAllocationCharge(intYear - 1, 4) - OFCharge2) * MonthlyGrowth6 - OFServiceTax2 - OFFMC2
                        OFFundYield1 = (RGF5MaturedYield1 + PremiumAllocationCharge2(intYear - 1, 4) - OFChargeYield1) * MonthlyGrowth10 - OFServiceTaxYield1 - OFFMCYield1
                        OFFundYield2 = (RGF5MaturedYield2 + PremiumAllocationCharge2(intYear - 1, 4) - OFChargeYield2) * MonthlyGrowth6 - OFServiceTaxYield2 - OFFMCYield2
                    Else
                        If intMonth = 1 Then
                            OFFund1 = (RGF5Matured1 + arrEBIPackage2(intYear - 2, 12).OtherFunds1 + PremiumAllocationCharge(intYear - 1, 4) - OFCharge1) * MonthlyGrowth10 - OFServiceTax1 - OFFMC1
                            OFFund2 = (RGF5Matured2 + arrEBIPackage2(intYear - 2, 12).OtherFunds2 + PremiumAllocationCharge(intYear - 1, 4) - OFCharge2) * MonthlyGrowth6 - OFServiceTax2 - OFFMC2
                            OFFundYield1 = (RGF5MaturedYield1 + arrEBIPackage2(intYear - 2, 12).OtherFundsYLD1 + PremiumAllocationCharge2(intYear - 1, 4) - OFChargeYield1) * MonthlyGrowth10 - OFServiceTaxYield1 - OFFMCYield1
                            OFFundYield2 = (RGF5MaturedYield2 + arrEBIPackage2(intYear - 2, 12).OtherFundsYLD2 + PremiumAllocationCharge2(intYear - 1, 4) - OFChargeYield2) * MonthlyGrowth6 - OFServiceTaxYield2 - OFFMCYield2
                        Else
                            OFFund1 = (RGF5Matured1 + arrEBIPackage2(intYear - 1, intMonth - 1).OtherFunds1 - OFCharge1) * MonthlyGrowth10 - OFServiceTax1 - OFFMC1
                            OFFund2 = (RGF5Matured2 + arrEBIPackage2(intYear - 1, intMonth - 1).OtherFunds2 - OFCharge2) * MonthlyGrowth6 - OFServiceTax2 - OFFMC2
                            OFFundYield1 = (RGF5MaturedYield1 + arrEBIPackage2(intYear - 1, intMonth - 1).OtherFundsYLD1 - OFChargeYield1) * MonthlyGrowth10 - OFServiceTaxYield1 - OFFMCYield1
                            OFFundYield2 = (RGF5MaturedYield2 + arrEBIPackage2(intYear - 1, intMonth - 1).OtherFundsYLD2 - OFChargeYield2) * MonthlyGrowth6 - OFServiceTaxYield2 - OFFMCYield2
                        End If
                    End If

                    ' These balances are the previous value read by next month's other-fund steps
                    ' and by month 1 of next year.
                    arrEBIPackage2(intYear - 1, intMonth).OtherFunds1 = OFFund1
                    arrEBIPackage2(intYear - 1, intMonth).OtherFunds2 = OFFund2
                    arrEBIPackage2(intYear - 1, intMonth).OtherFundsYLD1 = OFFundYield1
                    arrEBIPackage2(intYear - 1, intMonth).OtherFundsYLD2 = OFFundYield2

                    ' Monthly service tax for scene 1 is built from three kinds of pieces. The
                    ' fund pieces come straight from the per-fund tax amounts. MortalityCharge6 is
                    ' still the ungrossed charge at this point, so ServiceTaxRate is applied on
                    ' top of it. The allocation and admin charges on the record are stored gross,
                    ' so dividing by ULIPTaxPercent and multiplying by (ULIPTaxPercent - 1)
                    ' extracts their tax content. For example, a stored admin charge of 561.80 at
                    ' 1.1236 is 500 net with 61.80 tax. When ULIPTaxPercent is 1 that last term is
                    ' zero, but the fund and mortality terms still use ServiceTaxRate.
                    arrEBIPackage2(intYear - 1, intMonth).Servicetax1 = RGF5ServiceTax1 + RGF10ServiceTax1 + HNAVServiceTax1 + OFServiceTax1 + MMServiceTax1 + MortalityCharge6 * ServiceTaxRate + (arrEBIPackage2(intYear - 1, intMonth).PremiumAllocationCharge + arrEBIPackage2(intYear - 1, intMonth).PolicyAdminCharge) / ULIPTaxPercent * (ULIPTaxPercent - 1)
                    arrEBIPackage2(intYear - 1, intMonth).Servicetax2 = RGF5ServiceTax2 + RGF10ServiceTax2 + HNAVServiceTax2 + OFServiceTax2 + MMServiceTax2 + MortalityCharge10 * ServiceTaxRate + (arrEBIPackage2(intYear - 1, intMonth).PremiumAllocationCharge + arrEBIPackage2(intYear - 1, intMonth).PolicyAdminCharge) / ULIPTaxPercent * (ULIPTaxPercent - 1)

                    ' RGF guarantee amounts are grossed by ServiceTaxFactor and High NAV's are
                    ' not. Money market and other funds carry no guarantee, so they add nothing
                    ' here.
                    arrEBIPackage2(intYear - 1, intMonth).GuranteedChargeScene1 = RGF5Guarantee1 + RGF10Guarantee1 + HNAVGuarantee1
                    arrEBIPackage2(intYear - 1, intMonth).GuranteedChargeScene2 = RGF5Guarantee2 + RGF10Guarantee2 + HNAVGuarantee2

                    ' Reported FMC covers only the High NAV, money market and other-fund buckets.
                    ' RGF5FMC and RGF10FMC are not in this total; RGF values lose their charges
                    ' through the NAV deduction instead.
                    arrEBIPackage2(intYear - 1, intMonth).FundManagementChargeScene1 = HNAVFMC1 + OFFMC1 + MMFMC1
                    arrEBIPackage2(intYear - 1, intMonth).FundManagementChargeScene2 = HNAVFMC2 + OFFMC2 + MMFMC2

                    ' The yield FMC total sums the untaxed High NAV, other-fund and money market
                    ' yield FMCs, leaving RGF out as the reported FMC does.
                    arrEBIPackage2(intYear - 1, intMonth).FMCForRGFYeildScene1 = HNAVFMCYield1 + OFFMCYield1 + MMFMCYield1
                    arrEBIPackage2(intYear - 1, intMonth).FMCForRGFYeildScene2 = HNAVFMCYield2 + OFFMCYield2 + MMFMCYield2

                    ' In the last month of the term every fund value is raised by 2%, and
                    ' AdditionToFund records that 2% separately. A pre-addition total of 500,000
                    ' reports 510,000 as fund value and 10,000 as the addition. No later month
                    ' reads this record, so the uplift reaches only the final row's fund,
                    ' surrender and death values and the closing yield cash flow.
                    If intYear = EbiInput_PinSup.Term And intMonth = 12 Then
                        arrEBIPackage2(intYear - 1, intMonth).FundValueScene1 = (arrEBIPackage2(intYear - 1, intMonth).Final_FV1_5 + _
                        arrEBIPackage2(intYear - 1, intMonth).Final_FV1 + HNAVFund1 + OFFund1 + MMFund1) * 1.02
                        arrEBIPackage2(intYear - 1, intMonth).FundValueScene2 = (arrEBIPackage2(intYear - 1, intMonth).Final_FV2_5 + _
                        arrEBIPackage2(intYear - 1, intMonth).Final_FV2 + HNAVFund2 + OFFund2 + MMFund2) * 1.02
                        arrEBIPackage2(intYear - 1, intMonth).FundValueForYieldScene1 = (arrEBIPackage2(intYear - 1, intMonth).Final_FVYield1_5 + _
                        arrEBIPackage2(intYear - 1, intMonth).Final_FVYield1 + HNAVFundYield1 + OFFundYield1 + MMFundYield1) * 1.02
                        arrEBIPackage2(intYear - 1, intMonth).FundValueForYieldScene2 = (arrEBIPackage2(intYear - 1, intMonth).Final_FVYield2_5 + _
                        arrEBIPackage2(intYear - 1, intMonth).Final_FVYield2 + HNAVFundYield2 + OFFundYield2 + MMFundYield2) * 1.02
                    Else
                        ' In every other month the fund value is the plain sum of both RGF unit
                        ' values, High NAV, other funds and money market, with no uplift. The next
                        ' month's charge shares and sum at risk read this total.
                        arrEBIPackage2(intYear - 1, intMonth).FundValueScene1 = arrEBIPackage2(intYear - 1, intMonth).Final_FV1_5 + _
                        arrEBIPackage2(intYear - 1, intMonth).Final_FV1 + HNAVFund1 + OFFund1 + MMFund1
                        arrEBIPackage2(intYear - 1, intMonth).FundValueScene2 = arrEBIPackage2(intYear - 1, intMonth).Final_FV2_5 + _
                        arrEBIPackage2(intYear - 1, intMonth).Final_FV2 + HNAVFund2 + OFFund2 + MMFund2
                        arrEBIPackage2(intYear - 1, intMonth).FundValueForYieldScene1 = arrEBIPackage2(intYear - 1, intMonth).Final_FVYield1_5 + _
                        arrEBIPackage2(intYear - 1, intMonth).Final_FVYield1 + HNAVFundYield1 + OFFundYield1 + MMFundYield1
                        arrEBIPackage2(intYear - 1, intMonth).FundValueForYieldScene2 = arrEBIPackage2(intYear - 1, intMonth).Final_FVYield2_5 + _
                        arrEBIPackage2(intYear - 1, intMonth).Final_FVYield2 + HNAVFundYield2 + OFFundYield2 + MMFundYield2
                    End If

                    If intYear = EbiInput_PinSup.Term And intMonth = 12 Then
                        arrEBIPackage2(intYear - 1, intMonth).AdditionToFundScene1 = (arrEBIPackage2(intYear - 1, intMonth).Final_FV1_5 + _
                        arrEBIPackage2(intYear - 1, intMonth).Final_FV1 + HNAVFund1 + OFFund1 + MMFund1) * 0.02
                        arrEBIPackage2(intYear - 1, intMonth).AdditionToFundScene2 = (arrEBIPackage2(intYear - 1, intMonth).Final_FV2_5 + _
                        arrEBIPackage2(intYear - 1, intMonth).Final_FV2 + HNAVFund2 + OFFund2 + MMFund2) * 0.02
                        arrEBIPackage2(intYear - 1, intMonth).AdditionToFundSceneYield1 = (arrEBIPackage2(intYear - 1, intMonth).Final_FVYield1_5 + _
                        arrEBIPackage2(intYear - 1, intMonth).Final_FVYield1 + HNAVFundYield1 + OFFundYield1 + MMFundYield1) * 0.02
                        arrEBIPackage2(intYear - 1, intMonth).AdditionToFundSceneYield2 = (arrEBIPackage2(intYear - 1, intMonth).Final_FVYield2_5 + _
                         arrEBIPackage2(intYear - 1, intMonth).Final_FVYield2 + HNAVFundYield2 + OFFundYield2 + MMFundYield2) * 0.02
                    End If

                    ' With a 5-year premium term the death benefit is the fund plus the sum
                    ' assured, which is why that term's mortality sum at risk ignores the fund.
                    ' For other terms it is the larger of the two, and the sum at risk is reduced
                    ' by the fund.
                    If (EbiInput_PinSup.PremiumPaymentTerm = 5) Then
                        arrEBIPackage2(intYear - 1, intMonth).DeathBenefitScene1 = arrEBIPackage2(intYear - 1, intMonth).FundValueScene1 + EbiInput_PinSup.DeathBenefit
                        arrEBIPackage2(intYear - 1, intMonth).DeathBenefitScene2 = arrEBIPackage2(intYear - 1, intMonth).FundValueScene2 + EbiInput_PinSup.DeathBenefit

                    Else
                        arrEBIPackage2(intYear - 1, intMonth).DeathBenefitScene1 = Max(arrEBIPackage2(intYear - 1, intMonth).FundValueScene1, EbiInput_PinSup.DeathBenefit)
                        arrEBIPackage2(intYear - 1, intMonth).DeathBenefitScene2 = Max(arrEBIPackage2(intYear - 1, intMonth).FundValueScene2, EbiInput_PinSup.DeathBenefit)

                    End If
                    ' Flow items are summed across the twelve months. The balances below take the
                    ' latest month, which after the loop is December.
                    arrEBIPackage(intYear - 1).AnnualPremium += arrEBIPackage2(intYear - 1, intMonth).AnnualPremium + arrEBIPackage2(intYear - 1, intMonth).TopUp
                    arrEBIPackage(intYear - 1).PremiumAllocationCharge += arrEBIPackage2(intYear - 1, intMonth).PremiumAllocationCharge
                    arrEBIPackage(intYear - 1).AmountAvailableForInvestment += arrEBIPackage2(intYear - 1, intMonth).AmountAvailableForInvestment
                    arrEBIPackage(intYear - 1).PolicyAdminCharge += arrEBIPackage2(intYear - 1, intMonth).PolicyAdminCharge
                    arrEBIPackage(intYear - 1).MortalityChargeScene1 += arrEBIPackage2(intYear - 1, intMonth).MortalityChargeScene1
                    arrEBIPackage(intYear - 1).MortalityChargeScene2 += arrEBIPackage2(intYear - 1, intMonth).MortalityChargeScene2
                    arrEBIPackage(intYear - 1).GuranteedChargeScene1 += arrEBIPackage2(intYear - 1, intMonth).GuranteedChargeScene1
                    arrEBIPackage(intYear - 1).GuranteedChargeScene2 += arrEBIPackage2(intYear - 1, intMonth).GuranteedChargeScene2
                    arrEBIPackage(intYear - 1).FundManagementChargeScene1 += arrEBIPackage2(intYear - 1, intMonth).FundManagementChargeScene1
                    arrEBIPackage(intYear - 1).FundManagementChargeScene2 += arrEBIPackage2(intYear - 1, intMonth).FundManagementChargeScene2
                    arrEBIPackage(intYear - 1).Servicetax1 += arrEBIPackage2(intYear - 1, intMonth).Servicetax1
                    arrEBIPackage(intYear - 1).Servicetax2 += arrEBIPackage2(intYear - 1, intMonth).Servicetax2
                    arrEBIPackage(intYear - 1).TotalChargeScene1 += arrEBIPackage2(intYear - 1, intMonth).TotalChargeScene1
                    arrEBIPackage(intYear - 1).TotalChargeScene2 += arrEBIPackage2(intYear - 1, intMonth).TotalChargeScene2
                    arrEBIPackage(intYear - 1).AdditionToFundScene1 += arrEBIPackage2(intYear - 1, intMonth).AdditionToFundScene1
                    arrEBIPackage(intYear - 1).AdditionToFundScene2 += arrEBIPackage2(intYear - 1, intMonth).AdditionToFundScene2

                    arrEBIPackage(intYear - 1).FundValueScene1 = arrEBIPackage2(intYear - 1, intMonth).FundValueScene1
                    arrEBIPackage(intYear - 1).FundValueScene2 = arrEBIPackage2(intYear - 1, intMonth).FundValueScene2
                    arrEBIPackage(intYear - 1).FundValueForYieldScene1 = arrEBIPackage2(intYear - 1, intMonth).FundValueForYieldScene1
                    arrEBIPackage(intYear - 1).FundValueForYieldScene2 = arrEBIPackage2(intYear - 1, intMonth).FundValueForYieldScene2

                    ' Surrender value is zero for the first four years and equals the fund value
                    ' from year 5.
                    If intYear > 4 Then
                        arrEBIPackage(intYear - 1).SurrenderValueScene1 = arrEBIPackage2(intYear - 1, intMonth).FundValueScene1
                        arrEBIPackage(intYear - 1).SurrenderValueScene2 = arrEBIPackage2(intYear - 1, intMonth).FundValueScene2
                    Else
                        arrEBIPackage(intYear - 1).SurrenderValueScene1 = 0
                        arrEBIPackage(intYear - 1).SurrenderValueScene2 = 0

                    End If

                    ' Death benefit, like fund value, takes December's figure for the year.
                    arrEBIPackage(intYear - 1).DeathBenefitScene1 = arrEBIPackage2(intYear - 1, intMonth).DeathBenefitScene1
                    arrEBIPackage(intYear - 1).DeathBenefitScene2 = arrEBIPackage2(intYear - 1, intMonth).DeathBenefitScene2
                    ' Commission is summed across the twelve months. Scene 1 and scene 2
                    ' commission are computed from the same premium and rate, so the two sums
                    ' match.
                    arrEBIPackage(intYear - 1).AgentCommisiondScene1 += arrEBIPackage2(intYear - 1, intMonth).AgentCommisiondScene1
                    arrEBIPackage(intYear - 1).AgentCommisiondScene2 += arrEBIPackage2(intYear - 1, intMonth).AgentCommisiondScene2

                    Yldcashflows((intYear - 1) * 12 + intMonth - 1) = Nothing
                    ' Each month's premium is entered as a negative cash flow at (year - 1) * 12 +
                    ' month - 1, so month 12 of year 1 is index 11.
                    Yldcashflows((intYear - 1) * 12 + intMonth - 1) = -1 * (arrEBIPackage2(intYear - 1, intMonth).AnnualPremium + arrEBIPackage2(intYear - 1, intMonth).TopUp)
                Next


                '------------------------------------------------------------------------------'
                ' ROUNDING VALUES AT YEARLY LEVEL
                '------------------------------------------------------------------------------'

                arrEBIPackage(intYear - 1).PremiumAllocationCharge = Math.Round(arrEBIPackage(intYear - 1).PremiumAllocationCharge / ULIPTaxPercent)
                ' Replaces the sum of monthly amounts with the year's premium less the net,
                ' rounded allocation charge.
                arrEBIPackage(intYear - 1).AmountAvailableForInvestment = arrEBIPackage(intYear - 1).AnnualPremium - arrEBIPackage(intYear - 1).PremiumAllocationCharge
                ' Math.Round without a mode rounds halves to even, so 2.5 becomes 2 and 3.5
                ' becomes 4.
                arrEBIPackage(intYear - 1).MortalityChargeScene1 = Math.Round(arrEBIPackage(intYear - 1).MortalityChargeScene1 / ULIPTaxPercent)
                arrEBIPackage(intYear - 1).MortalityChargeScene2 = Math.Round(arrEBIPackage(intYear - 1).MortalityChargeScene2 / ULIPTaxPercent)

                ' Twelve stored admin charges of 561.80 sum to 6,741.60, which divided by 1.1236
                ' and rounded gives 6,000.
                arrEBIPackage(intYear - 1).PolicyAdminCharge = Math.Round(arrEBIPackage(intYear - 1).PolicyAdminCharge / ULIPTaxPercent)
                ' Guarantee and FMC totals are rounded as summed, with no division by
                ' ULIPTaxPercent, so any tax included in the monthly figures stays in the reported
                ' total.
                arrEBIPackage(intYear - 1).GuranteedChargeScene1 = Math.Round(arrEBIPackage(intYear - 1).GuranteedChargeScene1)
                arrEBIPackage(intYear - 1).GuranteedChargeScene2 = Math.Round(arrEBIPackage(intYear - 1).GuranteedChargeScene2)
                arrEBIPackage(intYear - 1).FundManagementChargeScene1 = Math.Round(arrEBIPackage(intYear - 1).FundManagementChargeScene1)
                arrEBIPackage(intYear - 1).FundManagementChargeScene2 = Math.Round(arrEBIPackage(intYear - 1).FundManagementChargeScene2)
                ' Only the two scene fund values are rounded here. FundValueForYieldScene1 and 2
                ' keep full precision, and those are the values the yield cash flows use.
                arrEBIPackage(intYear - 1).FundValueScene1 = Math.Round(arrEBIPackage(intYear - 1).FundValueScene1)
                arrEBIPackage(intYear - 1).FundValueScene2 = Math.Round(arrEBIPackage(intYear - 1).FundValueScene2)
                ' FundBeforeFMC adds the year's FMC and guarantee charges back to the December
                ' fund value and removes the final-year addition, so the 2% uplift never shows in
                ' this column. It works on values already rounded above and then rounds again.
                arrEBIPackage(intYear - 1).FundBeforeFMCScene1 = Math.Round(arrEBIPackage(intYear - 1).FundManagementChargeScene1 + arrEBIPackage(intYear - 1).FundValueScene1 + arrEBIPackage(intYear - 1).GuranteedChargeScene1 - arrEBIPackage(intYear - 1).AdditionToFundScene1)
                arrEBIPackage(intYear - 1).FundBeforeFMCScene2 = Math.Round(arrEBIPackage(intYear - 1).FundManagementChargeScene2 + arrEBIPackage(intYear - 1).FundValueScene2 + arrEBIPackage(intYear - 1).GuranteedChargeScene2 - arrEBIPackage(intYear - 1).AdditionToFundScene2)

                ' When ServiceTaxNotApplicable is set, only the reported yearly tax is zeroed
                ' here. ULIPTaxPercent is 1 in that case, but ServiceTaxFactor, ServiceTaxRate and
                ' the fixed rates in the monthly fund steps stay as they are. Those monthly fund
                ' deductions therefore still run.
                If (EbiInput_PinSup.ServiceTaxNotApplicable = False) Then
                    arrEBIPackage(intYear - 1).Servicetax1 = Math.Round(arrEBIPackage(intYear - 1).Servicetax1)
                    arrEBIPackage(intYear - 1).Servicetax2 = Math.Round(arrEBIPackage(intYear - 1).Servicetax2)
                Else
                    arrEBIPackage(intYear - 1).Servicetax1 = 0
                    arrEBIPackage(intYear - 1).Servicetax2 = 0

                End If

                'Service tax cannot be less than 0
                If (arrEBIPackage(intYear - 1).Servicetax1 < 0) Then arrEBIPackage(intYear - 1).Servicetax1 = 0
                ' Keeps the reported yearly tax from going negative.
                If (arrEBIPackage(intYear - 1).Servicetax2 < 0) Then arrEBIPackage(intYear - 1).Servicetax2 = 0

                arrEBIPackage(intYear - 1).SurrenderValueScene1 = arrEBIPackage(intYear - 1).SurrenderValueScene1
                arrEBIPackage(intYear - 1).SurrenderValueScene2 = arrEBIPackage(intYear - 1).SurrenderValueScene2

                ' Set only when the term reaches year 10; otherwise both stay at 0.
                If (intYear = 10) Then
                    FundValueAtYear10_2 = arrEBIPackage(intYear - 1).FundValueScene2
                    FundValueAtYear10_1 = arrEBIPackage(intYear - 1).FundValueScene1
                End If
            Next

            ' When both loops finish, intYear holds Term + 1 and intMonth holds 13. So (intYear -
            ' 2) * 12 + intMonth - 1 equals Term * 12, the last slot of Yldcashflows, one period
            ' after the final premium. With Term 10 that is index 120. The index depends on those
            ' loop exit values, so changing either loop changes where the closing value lands.
            ' Term must be at least 1; otherwise this index and arrEBIPackage(intYear - 2) fall
            ' outside their arrays.
            Yldcashflows((intYear - 2) * 12 + intMonth - 1) = arrEBIPackage(intYear - 2).FundValueForYieldScene1
            ' IRR is the Microsoft.VisualBasic financial function, run here on monthly cash flows
            ' with a guess of 0, so it returns a monthly rate. That rate is compounded over twelve
            ' months and given as a percentage to two places. A monthly rate of 0.005 gives (1.005
            ' ^ 12 - 1) * 100 = 6.17. IRR needs at least one negative and one positive value, so a
            ' run with no premiums or with a non-positive closing value throws, and the Catch
            ' passes that on.
            YieldOneYearBack = Math.Round((((1 + IRR(Yldcashflows, 0)) ^ 12) - 1) * 100, 2)
            ' The same slot is overwritten with the second scenario's closing value, so the scene
            ' 1 IRR must be taken first. Swapping the two steps would give both yields the scene 2
            ' figure. Only this last slot differs between the two runs; the premium outflows are
            ' shared.
            Yldcashflows((intYear - 2) * 12 + intMonth - 1) = arrEBIPackage(intYear - 2).FundValueForYieldScene2
            YieldOneYearBack2 = Math.Round((((1 + IRR(Yldcashflows, 0)) ^ 12) - 1) * 100, 2)

            ' Each yearly record's own Round runs only after both yields are taken, so it cannot
            ' change them.
            For Each objArrEBIPackage In arrEBIPackage
                objArrEBIPackage.Round()
            Next
        Catch ex As Exception
            Throw ex
        End Try

        If strProductCode = "U93" Then
            Desc = EbiInput_PinSup.PremiumPaymentFrequencyDesc
        Else
            Desc = "Single Pay"
        End If

        ' The year rows are written only after the projection has finished, one row for each
        ' yearly record from year 1 to Term.
        objDataTableInvestmentReturn2 = ds.Tables("InvestmentReturn2")

        For intYear = 1 To EbiInput_PinSup.Term
            ' Rows are added and then addressed by position from 0, so the table must be empty on
            ' entry.
            objDrInvestmentReturn = ds.Tables("InvestmentReturn2").NewRow()
            ds.Tables("InvestmentReturn2").Rows.Add(objDrInvestmentReturn)

            ' The year, age, premium and charge columns come straight from the rounded yearly
            ' record and do not depend on the scene.
            objDataTableInvestmentReturn2.Rows(intYear - 1)("Year") = arrEBIPackage(intYear - 1).Year
            objDataTableInvestmentReturn2.Rows(intYear - 1)("Age") = arrEBIPackage(intYear - 1).Age
            objDataTableInvestmentReturn2.Rows(intYear - 1)("AnnualPremium") = arrEBIPackage(intYear - 1).AnnualPremium
            objDataTableInvestmentReturn2.Rows(intYear - 1)("PremiumAllocationCharge") = arrEBIPackage(intYear - 1).PremiumAllocationCharge
            objDataTableInvestmentReturn2.Rows(intYear - 1)("PolicyAdminCharge") = arrEBIPackage(intYear - 1).PolicyAdminCharge
            objDataTableInvestmentReturn2.Rows(intYear - 1)("AmountForInvestment") = arrEBIPackage(intYear - 1).AmountAvailableForInvestment
            ' The Topup column is written as 0, matching the zero top-up used throughout the
            ' projection.
            objDataTableInvestmentReturn2.Rows(intYear - 1)("Topup") = 0
            ' Commission is taken from scene 1 and rounded. Both scenes' commission is computed
            ' identically, so using scene 1 does not change the figure.
            objDataTableInvestmentReturn2.Rows(intYear - 1)("Commission") = Math.Round(arrEBIPackage(intYear - 1).AgentCommisiondScene1)
            ' Columns ending in 6 take scene 2 values and columns ending in 10 take scene 1. Scene
            ' 1 is the path grown by MonthlyGrowth10 and charged through MortalityCharge6. So the
            ' column suffixes follow the growth factor, not the suffixes of the local variables.
            objDataTableInvestmentReturn2.Rows(intYear - 1)("MortalityCharge6") = arrEBIPackage(intYear - 1).MortalityChargeScene2
            objDataTableInvestmentReturn2.Rows(intYear - 1)("ServiceTax6") = arrEBIPackage(intYear - 1).Servicetax2
            ' The guarantee columns receive a literal 0. The yearly guarantee totals reach this
            ' table only through the FundBeforeFMC columns.
            objDataTableInvestmentReturn2.Rows(intYear - 1)("GuaranteeCharge6") = 0
            objDataTableInvestmentReturn2.Rows(intYear - 1)("FMC6") = arrEBIPackage(intYear - 1).FundManagementChargeScene2
            objDataTableInvestmentReturn2.Rows(intYear - 1)("FundBeforeFMC6") = arrEBIPackage(intYear - 1).FundBeforeFMCScene2
            objDataTableInvestmentReturn2.Rows(intYear - 1)("TotalCharge6") = arrEBIPackage(intYear - 1).TotalChargeScene2
            objDataTableInvestmentReturn2.Rows(intYear - 1)("FundValue6") = arrEBIPackage(intYear - 1).FundValueScene2
            objDataTableInvestmentReturn2.Rows(intYear - 1)("ATF6") = arrEBIPackage(intYear - 1).AdditionToFundScene2
            objDataTableInvestmentReturn2.Rows(intYear - 1)("SurrenderValue6") = arrEBIPackage(intYear - 1).SurrenderValueScene2
            objDataTableInvestmentReturn2.Rows(intYear - 1)("DeathBenefit6") = arrEBIPackage(intYear - 1).DeathBenefitScene2
            objDataTableInvestmentReturn2.Rows(intYear - 1)("MortalityCharge10") = arrEBIPackage(intYear - 1).MortalityChargeScene1
            objDataTableInvestmentReturn2.Rows(intYear - 1)("ServiceTax10") = arrEBIPackage(intYear - 1).Servicetax1
            objDataTableInvestmentReturn2.Rows(intYear - 1)("GuaranteeCharge10") = 0
            objDataTableInvestmentReturn2.Rows(intYear - 1)("FMC10") = arrEBIPackage(intYear - 1).FundManagementChargeScene1
            objDataTableInvestmentReturn2.Rows(intYear - 1)("FundBeforeFMC10") = arrEBIPackage(intYear - 1).FundBeforeFMCScene1
            objDataTableInvestmentReturn2.Rows(intYear - 1)("TotalCharge10") = arrEBIPackage(intYear - 1).TotalChargeScene1
            objDataTableInvestmentReturn2.Rows(intYear - 1)("FundValue10") = arrEBIPackage(intYear - 1).FundValueScene1
            objDataTableInvestmentReturn2.Rows(intYear - 1)("ATF10") = arrEBIPackage(intYear - 1).AdditionToFundScene1
            objDataTableInvestmentReturn2.Rows(intYear - 1)("SurrenderValue10") = arrEBIPackage(intYear - 1).SurrenderValueScene1
            objDataTableInvestmentReturn2.Rows(intYear - 1)("DeathBenefit10") = arrEBIPackage(intYear - 1).DeathBenefitScene1

        Next

        ' Only the local reference is cleared; the rows stay in ds.
        objDataTableInvestmentReturn2 = Nothing

        '--------------------------------------
        objDataTablePremiumSummary2 = ds.Tables("PremiumSummary2")
        ' The summary is written to row 0, so PremiumSummary2 must be empty on entry.
        objDrPremiumSummary2 = ds.Tables("PremiumSummary2").NewRow()
        ds.Tables("PremiumSummary2").Rows.Add(objDrPremiumSummary2)

        ' The service tax and cess are worked out from PinSup_Premium by the _Trad helpers and
        ' rounded to whole units.
        serviceTax = Math.Round(GetServiceTax_Trad(PinSup_Premium))
        eduCess = Math.Round(GetEducationCess_Trad(PinSup_Premium))

        ' ProductType, ProductName and the other text columns written here are fixed literals, not
        ' taken from the projection.
        objDataTablePremiumSummary2.Rows(0)("ProductType") = "ULIP"
        objDataTablePremiumSummary2.Rows(0)("ProductName") = "PINNACLE SUPER"
        ' StoryCode is AR when iTerm is 10 and AS otherwise. It reads iTerm, not
        ' EbiInput_PinSup.Term.
        If iTerm = 10 Then
            objDataTablePremiumSummary2.Rows(0)("StoryCode") = "AR"
        Else
            objDataTablePremiumSummary2.Rows(0)("StoryCode") = "AS"
        End If
        objDataTablePremiumSummary2.Rows(0)("StoryName") = "OBTERO Pru Retirement Benefit Solution"
        objDataTablePremiumSummary2.Rows(0)("ProductCode") = "U93"
        objDataTablePremiumSummary2.Rows(0)("ModeOfPayment") = "Yearly"
        ' AnnualPremium and DeathBenefit come from PinSup_Premium and PinSup_SumAssured, while
        ' Term and PremiumPaymentTerm come from EbiInput_PinSup.
        objDataTablePremiumSummary2.Rows(0)("AnnualPremium") = PinSup_Premium
        objDataTablePremiumSummary2.Rows(0)("Term") = EbiInput_PinSup.Term
        objDataTablePremiumSummary2.Rows(0)("DeathBenefit") = PinSup_SumAssured
        objDataTablePremiumSummary2.Rows(0)("PremiumPaymentTerm") = EbiInput_PinSup.PremiumPaymentTerm
        objDataTablePremiumSummary2.Rows(0)("SalesChannel") = EbiInput_PinSup.SalesChannel
        ' PortfolioStrategy, RGF, AnnuityOption and PensionFrequency are fixed literals, written
        ' the same whatever fund mix the projection used.
        objDataTablePremiumSummary2.Rows(0)("PortfolioStrategy") = "Fixed"
        objDataTablePremiumSummary2.Rows(0)("RGF") = False
        objDataTablePremiumSummary2.Rows(0)("AnnuityOption") = "Joint Life, Last Survivor with Return of Purchase Price"
        objDataTablePremiumSummary2.Rows(0)("PensionFrequency") = "Yearly"
        ' SpouseAge is intSpouseAge plus GSIP_term.
        objDataTablePremiumSummary2.Rows(0)("SpouseAge") = intSpouseAge + GSIP_term
        ' Reads a Windows Forms control directly, so this method has to run on the thread that
        ' owns that control.
        objDataTablePremiumSummary2.Rows(0)("ChildAge") = CmbChildEntryAge.Text

        ' Yield6 takes the scene 2 yield and Yield10 takes scene 1.
        objDataTablePremiumSummary2.Rows(0)("Yield6") = YieldOneYearBack2
        objDataTablePremiumSummary2.Rows(0)("Yield10") = YieldOneYearBack
        objDataTablePremiumSummary2.Rows(0)("AnnuityScene6") = IR2
        objDataTablePremiumSummary2.Rows(0)("AnnuityScene10") = IR1

        objDataTablePremiumSummary2 = Nothing
        '-------------------------------------------

        '--------------------------------------
        objDataTableFund1 = ds.Tables("Fund1")
        objDrFund1 = ds.Tables("Fund1").NewRow()
        ' Fund1 receives a single row, holding the High NAV B percentage only.
        ds.Tables("Fund1").Rows.Add(objDrFund1)

        ' The name is a fixed literal, and Value takes HighNAVBPCT as stored, a fraction such as
        ' 0.2, the same way the projection multiplies it into the premium.
        objDataTableFund1.Rows(0)("Name") = "Highest NAV Fund B"
        objDataTableFund1.Rows(0)("Value") = EbiInput_PinSup.HighNAVBPCT

        ' Only the local reference is cleared; the single Fund1 row stays in ds.
        objDataTableFund1 = Nothing


    End Sub

#End Region
#End Region
End Class
