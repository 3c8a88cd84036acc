Option Strict Off
Option Explicit On
Imports System
Imports iTextSharp.text
Imports iTextSharp.text.pdf
Imports System.Data
Imports System.Data.SqlClient
Imports System.Xml
Imports LAProducts.MapInvestment
Imports LAProducts.ReportingService
Imports Microsoft.VisualBasic.Financial
Imports LAProducts.Utility


Partial Public Class RetirementBenefit
    Inherits Product

    ''' <summary>
    ''' Projects a policy month by month over EbiInput_PinSup.Term years under two scenarios, then
    ''' renders the result. It first turns fixed annual fund charges into monthly rates. It then
    ''' splits each year's allocable premium across RGF5, RGF10, HighNAV, equity ("other funds") and
    ''' money-market buckets. Each month runs a charged track (Scene1/Scene2, with mortality, admin
    ''' fee and service tax) beside a "Yield" track that carries only the untaxed admin fee. Year
    ''' rows feed IRR yields and annuities. Everything is appended as XML to class-level builders,
    ''' read into a DataSet, written to a PDF and opened.
    ''' </summary>
    Private Sub EBI_Generate_Scenario_PINSUP()

        Dim dblMoneyMarketFMCPercent1, dblMoneyMarketFMCPercent2, dblMoneyMarketGuaranteePercent1, dblMoneyMarketGuaranteePercent2, dblMoneyMarketMonthlyFMC1 As Double
        Dim MonthNo As Integer
        Dim dblFundValueAtVesting10, dblFundValueAtVesting6 As Double
        Dim dblAnnuity10, dblAnnuity6 As Double
        Dim dblAgencyCommission2, dblAmountForInvestment1, dblAmountForInvestment2 As Double
        Dim dblRGF5IntPercentWithTax, dblTotalRGFPercentWithTax, dblMaxChargeRGF5Percentage As Double
        Dim dblEquityFMCPercent, dblCombinedFMCPercent, dblEquityGuaranteePercent, dblCombinedGuaranteePercent As Double
        Dim dblEquityMonthlyFMC, dblCombinedMonthlyFMC, dblEquityMonthlyGuarantee, dblCombinedMonthlyGuarantee, dblCombinedMonthlyCapApp As Double
        Dim dblMthRate_2_5_Int_B1, dblMthRate_2_5_Int_Per, dblRGF10IntPercent As Double
        Dim dblMoneyMarketMonthlyFMC2, dblMoneyMarketMonthlyGuarantee1, dblMoneyMarketMonthlyGuarantee2, dblMoneyMarketMonthlyCharge1, dblMoneyMarketMonthlyCharge2 As Double
        Dim dblMonthlyRateFor2_5_Interest, dblMonthlyRateFor10_Interest As Double
        Dim dblMoneyMarketAmountScene1, dblMoneyMarketAmountScene2 As Double
        Dim dblDeathBenefit1, dblDeathBenefit2 As Double
        Dim dblHighNAVCAmountScene1, dblHighNAVCAmountScene2 As Double
        Dim dblMediumEquityPercent, dblHighNAVFMCPercent, dblHighNAVGuaranteePercent, dblHighNAVMonthlyFMC, dblHighNAVMonthlyGuarantee, dblHighNAVTotalPercent, dblHighNAVMonthlyCharge As Double
        Dim dblHighEquityPercent, dblLowEquityPercent, dblOpportunityTotalPercent As Double
        Dim dblOpportunityGrowthAmountScene1, dblOpportunityGrowthAmountScene2 As Double
        Dim dblEquityTotalPercent, dblEquityTotalPercent2 As Double
        Dim dblRGF5IntPercent, dblTotalFees, dblPremiumAllocationChargeScene1, dblPremiumAllocationChargeScene2 As Double
        Dim dblRGF10LoyaltyAmountScene1, dblRGF10LoyaltyAmountScene2, dblRGF5LoyaltyAmountScene1, dblRGF5LoyaltyAmountScene2 As Double
        Dim dblRGFFMCPercent, dblRGFGuaranteePercent, dblRGFMonthlyFMC, dblRGFMonthlyGuarantee, dblRGFTotalPercent, dblRGFMonthlyCharge As Double
        Dim dblRGFBreakdown1, dblTaxServiceNA, dblServiceTaxMonthly, dblServicetaxPercentage, dblServiceTaxFactor, dblTotalRGF, dblTopup_Increase_DB, dblTotalRGFPercent As Double
        Dim dblEquityMonthlyCharge, dblCombinedMonthlyCharge, dblAdminChargesYield10 As Double
        Dim dsIllustrationData As DataSet
        ' One row per policy year, addressed as year − 1. With Term 0 both arrays come out empty
        ' and the loops below do nothing. The yield step after them would then index dblRates at
        ' −13, because ntYr is 1 and MonthNo 0 at that point, so Term must be at least 1.
        Dim EBIOutputPinsup(EbiInput_PinSup.Term - 1) As EBIOutputParameters
        ' Per-month rows: the first index is year − 1 and months sit at 1 to 12, so column 0 is
        ' never filled. Almost every monthly formula reads the previous month from here. Month 1
        ' of a later year reads (ntYr − 2, 12), and any other month reads (ntYr − 1, MonthNo − 1),
        ' so rows must be filled strictly in time order.
        Dim EbiOutputDetail(EbiInput_PinSup.Term - 1, 12) As EBIOutputParameters
        Dim dblCommissionTax, dblEquityWeightedFMC, dblEquityWeightedFMC2 As Double
        Dim ntYr As Integer
        Dim i As Integer
        Dim dblAdditionPercent As Double
        Dim objEbiParameter As New EBIParameters
        ' Columns: 0 year number, 1 RGF5, 2 RGF10, 3 HighNAV, 4 equity funds, 5 money market;
        ' column 6 is never written. dblGrowthAllocation holds amounts left after the taxed
        ' allocation charge and seeds both charged scenarios. dblGrowthAllocation2 holds amounts
        ' left after the untaxed charge and seeds the Yield track; its column 0 stays 0.
        Dim dblGrowthAllocation(EbiInput_PinSup.Term - 1, 6) As Double
        Dim dblGrowthAllocation2(EbiInput_PinSup.Term - 1, 6) As Double
        ' The upper bound Term × 12 gives Term × 12 + 1 slots. Slots 0 to Term × 12 − 1 receive
        ' each month's premium as a negative cash flow. The last slot receives the final Yield
        ' fund value just before IRR is called. For Term 10, slots 0–119 hold premiums and slot
        ' 120 holds the fund value.
        Dim dblRates(EbiInput_PinSup.Term * 12) As Double

        ' Running values start at zero. dblTopup_Increase_DB in particular carries the
        ' death-benefit top-up from one year to the next inside the yearly loop, so it must not be
        ' reset per year.
        dblTotalRGF = 0
        dblRGFBreakdown1 = 0
        dblTopup_Increase_DB = 0
        ' These two rates make dblTotalRGFPercent 0.0145. They feed the with-tax products and the
        ' two daily-compounded monthly interest rates worked out further down.
        dblRGF5IntPercent = 0.0135
        dblRGF10IntPercent = 0.001
        dblTotalRGFPercent = dblRGF5IntPercent + dblRGF10IntPercent
        ' Multiplier that puts service tax on a charge: 1.1236 when tax applies and 1 otherwise
        ' (set again in the block below). Scene1 allocation, mortality and RGF NAV charges are
        ' scaled by it. The yearly totals are divided by it again at year end, so the report shows
        ' those charges before tax.
        dblTaxServiceNA = 1.1236
        dblAdditionPercent = 0.02
        dblRGFGuaranteePercent = 0

        Dim dblMonthlyChargeNAV10Year, dblMonthlyChargeNAV5Year, dblCommission As Double
        Dim temprider As String
        Dim dblTotalRGFAllocation As Double
        Dim strReader As XmlDocument
        Dim dblYield10, dblYield6, dblPremiumAllocationCharge, dblcom1 As Double
        Dim dblCapitalRetentionAllocation1, dblCapitalRetentionAllocation2, dblCapitalRetentionAllocationYield1, dblCapitalRetentionAllocationYield2 As Double
        Dim dblMMLoyaltyUnits1, dblMMLoyaltyUnits2, dblMMLoyaltyYield1, dblMMLoyaltyYield2 As Double
        Dim dblMoneyMarketCapitalApp1, dblMoneyMarketCapitalApp2, dblMoneyMarketCapitalAppYield1, dblMoneyMarketCapitalAppYield2 As Double
        Dim dblMoneyMarketFund1, dblMoneyMarketFund2, dblMoneyMarketFundYield1, dblMoneyMarketFundYield2 As Double
        Dim dblMMGuaranteeCharge1, dblMMGuaranteeCharge2, dblMMGuaranteeChargeYield1, dblMMGuaranteeChargeYield2 As Double
        Dim dblMoneyMarketServiceTax1, dblMoneyMarketServiceTax2, dblMMTemp1, dblMMTemp2 As Double
        Dim dblHighNAVLoyaltyUnits1, dblHighNAVLoyaltyUnits2, dblHighNAVLoyaltyYield1, dblHighNAVLoyaltyYield2 As Double
        Dim dblHighNAVCapitalAppreciation1, dblHighNAVCapitalAppreciation2, dblHighNAVCapitalAppreciationYield1, dblHighNAVCapitalAppreciationYield2 As Double
        Dim dblHighNAVAInterestFundValue1, dblHighNAVAInterestFundValue2, dblHighNAVAInterestFundValueforYield1, dblHighNAVAInterestFundValueforYield2 As Double
        Dim dblHighNAVGuaranteeCharge1, dblHighNAVGuaranteeCharge2, dblHighNAVGuaranteeYield1, dblHighNAVGuaranteeYield2 As Double
        Dim dblHighNAVServiceTax1, dblHighNAVServiceTax2, dblHighNAVCapTemp1, dblHighNAVCapTemp2 As Double
        Dim dblOtherFundLoyaltyUnits1, dblOtherFundLoyaltyUnits2, dblOtherFundLoyaltyYield1, dblOtherFundLoyaltyYield2, dblOtherFundCapTemp1 As Double
        Dim dblOtherFundCapitalAppreciation1, dblOtherFundCapitalAppreciation2, dblOtherFundCapitalAppreciationYield1, dblOtherFundCapitalAppreciationYield2 As Double
        Dim StrOtherFunds1, StrOtherFunds2, StrOtherFundsYield1, StrOtherFundsYield2 As Double
        Dim dblOtherFundGuarantee1, dblOtherFundGuarantee2, dblOtherFundGuaranteeYield1, dblOtherFundGuaranteeYield2 As Double
        Dim dblOtherFundAmountInterest1, dblOtherFundAmountInterest2, dblOtherFundAmountInterest11, dblOtherFundAmountInterest22 As Double
        Dim intPerc As Double
        Dim dblLoyaltyUnitsScene1_RGF10, dblLoyaltyUnitsScene2_RGF10, dblLoyaltyUnitsYield1_RGF10, dblLoyaltyUnitsYield2_RGF10 As Double
        Dim dblRGF10FMC1, dblRGF10FMC2, dblRGF10FMCYield1, dblRGF10FMCYield2 As Double
        Dim dblRGF10FundValue1, dblRGF10FundValue2, dblRGFYieldScene1, dblRGFYieldScene2 As Double
        Dim dblRGF10GuaranteeCharge1, dblRGF10GuaranteeCharge2, dblRGF10GuaranteeYield1, dblRGF10GuaranteeYield2 As Double
        Dim dblRGF10CapitalAppreciationScene1, dblRGF10CapitalAppreciationScene2, dblRGFYieldCapitalApp1, dblRGFYieldCapitalApp2 As Double
        Dim dblLoyaltyUnits1, dblLoyaltyUnits2, dblRGFYieldLoyalty1, dblRGFYieldLoyalty2 As Double
        Dim dblGFCPAMC1, dblGFCPAMC2, dblFMCpcharge1, dblFMCpcharge2 As Double
        Dim dblRGF5FundValue1, dblRGF5FundValue2, dblRGF5FundValueForYield1, dblRGF5FundValueForYield2 As Double
        Dim dblGFCPMC1, dblGFCPMC2, dblGFCAMC1, dblGFCAMC2 As Double
        Dim dblRGF5CapitalAppreciationScene1, dblRGF5CapitalAppreciationScene2, dblFMCAMC1, dblFMCAMC2 As Double
        Dim Totalequitypercent As Double

        ' Both branches also write the factor into EbiInput_PinSup.ULIPTaxPercent, which the
        ' GetTax calls inside the monthly loop read, so this block has to run before the loop.
        ' dblServiceTaxMonthly gets the same value in either branch.
        If EbiInput_PinSup.ServiceTaxNotApplicable = False Then
            dblTaxServiceNA = 1.1236
            dblServiceTaxMonthly = 0.001124388
            EbiInput_PinSup.ULIPTaxPercent = dblTaxServiceNA
        Else
            dblTaxServiceNA = 1
            dblServiceTaxMonthly = 0.001124388
            EbiInput_PinSup.ULIPTaxPercent = 1
        End If

        ' With tax these come to 0.0135 × 1.1236 = 0.0151686 and 0.0145 × 1.1236 = 0.0162922.
        ' Without tax they equal the bare rates.
        dblRGF5IntPercentWithTax = dblRGF5IntPercent * dblTaxServiceNA
        dblTotalRGFPercentWithTax = dblTotalRGFPercent * dblTaxServiceNA
        dblMaxChargeRGF5Percentage = dblRGF5IntPercent

        ' Month-level working values start at zero. The loop assigns each of them before it reads
        ' them.
        dblAdminChargesYield10 = 0
        dblDeathBenefit1 = 0
        dblDeathBenefit2 = 0
        dblPremiumAllocationChargeScene1 = 0
        dblPremiumAllocationChargeScene2 = 0
        dblTotalFees = 0
        dblAmountForInvestment1 = 0
        dblAmountForInvestment2 = 0

        ' Tax share (0.1236, or 0 when tax does not apply). It charges service tax as a separate
        ' amount on HighNAV, money-market and equity charges and on mortality. RGF charges instead
        ' carry their tax inside them through dblServiceTaxFactor, and that tax is split back out
        ' later with 1 − 1/factor.
        dblServicetaxPercentage = 0.1236
        If EbiInput_PinSup.ServiceTaxNotApplicable = True Then
            dblServicetaxPercentage = 0
        End If
        ' 1.1236 or 1: the gross-up applied to RGF guarantee and FMC amounts. It moves together
        ' with dblTaxServiceNA from the same flag, so RGF charges and the other Scene1 charges
        ' carry the same tax.
        dblServiceTaxFactor = 1 + dblServicetaxPercentage

        ' Monthly growth factors: every scenario-1 amount grows by dblMthRate_2_5_Int_B1 and every
        ' scenario-2 amount by dblMthRate_2_5_Int_Per. The NAV lines in the monthly loop write the
        ' same two numbers as literals, so the growth assumption is held in both places.
        dblMthRate_2_5_Int_Per = 1.004867550565343
        dblMthRate_2_5_Int_B1 = 1.0079741404289038

        ' Annual rate to monthly by daily compounding over an average month: 1 − (1 −
        ' r/365)^(365/12). For r = 0.0135, r/365 ≈ 0.00003699 and the result is about 0.001124, a
        ' little under r/12 = 0.001125. Every fund charge below is converted with the same
        ' formula.
        dblMonthlyRateFor2_5_Interest = 1 - (1 - dblRGF5IntPercent / 365) ^ (365 / 12)
        dblMonthlyRateFor10_Interest = 1 - (1 - dblRGF10IntPercent / 365) ^ (365 / 12)

        dblAgencyCommission2 = 0
        dblLowEquityPercent = 0
        dblMediumEquityPercent = 0
        dblHighEquityPercent = 0
        dblOpportunityTotalPercent = 0
        dblRGFMonthlyGuarantee = 0
        dblRGFFMCPercent = 0
        dblRGFMonthlyFMC = 0
        dblRGFMonthlyCharge = 0
        dblRGFTotalPercent = 0

        ' NAV floors taken from the class's RGFFactor5 and RGFFactor10. They are applied only at
        ' month 12 of year 5 (five-year track) and month 12 of year 10 (ten-year track).
        dblMonthlyChargeNAV5Year = RGFFactor5
        dblMonthlyChargeNAV10Year = RGFFactor10

        dblEquityGuaranteePercent = 0
        dblEquityMonthlyGuarantee = 0
        dblEquityFMCPercent = 0
        dblEquityMonthlyFMC = 0
        dblCombinedMonthlyCapApp = 0
        dblHighNAVTotalPercent = 0
        dblHighNAVGuaranteePercent = 0
        dblHighNAVMonthlyGuarantee = 0
        dblHighNAVFMCPercent = 0
        dblHighNAVMonthlyFMC = 0
        dblHighNAVMonthlyCharge = 0

        'RGF charges
        dblRGFTotalPercent = EbiInput_PinSup.RGF5PCT + EbiInput_PinSup.RGF10PCT
        ' RGF rates apply only when some premium goes to RGF. Otherwise every RGF monthly rate
        ' stays 0 and the RGF NAV tracks grow by the growth factor alone. Example: guarantee
        ' 0.0025 + FMC 0.0125 = 0.015 a year gives a monthly charge of about 0.0012492. That is
        ' split 5/6 to FMC (≈ 0.0010410) and 1/6 to guarantee (≈ 0.0002082).
        If dblRGFTotalPercent > 0 Then
            ' Both RGF funds carry the same rates, so the weighted average is always 0.0025 (and
            ' 0.0125 for FMC on the next line) whatever the split. For example, RGF5 0.3 and RGF10
            ' 0.2 give (0.3 × 0.0025 + 0.2 × 0.0025) / 0.5 = 0.0025.
            dblRGFGuaranteePercent = (EbiInput_PinSup.RGF5PCT * 0.0025 + EbiInput_PinSup.RGF10PCT * 0.0025) / (EbiInput_PinSup.RGF5PCT + EbiInput_PinSup.RGF10PCT)
            dblRGFFMCPercent = (EbiInput_PinSup.RGF5PCT * 0.0125 + EbiInput_PinSup.RGF10PCT * 0.0125) / (EbiInput_PinSup.RGF5PCT + EbiInput_PinSup.RGF10PCT)
            ' Converts the combined annual rate to one monthly charge. The next two lines share
            ' that charge between FMC and guarantee in proportion to their annual rates, so the
            ' two parts always add up to the monthly charge.
            dblRGFMonthlyCharge = 1 - (1 - (dblRGFGuaranteePercent + dblRGFFMCPercent) / 365) ^ (365 / 12)
            dblRGFMonthlyFMC = dblRGFFMCPercent / (dblRGFGuaranteePercent + dblRGFFMCPercent) * dblRGFMonthlyCharge
            dblRGFMonthlyGuarantee = dblRGFGuaranteePercent / (dblRGFGuaranteePercent + dblRGFFMCPercent) * dblRGFMonthlyCharge
        End If

        'Equity charges
        dblEquityTotalPercent = 0
        ' The equity and combined rates start from zero here, so a branch below that sets only
        ' some of them leaves the rest at 0.
        dblEquityTotalPercent2 = 0
        dblCombinedFMCPercent = 0
        dblCombinedMonthlyFMC = 0
        dblEquityWeightedFMC = 0
        dblEquityWeightedFMC2 = 0
        dblTotalRGFAllocation = EbiInput_PinSup.RGF5PCT + EbiInput_PinSup.RGF10PCT
        ' Sums the seven equity allocation fields; the "2" set is summed on the next line. The
        ' weighted FMC is that sum × 0.0135, so dividing it back by the sum gives exactly 0.0135
        ' whenever the sum is not zero.
        dblEquityTotalPercent = EbiInput_PinSup.OpportunityPCT + EbiInput_PinSup.MultiCapGrowthPCT + EbiInput_PinSup.BluechipPCT + EbiInput_PinSup.MultiCapBalPCT + EbiInput_PinSup.IncomePCT + EbiInput_PinSup.DynamicPEPCT + EbiInput_PinSup.MaximizerPCT
        dblEquityTotalPercent2 = EbiInput_PinSup.OpportunityPCT2 + EbiInput_PinSup.MultiCapGrowthPCT2 + EbiInput_PinSup.BluechipPCT2 + EbiInput_PinSup.MultiCapBalPCT2 + EbiInput_PinSup.IncomePCT2 + EbiInput_PinSup.DynamicPEPCT2 + EbiInput_PinSup.MaximizerPCT2
        dblEquityWeightedFMC = (EbiInput_PinSup.OpportunityPCT + EbiInput_PinSup.MultiCapGrowthPCT + EbiInput_PinSup.BluechipPCT + EbiInput_PinSup.MultiCapBalPCT + EbiInput_PinSup.IncomePCT + EbiInput_PinSup.DynamicPEPCT + EbiInput_PinSup.MaximizerPCT) * 0.0135
        dblEquityWeightedFMC2 = (EbiInput_PinSup.OpportunityPCT2 + EbiInput_PinSup.MultiCapGrowthPCT2 + EbiInput_PinSup.BluechipPCT2 + EbiInput_PinSup.MultiCapBalPCT2 + EbiInput_PinSup.IncomePCT2 + EbiInput_PinSup.DynamicPEPCT2 + EbiInput_PinSup.MaximizerPCT2) * 0.0135
        ' With no equity allocation only the annual percent is set. dblEquityMonthlyFMC keeps its
        ' zero default, so the other-funds bucket is charged no FMC in that case, including any
        ' RGF5 value moved into it at year 6.
        If dblEquityTotalPercent = 0 Then
            dblEquityFMCPercent = 0.0135
        Else
            dblEquityFMCPercent = dblEquityWeightedFMC / dblEquityTotalPercent
            dblEquityGuaranteePercent = 0
            dblEquityMonthlyCharge = 1 - (1 - (dblEquityGuaranteePercent + dblEquityFMCPercent) / 365) ^ (365 / 12)
            dblEquityMonthlyFMC = dblEquityFMCPercent / (dblEquityGuaranteePercent + dblEquityFMCPercent) * dblEquityMonthlyCharge
            dblEquityMonthlyGuarantee = dblEquityGuaranteePercent / (dblEquityGuaranteePercent + dblEquityFMCPercent) * dblEquityMonthlyCharge
        End If
        If dblEquityTotalPercent + dblEquityTotalPercent2 = 0 Then
            dblCombinedFMCPercent = 0.0135
        Else
            ' Blends the "2"-set weighted FMC by the RGF share and the equity FMC by the equity
            ' share of RGF + equity. Example: RGF 0.4, equity 0.6 and weighted FMC2 0.00675 give
            ' 0.00675 × 0.4 + 0.0135 × 0.6 = 0.0108.
            dblCombinedFMCPercent = dblEquityWeightedFMC2 * (dblTotalRGFAllocation / (dblTotalRGFAllocation + dblEquityTotalPercent)) + dblEquityFMCPercent * (dblEquityTotalPercent / (dblTotalRGFAllocation + dblEquityTotalPercent))
            dblCombinedGuaranteePercent = 0
            dblCombinedMonthlyCharge = 1 - (1 - (dblCombinedGuaranteePercent + dblCombinedFMCPercent) / 365) ^ (365 / 12)
            dblCombinedMonthlyFMC = dblCombinedFMCPercent / (dblCombinedGuaranteePercent + dblCombinedFMCPercent) * dblCombinedMonthlyCharge
            dblCombinedMonthlyGuarantee = dblCombinedGuaranteePercent / (dblCombinedGuaranteePercent + dblCombinedFMCPercent) * dblCombinedMonthlyCharge
        End If

        'HighNAV charges
        dblHighNAVTotalPercent = EbiInput_PinSup.HighNAVAPCT + EbiInput_PinSup.HighNAVBPCT + EbiInput_PinSup.HighNAVCPCT
        ' Averages HighNAV rates by allocation: A and B carry FMC 0.0135, C carries 0.0125, and
        ' all three carry guarantee 0.005. Example: A 0.3 and C 0.2 give FMC (0.00405 + 0.0025) /
        ' 0.5 = 0.0131 and guarantee 0.005.
        If dblHighNAVTotalPercent > 0 Then
            dblHighNAVFMCPercent = (EbiInput_PinSup.HighNAVAPCT * 0.0135 + EbiInput_PinSup.HighNAVBPCT * 0.0135 + EbiInput_PinSup.HighNAVCPCT * 0.0125) / dblHighNAVTotalPercent
            dblHighNAVGuaranteePercent = (EbiInput_PinSup.HighNAVAPCT * 0.005 + EbiInput_PinSup.HighNAVBPCT * 0.005 + EbiInput_PinSup.HighNAVCPCT * 0.005) / dblHighNAVTotalPercent
        End If
        ' Monthly HighNAV charge from the two annual rates. The example's 0.0131 + 0.005 = 0.0181
        ' a year gives about 0.001507 a month.
        dblHighNAVMonthlyCharge = 1 - (1 - (dblHighNAVGuaranteePercent + dblHighNAVFMCPercent) / 365) ^ (365 / 12)
        ' Without HighNAV allocation both annual rates stay 0, the monthly charge is 0, and the
        ' split would be 0 / 0. This check leaves the monthly FMC and guarantee at 0 instead.
        If dblHighNAVMonthlyCharge > 0 Then
            dblHighNAVMonthlyFMC = dblHighNAVFMCPercent / (dblHighNAVFMCPercent + dblHighNAVGuaranteePercent) * dblHighNAVMonthlyCharge
            dblHighNAVMonthlyGuarantee = dblHighNAVGuaranteePercent / (dblHighNAVFMCPercent + dblHighNAVGuaranteePercent) * dblHighNAVMonthlyCharge
        End If

        'Money Market charges
        If EbiInput_PinSup.MoneyMarketPCT > 0 Then
            dblMoneyMarketFMCPercent1 = 0.0075
            dblMoneyMarketGuaranteePercent1 = 0
        End If
        ' Money market has FMC 0.0075 only when MoneyMarketPCT is positive, and never a guarantee,
        ' so its whole monthly charge (about 0.000625) is FMC. With no money-market allocation the
        ' guard below leaves the monthly FMC at 0. The block is repeated for the "2" set, but the
        ' monthly loop charges both scenarios with dblMoneyMarketMonthlyFMC1.
        dblMoneyMarketMonthlyCharge1 = 1 - (1 - (dblMoneyMarketGuaranteePercent1 + dblMoneyMarketFMCPercent1) / 365) ^ (365 / 12)
        If dblMoneyMarketMonthlyCharge1 > 0 Then
            dblMoneyMarketMonthlyFMC1 = dblMoneyMarketFMCPercent1 / (dblMoneyMarketFMCPercent1 + dblMoneyMarketGuaranteePercent1) * dblMoneyMarketMonthlyCharge1
            dblMoneyMarketMonthlyGuarantee1 = dblMoneyMarketGuaranteePercent1 / (dblMoneyMarketFMCPercent1 + dblMoneyMarketGuaranteePercent1) * dblMoneyMarketMonthlyCharge1
        End If
        If EbiInput_PinSup.MoneyMarketPCT > 0 Then
            dblMoneyMarketFMCPercent2 = 0.0075
            dblMoneyMarketGuaranteePercent2 = 0
        End If
        dblMoneyMarketMonthlyCharge2 = 1 - (1 - (dblMoneyMarketGuaranteePercent2 + dblMoneyMarketFMCPercent2) / 365) ^ (365 / 12)
        If dblMoneyMarketMonthlyCharge2 > 0 Then
            dblMoneyMarketMonthlyFMC2 = dblMoneyMarketFMCPercent2 / (dblMoneyMarketFMCPercent2 + dblMoneyMarketGuaranteePercent1) * dblMoneyMarketMonthlyCharge2
            dblMoneyMarketMonthlyGuarantee2 = dblMoneyMarketGuaranteePercent2 / (dblMoneyMarketFMCPercent2 + dblMoneyMarketGuaranteePercent1) * dblMoneyMarketMonthlyCharge2
        End If

        dblRGF5LoyaltyAmountScene1 = 0
        dblRGF10LoyaltyAmountScene1 = 0
        dblHighNAVCAmountScene1 = 0
        dblOpportunityGrowthAmountScene1 = 0
        dblMoneyMarketAmountScene1 = 0
        dblRGF5LoyaltyAmountScene2 = 0
        dblRGF10LoyaltyAmountScene2 = 0
        dblHighNAVCAmountScene2 = 0
        dblOpportunityGrowthAmountScene2 = 0
        dblMoneyMarketAmountScene2 = 0
        ArrangeFunds()

        Try
            ' First pass: fixes each year's premium share per bucket before any monthly
            ' projection, because the monthly loop reads these tables directly.
            dblPremiumAllocationCharge = 0

            'Logic for allocation
            For ntYr = 1 To EbiInput_PinSup.Term

                ' Column 0 records the year number; the projection reads only columns 1–5.
                dblGrowthAllocation(ntYr - 1, 0) = ntYr
                ' The yearly allocation rate is treated as a fraction of premium. Scene1 amounts
                ' keep 1 − rate × dblTaxServiceNA of ModalPremium, and Yield amounts keep 1 −
                ' rate.
                dblPremiumAllocationCharge = objEbiParameter.GetPremiumAllocationChargesForPINSUP(EbiInput_PinSup.ModalPremium, ntYr, EbiInput_PinSup.PremiumPaymentTerm)
                ' RGF funds are funded from year 1 only; later years put 0 here. Example:
                ' ModalPremium 100,000, RGF5PCT 0.2, rate 0.05 and factor 1.1236 give 0.2 × (1 −
                ' 0.05618) × 100,000 = 18,876.4. The untaxed line gives 0.2 × 0.95 × 100,000 =
                ' 19,000.
                If ntYr > 1 Then
                    dblRGF5LoyaltyAmountScene1 = 0
                    dblRGF5LoyaltyAmountScene2 = 0
                Else
                    dblRGF5LoyaltyAmountScene1 = EbiInput_PinSup.RGF5PCT * (1 - (dblPremiumAllocationCharge * dblTaxServiceNA)) * EbiInput_PinSup.ModalPremium
                    dblRGF5LoyaltyAmountScene2 = EbiInput_PinSup.RGF5PCT * (1 - (dblPremiumAllocationCharge)) * EbiInput_PinSup.ModalPremium
                End If

                ' Stored per year so month 1 of year 1 can seed RGF5 from column 1; later years
                ' hold 0 here.
                dblGrowthAllocation(ntYr - 1, 1) = dblRGF5LoyaltyAmountScene1
                dblGrowthAllocation2(ntYr - 1, 1) = dblRGF5LoyaltyAmountScene2
                If ntYr > 1 Then
                    dblRGF10LoyaltyAmountScene1 = 0
                    dblRGF10LoyaltyAmountScene2 = 0
                Else
                    dblRGF10LoyaltyAmountScene1 = EbiInput_PinSup.RGF10PCT * (1 - (dblPremiumAllocationCharge * dblTaxServiceNA)) * EbiInput_PinSup.ModalPremium
                    dblRGF10LoyaltyAmountScene2 = EbiInput_PinSup.RGF10PCT * (1 - (dblPremiumAllocationCharge)) * EbiInput_PinSup.ModalPremium
                End If

                dblGrowthAllocation(ntYr - 1, 2) = dblRGF10LoyaltyAmountScene1
                dblGrowthAllocation2(ntYr - 1, 2) = dblRGF10LoyaltyAmountScene2
                ' HighNAV, equity and money market receive a share every year up to
                ' PremiumPaymentTerm and nothing after it. The amount is the full year's
                ' ModalPremium share, and the monthly loop adds it to the bucket once, in month 1.
                If ntYr > EbiInput_PinSup.PremiumPaymentTerm Then
                    dblHighNAVCAmountScene1 = 0
                    dblHighNAVCAmountScene2 = 0
                Else
                    dblHighNAVCAmountScene1 = (EbiInput_PinSup.HighNAVAPCT + EbiInput_PinSup.HighNAVBPCT + EbiInput_PinSup.HighNAVCPCT) * ((EbiInput_PinSup.ModalPremium) * (1 - (dblPremiumAllocationCharge * dblTaxServiceNA)))
                    dblHighNAVCAmountScene2 = (EbiInput_PinSup.HighNAVAPCT + EbiInput_PinSup.HighNAVBPCT + EbiInput_PinSup.HighNAVCPCT) * ((EbiInput_PinSup.ModalPremium) * (1 - (dblPremiumAllocationCharge)))
                End If

                dblGrowthAllocation(ntYr - 1, 3) = dblHighNAVCAmountScene1
                dblGrowthAllocation2(ntYr - 1, 3) = dblHighNAVCAmountScene2
                If ntYr > EbiInput_PinSup.PremiumPaymentTerm Then
                    dblOpportunityGrowthAmountScene1 = 0
                    dblOpportunityGrowthAmountScene2 = 0
                Else
                    ' The equity share uses the same seven allocation fields that set the equity
                    ' FMC rate.
                    dblOpportunityGrowthAmountScene1 = (EbiInput_PinSup.OpportunityPCT + EbiInput_PinSup.MultiCapGrowthPCT + EbiInput_PinSup.BluechipPCT + EbiInput_PinSup.MultiCapBalPCT + EbiInput_PinSup.IncomePCT + EbiInput_PinSup.DynamicPEPCT + EbiInput_PinSup.MaximizerPCT) * ((EbiInput_PinSup.ModalPremium) * (1 - (dblPremiumAllocationCharge * dblTaxServiceNA)))
                    dblOpportunityGrowthAmountScene2 = (EbiInput_PinSup.OpportunityPCT + EbiInput_PinSup.MultiCapGrowthPCT + EbiInput_PinSup.BluechipPCT + EbiInput_PinSup.MultiCapBalPCT + EbiInput_PinSup.IncomePCT + EbiInput_PinSup.DynamicPEPCT + EbiInput_PinSup.MaximizerPCT) * ((EbiInput_PinSup.ModalPremium) * (1 - (dblPremiumAllocationCharge)))
                End If

                dblOpportunityGrowthAmountScene1 = dblOpportunityGrowthAmountScene1 + 0
                dblOpportunityGrowthAmountScene2 = dblOpportunityGrowthAmountScene2 + 0
                dblGrowthAllocation(ntYr - 1, 4) = dblOpportunityGrowthAmountScene1
                dblGrowthAllocation2(ntYr - 1, 4) = dblOpportunityGrowthAmountScene2
                If ntYr > EbiInput_PinSup.PremiumPaymentTerm Then
                    dblMoneyMarketAmountScene1 = 0
                    dblMoneyMarketAmountScene2 = 0
                Else
                    ' Money-market share. A zero MoneyMarketPCT gives 0 here, so that bucket stays
                    ' empty all term.
                    dblMoneyMarketAmountScene1 = EbiInput_PinSup.MoneyMarketPCT * ((EbiInput_PinSup.ModalPremium) * (1 - (dblPremiumAllocationCharge * dblTaxServiceNA)))
                    dblMoneyMarketAmountScene2 = EbiInput_PinSup.MoneyMarketPCT * ((EbiInput_PinSup.ModalPremium) * (1 - (dblPremiumAllocationCharge)))
                End If

                dblMoneyMarketAmountScene1 = dblMoneyMarketAmountScene1 + 0
                dblMoneyMarketAmountScene2 = dblMoneyMarketAmountScene2 + 0
                dblGrowthAllocation(ntYr - 1, 5) = dblMoneyMarketAmountScene1
                dblGrowthAllocation2(ntYr - 1, 5) = dblMoneyMarketAmountScene2
            Next

            ' Second pass: builds one yearly row and twelve monthly rows per year, in order,
            ' because each month reads the month before.
            For ntYr = 1 To EbiInput_PinSup.Term
                ' A fresh row each year; the yearly totals further down are accumulated into it
                ' with += across the 12 months.
                EBIOutputPinsup(ntYr - 1) = New EBIOutputParameters
                EBIOutputPinsup(ntYr - 1).Year = ntYr
                ' Entry age counts as year 1, so age 35 gives 35 in year 1 and 44 in year 10. The
                ' mortality call uses this age for every month of the year.
                EBIOutputPinsup(ntYr - 1).Age = ntYr + EbiInput_PinSup.Age - 1

                ' Top-up and SA option are fixed at 0 here, so dblTopup_Increase_DB stays 0 and
                ' every top-up term below adds nothing.
                EBIOutputPinsup(ntYr - 1).TopUp = 0
                EBIOutputPinsup(ntYr - 1).SAOption = 0

                If ntYr = 1 Then
                    ' Year 1 takes SAOption as it is. Later years keep the previous value while
                    ' SAOption is 0, so a non-zero value would raise the death-benefit base from
                    ' that year onward.
                    dblTopup_Increase_DB = EBIOutputPinsup(ntYr - 1).SAOption
                Else
                    If Double.Parse(EBIOutputPinsup(ntYr - 1).SAOption) = 0 Then
                        dblTopup_Increase_DB = dblTopup_Increase_DB
                    Else
                        dblTopup_Increase_DB = EBIOutputPinsup(ntYr - 1).SAOption
                    End If
                End If

                'Calculation for 12 months

                For MonthNo = 1 To 12

                    ' Month rows are created here. Month 1 of year 1 starts from the allocation
                    ' tables, month 1 of a later year reads month 12 of the year before, and other
                    ' months read MonthNo − 1 of the same year. Every bucket below repeats this
                    ' three-way branch.
                    EbiOutputDetail(ntYr - 1, MonthNo) = New EBIOutputParameters
                    ' After the paying term the month's premium is 0.
                    If ntYr > EbiInput_PinSup.PremiumPaymentTerm Then
                        EbiOutputDetail(ntYr - 1, MonthNo).AnnualPremium = 0
                    Else
                        ' GetAnnualPremium is keyed by upper-cased frequency text, year and month.
                        ' All 12 months run for every frequency, so whatever it returns for a
                        ' month is treated as paid in that month.
                        EbiOutputDetail(ntYr - 1, MonthNo).AnnualPremium = EBIParameters.GetAnnualPremium(EbiInput_PinSup.PremiumPaymentFrequencyDesc.ToUpper(), ntYr, MonthNo, EbiInput_PinSup.ModalPremium)
                    End If

                    ' Top-up is credited in month 1 only.
                    If (MonthNo = 1) Then
                        EbiOutputDetail(ntYr - 1, MonthNo).TopUp = EBIOutputPinsup(ntYr - 1).TopUp
                    Else
                        EbiOutputDetail(ntYr - 1, MonthNo).TopUp = 0
                    End If


                    'Agency commission
                    If EbiInput_PinSup.PremiumPaymentTerm = 1 Then
                        ' Order matters. A paying term of 1 is tested first, so it gets 0.02 even
                        ' in year 1 for every channel. Otherwise year 1 pays 0.08 for "Agency" and
                        ' 0.12 for the four listed channels, and every other case pays 0.02.
                        ' Channel text must match exactly, including case.
                        dblcom1 = 0.02
                    ElseIf EbiInput_PinSup.SalesChannel = "Agency" And ntYr = 1 Then
                        dblcom1 = 0.08
                    ElseIf (EbiInput_PinSup.SalesChannel = "OBTERO Bank" Or EbiInput_PinSup.SalesChannel = "Brokers" Or EbiInput_PinSup.SalesChannel = "Obritia Capital" Or EbiInput_PinSup.SalesChannel = "CA and Brokers") And ntYr = 1 Then
                        dblcom1 = 0.12
                    Else
                        dblcom1 = 0.02
                    End If

                    ' "Proprietary" pays nothing, and years past the paying term pay nothing.
                    ' Years 1–5 pay premium × rate + top-up × 0.02. Years 6 onward inside the
                    ' paying term take neither branch and keep whatever the new
                    ' EBIOutputParameters holds. Example: a 10,000 month in year 1 through
                    ' "Agency" gives 800.
                    If EbiInput_PinSup.SalesChannel = "Proprietary" Then
                        EbiOutputDetail(ntYr - 1, MonthNo).AgentCommisiondScene1 = 0
                        EbiOutputDetail(ntYr - 1, MonthNo).AgentCommisiondScene2 = 0
                    Else
                        If ntYr > EbiInput_PinSup.PremiumPaymentTerm Then
                            EbiOutputDetail(ntYr - 1, MonthNo).AgentCommisiondScene1 = 0
                            EbiOutputDetail(ntYr - 1, MonthNo).AgentCommisiondScene2 = 0
                        ElseIf ntYr < 6 Then
                            ' Commission reads the month's premium and top-up already stored on
                            ' this row, so those two must be set before this point.
                            EbiOutputDetail(ntYr - 1, MonthNo).AgentCommisiondScene1 = (EbiOutputDetail(ntYr - 1, MonthNo).AnnualPremium * dblcom1) + (EbiOutputDetail(ntYr - 1, MonthNo).TopUp * 0.02)
                            EbiOutputDetail(ntYr - 1, MonthNo).AgentCommisiondScene2 = (EbiOutputDetail(ntYr - 1, MonthNo).AnnualPremium * dblcom1) + (EbiOutputDetail(ntYr - 1, MonthNo).TopUp * 0.02)
                        End If
                    End If

                    ' Top-up commission (2% of top-up) is folded into the allocation charge on the
                    ' following lines; with TopUp 0 it stays 0.
                    dblAgencyCommission2 = 0
                    If EbiOutputDetail(ntYr - 1, MonthNo).TopUp <> 0 Then
                        dblAgencyCommission2 = EbiOutputDetail(ntYr - 1, MonthNo).TopUp * (0.02)
                    End If

                    ' Recomputed per month with that month's premium, whereas the allocation
                    ' tables used ModalPremium. The charge is premium × rate + top-up commission;
                    ' for example 10,000 × 0.05 = 500. Scene1 and Scene2 charges are identical.
                    ' The stored value is what GetTax returns for it with ULIPTaxPercent, and the
                    ' year-end step divides the yearly total by dblTaxServiceNA.
                    dblPremiumAllocationCharge = objEbiParameter.GetPremiumAllocationChargesForPINSUP(EbiOutputDetail(ntYr - 1, MonthNo).AnnualPremium, ntYr, EbiInput_PinSup.PremiumPaymentTerm)
                    dblPremiumAllocationChargeScene1 = (EbiOutputDetail(ntYr - 1, MonthNo).AnnualPremium * dblPremiumAllocationCharge) + dblAgencyCommission2
                    dblPremiumAllocationChargeScene2 = (EbiOutputDetail(ntYr - 1, MonthNo).AnnualPremium * dblPremiumAllocationCharge) + dblAgencyCommission2
                    EbiOutputDetail(ntYr - 1, MonthNo).PremiumAllocationCharge = dblPremiumAllocationChargeScene1
                    EbiOutputDetail(ntYr - 1, MonthNo).PremiumAllocationCharge = objEbiParameter.GetTax(dblPremiumAllocationChargeScene1, EbiInput_PinSup.ULIPTaxPercent)


                    ' The row's amount is built from the stored (taxed) charge. In year 1 month 1
                    ' it is the sole divisor of every bucket's deduction share, so a zero there
                    ' makes those shares non-finite, since Double division does not throw.
                    EbiOutputDetail(ntYr - 1, MonthNo).AmountAvailableForInvestment = objEbiParameter.GetAmountAvailableForInvestment_PINSUP(EbiOutputDetail(ntYr - 1, MonthNo).AnnualPremium, EbiOutputDetail(ntYr - 1, MonthNo).PremiumAllocationCharge) + EbiOutputDetail(ntYr - 1, MonthNo).TopUp
                    ' Both use the untaxed charge and are therefore equal. The Yield track divides
                    ' by dblAmountForInvestment2 throughout.
                    dblAmountForInvestment1 = objEbiParameter.GetAmountAvailableForInvestment_PINSUP(EbiOutputDetail(ntYr - 1, MonthNo).AnnualPremium, dblPremiumAllocationChargeScene1) + EbiOutputDetail(ntYr - 1, MonthNo).TopUp
                    dblAmountForInvestment2 = objEbiParameter.GetAmountAvailableForInvestment_PINSUP(EbiOutputDetail(ntYr - 1, MonthNo).AnnualPremium, dblPremiumAllocationChargeScene2) + EbiOutputDetail(ntYr - 1, MonthNo).TopUp

                    ' Admin fee rate by year and paying term. Years 1–5 take 0.0025 for a 5-year
                    ' term and 0.0012 otherwise. Later years take 0.001 for a 5-year term and 0
                    ' otherwise.
                    intPerc = 0
                    If ntYr <= 5 Then
                        If EbiInput_PinSup.PremiumPaymentTerm = 5 Then
                            intPerc = 0.0025
                        Else
                            intPerc = 0.0012
                        End If
                    Else
                        If EbiInput_PinSup.PremiumPaymentTerm = 5 Then
                            intPerc = 0.001
                        Else
                            intPerc = 0
                        End If
                    End If
                    ' Charged every month and capped at 500. Example: PremiumAmount 100,000 with a
                    ' 5-year term gives 250 in year 3 and 100 in year 7, while 500,000 in year 1
                    ' would give 1,250, capped to 500. dblTotalFees stays untaxed for the Yield
                    ' track, and PolicyAdminCharge holds GetTax's result for the charged track.
                    dblTotalFees = Math.Min(EbiInput_PinSup.PremiumAmount * intPerc, 500)
                    EbiOutputDetail(ntYr - 1, MonthNo).PolicyAdminCharge = dblTotalFees
                    EbiOutputDetail(ntYr - 1, MonthNo).PolicyAdminCharge = objEbiParameter.GetTax(dblTotalFees, EbiInput_PinSup.ULIPTaxPercent)

                    ' Sum at risk for the mortality call. A 5-year paying term uses the full
                    ' DeathBenefit. Any other term reduces it by last month's fund value and this
                    ' month's investable amount, and adds the admin charge back. Example:
                    ' 1,000,000 − 300,000 − 8,000 + 100 = 692,100.
                    If ntYr = 1 And MonthNo = 1 Then
                        If EbiInput_PinSup.PremiumPaymentTerm = 5 Then
                            dblDeathBenefit1 = EbiInput_PinSup.DeathBenefit + dblTopup_Increase_DB
                            dblDeathBenefit2 = EbiInput_PinSup.DeathBenefit + dblTopup_Increase_DB
                        Else
                            ' Year 1 month 1 has no earlier fund, so only this month's investable
                            ' amount and admin charge adjust the sum at risk.
                            dblDeathBenefit1 = EbiInput_PinSup.DeathBenefit + dblTopup_Increase_DB - EbiOutputDetail(ntYr - 1, MonthNo).AmountAvailableForInvestment + EbiOutputDetail(ntYr - 1, MonthNo).PolicyAdminCharge
                            dblDeathBenefit2 = EbiInput_PinSup.DeathBenefit + dblTopup_Increase_DB - EbiOutputDetail(ntYr - 1, MonthNo).AmountAvailableForInvestment + EbiOutputDetail(ntYr - 1, MonthNo).PolicyAdminCharge
                        End If
                    Else
                        If MonthNo = 1 Then
                            If EbiInput_PinSup.PremiumPaymentTerm = 5 Then
                                dblDeathBenefit1 = EbiInput_PinSup.DeathBenefit + dblTopup_Increase_DB
                                dblDeathBenefit2 = EbiInput_PinSup.DeathBenefit + dblTopup_Increase_DB
                            Else
                                ' Month 1 of a later year takes the fund value at month 12 of the
                                ' year before.
                                dblDeathBenefit1 = EbiInput_PinSup.DeathBenefit + dblTopup_Increase_DB - EbiOutputDetail(ntYr - 2, 12).FundValueScene1 - EbiOutputDetail(ntYr - 1, MonthNo).AmountAvailableForInvestment + EbiOutputDetail(ntYr - 1, MonthNo).PolicyAdminCharge
                                dblDeathBenefit2 = EbiInput_PinSup.DeathBenefit + dblTopup_Increase_DB - EbiOutputDetail(ntYr - 2, 12).FundValueScene2 - EbiOutputDetail(ntYr - 1, MonthNo).AmountAvailableForInvestment + EbiOutputDetail(ntYr - 1, MonthNo).PolicyAdminCharge
                            End If
                        Else
                            If EbiInput_PinSup.PremiumPaymentTerm = 5 Then
                                dblDeathBenefit1 = EbiInput_PinSup.DeathBenefit + dblTopup_Increase_DB
                                dblDeathBenefit2 = EbiInput_PinSup.DeathBenefit + dblTopup_Increase_DB
                            Else
                                ' Months 2–12 take the previous month of the same year.
                                dblDeathBenefit1 = EbiInput_PinSup.DeathBenefit + dblTopup_Increase_DB - EbiOutputDetail(ntYr - 1, MonthNo - 1).FundValueScene1 - EbiOutputDetail(ntYr - 1, MonthNo).AmountAvailableForInvestment + EbiOutputDetail(ntYr - 1, MonthNo).PolicyAdminCharge
                                dblDeathBenefit2 = EbiInput_PinSup.DeathBenefit + dblTopup_Increase_DB - EbiOutputDetail(ntYr - 1, MonthNo - 1).FundValueScene2 - EbiOutputDetail(ntYr - 1, MonthNo).AmountAvailableForInvestment + EbiOutputDetail(ntYr - 1, MonthNo).PolicyAdminCharge
                            End If
                        End If
                    End If

                    ' The sum at risk is passed to GetMortalityCharges_PINSUP with age and gender,
                    ' and the variable is reused to hold the returned charge, floored at 0.
                    ' Servicetax later multiplies this untaxed charge by dblServicetaxPercentage.
                    dblDeathBenefit1 = Math.Max(objEbiParameter.GetMortalityCharges_PINSUP(EbiInput_PinSup.DeathBenefit, EBIOutputPinsup(ntYr - 1).Age, EbiInput_PinSup.GenderID, dblDeathBenefit1), 0)
                    ' Scene2 runs the same call on its own sum at risk, which differs from Scene1
                    ' once the two fund values part.
                    dblDeathBenefit2 = Math.Max(objEbiParameter.GetMortalityCharges_PINSUP(EbiInput_PinSup.DeathBenefit, EBIOutputPinsup(ntYr - 1).Age, EbiInput_PinSup.GenderID, dblDeathBenefit2), 0)


                    ' Stored mortality includes tax. The deduction shares and monthly charges
                    ' below use these taxed amounts, and the year-end step divides the yearly
                    ' total by dblTaxServiceNA.
                    EbiOutputDetail(ntYr - 1, MonthNo).MortalityChargeScene1 = dblDeathBenefit1 * dblTaxServiceNA
                    EbiOutputDetail(ntYr - 1, MonthNo).MortalityChargeScene2 = dblDeathBenefit2 * dblTaxServiceNA

                    ' Cleared every month so a branch that does not run leaves 0 rather than the
                    ' previous month's value.
                    dblLoyaltyUnits1 = 0
                    dblLoyaltyUnits2 = 0
                    dblGFCPMC1 = 0
                    dblGFCPMC2 = 0
                    dblGFCPAMC1 = 0
                    dblGFCPAMC2 = 0
                    dblRGF5FundValue1 = 0
                    dblRGF5FundValue2 = 0
                    dblRGF5CapitalAppreciationScene1 = 0
                    dblRGF5CapitalAppreciationScene2 = 0
                    dblRGFYieldLoyalty1 = 0
                    dblRGFYieldLoyalty2 = 0
                    dblGFCAMC1 = 0
                    dblGFCAMC2 = 0
                    dblFMCpcharge1 = 0
                    dblFMCpcharge2 = 0
                    dblRGF5FundValueForYield1 = 0
                    dblRGF5FundValueForYield2 = 0
                    dblFMCAMC1 = 0
                    dblFMCAMC2 = 0

                    'RGF5
                    If ntYr <= 5 Then
                        ' RGF5 lives only in years 1–5. Its "loyalty" amount is this fund's
                        ' pro-rata share of the month's deductions: fund value × (mortality +
                        ' admin) / (investable amount + total fund value). Example: RGF5 20,000
                        ' within a total of 100,000, no new premium and charges of 500 give 20,000
                        ' × 500 / 100,000 = 100 taken from RGF5.
                        If ntYr = 1 And MonthNo = 1 Then
                            dblLoyaltyUnits1 = dblGrowthAllocation(ntYr - 1, 1) * (EbiOutputDetail(ntYr - 1, MonthNo).MortalityChargeScene1 + EbiOutputDetail(ntYr - 1, MonthNo).PolicyAdminCharge) / EbiOutputDetail(ntYr - 1, MonthNo).AmountAvailableForInvestment
                            dblLoyaltyUnits2 = dblGrowthAllocation(ntYr - 1, 1) * (EbiOutputDetail(ntYr - 1, MonthNo).MortalityChargeScene2 + EbiOutputDetail(ntYr - 1, MonthNo).PolicyAdminCharge) / EbiOutputDetail(ntYr - 1, MonthNo).AmountAvailableForInvestment
                            ' The Yield track deducts only the untaxed admin fee. Both Yield lines
                            ' start from dblGrowthAllocation2 and dblAmountForInvestment2, so the
                            ' two Yield scenarios begin equal and part only through their growth
                            ' factors.
                            dblRGFYieldLoyalty1 = dblGrowthAllocation2(ntYr - 1, 1) * dblTotalFees / dblAmountForInvestment2
                            dblRGFYieldLoyalty2 = dblGrowthAllocation2(ntYr - 1, 1) * dblTotalFees / dblAmountForInvestment2

                        ElseIf MonthNo = 1 Then
                            ' Month 1 of a later year: the share is taken against month 12 of the
                            ' previous year plus this month's investable amount.
                            dblLoyaltyUnits1 = EbiOutputDetail(ntYr - 2, 12).RGF5FV1 * (EbiOutputDetail(ntYr - 1, MonthNo).MortalityChargeScene1 + EbiOutputDetail(ntYr - 1, MonthNo).PolicyAdminCharge) / (EbiOutputDetail(ntYr - 1, MonthNo).AmountAvailableForInvestment + EbiOutputDetail(ntYr - 2, 12).FundValueScene1)
                            dblLoyaltyUnits2 = EbiOutputDetail(ntYr - 2, 12).RGF5FV2 * (EbiOutputDetail(ntYr - 1, MonthNo).MortalityChargeScene2 + EbiOutputDetail(ntYr - 1, MonthNo).PolicyAdminCharge) / (EbiOutputDetail(ntYr - 1, MonthNo).AmountAvailableForInvestment + EbiOutputDetail(ntYr - 2, 12).FundValueScene2)
                            dblRGFYieldLoyalty1 = EbiOutputDetail(ntYr - 2, 12).RGF5FVYLD1 * dblTotalFees / (dblAmountForInvestment2 + EbiOutputDetail(ntYr - 2, 12).FundValueForYieldScene1)
                            dblRGFYieldLoyalty2 = EbiOutputDetail(ntYr - 2, 12).RGF5FVYLD2 * dblTotalFees / (dblAmountForInvestment2 + EbiOutputDetail(ntYr - 2, 12).FundValueForYieldScene2)

                        Else
                            dblLoyaltyUnits1 = EbiOutputDetail(ntYr - 1, MonthNo - 1).RGF5FV1 * (EbiOutputDetail(ntYr - 1, MonthNo).MortalityChargeScene1 + EbiOutputDetail(ntYr - 1, MonthNo).PolicyAdminCharge) / (EbiOutputDetail(ntYr - 1, MonthNo).AmountAvailableForInvestment + EbiOutputDetail(ntYr - 1, MonthNo - 1).FundValueScene1)
                            dblLoyaltyUnits2 = EbiOutputDetail(ntYr - 1, MonthNo - 1).RGF5FV2 * (EbiOutputDetail(ntYr - 1, MonthNo).MortalityChargeScene2 + EbiOutputDetail(ntYr - 1, MonthNo).PolicyAdminCharge) / (EbiOutputDetail(ntYr - 1, MonthNo).AmountAvailableForInvestment + EbiOutputDetail(ntYr - 1, MonthNo - 1).FundValueScene2)
                            dblRGFYieldLoyalty1 = EbiOutputDetail(ntYr - 1, MonthNo - 1).RGF5FVYLD1 * dblTotalFees / (dblAmountForInvestment2 + EbiOutputDetail(ntYr - 1, MonthNo - 1).FundValueForYieldScene1)
                            dblRGFYieldLoyalty2 = EbiOutputDetail(ntYr - 1, MonthNo - 1).RGF5FVYLD2 * dblTotalFees / (dblAmountForInvestment2 + EbiOutputDetail(ntYr - 1, MonthNo - 1).FundValueForYieldScene2)
                        End If

                    Else
                        dblLoyaltyUnits1 = 0
                        dblLoyaltyUnits2 = 0
                        dblRGFYieldLoyalty1 = 0
                        dblRGFYieldLoyalty2 = 0
                    End If

                    ' Guarantee charge on what remains after the deduction, grown for the month
                    ' and grossed up by the tax factor. Example for scenario 2 with 19,000 and no
                    ' deduction: 19,000 × 1.00487 × 0.0002082 × 1.1236 ≈ 4.47. It is 0 after year
                    ' 5.
                    If ntYr <= 5 Then
                        If ntYr = 1 And MonthNo = 1 Then
                            dblGFCPMC1 = (dblGrowthAllocation(ntYr - 1, 1) - dblLoyaltyUnits1) * dblMthRate_2_5_Int_B1 * dblRGFMonthlyGuarantee * dblServiceTaxFactor
                            dblGFCPMC2 = (dblGrowthAllocation(ntYr - 1, 1) - dblLoyaltyUnits2) * dblMthRate_2_5_Int_Per * dblRGFMonthlyGuarantee * dblServiceTaxFactor

                        ElseIf MonthNo = 1 Then
                            dblGFCPMC1 = (EbiOutputDetail(ntYr - 2, 12).RGF5FV1 - dblLoyaltyUnits1) * dblMthRate_2_5_Int_B1 * dblRGFMonthlyGuarantee * dblServiceTaxFactor
                            dblGFCPMC2 = (EbiOutputDetail(ntYr - 2, 12).RGF5FV2 - dblLoyaltyUnits2) * dblMthRate_2_5_Int_Per * dblRGFMonthlyGuarantee * dblServiceTaxFactor

                        Else
                            dblGFCPMC1 = (EbiOutputDetail(ntYr - 1, MonthNo - 1).RGF5FV1 - dblLoyaltyUnits1) * dblMthRate_2_5_Int_B1 * dblRGFMonthlyGuarantee * dblServiceTaxFactor
                            dblGFCPMC2 = (EbiOutputDetail(ntYr - 1, MonthNo - 1).RGF5FV2 - dblLoyaltyUnits2) * dblMthRate_2_5_Int_Per * dblRGFMonthlyGuarantee * dblServiceTaxFactor
                        End If
                    Else
                        dblGFCPMC1 = 0
                        dblGFCPMC2 = 0
                    End If

                    dblGFCAMC1 = 0
                    dblGFCAMC2 = 0

                    ' FMC on the same base. The charged lines include the tax factor and the Yield
                    ' lines (dblFMCpcharge) do not. dblGFCAMC stays 0, so the Yield RGF5 amount
                    ' below loses only this FMC.
                    If ntYr <= 5 Then
                        If ntYr = 1 And MonthNo = 1 Then
                            dblGFCPAMC1 = (dblGrowthAllocation(ntYr - 1, 1) - dblLoyaltyUnits1) * dblMthRate_2_5_Int_B1 * dblRGFMonthlyFMC * dblServiceTaxFactor
                            dblGFCPAMC2 = (dblGrowthAllocation(ntYr - 1, 1) - dblLoyaltyUnits2) * dblMthRate_2_5_Int_Per * dblRGFMonthlyFMC * dblServiceTaxFactor

                            dblFMCpcharge1 = (dblGrowthAllocation2(ntYr - 1, 1) - dblRGFYieldLoyalty1) * dblMthRate_2_5_Int_B1 * dblRGFMonthlyFMC
                            dblFMCpcharge2 = (dblGrowthAllocation2(ntYr - 1, 1) - dblRGFYieldLoyalty2) * dblMthRate_2_5_Int_Per * dblRGFMonthlyFMC
                        ElseIf MonthNo = 1 Then
                            dblGFCPAMC1 = (EbiOutputDetail(ntYr - 2, 12).RGF5FV1 - dblLoyaltyUnits1) * dblMthRate_2_5_Int_B1 * dblRGFMonthlyFMC * dblServiceTaxFactor
                            dblGFCPAMC2 = (EbiOutputDetail(ntYr - 2, 12).RGF5FV2 - dblLoyaltyUnits2) * dblMthRate_2_5_Int_Per * dblRGFMonthlyFMC * dblServiceTaxFactor

                            dblFMCpcharge1 = (EbiOutputDetail(ntYr - 2, 12).RGF5FVYLD1 - dblRGFYieldLoyalty1) * dblMthRate_2_5_Int_B1 * dblRGFMonthlyFMC
                            dblFMCpcharge2 = (EbiOutputDetail(ntYr - 2, 12).RGF5FVYLD2 - dblRGFYieldLoyalty2) * dblMthRate_2_5_Int_Per * dblRGFMonthlyFMC
                        Else
                            dblGFCPAMC1 = (EbiOutputDetail(ntYr - 1, MonthNo - 1).RGF5FV1 - dblLoyaltyUnits1) * dblMthRate_2_5_Int_B1 * dblRGFMonthlyFMC * dblServiceTaxFactor
                            dblGFCPAMC2 = (EbiOutputDetail(ntYr - 1, MonthNo - 1).RGF5FV2 - dblLoyaltyUnits2) * dblMthRate_2_5_Int_Per * dblRGFMonthlyFMC * dblServiceTaxFactor
                            dblFMCpcharge1 = (EbiOutputDetail(ntYr - 1, MonthNo - 1).RGF5FVYLD1 - dblRGFYieldLoyalty1) * dblMthRate_2_5_Int_B1 * dblRGFMonthlyFMC
                            dblFMCpcharge2 = (EbiOutputDetail(ntYr - 1, MonthNo - 1).RGF5FVYLD2 - dblRGFYieldLoyalty2) * dblMthRate_2_5_Int_Per * dblRGFMonthlyFMC
                        End If
                    Else
                        dblGFCPAMC1 = 0
                        dblGFCPAMC2 = 0
                        dblFMCpcharge1 = 0
                        dblFMCpcharge2 = 0
                    End If

                    ' Past year 5 (and year 10 below) these track fields are cleared. A track
                    ' leaves the fund value through the unit zeroing further down.
                    If ntYr > 5 Then
                        EbiOutputDetail(ntYr - 1, MonthNo).OpeningNAV1_5 = 0
                        EbiOutputDetail(ntYr - 1, MonthNo).OpeningNAV2_5 = 0
                        EbiOutputDetail(ntYr - 1, MonthNo).OpeningNAVYield1_5 = 0
                        EbiOutputDetail(ntYr - 1, MonthNo).OpeningNAVYield2_5 = 0

                        EbiOutputDetail(ntYr - 1, MonthNo).Monthly_charge1_5 = 0
                        EbiOutputDetail(ntYr - 1, MonthNo).Monthly_charge2_5 = 0
                        EbiOutputDetail(ntYr - 1, MonthNo).Monthly_chargeYield1_5 = 0
                        EbiOutputDetail(ntYr - 1, MonthNo).Monthly_chargeYield2_5 = 0
                    End If

                    If ntYr > 10 Then
                        EbiOutputDetail(ntYr - 1, MonthNo).Monthly_charge1 = 0
                        EbiOutputDetail(ntYr - 1, MonthNo).Monthly_charge2 = 0
                        EbiOutputDetail(ntYr - 1, MonthNo).OpeningNAV1 = 0
                        EbiOutputDetail(ntYr - 1, MonthNo).OpeningNAV2 = 0
                        EbiOutputDetail(ntYr - 1, MonthNo).OpeningNAVYield1 = 0
                        EbiOutputDetail(ntYr - 1, MonthNo).OpeningNAVYield2 = 0

                        EbiOutputDetail(ntYr - 1, MonthNo).Monthly_chargeYield1 = 0
                        EbiOutputDetail(ntYr - 1, MonthNo).Monthly_chargeYield2 = 0
                    End If

                    ' All eight NAV tracks (ten-year and five-year, each for two scenarios and for
                    ' Yield) start at 10 in the first month. Afterwards each opens at the previous
                    ' month's closing NAV.
                    If ntYr = 1 And MonthNo = 1 Then
                        EbiOutputDetail(ntYr - 1, MonthNo).OpeningNAV1 = 10
                        EbiOutputDetail(ntYr - 1, MonthNo).OpeningNAV2 = 10
                        EbiOutputDetail(ntYr - 1, MonthNo).OpeningNAV1_5 = 10
                        EbiOutputDetail(ntYr - 1, MonthNo).OpeningNAV2_5 = 10
                        EbiOutputDetail(ntYr - 1, MonthNo).OpeningNAVYield1 = 10
                        EbiOutputDetail(ntYr - 1, MonthNo).OpeningNAVYield2 = 10
                        EbiOutputDetail(ntYr - 1, MonthNo).OpeningNAVYield1_5 = 10
                        EbiOutputDetail(ntYr - 1, MonthNo).OpeningNAVYield2_5 = 10

                    Else
                        If MonthNo = 1 Then
                            ' Month 1 of a later year opens at month 12's close, including any
                            ' floor applied at the end of year 5 or 10.
                            EbiOutputDetail(ntYr - 1, MonthNo).OpeningNAV1 = EbiOutputDetail(ntYr - 2, 12).ClosingNAV1
                            EbiOutputDetail(ntYr - 1, MonthNo).OpeningNAV2 = EbiOutputDetail(ntYr - 2, 12).ClosingNAV2
                            EbiOutputDetail(ntYr - 1, MonthNo).OpeningNAV1_5 = EbiOutputDetail(ntYr - 2, 12).ClosingNAV1_5
                            EbiOutputDetail(ntYr - 1, MonthNo).OpeningNAV2_5 = EbiOutputDetail(ntYr - 2, 12).ClosingNAV2_5
                            EbiOutputDetail(ntYr - 1, MonthNo).OpeningNAVYield1 = EbiOutputDetail(ntYr - 2, 12).ClosingNAVYield1
                            EbiOutputDetail(ntYr - 1, MonthNo).OpeningNAVYield2 = EbiOutputDetail(ntYr - 2, 12).ClosingNAVYield2
                            EbiOutputDetail(ntYr - 1, MonthNo).OpeningNAVYield1_5 = EbiOutputDetail(ntYr - 2, 12).ClosingNAVYield1_5
                            EbiOutputDetail(ntYr - 1, MonthNo).OpeningNAVYield2_5 = EbiOutputDetail(ntYr - 2, 12).ClosingNAVYield2_5
                        Else
                            EbiOutputDetail(ntYr - 1, MonthNo).OpeningNAV1 = EbiOutputDetail(ntYr - 1, MonthNo - 1).ClosingNAV1
                            EbiOutputDetail(ntYr - 1, MonthNo).OpeningNAV2 = EbiOutputDetail(ntYr - 1, MonthNo - 1).ClosingNAV2
                            EbiOutputDetail(ntYr - 1, MonthNo).OpeningNAV1_5 = EbiOutputDetail(ntYr - 1, MonthNo - 1).ClosingNAV1_5
                            EbiOutputDetail(ntYr - 1, MonthNo).OpeningNAV2_5 = EbiOutputDetail(ntYr - 1, MonthNo - 1).ClosingNAV2_5
                            EbiOutputDetail(ntYr - 1, MonthNo).OpeningNAVYield1 = EbiOutputDetail(ntYr - 1, MonthNo - 1).ClosingNAVYield1
                            EbiOutputDetail(ntYr - 1, MonthNo).OpeningNAVYield2 = EbiOutputDetail(ntYr - 1, MonthNo - 1).ClosingNAVYield2
                            EbiOutputDetail(ntYr - 1, MonthNo).OpeningNAVYield1_5 = EbiOutputDetail(ntYr - 1, MonthNo - 1).ClosingNAVYield1_5
                            EbiOutputDetail(ntYr - 1, MonthNo).OpeningNAVYield2_5 = EbiOutputDetail(ntYr - 1, MonthNo - 1).ClosingNAVYield2_5
                        End If
                    End If


                    ' Closing NAV grows by the scenario factor and loses the RGF monthly charge
                    ' with tax. Example for scenario 2 with opening 10 and the 0.0012492 charge:
                    ' 10 × 1.004867550565343 × (1 − 0.0012492 × 1.1236) ≈ 10.0346. Yield NAVs on
                    ' the lines below lose only the monthly FMC, untaxed.
                    EbiOutputDetail(ntYr - 1, MonthNo).ClosingNAV1 = EbiOutputDetail(ntYr - 1, MonthNo).OpeningNAV1 * 1.0079741404289038 * (1 - dblRGFMonthlyCharge * dblTaxServiceNA)
                    EbiOutputDetail(ntYr - 1, MonthNo).ClosingNAV2 = EbiOutputDetail(ntYr - 1, MonthNo).OpeningNAV2 * 1.004867550565343 * (1 - dblRGFMonthlyCharge * dblTaxServiceNA)
                    EbiOutputDetail(ntYr - 1, MonthNo).ClosingNAV1_5 = EbiOutputDetail(ntYr - 1, MonthNo).OpeningNAV1_5 * 1.0079741404289038 * (1 - dblRGFMonthlyCharge * dblTaxServiceNA)
                    EbiOutputDetail(ntYr - 1, MonthNo).ClosingNAV2_5 = EbiOutputDetail(ntYr - 1, MonthNo).OpeningNAV2_5 * 1.004867550565343 * (1 - dblRGFMonthlyCharge * dblTaxServiceNA)
                    EbiOutputDetail(ntYr - 1, MonthNo).ClosingNAVYield1 = EbiOutputDetail(ntYr - 1, MonthNo).OpeningNAVYield1 * 1.0079741404289038 * (1 - dblRGFMonthlyFMC)
                    EbiOutputDetail(ntYr - 1, MonthNo).ClosingNAVYield2 = EbiOutputDetail(ntYr - 1, MonthNo).OpeningNAVYield2 * 1.004867550565343 * (1 - dblRGFMonthlyFMC)
                    EbiOutputDetail(ntYr - 1, MonthNo).ClosingNAVYield1_5 = EbiOutputDetail(ntYr - 1, MonthNo).OpeningNAVYield1_5 * 1.0079741404289038 * (1 - dblRGFMonthlyFMC)
                    EbiOutputDetail(ntYr - 1, MonthNo).ClosingNAVYield2_5 = EbiOutputDetail(ntYr - 1, MonthNo).OpeningNAVYield2_5 * 1.004867550565343 * (1 - dblRGFMonthlyFMC)


                    ' At the end of year 10 the ten-year closing NAVs are raised to at least
                    ' RGFFactor10. Month 1 of year 11 opens at the floored NAV.
                    If ntYr = 10 And MonthNo = 12 Then
                        EbiOutputDetail(ntYr - 1, MonthNo).ClosingNAV1 = Math.Max(dblMonthlyChargeNAV10Year, EbiOutputDetail(ntYr - 1, MonthNo).OpeningNAV1 * 1.0079741404289038 * (1 - dblRGFMonthlyCharge * dblTaxServiceNA))
                        EbiOutputDetail(ntYr - 1, MonthNo).ClosingNAV2 = Math.Max(dblMonthlyChargeNAV10Year, EbiOutputDetail(ntYr - 1, MonthNo).OpeningNAV2 * 1.004867550565343 * (1 - dblRGFMonthlyCharge * dblTaxServiceNA))
                        EbiOutputDetail(ntYr - 1, MonthNo).ClosingNAVYield1 = Math.Max(dblMonthlyChargeNAV10Year, EbiOutputDetail(ntYr - 1, MonthNo).OpeningNAVYield1 * 1.0079741404289038 * (1 - dblRGFMonthlyFMC))
                        EbiOutputDetail(ntYr - 1, MonthNo).ClosingNAVYield2 = Math.Max(dblMonthlyChargeNAV10Year, EbiOutputDetail(ntYr - 1, MonthNo).OpeningNAVYield2 * 1.004867550565343 * (1 - dblRGFMonthlyFMC))

                    End If

                    ' At the end of year 5 the five-year closing NAVs are raised to at least
                    ' RGFFactor5. The value at this NAV is what moves out of RGF5 at year 6 month
                    ' 1.
                    If ntYr = 5 And MonthNo = 12 Then
                        EbiOutputDetail(ntYr - 1, MonthNo).ClosingNAV1_5 = Math.Max(dblMonthlyChargeNAV5Year, EbiOutputDetail(ntYr - 1, MonthNo).OpeningNAV1_5 * 1.0079741404289038 * (1 - dblRGFMonthlyCharge * dblTaxServiceNA))
                        EbiOutputDetail(ntYr - 1, MonthNo).ClosingNAV2_5 = Math.Max(dblMonthlyChargeNAV5Year, EbiOutputDetail(ntYr - 1, MonthNo).OpeningNAV2_5 * 1.004867550565343 * (1 - dblRGFMonthlyCharge * dblTaxServiceNA))
                        EbiOutputDetail(ntYr - 1, MonthNo).ClosingNAVYield1_5 = Math.Max(dblMonthlyChargeNAV5Year, EbiOutputDetail(ntYr - 1, MonthNo).OpeningNAVYield1_5 * 1.0079741404289038 * (1 - dblRGFMonthlyFMC))
                        EbiOutputDetail(ntYr - 1, MonthNo).ClosingNAVYield2_5 = Math.Max(dblMonthlyChargeNAV5Year, EbiOutputDetail(ntYr - 1, MonthNo).OpeningNAVYield2_5 * 1.004867550565343 * (1 - dblRGFMonthlyFMC))

                    End If

                    ' RGF units are bought once, in year 1 month 1. The charged tracks buy with
                    ' the allocation amounts: column 2 for ten-year and column 1 for five-year.
                    ' The Yield tracks buy with dblAmountForInvestment2 times a percentage read
                    ' from txtFRDRGFFund10 or txtFRDRGFFund5. Example: 95,000 and text "20" give
                    ' 19,000, which buys 1,900 units at NAV 10.
                    If ntYr = 1 And MonthNo = 1 Then

                        EbiOutputDetail(ntYr - 1, MonthNo).TotalAllocatedPremiumRGF1 = dblGrowthAllocation(ntYr - 1, 2)
                        EbiOutputDetail(ntYr - 1, MonthNo).TotalAllocatedPremiumRGF2 = dblGrowthAllocation(ntYr - 1, 2)
                        EbiOutputDetail(ntYr - 1, MonthNo).TotalAllocatedPremiumRGF1_5 = dblGrowthAllocation(ntYr - 1, 1)
                        EbiOutputDetail(ntYr - 1, MonthNo).TotalAllocatedPremiumRGF2_5 = dblGrowthAllocation(ntYr - 1, 1)

                        ' Convert.ToInt64 throws for text that is not a whole number, and the
                        ' Catch below passes the exception on. "/" is floating division in Visual
                        ' Basic, so 20 / 100 gives 0.2, not 0.
                        EbiOutputDetail(ntYr - 1, MonthNo).TotalAllocatedPremiumRGFYield1 = dblAmountForInvestment2 * (Convert.ToInt64(txtFRDRGFFund10.Text) / 100)
                        EbiOutputDetail(ntYr - 1, MonthNo).TotalAllocatedPremiumRGFYield2 = dblAmountForInvestment2 * (Convert.ToInt64(txtFRDRGFFund10.Text) / 100)
                        EbiOutputDetail(ntYr - 1, MonthNo).TotalAllocatedPremiumRGFYield1_5 = dblAmountForInvestment2 * (Convert.ToInt64(txtFRDRGFFund5.Text) / 100)
                        EbiOutputDetail(ntYr - 1, MonthNo).TotalAllocatedPremiumRGFYield2_5 = dblAmountForInvestment2 * (Convert.ToInt64(txtFRDRGFFund5.Text) / 100)


                        ' Units = amount / opening NAV, e.g. 18,876.4 / 10 = 1,887.64.
                        EbiOutputDetail(ntYr - 1, MonthNo).UnitsAllocated1 = EbiOutputDetail(ntYr - 1, MonthNo).TotalAllocatedPremiumRGF1 / EbiOutputDetail(ntYr - 1, MonthNo).OpeningNAV1
                        EbiOutputDetail(ntYr - 1, MonthNo).UnitsAllocated2 = EbiOutputDetail(ntYr - 1, MonthNo).TotalAllocatedPremiumRGF2 / EbiOutputDetail(ntYr - 1, MonthNo).OpeningNAV2

                        EbiOutputDetail(ntYr - 1, MonthNo).UnitsAllocated1_5 = EbiOutputDetail(ntYr - 1, MonthNo).TotalAllocatedPremiumRGF1_5 / EbiOutputDetail(ntYr - 1, MonthNo).OpeningNAV1_5
                        EbiOutputDetail(ntYr - 1, MonthNo).UnitsAllocated2_5 = EbiOutputDetail(ntYr - 1, MonthNo).TotalAllocatedPremiumRGF2_5 / EbiOutputDetail(ntYr - 1, MonthNo).OpeningNAV2_5


                        EbiOutputDetail(ntYr - 1, MonthNo).UnitsAllocatedYield1 = EbiOutputDetail(ntYr - 1, MonthNo).TotalAllocatedPremiumRGFYield1 / EbiOutputDetail(ntYr - 1, MonthNo).OpeningNAVYield1
                        EbiOutputDetail(ntYr - 1, MonthNo).UnitsAllocatedYield2 = EbiOutputDetail(ntYr - 1, MonthNo).TotalAllocatedPremiumRGFYield2 / EbiOutputDetail(ntYr - 1, MonthNo).OpeningNAVYield2

                        EbiOutputDetail(ntYr - 1, MonthNo).UnitsAllocatedYield1_5 = EbiOutputDetail(ntYr - 1, MonthNo).TotalAllocatedPremiumRGFYield1_5 / EbiOutputDetail(ntYr - 1, MonthNo).OpeningNAVYield1_5
                        EbiOutputDetail(ntYr - 1, MonthNo).UnitsAllocatedYield2_5 = EbiOutputDetail(ntYr - 1, MonthNo).TotalAllocatedPremiumRGFYield2_5 / EbiOutputDetail(ntYr - 1, MonthNo).OpeningNAVYield2_5

                    Else
                        EbiOutputDetail(ntYr - 1, MonthNo).TotalAllocatedPremiumRGF1 = 0
                        EbiOutputDetail(ntYr - 1, MonthNo).TotalAllocatedPremiumRGF2 = 0

                        EbiOutputDetail(ntYr - 1, MonthNo).TotalAllocatedPremiumRGF1_5 = 0
                        EbiOutputDetail(ntYr - 1, MonthNo).TotalAllocatedPremiumRGF2_5 = 0

                        EbiOutputDetail(ntYr - 1, MonthNo).TotalAllocatedPremiumRGFYield1 = 0
                        EbiOutputDetail(ntYr - 1, MonthNo).TotalAllocatedPremiumRGFYield2 = 0

                        EbiOutputDetail(ntYr - 1, MonthNo).TotalAllocatedPremiumRGFYield1_5 = 0
                        EbiOutputDetail(ntYr - 1, MonthNo).TotalAllocatedPremiumRGFYield2_5 = 0


                        EbiOutputDetail(ntYr - 1, MonthNo).UnitsAllocated1 = 0
                        EbiOutputDetail(ntYr - 1, MonthNo).UnitsAllocated2 = 0
                        EbiOutputDetail(ntYr - 1, MonthNo).UnitsAllocatedYield1 = 0
                        EbiOutputDetail(ntYr - 1, MonthNo).UnitsAllocatedYield2 = 0


                        EbiOutputDetail(ntYr - 1, MonthNo).UnitsAllocated1_5 = 0
                        EbiOutputDetail(ntYr - 1, MonthNo).UnitsAllocated2_5 = 0
                        EbiOutputDetail(ntYr - 1, MonthNo).UnitsAllocatedYield1_5 = 0
                        EbiOutputDetail(ntYr - 1, MonthNo).UnitsAllocatedYield2_5 = 0

                    End If


                    ' The month's deductions are charged to each RGF track. In year 1 month 1 the
                    ' split uses the text-field percentage. Later months use this track's previous
                    ' value over the previous total fund value plus this month's investable
                    ' amount. Example: RGF10 at 20,000 of 100,000, nothing new invested and
                    ' charges of 600 give 120.
                    If ntYr = 1 And MonthNo = 1 Then
                        EbiOutputDetail(ntYr - 1, MonthNo).Monthly_charge1 = (EbiOutputDetail(ntYr - 1, MonthNo).PolicyAdminCharge + EbiOutputDetail(ntYr - 1, MonthNo).MortalityChargeScene1) * (Convert.ToInt64(txtFRDRGFFund10.Text) / 100)
                        EbiOutputDetail(ntYr - 1, MonthNo).Monthly_charge2 = (EbiOutputDetail(ntYr - 1, MonthNo).PolicyAdminCharge + EbiOutputDetail(ntYr - 1, MonthNo).MortalityChargeScene2) * (Convert.ToInt64(txtFRDRGFFund10.Text) / 100)

                        EbiOutputDetail(ntYr - 1, MonthNo).Monthly_charge1_5 = (EbiOutputDetail(ntYr - 1, MonthNo).PolicyAdminCharge + EbiOutputDetail(ntYr - 1, MonthNo).MortalityChargeScene1) * (Convert.ToInt64(txtFRDRGFFund5.Text) / 100)
                        EbiOutputDetail(ntYr - 1, MonthNo).Monthly_charge2_5 = (EbiOutputDetail(ntYr - 1, MonthNo).PolicyAdminCharge + EbiOutputDetail(ntYr - 1, MonthNo).MortalityChargeScene2) * (Convert.ToInt64(txtFRDRGFFund5.Text) / 100)

                        ' Yield tracks bear only the admin charge, with tax removed by dividing by
                        ' dblTaxServiceNA: 112.36 / 1.1236 = 100.
                        EbiOutputDetail(ntYr - 1, MonthNo).Monthly_chargeYield1 = EbiOutputDetail(ntYr - 1, MonthNo).PolicyAdminCharge / dblTaxServiceNA * (Convert.ToInt64(txtFRDRGFFund10.Text) / 100)
                        EbiOutputDetail(ntYr - 1, MonthNo).Monthly_chargeYield2 = EbiOutputDetail(ntYr - 1, MonthNo).PolicyAdminCharge / dblTaxServiceNA * (Convert.ToInt64(txtFRDRGFFund10.Text) / 100)

                        EbiOutputDetail(ntYr - 1, MonthNo).Monthly_chargeYield1_5 = EbiOutputDetail(ntYr - 1, MonthNo).PolicyAdminCharge / dblTaxServiceNA * (Convert.ToInt64(txtFRDRGFFund5.Text) / 100)
                        EbiOutputDetail(ntYr - 1, MonthNo).Monthly_chargeYield2_5 = EbiOutputDetail(ntYr - 1, MonthNo).PolicyAdminCharge / dblTaxServiceNA * (Convert.ToInt64(txtFRDRGFFund5.Text) / 100)
                    Else
                        If MonthNo = 1 Then
                            ' Month 1 of a later year takes its shares from month 12 of the
                            ' previous year.
                            EbiOutputDetail(ntYr - 1, MonthNo).Monthly_charge1 = (EbiOutputDetail(ntYr - 1, MonthNo).PolicyAdminCharge + EbiOutputDetail(ntYr - 1, MonthNo).MortalityChargeScene1) * (EbiOutputDetail(ntYr - 2, 12).RGF10FV1 / (EbiOutputDetail(ntYr - 2, 12).FundValueScene1 + EbiOutputDetail(ntYr - 1, MonthNo).AmountAvailableForInvestment))
                            EbiOutputDetail(ntYr - 1, MonthNo).Monthly_charge2 = (EbiOutputDetail(ntYr - 1, MonthNo).PolicyAdminCharge + EbiOutputDetail(ntYr - 1, MonthNo).MortalityChargeScene2) * (EbiOutputDetail(ntYr - 2, 12).RGF10FV2 / (EbiOutputDetail(ntYr - 2, 12).FundValueScene2 + EbiOutputDetail(ntYr - 1, MonthNo).AmountAvailableForInvestment))

                            EbiOutputDetail(ntYr - 1, MonthNo).Monthly_charge1_5 = (EbiOutputDetail(ntYr - 1, MonthNo).PolicyAdminCharge + EbiOutputDetail(ntYr - 1, MonthNo).MortalityChargeScene1) * (EbiOutputDetail(ntYr - 2, 12).RGF5FV1 / (EbiOutputDetail(ntYr - 2, 12).FundValueScene1 + EbiOutputDetail(ntYr - 1, MonthNo).AmountAvailableForInvestment))
                            EbiOutputDetail(ntYr - 1, MonthNo).Monthly_charge2_5 = (EbiOutputDetail(ntYr - 1, MonthNo).PolicyAdminCharge + EbiOutputDetail(ntYr - 1, MonthNo).MortalityChargeScene2) * (EbiOutputDetail(ntYr - 2, 12).RGF5FV2 / (EbiOutputDetail(ntYr - 2, 12).FundValueScene2 + EbiOutputDetail(ntYr - 1, MonthNo).AmountAvailableForInvestment))

                            ' In month 1 the Yield shares divide by the charged FundValueScene
                            ' plus dblAmountForInvestment2. In months 2–12 they divide by
                            ' FundValueForYieldScene instead.
                            EbiOutputDetail(ntYr - 1, MonthNo).Monthly_chargeYield1 = EbiOutputDetail(ntYr - 1, MonthNo).PolicyAdminCharge / dblTaxServiceNA * (EbiOutputDetail(ntYr - 2, 12).RGF10FVYLD1 / (EbiOutputDetail(ntYr - 2, 12).FundValueScene1 + dblAmountForInvestment2))
                            EbiOutputDetail(ntYr - 1, MonthNo).Monthly_chargeYield2 = EbiOutputDetail(ntYr - 1, MonthNo).PolicyAdminCharge / dblTaxServiceNA * (EbiOutputDetail(ntYr - 2, 12).RGF10FVYLD2 / (EbiOutputDetail(ntYr - 2, 12).FundValueScene2 + dblAmountForInvestment2))

                            EbiOutputDetail(ntYr - 1, MonthNo).Monthly_chargeYield1_5 = EbiOutputDetail(ntYr - 1, MonthNo).PolicyAdminCharge / dblTaxServiceNA * (EbiOutputDetail(ntYr - 2, 12).RGF5FVYLD1 / (EbiOutputDetail(ntYr - 2, 12).FundValueScene1 + dblAmountForInvestment2))
                            EbiOutputDetail(ntYr - 1, MonthNo).Monthly_chargeYield2_5 = EbiOutputDetail(ntYr - 1, MonthNo).PolicyAdminCharge / dblTaxServiceNA * (EbiOutputDetail(ntYr - 2, 12).RGF5FVYLD2 / (EbiOutputDetail(ntYr - 2, 12).FundValueScene2 + dblAmountForInvestment2))
                        Else
                            EbiOutputDetail(ntYr - 1, MonthNo).Monthly_charge1 = (EbiOutputDetail(ntYr - 1, MonthNo).PolicyAdminCharge + EbiOutputDetail(ntYr - 1, MonthNo).MortalityChargeScene1) * (EbiOutputDetail(ntYr - 1, MonthNo - 1).RGF10FV1 / (EbiOutputDetail(ntYr - 1, MonthNo - 1).FundValueScene1 + EbiOutputDetail(ntYr - 1, MonthNo).AmountAvailableForInvestment))
                            EbiOutputDetail(ntYr - 1, MonthNo).Monthly_charge2 = (EbiOutputDetail(ntYr - 1, MonthNo).PolicyAdminCharge + EbiOutputDetail(ntYr - 1, MonthNo).MortalityChargeScene2) * (EbiOutputDetail(ntYr - 1, MonthNo - 1).RGF10FV2 / (EbiOutputDetail(ntYr - 1, MonthNo - 1).FundValueScene2 + EbiOutputDetail(ntYr - 1, MonthNo).AmountAvailableForInvestment))

                            EbiOutputDetail(ntYr - 1, MonthNo).Monthly_charge1_5 = (EbiOutputDetail(ntYr - 1, MonthNo).PolicyAdminCharge + EbiOutputDetail(ntYr - 1, MonthNo).MortalityChargeScene1) * (EbiOutputDetail(ntYr - 1, MonthNo - 1).RGF5FV1 / (EbiOutputDetail(ntYr - 1, MonthNo - 1).FundValueScene1 + EbiOutputDetail(ntYr - 1, MonthNo).AmountAvailableForInvestment))
                            EbiOutputDetail(ntYr - 1, MonthNo).Monthly_charge2_5 = (EbiOutputDetail(ntYr - 1, MonthNo).PolicyAdminCharge + EbiOutputDetail(ntYr - 1, MonthNo).MortalityChargeScene2) * (EbiOutputDetail(ntYr - 1, MonthNo - 1).RGF5FV2 / (EbiOutputDetail(ntYr - 1, MonthNo - 1).FundValueScene2 + EbiOutputDetail(ntYr - 1, MonthNo).AmountAvailableForInvestment))


                            EbiOutputDetail(ntYr - 1, MonthNo).Monthly_chargeYield1 = EbiOutputDetail(ntYr - 1, MonthNo).PolicyAdminCharge / dblTaxServiceNA * (EbiOutputDetail(ntYr - 1, MonthNo - 1).RGF10FVYLD1 / (EbiOutputDetail(ntYr - 1, MonthNo - 1).FundValueForYieldScene1 + dblAmountForInvestment2))
                            EbiOutputDetail(ntYr - 1, MonthNo).Monthly_chargeYield2 = EbiOutputDetail(ntYr - 1, MonthNo).PolicyAdminCharge / dblTaxServiceNA * (EbiOutputDetail(ntYr - 1, MonthNo - 1).RGF10FVYLD2 / (EbiOutputDetail(ntYr - 1, MonthNo - 1).FundValueForYieldScene2 + dblAmountForInvestment2))

                            EbiOutputDetail(ntYr - 1, MonthNo).Monthly_chargeYield1_5 = EbiOutputDetail(ntYr - 1, MonthNo).PolicyAdminCharge / dblTaxServiceNA * (EbiOutputDetail(ntYr - 1, MonthNo - 1).RGF5FVYLD1 / (EbiOutputDetail(ntYr - 1, MonthNo - 1).FundValueForYieldScene1 + dblAmountForInvestment2))
                            EbiOutputDetail(ntYr - 1, MonthNo).Monthly_chargeYield2_5 = EbiOutputDetail(ntYr - 1, MonthNo).PolicyAdminCharge / dblTaxServiceNA * (EbiOutputDetail(ntYr - 1, MonthNo - 1).RGF5FVYLD2 / (EbiOutputDetail(ntYr - 1, MonthNo - 1).FundValueForYieldScene2 + dblAmountForInvestment2))
                        End If
                    End If

                    ' Charges become units at the opening NAV, so 120 at NAV 10.5 is about 11.43
                    ' units. A track past its life (5 or 10 years) takes no charge.
                    If ntYr > 5 Then
                        EbiOutputDetail(ntYr - 1, MonthNo).ChargesInUnits1_5 = 0
                        EbiOutputDetail(ntYr - 1, MonthNo).ChargesInUnits2_5 = 0

                        EbiOutputDetail(ntYr - 1, MonthNo).ChargesInUnitsYield1_5 = 0
                        EbiOutputDetail(ntYr - 1, MonthNo).ChargesInUnitsYield2_5 = 0
                    Else
                        EbiOutputDetail(ntYr - 1, MonthNo).ChargesInUnits1_5 = EbiOutputDetail(ntYr - 1, MonthNo).Monthly_charge1_5 / EbiOutputDetail(ntYr - 1, MonthNo).OpeningNAV1_5
                        EbiOutputDetail(ntYr - 1, MonthNo).ChargesInUnits2_5 = EbiOutputDetail(ntYr - 1, MonthNo).Monthly_charge2_5 / EbiOutputDetail(ntYr - 1, MonthNo).OpeningNAV2_5

                        EbiOutputDetail(ntYr - 1, MonthNo).ChargesInUnitsYield1_5 = EbiOutputDetail(ntYr - 1, MonthNo).Monthly_chargeYield1_5 / EbiOutputDetail(ntYr - 1, MonthNo).OpeningNAVYield1_5
                        EbiOutputDetail(ntYr - 1, MonthNo).ChargesInUnitsYield2_5 = EbiOutputDetail(ntYr - 1, MonthNo).Monthly_chargeYield2_5 / EbiOutputDetail(ntYr - 1, MonthNo).OpeningNAVYield2_5
                    End If

                    If ntYr > 10 Then
                        EbiOutputDetail(ntYr - 1, MonthNo).ChargesInUnitsYield1 = 0
                        EbiOutputDetail(ntYr - 1, MonthNo).ChargesInUnitsYield2 = 0
                        EbiOutputDetail(ntYr - 1, MonthNo).ChargesInUnits1 = 0
                        EbiOutputDetail(ntYr - 1, MonthNo).ChargesInUnits2 = 0
                    Else
                        EbiOutputDetail(ntYr - 1, MonthNo).ChargesInUnits1 = EbiOutputDetail(ntYr - 1, MonthNo).Monthly_charge1 / EbiOutputDetail(ntYr - 1, MonthNo).OpeningNAV1
                        EbiOutputDetail(ntYr - 1, MonthNo).ChargesInUnits2 = EbiOutputDetail(ntYr - 1, MonthNo).Monthly_charge2 / EbiOutputDetail(ntYr - 1, MonthNo).OpeningNAV2

                        EbiOutputDetail(ntYr - 1, MonthNo).ChargesInUnitsYield1 = (EbiOutputDetail(ntYr - 1, MonthNo).Monthly_chargeYield1 / EbiOutputDetail(ntYr - 1, MonthNo).OpeningNAVYield1)
                        EbiOutputDetail(ntYr - 1, MonthNo).ChargesInUnitsYield2 = (EbiOutputDetail(ntYr - 1, MonthNo).Monthly_chargeYield2 / EbiOutputDetail(ntYr - 1, MonthNo).OpeningNAVYield2)
                    End If

                    ' Unit balances carry forward as previous balance + units bought − units
                    ' charged. Year 1 month 1 has no previous balance.
                    If ntYr = 1 And MonthNo = 1 Then
                        EbiOutputDetail(ntYr - 1, MonthNo).FinalUnits1 = EbiOutputDetail(ntYr - 1, MonthNo).UnitsAllocated1 - EbiOutputDetail(ntYr - 1, MonthNo).ChargesInUnits1
                        EbiOutputDetail(ntYr - 1, MonthNo).FinalUnits2 = EbiOutputDetail(ntYr - 1, MonthNo).UnitsAllocated2 - EbiOutputDetail(ntYr - 1, MonthNo).ChargesInUnits2

                        EbiOutputDetail(ntYr - 1, MonthNo).FinalUnitsYield1 = EbiOutputDetail(ntYr - 1, MonthNo).UnitsAllocatedYield1 - EbiOutputDetail(ntYr - 1, MonthNo).ChargesInUnitsYield1
                        EbiOutputDetail(ntYr - 1, MonthNo).FinalUnitsYield2 = EbiOutputDetail(ntYr - 1, MonthNo).UnitsAllocatedYield2 - EbiOutputDetail(ntYr - 1, MonthNo).ChargesInUnitsYield2

                        EbiOutputDetail(ntYr - 1, MonthNo).FinalUnits1_5 = EbiOutputDetail(ntYr - 1, MonthNo).UnitsAllocated1_5 - EbiOutputDetail(ntYr - 1, MonthNo).ChargesInUnits1_5
                        EbiOutputDetail(ntYr - 1, MonthNo).FinalUnits2_5 = EbiOutputDetail(ntYr - 1, MonthNo).UnitsAllocated2_5 - EbiOutputDetail(ntYr - 1, MonthNo).ChargesInUnits2_5

                        EbiOutputDetail(ntYr - 1, MonthNo).FinalUnitsYield1_5 = EbiOutputDetail(ntYr - 1, MonthNo).UnitsAllocatedYield1_5 - EbiOutputDetail(ntYr - 1, MonthNo).ChargesInUnitsYield1_5
                        EbiOutputDetail(ntYr - 1, MonthNo).FinalUnitsYield2_5 = EbiOutputDetail(ntYr - 1, MonthNo).UnitsAllocatedYield2_5 - EbiOutputDetail(ntYr - 1, MonthNo).ChargesInUnitsYield2_5
                    Else
                        If MonthNo = 1 Then
                            ' Month 1 of a later year continues from month 12 of the previous
                            ' year.
                            EbiOutputDetail(ntYr - 1, MonthNo).FinalUnits1 = EbiOutputDetail(ntYr - 2, 12).FinalUnits1 + EbiOutputDetail(ntYr - 1, MonthNo).UnitsAllocated1 - EbiOutputDetail(ntYr - 1, MonthNo).ChargesInUnits1
                            EbiOutputDetail(ntYr - 1, MonthNo).FinalUnits2 = EbiOutputDetail(ntYr - 2, 12).FinalUnits2 + EbiOutputDetail(ntYr - 1, MonthNo).UnitsAllocated2 - EbiOutputDetail(ntYr - 1, MonthNo).ChargesInUnits2

                            EbiOutputDetail(ntYr - 1, MonthNo).FinalUnitsYield1 = EbiOutputDetail(ntYr - 2, 12).FinalUnitsYield1 + EbiOutputDetail(ntYr - 1, MonthNo).UnitsAllocatedYield1 - EbiOutputDetail(ntYr - 1, MonthNo).ChargesInUnitsYield1
                            EbiOutputDetail(ntYr - 1, MonthNo).FinalUnitsYield2 = EbiOutputDetail(ntYr - 2, 12).FinalUnitsYield2 + EbiOutputDetail(ntYr - 1, MonthNo).UnitsAllocatedYield2 - EbiOutputDetail(ntYr - 1, MonthNo).ChargesInUnitsYield2

                            EbiOutputDetail(ntYr - 1, MonthNo).FinalUnits1_5 = EbiOutputDetail(ntYr - 2, 12).FinalUnits1_5 + EbiOutputDetail(ntYr - 1, MonthNo).UnitsAllocated1_5 - EbiOutputDetail(ntYr - 1, MonthNo).ChargesInUnits1_5
                            EbiOutputDetail(ntYr - 1, MonthNo).FinalUnits2_5 = EbiOutputDetail(ntYr - 2, 12).FinalUnits2_5 + EbiOutputDetail(ntYr - 1, MonthNo).UnitsAllocated2_5 - EbiOutputDetail(ntYr - 1, MonthNo).ChargesInUnits2_5

                            EbiOutputDetail(ntYr - 1, MonthNo).FinalUnitsYield1_5 = EbiOutputDetail(ntYr - 2, 12).FinalUnitsYield1_5 + EbiOutputDetail(ntYr - 1, MonthNo).UnitsAllocatedYield1_5 - EbiOutputDetail(ntYr - 1, MonthNo).ChargesInUnitsYield1_5
                            EbiOutputDetail(ntYr - 1, MonthNo).FinalUnitsYield2_5 = EbiOutputDetail(ntYr - 2, 12).FinalUnitsYield2_5 + EbiOutputDetail(ntYr - 1, MonthNo).UnitsAllocatedYield2_5 - EbiOutputDetail(ntYr - 1, MonthNo).ChargesInUnitsYield2_5
                        Else
                            EbiOutputDetail(ntYr - 1, MonthNo).FinalUnits1 = EbiOutputDetail(ntYr - 1, MonthNo - 1).FinalUnits1 + EbiOutputDetail(ntYr - 1, MonthNo).UnitsAllocated1 - EbiOutputDetail(ntYr - 1, MonthNo).ChargesInUnits1
                            EbiOutputDetail(ntYr - 1, MonthNo).FinalUnits2 = EbiOutputDetail(ntYr - 1, MonthNo - 1).FinalUnits2 + EbiOutputDetail(ntYr - 1, MonthNo).UnitsAllocated2 - EbiOutputDetail(ntYr - 1, MonthNo).ChargesInUnits2

                            EbiOutputDetail(ntYr - 1, MonthNo).FinalUnitsYield1 = EbiOutputDetail(ntYr - 1, MonthNo - 1).FinalUnitsYield1 + EbiOutputDetail(ntYr - 1, MonthNo).UnitsAllocatedYield1 - EbiOutputDetail(ntYr - 1, MonthNo).ChargesInUnitsYield1
                            EbiOutputDetail(ntYr - 1, MonthNo).FinalUnitsYield2 = EbiOutputDetail(ntYr - 1, MonthNo - 1).FinalUnitsYield2 + EbiOutputDetail(ntYr - 1, MonthNo).UnitsAllocatedYield2 - EbiOutputDetail(ntYr - 1, MonthNo).ChargesInUnitsYield2

                            EbiOutputDetail(ntYr - 1, MonthNo).FinalUnits1_5 = EbiOutputDetail(ntYr - 1, MonthNo - 1).FinalUnits1_5 + EbiOutputDetail(ntYr - 1, MonthNo).UnitsAllocated1_5 - EbiOutputDetail(ntYr - 1, MonthNo).ChargesInUnits1_5
                            EbiOutputDetail(ntYr - 1, MonthNo).FinalUnits2_5 = EbiOutputDetail(ntYr - 1, MonthNo - 1).FinalUnits2_5 + EbiOutputDetail(ntYr - 1, MonthNo).UnitsAllocated2_5 - EbiOutputDetail(ntYr - 1, MonthNo).ChargesInUnits2_5

                            EbiOutputDetail(ntYr - 1, MonthNo).FinalUnitsYield1_5 = EbiOutputDetail(ntYr - 1, MonthNo - 1).FinalUnitsYield1_5 + EbiOutputDetail(ntYr - 1, MonthNo).UnitsAllocatedYield1_5 - EbiOutputDetail(ntYr - 1, MonthNo).ChargesInUnitsYield1_5
                            EbiOutputDetail(ntYr - 1, MonthNo).FinalUnitsYield2_5 = EbiOutputDetail(ntYr - 1, MonthNo - 1).FinalUnitsYield2_5 + EbiOutputDetail(ntYr - 1, MonthNo).UnitsAllocatedYield2_5 - EbiOutputDetail(ntYr - 1, MonthNo).ChargesInUnitsYield2_5
                        End If
                    End If

                    ' Clearing the units past year 5 (and year 10 below) is what removes each
                    ' track from Final_FV and so from the fund value. For RGF5 the last value
                    ' moves on through dblCapitalRetentionAllocation at year 6.
                    If ntYr > 5 Then
                        EbiOutputDetail(ntYr - 1, MonthNo).FinalUnits1_5 = 0
                        EbiOutputDetail(ntYr - 1, MonthNo).FinalUnits2_5 = 0

                        EbiOutputDetail(ntYr - 1, MonthNo).FinalUnitsYield1_5 = 0
                        EbiOutputDetail(ntYr - 1, MonthNo).FinalUnitsYield2_5 = 0
                    End If

                    If ntYr > 10 Then
                        EbiOutputDetail(ntYr - 1, MonthNo).FinalUnits1 = 0
                        EbiOutputDetail(ntYr - 1, MonthNo).FinalUnits2 = 0

                        EbiOutputDetail(ntYr - 1, MonthNo).FinalUnitsYield1 = 0
                        EbiOutputDetail(ntYr - 1, MonthNo).FinalUnitsYield2 = 0
                    End If

                    ' Track value = units × closing NAV, so both this month's growth and its
                    ' charge are included.
                    EbiOutputDetail(ntYr - 1, MonthNo).Final_FV1 = EbiOutputDetail(ntYr - 1, MonthNo).FinalUnits1 * EbiOutputDetail(ntYr - 1, MonthNo).ClosingNAV1
                    EbiOutputDetail(ntYr - 1, MonthNo).Final_FV2 = EbiOutputDetail(ntYr - 1, MonthNo).FinalUnits2 * EbiOutputDetail(ntYr - 1, MonthNo).ClosingNAV2

                    EbiOutputDetail(ntYr - 1, MonthNo).Final_FV1_5 = EbiOutputDetail(ntYr - 1, MonthNo).FinalUnits1_5 * EbiOutputDetail(ntYr - 1, MonthNo).ClosingNAV1_5
                    EbiOutputDetail(ntYr - 1, MonthNo).Final_FV2_5 = EbiOutputDetail(ntYr - 1, MonthNo).FinalUnits2_5 * EbiOutputDetail(ntYr - 1, MonthNo).ClosingNAV2_5


                    EbiOutputDetail(ntYr - 1, MonthNo).Final_FVYield1 = EbiOutputDetail(ntYr - 1, MonthNo).FinalUnitsYield1 * EbiOutputDetail(ntYr - 1, MonthNo).ClosingNAVYield1
                    EbiOutputDetail(ntYr - 1, MonthNo).Final_FVYield2 = EbiOutputDetail(ntYr - 1, MonthNo).FinalUnitsYield2 * EbiOutputDetail(ntYr - 1, MonthNo).ClosingNAVYield2

                    EbiOutputDetail(ntYr - 1, MonthNo).Final_FVYield1_5 = EbiOutputDetail(ntYr - 1, MonthNo).FinalUnitsYield1_5 * EbiOutputDetail(ntYr - 1, MonthNo).ClosingNAVYield1_5
                    EbiOutputDetail(ntYr - 1, MonthNo).Final_FVYield2_5 = EbiOutputDetail(ntYr - 1, MonthNo).FinalUnitsYield2_5 * EbiOutputDetail(ntYr - 1, MonthNo).ClosingNAVYield2_5

                    ' Amount-based RGF5 value: base grown for the month, less FMC and guarantee.
                    If ntYr <= 5 Then
                        If ntYr = 1 And MonthNo = 1 Then
                            dblRGF5FundValue1 = (dblGrowthAllocation(ntYr - 1, 1) - dblLoyaltyUnits1) * dblMthRate_2_5_Int_B1 - dblGFCPAMC1 - dblGFCPMC1
                            dblRGF5FundValue2 = (dblGrowthAllocation(ntYr - 1, 1) - dblLoyaltyUnits2) * dblMthRate_2_5_Int_Per - dblGFCPAMC2 - dblGFCPMC2
                            dblRGF5FundValueForYield1 = (dblGrowthAllocation2(ntYr - 1, 1) - dblRGFYieldLoyalty1) * dblMthRate_2_5_Int_B1 - dblFMCpcharge1 - dblGFCAMC1
                            dblRGF5FundValueForYield2 = (dblGrowthAllocation2(ntYr - 1, 1) - dblRGFYieldLoyalty2) * dblMthRate_2_5_Int_Per - dblFMCpcharge2 - dblGFCAMC2
                        ElseIf MonthNo = 1 Then
                            dblRGF5FundValue1 = (EbiOutputDetail(ntYr - 2, 12).RGF5FV1 - dblLoyaltyUnits1) * dblMthRate_2_5_Int_B1 - dblGFCPAMC1 - dblGFCPMC1
                            dblRGF5FundValue2 = (EbiOutputDetail(ntYr - 2, 12).RGF5FV2 - dblLoyaltyUnits2) * dblMthRate_2_5_Int_Per - dblGFCPAMC2 - dblGFCPMC2
                            dblRGF5FundValueForYield1 = (EbiOutputDetail(ntYr - 2, 12).RGF5FVYLD1 - dblRGFYieldLoyalty1) * dblMthRate_2_5_Int_B1 - dblFMCpcharge1 - dblGFCAMC1
                            dblRGF5FundValueForYield2 = (EbiOutputDetail(ntYr - 2, 12).RGF5FVYLD2 - dblRGFYieldLoyalty2) * dblMthRate_2_5_Int_Per - dblFMCpcharge2 - dblGFCAMC2
                        Else
                            dblRGF5FundValue1 = (EbiOutputDetail(ntYr - 1, MonthNo - 1).RGF5FV1 - dblLoyaltyUnits1) * dblMthRate_2_5_Int_B1 - dblGFCPAMC1 - dblGFCPMC1
                            dblRGF5FundValue2 = (EbiOutputDetail(ntYr - 1, MonthNo - 1).RGF5FV2 - dblLoyaltyUnits2) * dblMthRate_2_5_Int_Per - dblGFCPAMC2 - dblGFCPMC2
                            dblRGF5FundValueForYield1 = (EbiOutputDetail(ntYr - 1, MonthNo - 1).RGF5FVYLD1 - dblRGFYieldLoyalty1) * dblMthRate_2_5_Int_B1 - dblFMCpcharge1 - dblGFCAMC1
                            dblRGF5FundValueForYield2 = (EbiOutputDetail(ntYr - 1, MonthNo - 1).RGF5FVYLD2 - dblRGFYieldLoyalty2) * dblMthRate_2_5_Int_Per - dblFMCpcharge2 - dblGFCAMC2
                        End If
                    Else
                        dblRGF5FundValue1 = 0
                        dblRGF5FundValue2 = 0

                        dblRGF5FundValueForYield1 = 0
                        dblRGF5FundValueForYield2 = 0
                    End If

                    ' The stored RGF5 values, which next month's deductions and charges read, come
                    ' from the unit tracks (Final_FV*_5), not from dblRGF5FundValue above.
                    EbiOutputDetail(ntYr - 1, MonthNo).RGF5FV1 = EbiOutputDetail(ntYr - 1, MonthNo).Final_FV1_5
                    EbiOutputDetail(ntYr - 1, MonthNo).RGF5FV2 = EbiOutputDetail(ntYr - 1, MonthNo).Final_FV2_5

                    EbiOutputDetail(ntYr - 1, MonthNo).RGF5FVYLD1 = EbiOutputDetail(ntYr - 1, MonthNo).Final_FVYield1_5
                    EbiOutputDetail(ntYr - 1, MonthNo).RGF5FVYLD2 = EbiOutputDetail(ntYr - 1, MonthNo).Final_FVYield2_5


                    ' Tax inside the grossed-up RGF5 charges: charge × (1 − 1/factor). With factor
                    ' 1.1236 this is 0.11 of the charge, so 100 gives 11; without tax it is 0. The
                    ' result goes into Servicetax.
                    dblRGF5CapitalAppreciationScene1 = (dblGFCPMC1 + dblGFCPAMC1) * (1 - (1 / dblServiceTaxFactor))
                    dblRGF5CapitalAppreciationScene2 = (dblGFCPMC2 + dblGFCPAMC2) * (1 - (1 / dblServiceTaxFactor))

                    dblFMCAMC1 = 0
                    dblFMCAMC2 = 0

                    'RGF10
                    dblLoyaltyUnitsScene1_RGF10 = 0
                    ' RGF10 repeats the RGF5 steps without a year limit. Once the ten-year units
                    ' are cleared after year 10, RGF10FV becomes 0 and these amounts follow it to
                    ' 0.
                    dblLoyaltyUnitsScene2_RGF10 = 0
                    dblRGF10GuaranteeCharge1 = 0
                    dblRGF10GuaranteeCharge2 = 0
                    dblRGF10FMC1 = 0
                    dblRGF10FMC2 = 0
                    dblRGF10FundValue1 = 0
                    dblRGF10FundValue2 = 0
                    dblRGF10CapitalAppreciationScene1 = 0
                    dblRGF10CapitalAppreciationScene2 = 0
                    dblLoyaltyUnitsYield1_RGF10 = 0
                    dblLoyaltyUnitsYield2_RGF10 = 0
                    dblRGF10GuaranteeYield1 = 0
                    dblRGF10GuaranteeYield2 = 0
                    dblRGF10FMCYield1 = 0
                    dblRGF10FMCYield2 = 0
                    dblRGFYieldScene1 = 0
                    dblRGFYieldScene2 = 0
                    dblRGFYieldCapitalApp1 = 0
                    dblRGFYieldCapitalApp2 = 0

                    ' Same pro-rata deduction as RGF5, taken from RGF10's allocation in the first
                    ' month and its carried value afterwards. RGF10 receives no new allocation
                    ' after year 1.
                    If ntYr = 1 And MonthNo = 1 Then
                        dblLoyaltyUnitsScene1_RGF10 = dblGrowthAllocation(ntYr - 1, 2) * (EbiOutputDetail(ntYr - 1, MonthNo).MortalityChargeScene1 + EbiOutputDetail(ntYr - 1, MonthNo).PolicyAdminCharge) / EbiOutputDetail(ntYr - 1, MonthNo).AmountAvailableForInvestment
                        dblLoyaltyUnitsScene2_RGF10 = dblGrowthAllocation(ntYr - 1, 2) * (EbiOutputDetail(ntYr - 1, MonthNo).MortalityChargeScene2 + EbiOutputDetail(ntYr - 1, MonthNo).PolicyAdminCharge) / EbiOutputDetail(ntYr - 1, MonthNo).AmountAvailableForInvestment

                        dblLoyaltyUnitsYield1_RGF10 = dblGrowthAllocation2(ntYr - 1, 2) * dblTotalFees / dblAmountForInvestment2
                        dblLoyaltyUnitsYield2_RGF10 = dblGrowthAllocation2(ntYr - 1, 2) * dblTotalFees / dblAmountForInvestment2

                    ElseIf MonthNo = 1 Then
                        dblLoyaltyUnitsScene1_RGF10 = EbiOutputDetail(ntYr - 2, 12).RGF10FV1 * (EbiOutputDetail(ntYr - 1, MonthNo).MortalityChargeScene1 + EbiOutputDetail(ntYr - 1, MonthNo).PolicyAdminCharge) / (EbiOutputDetail(ntYr - 1, MonthNo).AmountAvailableForInvestment + EbiOutputDetail(ntYr - 2, 12).FundValueScene1)
                        dblLoyaltyUnitsScene2_RGF10 = EbiOutputDetail(ntYr - 2, 12).RGF10FV2 * (EbiOutputDetail(ntYr - 1, MonthNo).MortalityChargeScene2 + EbiOutputDetail(ntYr - 1, MonthNo).PolicyAdminCharge) / (EbiOutputDetail(ntYr - 1, MonthNo).AmountAvailableForInvestment + EbiOutputDetail(ntYr - 2, 12).FundValueScene2)

                        dblLoyaltyUnitsYield1_RGF10 = EbiOutputDetail(ntYr - 2, 12).RGF10FVYLD1 * dblTotalFees / (dblAmountForInvestment2 + EbiOutputDetail(ntYr - 2, 12).FundValueForYieldScene1)
                        dblLoyaltyUnitsYield2_RGF10 = EbiOutputDetail(ntYr - 2, 12).RGF10FVYLD2 * dblTotalFees / (dblAmountForInvestment2 + EbiOutputDetail(ntYr - 2, 12).FundValueForYieldScene2)

                    Else
                        dblLoyaltyUnitsScene1_RGF10 = EbiOutputDetail(ntYr - 1, MonthNo - 1).RGF10FV1 * (EbiOutputDetail(ntYr - 1, MonthNo).MortalityChargeScene1 + EbiOutputDetail(ntYr - 1, MonthNo).PolicyAdminCharge) / (EbiOutputDetail(ntYr - 1, MonthNo).AmountAvailableForInvestment + EbiOutputDetail(ntYr - 1, MonthNo - 1).FundValueScene1)
                        dblLoyaltyUnitsScene2_RGF10 = EbiOutputDetail(ntYr - 1, MonthNo - 1).RGF10FV2 * (EbiOutputDetail(ntYr - 1, MonthNo).MortalityChargeScene2 + EbiOutputDetail(ntYr - 1, MonthNo).PolicyAdminCharge) / (EbiOutputDetail(ntYr - 1, MonthNo).AmountAvailableForInvestment + EbiOutputDetail(ntYr - 1, MonthNo - 1).FundValueScene2)

                        dblLoyaltyUnitsYield1_RGF10 = EbiOutputDetail(ntYr - 1, MonthNo - 1).RGF10FVYLD1 * dblTotalFees / (dblAmountForInvestment2 + EbiOutputDetail(ntYr - 1, MonthNo - 1).FundValueForYieldScene1)
                        dblLoyaltyUnitsYield2_RGF10 = EbiOutputDetail(ntYr - 1, MonthNo - 1).RGF10FVYLD2 * dblTotalFees / (dblAmountForInvestment2 + EbiOutputDetail(ntYr - 1, MonthNo - 1).FundValueForYieldScene2)
                    End If

                    ' Guarantee charge grossed up with dblServiceTaxFactor, as for RGF5. It goes
                    ' into GuranteedChargeScene.
                    If ntYr = 1 And MonthNo = 1 Then
                        dblRGF10GuaranteeCharge1 = (dblGrowthAllocation(ntYr - 1, 2) - dblLoyaltyUnitsScene1_RGF10) * dblMthRate_2_5_Int_B1 * dblRGFMonthlyGuarantee * dblServiceTaxFactor
                        dblRGF10GuaranteeCharge2 = (dblGrowthAllocation(ntYr - 1, 2) - dblLoyaltyUnitsScene2_RGF10) * dblMthRate_2_5_Int_Per * dblRGFMonthlyGuarantee * dblServiceTaxFactor

                    ElseIf MonthNo = 1 Then
                        dblRGF10GuaranteeCharge1 = (EbiOutputDetail(ntYr - 2, 12).RGF10FV1 - dblLoyaltyUnitsScene1_RGF10) * dblMthRate_2_5_Int_B1 * dblRGFMonthlyGuarantee * dblServiceTaxFactor
                        dblRGF10GuaranteeCharge2 = (EbiOutputDetail(ntYr - 2, 12).RGF10FV2 - dblLoyaltyUnitsScene2_RGF10) * dblMthRate_2_5_Int_Per * dblRGFMonthlyGuarantee * dblServiceTaxFactor

                    Else
                        dblRGF10GuaranteeCharge1 = (EbiOutputDetail(ntYr - 1, MonthNo - 1).RGF10FV1 - dblLoyaltyUnitsScene1_RGF10) * dblMthRate_2_5_Int_B1 * dblRGFMonthlyGuarantee * dblServiceTaxFactor
                        dblRGF10GuaranteeCharge2 = (EbiOutputDetail(ntYr - 1, MonthNo - 1).RGF10FV2 - dblLoyaltyUnitsScene2_RGF10) * dblMthRate_2_5_Int_Per * dblRGFMonthlyGuarantee * dblServiceTaxFactor
                    End If

                    dblRGF10GuaranteeYield1 = 0
                    dblRGF10GuaranteeYield2 = 0

                    ' The charged FMC carries the tax factor and the Yield FMC does not. The Yield
                    ' guarantee stays 0.
                    If ntYr = 1 And MonthNo = 1 Then
                        dblRGF10FMC1 = (dblGrowthAllocation(ntYr - 1, 2) - dblLoyaltyUnitsScene1_RGF10) * dblMthRate_2_5_Int_B1 * dblRGFMonthlyFMC * dblServiceTaxFactor
                        dblRGF10FMC2 = (dblGrowthAllocation(ntYr - 1, 2) - dblLoyaltyUnitsScene2_RGF10) * dblMthRate_2_5_Int_Per * dblRGFMonthlyFMC * dblServiceTaxFactor
                        dblRGF10FMCYield1 = (dblGrowthAllocation2(ntYr - 1, 2) - dblLoyaltyUnitsYield1_RGF10) * dblMthRate_2_5_Int_B1 * dblRGFMonthlyFMC
                        dblRGF10FMCYield2 = (dblGrowthAllocation2(ntYr - 1, 2) - dblLoyaltyUnitsYield2_RGF10) * dblMthRate_2_5_Int_Per * dblRGFMonthlyFMC
                    ElseIf MonthNo = 1 Then
                        dblRGF10FMC1 = (EbiOutputDetail(ntYr - 2, 12).RGF10FV1 - dblLoyaltyUnitsScene1_RGF10) * dblMthRate_2_5_Int_B1 * dblRGFMonthlyFMC * dblServiceTaxFactor
                        dblRGF10FMC2 = (EbiOutputDetail(ntYr - 2, 12).RGF10FV2 - dblLoyaltyUnitsScene2_RGF10) * dblMthRate_2_5_Int_Per * dblRGFMonthlyFMC * dblServiceTaxFactor
                        dblRGF10FMCYield1 = (EbiOutputDetail(ntYr - 2, 12).RGF10FVYLD1 - dblLoyaltyUnitsYield1_RGF10) * dblMthRate_2_5_Int_B1 * dblRGFMonthlyFMC
                        dblRGF10FMCYield2 = (EbiOutputDetail(ntYr - 2, 12).RGF10FVYLD2 - dblLoyaltyUnitsYield2_RGF10) * dblMthRate_2_5_Int_Per * dblRGFMonthlyFMC
                    Else
                        dblRGF10FMC1 = (EbiOutputDetail(ntYr - 1, MonthNo - 1).RGF10FV1 - dblLoyaltyUnitsScene1_RGF10) * dblMthRate_2_5_Int_B1 * dblRGFMonthlyFMC * dblServiceTaxFactor
                        dblRGF10FMC2 = (EbiOutputDetail(ntYr - 1, MonthNo - 1).RGF10FV2 - dblLoyaltyUnitsScene2_RGF10) * dblMthRate_2_5_Int_Per * dblRGFMonthlyFMC * dblServiceTaxFactor
                        dblRGF10FMCYield1 = (EbiOutputDetail(ntYr - 1, MonthNo - 1).RGF10FVYLD1 - dblLoyaltyUnitsYield1_RGF10) * dblMthRate_2_5_Int_B1 * dblRGFMonthlyFMC
                        dblRGF10FMCYield2 = (EbiOutputDetail(ntYr - 1, MonthNo - 1).RGF10FVYLD2 - dblLoyaltyUnitsYield2_RGF10) * dblMthRate_2_5_Int_Per * dblRGFMonthlyFMC
                    End If

                    ' Amount-based RGF10 value: base grown for the month, less FMC and guarantee.
                    If ntYr = 1 And MonthNo = 1 Then
                        dblRGF10FundValue1 = (dblGrowthAllocation(ntYr - 1, 2) - dblLoyaltyUnitsScene1_RGF10) * dblMthRate_2_5_Int_B1 - dblRGF10FMC1 - dblRGF10GuaranteeCharge1
                        dblRGF10FundValue2 = (dblGrowthAllocation(ntYr - 1, 2) - dblLoyaltyUnitsScene2_RGF10) * dblMthRate_2_5_Int_Per - dblRGF10FMC2 - dblRGF10GuaranteeCharge2

                        dblRGFYieldScene1 = (dblGrowthAllocation2(ntYr - 1, 2) - dblLoyaltyUnitsYield1_RGF10) * dblMthRate_2_5_Int_B1 - dblRGF10FMCYield1 - dblRGF10GuaranteeYield1
                        dblRGFYieldScene2 = (dblGrowthAllocation2(ntYr - 1, 2) - dblLoyaltyUnitsYield2_RGF10) * dblMthRate_2_5_Int_Per - dblRGF10FMCYield2 - dblRGF10GuaranteeYield2
                    ElseIf MonthNo = 1 Then
                        dblRGF10FundValue1 = (EbiOutputDetail(ntYr - 2, 12).RGF10FV1 - dblLoyaltyUnitsScene1_RGF10) * dblMthRate_2_5_Int_B1 - dblRGF10FMC1 - dblRGF10GuaranteeCharge1
                        dblRGF10FundValue2 = (EbiOutputDetail(ntYr - 2, 12).RGF10FV2 - dblLoyaltyUnitsScene2_RGF10) * dblMthRate_2_5_Int_Per - dblRGF10FMC2 - dblRGF10GuaranteeCharge2
                        dblRGFYieldScene1 = (EbiOutputDetail(ntYr - 2, 12).RGF10FVYLD1 - dblLoyaltyUnitsYield1_RGF10) * dblMthRate_2_5_Int_B1 - dblRGF10FMCYield1 - dblRGF10GuaranteeYield1
                        dblRGFYieldScene2 = (EbiOutputDetail(ntYr - 2, 12).RGF10FVYLD2 - dblLoyaltyUnitsYield2_RGF10) * dblMthRate_2_5_Int_Per - dblRGF10FMCYield2 - dblRGF10GuaranteeYield2

                    Else
                        dblRGF10FundValue1 = (EbiOutputDetail(ntYr - 1, MonthNo - 1).RGF10FV1 - dblLoyaltyUnitsScene1_RGF10) * dblMthRate_2_5_Int_B1 - dblRGF10FMC1 - dblRGF10GuaranteeCharge1
                        dblRGF10FundValue2 = (EbiOutputDetail(ntYr - 1, MonthNo - 1).RGF10FV2 - dblLoyaltyUnitsScene2_RGF10) * dblMthRate_2_5_Int_Per - dblRGF10FMC2 - dblRGF10GuaranteeCharge2
                        dblRGFYieldScene1 = (EbiOutputDetail(ntYr - 1, MonthNo - 1).RGF10FVYLD1 - dblLoyaltyUnitsYield1_RGF10) * dblMthRate_2_5_Int_B1 - dblRGF10FMCYield1 - dblRGF10GuaranteeYield1
                        dblRGFYieldScene2 = (EbiOutputDetail(ntYr - 1, MonthNo - 1).RGF10FVYLD2 - dblLoyaltyUnitsYield2_RGF10) * dblMthRate_2_5_Int_Per - dblRGF10FMCYield2 - dblRGF10GuaranteeYield2

                    End If

                    ' Next month's RGF10 deductions, charges and monthly charge shares read these
                    ' unit-based values.
                    EbiOutputDetail(ntYr - 1, MonthNo).RGF10FV1 = EbiOutputDetail(ntYr - 1, MonthNo).Final_FV1
                    EbiOutputDetail(ntYr - 1, MonthNo).RGF10FV2 = EbiOutputDetail(ntYr - 1, MonthNo).Final_FV2

                    EbiOutputDetail(ntYr - 1, MonthNo).RGF10FVYLD1 = EbiOutputDetail(ntYr - 1, MonthNo).Final_FVYield1
                    EbiOutputDetail(ntYr - 1, MonthNo).RGF10FVYLD2 = EbiOutputDetail(ntYr - 1, MonthNo).Final_FVYield2

                    ' Tax inside the RGF10 charges, split out at 0.11 of the charge when tax
                    ' applies.
                    dblRGF10CapitalAppreciationScene1 = (dblRGF10GuaranteeCharge1 + dblRGF10FMC1) * (1 - (1 / dblServiceTaxFactor))
                    dblRGF10CapitalAppreciationScene2 = (dblRGF10GuaranteeCharge2 + dblRGF10FMC2) * (1 - (1 / dblServiceTaxFactor))

                    dblRGFYieldCapitalApp1 = 0
                    dblRGFYieldCapitalApp2 = 0

                    'HIGHNAV
                    dblHighNAVLoyaltyUnits1 = 0
                    ' HighNAV has no unit or NAV track. Its value is carried purely as an amount
                    ' in HIGHNAVFV, with guarantee, FMC and tax taken out each month.
                    dblHighNAVLoyaltyUnits2 = 0
                    dblHighNAVGuaranteeCharge1 = 0
                    dblHighNAVGuaranteeCharge2 = 0
                    dblHighNAVCapitalAppreciation1 = 0
                    dblHighNAVCapitalAppreciation2 = 0
                    dblHighNAVAInterestFundValue1 = 0
                    dblHighNAVAInterestFundValue2 = 0
                    dblHighNAVServiceTax1 = 0
                    dblHighNAVServiceTax2 = 0
                    dblHighNAVLoyaltyYield1 = 0
                    dblHighNAVLoyaltyYield2 = 0
                    dblHighNAVGuaranteeYield1 = 0
                    dblHighNAVGuaranteeYield2 = 0
                    dblHighNAVCapitalAppreciationYield1 = 0
                    dblHighNAVCapitalAppreciationYield2 = 0
                    dblHighNAVAInterestFundValueforYield1 = 0
                    dblHighNAVAInterestFundValueforYield2 = 0
                    dblHighNAVCapTemp1 = 0
                    dblHighNAVCapTemp2 = 0

                    If ntYr = 1 And MonthNo = 1 Then
                        ' First month: the HighNAV allocation's share of the deductions.
                        dblHighNAVLoyaltyUnits1 = dblGrowthAllocation(ntYr - 1, 3) * (EbiOutputDetail(ntYr - 1, MonthNo).MortalityChargeScene1 + EbiOutputDetail(ntYr - 1, MonthNo).PolicyAdminCharge) / EbiOutputDetail(ntYr - 1, MonthNo).AmountAvailableForInvestment
                        dblHighNAVLoyaltyUnits2 = dblGrowthAllocation(ntYr - 1, 3) * (EbiOutputDetail(ntYr - 1, MonthNo).MortalityChargeScene2 + EbiOutputDetail(ntYr - 1, MonthNo).PolicyAdminCharge) / EbiOutputDetail(ntYr - 1, MonthNo).AmountAvailableForInvestment
                        dblHighNAVLoyaltyYield1 = dblGrowthAllocation2(ntYr - 1, 3) * dblTotalFees / dblAmountForInvestment2
                        dblHighNAVLoyaltyYield2 = dblGrowthAllocation2(ntYr - 1, 3) * dblTotalFees / dblAmountForInvestment2
                    ElseIf MonthNo = 1 Then
                        ' Month 1 of a later year adds that year's new HighNAV allocation to the
                        ' value carried from month 12; months 2–12 add nothing new.
                        dblHighNAVLoyaltyUnits1 = (dblGrowthAllocation(ntYr - 1, 3) + EbiOutputDetail(ntYr - 2, 12).HIGHNAVFV1) * (EbiOutputDetail(ntYr - 1, MonthNo).MortalityChargeScene1 + EbiOutputDetail(ntYr - 1, MonthNo).PolicyAdminCharge) / (EbiOutputDetail(ntYr - 1, MonthNo).AmountAvailableForInvestment + EbiOutputDetail(ntYr - 2, 12).FundValueScene1)
                        dblHighNAVLoyaltyUnits2 = (dblGrowthAllocation(ntYr - 1, 3) + EbiOutputDetail(ntYr - 2, 12).HIGHNAVFV2) * (EbiOutputDetail(ntYr - 1, MonthNo).MortalityChargeScene2 + EbiOutputDetail(ntYr - 1, MonthNo).PolicyAdminCharge) / (EbiOutputDetail(ntYr - 1, MonthNo).AmountAvailableForInvestment + EbiOutputDetail(ntYr - 2, 12).FundValueScene2)
                        dblHighNAVLoyaltyYield1 = (dblGrowthAllocation2(ntYr - 1, 3) + EbiOutputDetail(ntYr - 2, 12).HIGHNAVFVYLD1) * dblTotalFees / (dblAmountForInvestment2 + EbiOutputDetail(ntYr - 2, 12).FundValueForYieldScene1)
                        dblHighNAVLoyaltyYield2 = (dblGrowthAllocation2(ntYr - 1, 3) + EbiOutputDetail(ntYr - 2, 12).HIGHNAVFVYLD2) * dblTotalFees / (dblAmountForInvestment2 + EbiOutputDetail(ntYr - 2, 12).FundValueForYieldScene2)
                    Else
                        dblHighNAVLoyaltyUnits1 = EbiOutputDetail(ntYr - 1, MonthNo - 1).HIGHNAVFV1 * (EbiOutputDetail(ntYr - 1, MonthNo).MortalityChargeScene1 + EbiOutputDetail(ntYr - 1, MonthNo).PolicyAdminCharge) / (EbiOutputDetail(ntYr - 1, MonthNo).AmountAvailableForInvestment + EbiOutputDetail(ntYr - 1, MonthNo - 1).FundValueScene1)
                        dblHighNAVLoyaltyUnits2 = EbiOutputDetail(ntYr - 1, MonthNo - 1).HIGHNAVFV2 * (EbiOutputDetail(ntYr - 1, MonthNo).MortalityChargeScene2 + EbiOutputDetail(ntYr - 1, MonthNo).PolicyAdminCharge) / (EbiOutputDetail(ntYr - 1, MonthNo).AmountAvailableForInvestment + EbiOutputDetail(ntYr - 1, MonthNo - 1).FundValueScene2)
                        dblHighNAVLoyaltyYield1 = EbiOutputDetail(ntYr - 1, MonthNo - 1).HIGHNAVFVYLD1 * dblTotalFees / (dblAmountForInvestment2 + EbiOutputDetail(ntYr - 1, MonthNo - 1).FundValueForYieldScene1)
                        dblHighNAVLoyaltyYield2 = EbiOutputDetail(ntYr - 1, MonthNo - 1).HIGHNAVFVYLD2 * dblTotalFees / (dblAmountForInvestment2 + EbiOutputDetail(ntYr - 1, MonthNo - 1).FundValueForYieldScene2)
                    End If

                    ' HighNAV guarantee uses the HighNAV monthly guarantee rate without the tax
                    ' factor; its tax is added separately a few lines down.
                    If ntYr = 1 And MonthNo = 1 Then
                        dblHighNAVGuaranteeCharge1 = (dblGrowthAllocation(ntYr - 1, 3) - dblHighNAVLoyaltyUnits1) * dblMthRate_2_5_Int_B1 * dblHighNAVMonthlyGuarantee
                        dblHighNAVGuaranteeCharge2 = (dblGrowthAllocation(ntYr - 1, 3) - dblHighNAVLoyaltyUnits2) * dblMthRate_2_5_Int_Per * dblHighNAVMonthlyGuarantee
                    ElseIf MonthNo = 1 Then
                        dblHighNAVGuaranteeCharge1 = (EbiOutputDetail(ntYr - 2, 12).HIGHNAVFV1 + dblGrowthAllocation(ntYr - 1, 3) - dblHighNAVLoyaltyUnits1) * dblMthRate_2_5_Int_B1 * dblHighNAVMonthlyGuarantee
                        dblHighNAVGuaranteeCharge2 = (EbiOutputDetail(ntYr - 2, 12).HIGHNAVFV2 + dblGrowthAllocation(ntYr - 1, 3) - dblHighNAVLoyaltyUnits2) * dblMthRate_2_5_Int_Per * dblHighNAVMonthlyGuarantee
                    Else
                        dblHighNAVGuaranteeCharge1 = (EbiOutputDetail(ntYr - 1, MonthNo - 1).HIGHNAVFV1 - dblHighNAVLoyaltyUnits1) * dblMthRate_2_5_Int_B1 * dblHighNAVMonthlyGuarantee
                        dblHighNAVGuaranteeCharge2 = (EbiOutputDetail(ntYr - 1, MonthNo - 1).HIGHNAVFV2 - dblHighNAVLoyaltyUnits2) * dblMthRate_2_5_Int_Per * dblHighNAVMonthlyGuarantee
                    End If

                    dblHighNAVGuaranteeYield1 = 0
                    dblHighNAVGuaranteeYield2 = 0

                    ' This is the HighNAV FMC: base × growth × monthly FMC. Yield amounts use the
                    ' same rate on the Yield base.
                    If ntYr = 1 And MonthNo = 1 Then
                        dblHighNAVCapitalAppreciation1 = (dblGrowthAllocation(ntYr - 1, 3) - dblHighNAVLoyaltyUnits1) * dblMthRate_2_5_Int_B1 * dblHighNAVMonthlyFMC
                        dblHighNAVCapitalAppreciation2 = (dblGrowthAllocation(ntYr - 1, 3) - dblHighNAVLoyaltyUnits2) * dblMthRate_2_5_Int_Per * dblHighNAVMonthlyFMC
                        dblHighNAVCapitalAppreciationYield1 = (dblGrowthAllocation2(ntYr - 1, 3) - dblHighNAVLoyaltyYield1) * dblMthRate_2_5_Int_B1 * dblHighNAVMonthlyFMC
                        dblHighNAVCapitalAppreciationYield2 = (dblGrowthAllocation2(ntYr - 1, 3) - dblHighNAVLoyaltyYield2) * dblMthRate_2_5_Int_Per * dblHighNAVMonthlyFMC
                    ElseIf MonthNo = 1 Then
                        dblHighNAVCapitalAppreciation1 = (EbiOutputDetail(ntYr - 2, 12).HIGHNAVFV1 + dblGrowthAllocation(ntYr - 1, 3) - dblHighNAVLoyaltyUnits1) * dblMthRate_2_5_Int_B1 * dblHighNAVMonthlyFMC
                        dblHighNAVCapitalAppreciation2 = (EbiOutputDetail(ntYr - 2, 12).HIGHNAVFV2 + dblGrowthAllocation(ntYr - 1, 3) - dblHighNAVLoyaltyUnits2) * dblMthRate_2_5_Int_Per * dblHighNAVMonthlyFMC
                        dblHighNAVCapitalAppreciationYield1 = (EbiOutputDetail(ntYr - 2, 12).HIGHNAVFVYLD1 + dblGrowthAllocation2(ntYr - 1, 3) - dblHighNAVLoyaltyYield1) * dblMthRate_2_5_Int_B1 * dblHighNAVMonthlyFMC
                        dblHighNAVCapitalAppreciationYield2 = (EbiOutputDetail(ntYr - 2, 12).HIGHNAVFVYLD2 + dblGrowthAllocation2(ntYr - 1, 3) - dblHighNAVLoyaltyYield2) * dblMthRate_2_5_Int_Per * dblHighNAVMonthlyFMC
                    Else
                        dblHighNAVCapitalAppreciation1 = (EbiOutputDetail(ntYr - 1, MonthNo - 1).HIGHNAVFV1 - dblHighNAVLoyaltyUnits1) * dblMthRate_2_5_Int_B1 * dblHighNAVMonthlyFMC
                        dblHighNAVCapitalAppreciation2 = (EbiOutputDetail(ntYr - 1, MonthNo - 1).HIGHNAVFV2 - dblHighNAVLoyaltyUnits2) * dblMthRate_2_5_Int_Per * dblHighNAVMonthlyFMC
                        dblHighNAVCapitalAppreciationYield1 = (EbiOutputDetail(ntYr - 1, MonthNo - 1).HIGHNAVFVYLD1 - dblHighNAVLoyaltyYield1) * dblMthRate_2_5_Int_B1 * dblHighNAVMonthlyFMC
                        dblHighNAVCapitalAppreciationYield2 = (EbiOutputDetail(ntYr - 1, MonthNo - 1).HIGHNAVFVYLD2 - dblHighNAVLoyaltyYield2) * dblMthRate_2_5_Int_Per * dblHighNAVMonthlyFMC
                    End If

                    ' Service tax on HighNAV charges as a separate amount. For example, guarantee
                    ' 10 + FMC 26 at 0.1236 gives 4.45. It is zero when tax does not apply.
                    dblHighNAVServiceTax1 = (dblHighNAVGuaranteeCharge1 + dblHighNAVCapitalAppreciation1) * dblServicetaxPercentage
                    dblHighNAVServiceTax2 = (dblHighNAVGuaranteeCharge2 + dblHighNAVCapitalAppreciation2) * dblServicetaxPercentage

                    ' New HighNAV value: base grown for the month, less FMC, guarantee and tax.
                    ' The Yield value has no guarantee and no tax.
                    If ntYr = 1 And MonthNo = 1 Then
                        dblHighNAVAInterestFundValue1 = (dblGrowthAllocation(ntYr - 1, 3) - dblHighNAVLoyaltyUnits1) * dblMthRate_2_5_Int_B1 - dblHighNAVCapitalAppreciation1 - dblHighNAVGuaranteeCharge1 - dblHighNAVServiceTax1
                        dblHighNAVAInterestFundValue2 = (dblGrowthAllocation(ntYr - 1, 3) - dblHighNAVLoyaltyUnits2) * dblMthRate_2_5_Int_Per - dblHighNAVCapitalAppreciation2 - dblHighNAVGuaranteeCharge2 - dblHighNAVServiceTax2
                        dblHighNAVAInterestFundValueforYield1 = (dblGrowthAllocation2(ntYr - 1, 3) - dblHighNAVLoyaltyYield1) * dblMthRate_2_5_Int_B1 - dblHighNAVCapitalAppreciationYield1 - dblHighNAVGuaranteeYield1
                        dblHighNAVAInterestFundValueforYield2 = (dblGrowthAllocation2(ntYr - 1, 3) - dblHighNAVLoyaltyYield2) * dblMthRate_2_5_Int_Per - dblHighNAVCapitalAppreciationYield2 - dblHighNAVGuaranteeYield2
                    ElseIf MonthNo = 1 Then
                        dblHighNAVAInterestFundValue1 = (EbiOutputDetail(ntYr - 2, 12).HIGHNAVFV1 + dblGrowthAllocation(ntYr - 1, 3) - dblHighNAVLoyaltyUnits1) * dblMthRate_2_5_Int_B1 - dblHighNAVCapitalAppreciation1 - dblHighNAVGuaranteeCharge1 - dblHighNAVServiceTax1
                        dblHighNAVAInterestFundValue2 = (EbiOutputDetail(ntYr - 2, 12).HIGHNAVFV2 + dblGrowthAllocation(ntYr - 1, 3) - dblHighNAVLoyaltyUnits2) * dblMthRate_2_5_Int_Per - dblHighNAVCapitalAppreciation2 - dblHighNAVGuaranteeCharge2 - dblHighNAVServiceTax2
                        dblHighNAVAInterestFundValueforYield1 = (EbiOutputDetail(ntYr - 2, 12).HIGHNAVFVYLD1 + dblGrowthAllocation2(ntYr - 1, 3) - dblHighNAVLoyaltyYield1) * dblMthRate_2_5_Int_B1 - dblHighNAVCapitalAppreciationYield1 - dblHighNAVGuaranteeYield1
                        dblHighNAVAInterestFundValueforYield2 = (EbiOutputDetail(ntYr - 2, 12).HIGHNAVFVYLD2 + dblGrowthAllocation2(ntYr - 1, 3) - dblHighNAVLoyaltyYield2) * dblMthRate_2_5_Int_Per - dblHighNAVCapitalAppreciationYield2 - dblHighNAVGuaranteeYield2
                    Else
                        dblHighNAVAInterestFundValue1 = (EbiOutputDetail(ntYr - 1, MonthNo - 1).HIGHNAVFV1 - dblHighNAVLoyaltyUnits1) * dblMthRate_2_5_Int_B1 - dblHighNAVCapitalAppreciation1 - dblHighNAVGuaranteeCharge1 - dblHighNAVServiceTax1
                        dblHighNAVAInterestFundValue2 = (EbiOutputDetail(ntYr - 1, MonthNo - 1).HIGHNAVFV2 - dblHighNAVLoyaltyUnits2) * dblMthRate_2_5_Int_Per - dblHighNAVCapitalAppreciation2 - dblHighNAVGuaranteeCharge2 - dblHighNAVServiceTax2
                        dblHighNAVAInterestFundValueforYield1 = (EbiOutputDetail(ntYr - 1, MonthNo - 1).HIGHNAVFVYLD1 - dblHighNAVLoyaltyYield1) * dblMthRate_2_5_Int_B1 - dblHighNAVCapitalAppreciationYield1 - dblHighNAVGuaranteeYield1
                        dblHighNAVAInterestFundValueforYield2 = (EbiOutputDetail(ntYr - 1, MonthNo - 1).HIGHNAVFVYLD2 - dblHighNAVLoyaltyYield2) * dblMthRate_2_5_Int_Per - dblHighNAVCapitalAppreciationYield2 - dblHighNAVGuaranteeYield2
                    End If

                    ' Read by next month's HighNAV lines.
                    EbiOutputDetail(ntYr - 1, MonthNo).HIGHNAVFV1 = dblHighNAVAInterestFundValue1
                    EbiOutputDetail(ntYr - 1, MonthNo).HIGHNAVFV2 = dblHighNAVAInterestFundValue2

                    EbiOutputDetail(ntYr - 1, MonthNo).HIGHNAVFVYLD1 = dblHighNAVAInterestFundValueforYield1
                    EbiOutputDetail(ntYr - 1, MonthNo).HIGHNAVFVYLD2 = dblHighNAVAInterestFundValueforYield2

                    dblHighNAVCapTemp1 = 0
                    dblHighNAVCapTemp2 = 0

                    'END HIGHNAV
                    'RGF5 value moves to the other funds after 5 years
                    dblCapitalRetentionAllocation1 = 0
                    ' Cleared each month, so the moved amount below exists only in the month that
                    ' sets it.
                    dblCapitalRetentionAllocation2 = 0
                    dblCapitalRetentionAllocationYield1 = 0
                    dblCapitalRetentionAllocationYield2 = 0
                    ' At year 6 month 1 the RGF5 value from month 12 of year 5 is picked up. In
                    ' this month the other-funds lines add it to their base, but the money-market
                    ' month-1 lines do not include it. The moved value therefore lands in the
                    ' other-funds bucket.
                    If ntYr = 6 And MonthNo = 1 Then
                        dblCapitalRetentionAllocation1 = EbiOutputDetail(ntYr - 2, 12).RGF5FV1
                        dblCapitalRetentionAllocation2 = EbiOutputDetail(ntYr - 2, 12).RGF5FV2
                        dblCapitalRetentionAllocationYield1 = EbiOutputDetail(ntYr - 2, 12).RGF5FVYLD1
                        dblCapitalRetentionAllocationYield2 = EbiOutputDetail(ntYr - 2, 12).RGF5FVYLD2
                    End If

                    'Money Market
                    dblMMLoyaltyUnits1 = 0
                    ' Money market follows the HighNAV pattern without a guarantee. Its value is
                    ' an amount in MoneyMarketFV, and the new allocation arrives in month 1 of
                    ' each paying year.
                    dblMMLoyaltyUnits2 = 0
                    dblMMGuaranteeCharge1 = 0
                    dblMMGuaranteeCharge2 = 0
                    dblMoneyMarketCapitalApp1 = 0
                    dblMoneyMarketCapitalApp2 = 0
                    dblMoneyMarketFund1 = 0
                    dblMoneyMarketFund2 = 0
                    dblMoneyMarketServiceTax1 = 0
                    dblMoneyMarketServiceTax2 = 0
                    dblMMLoyaltyYield1 = 0
                    dblMMLoyaltyYield2 = 0
                    dblMMGuaranteeChargeYield1 = 0
                    dblMMGuaranteeChargeYield2 = 0
                    dblMoneyMarketCapitalAppYield1 = 0
                    dblMoneyMarketCapitalAppYield2 = 0
                    dblMoneyMarketFundYield1 = 0
                    dblMoneyMarketFundYield2 = 0
                    dblMMTemp1 = 0
                    dblMMTemp2 = 0

                    If ntYr = 1 And MonthNo = 1 Then
                        dblMMLoyaltyUnits1 = dblGrowthAllocation(ntYr - 1, 5) * (EbiOutputDetail(ntYr - 1, MonthNo).MortalityChargeScene1 + EbiOutputDetail(ntYr - 1, MonthNo).PolicyAdminCharge) / EbiOutputDetail(ntYr - 1, MonthNo).AmountAvailableForInvestment
                        dblMMLoyaltyUnits2 = dblGrowthAllocation(ntYr - 1, 5) * (EbiOutputDetail(ntYr - 1, MonthNo).MortalityChargeScene2 + EbiOutputDetail(ntYr - 1, MonthNo).PolicyAdminCharge) / EbiOutputDetail(ntYr - 1, MonthNo).AmountAvailableForInvestment
                        dblMMLoyaltyYield1 = dblGrowthAllocation2(ntYr - 1, 5) * dblTotalFees / dblAmountForInvestment2
                        dblMMLoyaltyYield2 = dblGrowthAllocation2(ntYr - 1, 5) * dblTotalFees / dblAmountForInvestment2
                    ElseIf MonthNo = 1 Then
                        ' Month 1 of a later year bases the deduction on the new allocation plus
                        ' the value carried from month 12.
                        dblMMLoyaltyUnits1 = (dblGrowthAllocation(ntYr - 1, 5) + EbiOutputDetail(ntYr - 2, 12).MoneyMarketFV1) * (EbiOutputDetail(ntYr - 1, MonthNo).MortalityChargeScene1 + EbiOutputDetail(ntYr - 1, MonthNo).PolicyAdminCharge) / (EbiOutputDetail(ntYr - 1, MonthNo).AmountAvailableForInvestment + EbiOutputDetail(ntYr - 2, 12).FundValueScene1)
                        dblMMLoyaltyUnits2 = (dblGrowthAllocation(ntYr - 1, 5) + EbiOutputDetail(ntYr - 2, 12).MoneyMarketFV2) * (EbiOutputDetail(ntYr - 1, MonthNo).MortalityChargeScene2 + EbiOutputDetail(ntYr - 1, MonthNo).PolicyAdminCharge) / (EbiOutputDetail(ntYr - 1, MonthNo).AmountAvailableForInvestment + EbiOutputDetail(ntYr - 2, 12).FundValueScene2)
                        dblMMLoyaltyYield1 = (dblGrowthAllocation2(ntYr - 1, 5) + EbiOutputDetail(ntYr - 2, 12).MoneyMarketFVYLD1) * dblTotalFees / (dblAmountForInvestment2 + EbiOutputDetail(ntYr - 2, 12).FundValueForYieldScene1)
                        dblMMLoyaltyYield2 = (dblGrowthAllocation2(ntYr - 1, 5) + EbiOutputDetail(ntYr - 2, 12).MoneyMarketFVYLD2) * dblTotalFees / (dblAmountForInvestment2 + EbiOutputDetail(ntYr - 2, 12).FundValueForYieldScene2)
                    Else
                        dblMMLoyaltyUnits1 = (EbiOutputDetail(ntYr - 1, MonthNo - 1).MoneyMarketFV1 + dblCapitalRetentionAllocation1) * (EbiOutputDetail(ntYr - 1, MonthNo).MortalityChargeScene1 + EbiOutputDetail(ntYr - 1, MonthNo).PolicyAdminCharge) / (EbiOutputDetail(ntYr - 1, MonthNo).AmountAvailableForInvestment + EbiOutputDetail(ntYr - 1, MonthNo - 1).FundValueScene1)
                        dblMMLoyaltyUnits2 = (EbiOutputDetail(ntYr - 1, MonthNo - 1).MoneyMarketFV2 + dblCapitalRetentionAllocation2) * (EbiOutputDetail(ntYr - 1, MonthNo).MortalityChargeScene2 + EbiOutputDetail(ntYr - 1, MonthNo).PolicyAdminCharge) / (EbiOutputDetail(ntYr - 1, MonthNo).AmountAvailableForInvestment + EbiOutputDetail(ntYr - 1, MonthNo - 1).FundValueScene2)
                        dblMMLoyaltyYield1 = EbiOutputDetail(ntYr - 1, MonthNo - 1).MoneyMarketFVYLD1 * dblTotalFees / (dblAmountForInvestment2 + EbiOutputDetail(ntYr - 1, MonthNo - 1).FundValueForYieldScene1)
                        dblMMLoyaltyYield2 = EbiOutputDetail(ntYr - 1, MonthNo - 1).MoneyMarketFVYLD2 * dblTotalFees / (dblAmountForInvestment2 + EbiOutputDetail(ntYr - 1, MonthNo - 1).FundValueForYieldScene2)
                    End If

                    ' Money market has no guarantee, so these stay 0 in every branch.
                    dblMMGuaranteeCharge1 = 0
                    dblMMGuaranteeCharge2 = 0
                    dblMMGuaranteeChargeYield1 = 0
                    dblMMGuaranteeChargeYield2 = 0

                    ' Both scenarios take dblMoneyMarketMonthlyFMC1.
                    If ntYr = 1 And MonthNo = 1 Then
                        dblMoneyMarketCapitalApp1 = (dblCapitalRetentionAllocation1 + dblGrowthAllocation(ntYr - 1, 5) - dblMMLoyaltyUnits1) * dblMthRate_2_5_Int_B1 * dblMoneyMarketMonthlyFMC1
                        dblMoneyMarketCapitalApp2 = (dblCapitalRetentionAllocation2 + dblGrowthAllocation(ntYr - 1, 5) - dblMMLoyaltyUnits2) * dblMthRate_2_5_Int_Per * dblMoneyMarketMonthlyFMC1
                        dblMoneyMarketCapitalAppYield1 = (dblGrowthAllocation2(ntYr - 1, 5) - dblMMLoyaltyYield1) * dblMthRate_2_5_Int_B1 * dblMoneyMarketMonthlyFMC1
                        dblMoneyMarketCapitalAppYield2 = (dblGrowthAllocation2(ntYr - 1, 5) - dblMMLoyaltyYield2) * dblMthRate_2_5_Int_Per * dblMoneyMarketMonthlyFMC1
                    ElseIf MonthNo = 1 Then
                        dblMoneyMarketCapitalApp1 = (EbiOutputDetail(ntYr - 2, 12).MoneyMarketFV1 + dblGrowthAllocation(ntYr - 1, 5) - dblMMLoyaltyUnits1) * dblMthRate_2_5_Int_B1 * dblMoneyMarketMonthlyFMC1
                        dblMoneyMarketCapitalApp2 = (EbiOutputDetail(ntYr - 2, 12).MoneyMarketFV2 + dblGrowthAllocation(ntYr - 1, 5) - dblMMLoyaltyUnits2) * dblMthRate_2_5_Int_Per * dblMoneyMarketMonthlyFMC1
                        dblMoneyMarketCapitalAppYield1 = (EbiOutputDetail(ntYr - 2, 12).MoneyMarketFVYLD1 + dblGrowthAllocation2(ntYr - 1, 5) - dblMMLoyaltyYield1) * dblMthRate_2_5_Int_B1 * dblMoneyMarketMonthlyFMC1
                        dblMoneyMarketCapitalAppYield2 = (EbiOutputDetail(ntYr - 2, 12).MoneyMarketFVYLD2 + dblGrowthAllocation2(ntYr - 1, 5) - dblMMLoyaltyYield2) * dblMthRate_2_5_Int_Per * dblMoneyMarketMonthlyFMC1
                    Else
                        dblMoneyMarketCapitalApp1 = (dblCapitalRetentionAllocation1 + EbiOutputDetail(ntYr - 1, MonthNo - 1).MoneyMarketFV1 - dblMMLoyaltyUnits1) * dblMthRate_2_5_Int_B1 * dblMoneyMarketMonthlyFMC1
                        dblMoneyMarketCapitalApp2 = (dblCapitalRetentionAllocation2 + EbiOutputDetail(ntYr - 1, MonthNo - 1).MoneyMarketFV2 - dblMMLoyaltyUnits2) * dblMthRate_2_5_Int_Per * dblMoneyMarketMonthlyFMC1
                        dblMoneyMarketCapitalAppYield1 = (EbiOutputDetail(ntYr - 1, MonthNo - 1).MoneyMarketFVYLD1 - dblMMLoyaltyYield1) * dblMthRate_2_5_Int_B1 * dblMoneyMarketMonthlyFMC1
                        dblMoneyMarketCapitalAppYield2 = (EbiOutputDetail(ntYr - 1, MonthNo - 1).MoneyMarketFVYLD2 - dblMMLoyaltyYield2) * dblMthRate_2_5_Int_Per * dblMoneyMarketMonthlyFMC1
                    End If

                    ' Tax on the money-market FMC; with no guarantee this is FMC × 0.1236 when tax
                    ' applies.
                    dblMoneyMarketServiceTax1 = (dblMMGuaranteeCharge1 + dblMoneyMarketCapitalApp1) * dblServicetaxPercentage
                    dblMoneyMarketServiceTax2 = (dblMMGuaranteeCharge2 + dblMoneyMarketCapitalApp2) * dblServicetaxPercentage

                    'Yield
                    If ntYr = 1 And MonthNo = 1 Then
                        ' New money-market value: base grown for the month, less FMC, guarantee
                        ' and tax. Yield values subtract FMC only.
                        dblMoneyMarketFund1 = (dblCapitalRetentionAllocation1 + dblGrowthAllocation(ntYr - 1, 5) - dblMMLoyaltyUnits1) * dblMthRate_2_5_Int_B1 - dblMoneyMarketCapitalApp1 - dblMMGuaranteeCharge1 - dblMoneyMarketServiceTax1
                        dblMoneyMarketFund2 = (dblCapitalRetentionAllocation2 + dblGrowthAllocation(ntYr - 1, 5) - dblMMLoyaltyUnits2) * dblMthRate_2_5_Int_Per - dblMoneyMarketCapitalApp2 - dblMMGuaranteeCharge2 - dblMoneyMarketServiceTax2
                        dblMoneyMarketFundYield1 = (dblCapitalRetentionAllocationYield1 + dblGrowthAllocation2(ntYr - 1, 5) - dblMMLoyaltyYield1) * dblMthRate_2_5_Int_B1 - dblMoneyMarketCapitalAppYield1 - dblMMGuaranteeChargeYield1
                        dblMoneyMarketFundYield2 = (dblCapitalRetentionAllocationYield2 + dblGrowthAllocation2(ntYr - 1, 5) - dblMMLoyaltyYield2) * dblMthRate_2_5_Int_Per - dblMoneyMarketCapitalAppYield2 - dblMMGuaranteeChargeYield2
                    ElseIf MonthNo = 1 Then
                        dblMoneyMarketFund1 = (EbiOutputDetail(ntYr - 2, 12).MoneyMarketFV1 + dblGrowthAllocation(ntYr - 1, 5) - dblMMLoyaltyUnits1) * dblMthRate_2_5_Int_B1 - dblMoneyMarketCapitalApp1 - dblMMGuaranteeCharge1 - dblMoneyMarketServiceTax1
                        dblMoneyMarketFund2 = (EbiOutputDetail(ntYr - 2, 12).MoneyMarketFV2 + dblGrowthAllocation(ntYr - 1, 5) - dblMMLoyaltyUnits2) * dblMthRate_2_5_Int_Per - dblMoneyMarketCapitalApp2 - dblMMGuaranteeCharge2 - dblMoneyMarketServiceTax2
                        dblMoneyMarketFundYield1 = (EbiOutputDetail(ntYr - 2, 12).MoneyMarketFVYLD1 + dblGrowthAllocation2(ntYr - 1, 5) - dblMMLoyaltyYield1) * dblMthRate_2_5_Int_B1 - dblMoneyMarketCapitalAppYield1 - dblMMGuaranteeChargeYield1
                        dblMoneyMarketFundYield2 = (EbiOutputDetail(ntYr - 2, 12).MoneyMarketFVYLD2 + dblGrowthAllocation2(ntYr - 1, 5) - dblMMLoyaltyYield2) * dblMthRate_2_5_Int_Per - dblMoneyMarketCapitalAppYield2 - dblMMGuaranteeChargeYield2
                    Else
                        dblMoneyMarketFund1 = (dblCapitalRetentionAllocation1 + EbiOutputDetail(ntYr - 1, MonthNo - 1).MoneyMarketFV1 - dblMMLoyaltyUnits1) * dblMthRate_2_5_Int_B1 - dblMoneyMarketCapitalApp1 - dblMMGuaranteeCharge1 - dblMoneyMarketServiceTax1
                        dblMoneyMarketFund2 = (dblCapitalRetentionAllocation2 + EbiOutputDetail(ntYr - 1, MonthNo - 1).MoneyMarketFV2 - dblMMLoyaltyUnits2) * dblMthRate_2_5_Int_Per - dblMoneyMarketCapitalApp2 - dblMMGuaranteeCharge2 - dblMoneyMarketServiceTax2
                        dblMoneyMarketFundYield1 = (dblCapitalRetentionAllocationYield1 + EbiOutputDetail(ntYr - 1, MonthNo - 1).MoneyMarketFVYLD1 - dblMMLoyaltyYield1) * dblMthRate_2_5_Int_B1 - dblMoneyMarketCapitalAppYield1 - dblMMGuaranteeChargeYield1
                        dblMoneyMarketFundYield2 = (dblCapitalRetentionAllocationYield2 + EbiOutputDetail(ntYr - 1, MonthNo - 1).MoneyMarketFVYLD2 - dblMMLoyaltyYield2) * dblMthRate_2_5_Int_Per - dblMoneyMarketCapitalAppYield2 - dblMMGuaranteeChargeYield2
                    End If

                    ' Read by next month's money-market lines.
                    EbiOutputDetail(ntYr - 1, MonthNo).MoneyMarketFV1 = dblMoneyMarketFund1
                    EbiOutputDetail(ntYr - 1, MonthNo).MoneyMarketFV2 = dblMoneyMarketFund2

                    EbiOutputDetail(ntYr - 1, MonthNo).MoneyMarketFVYLD1 = dblMoneyMarketFundYield1
                    EbiOutputDetail(ntYr - 1, MonthNo).MoneyMarketFVYLD2 = dblMoneyMarketFundYield2

                    dblMMTemp1 = 0
                    dblMMTemp2 = 0

                    'END Money Market
                    'Other Funds
                    dblOtherFundCapTemp1 = 0
                    ' "Other funds" is the equity bucket, also amount-only. The StrOtherFunds*
                    ' variables are Double values.
                    dblOtherFundLoyaltyUnits1 = 0
                    dblOtherFundLoyaltyUnits2 = 0
                    dblOtherFundGuarantee1 = 0
                    dblOtherFundGuarantee2 = 0
                    dblOtherFundCapitalAppreciation1 = 0
                    dblOtherFundCapitalAppreciation2 = 0
                    StrOtherFunds1 = 0
                    StrOtherFunds2 = 0
                    dblOtherFundAmountInterest1 = 0
                    dblOtherFundAmountInterest2 = 0
                    dblOtherFundLoyaltyYield1 = 0
                    dblOtherFundLoyaltyYield2 = 0
                    dblOtherFundGuaranteeYield1 = 0
                    dblOtherFundGuaranteeYield2 = 0
                    dblOtherFundCapitalAppreciationYield1 = 0
                    dblOtherFundCapitalAppreciationYield2 = 0
                    StrOtherFundsYield1 = 0
                    StrOtherFundsYield2 = 0
                    dblOtherFundAmountInterest11 = 0
                    dblOtherFundAmountInterest22 = 0

                    ' First month: the equity allocation's share of the deductions.
                    If ntYr = 1 And MonthNo = 1 Then
                        dblOtherFundLoyaltyUnits1 = dblGrowthAllocation(ntYr - 1, 4) * (EbiOutputDetail(ntYr - 1, MonthNo).MortalityChargeScene1 + EbiOutputDetail(ntYr - 1, MonthNo).PolicyAdminCharge) / EbiOutputDetail(ntYr - 1, MonthNo).AmountAvailableForInvestment
                        dblOtherFundLoyaltyUnits2 = dblGrowthAllocation(ntYr - 1, 4) * (EbiOutputDetail(ntYr - 1, MonthNo).MortalityChargeScene2 + EbiOutputDetail(ntYr - 1, MonthNo).PolicyAdminCharge) / EbiOutputDetail(ntYr - 1, MonthNo).AmountAvailableForInvestment
                        dblOtherFundLoyaltyYield1 = dblGrowthAllocation2(ntYr - 1, 4) * dblTotalFees / dblAmountForInvestment2
                        dblOtherFundLoyaltyYield2 = dblGrowthAllocation2(ntYr - 1, 4) * dblTotalFees / dblAmountForInvestment2
                    ElseIf MonthNo = 1 Then
                        ' Month 1 of a later year bases the deduction on the new allocation, the
                        ' carried value and any RGF5 amount moved in at year 6.
                        dblOtherFundLoyaltyUnits1 = (dblGrowthAllocation(ntYr - 1, 4) + EbiOutputDetail(ntYr - 2, 12).OtherFunds1 + dblCapitalRetentionAllocation1) * (EbiOutputDetail(ntYr - 1, MonthNo).MortalityChargeScene1 + EbiOutputDetail(ntYr - 1, MonthNo).PolicyAdminCharge) / (EbiOutputDetail(ntYr - 1, MonthNo).AmountAvailableForInvestment + EbiOutputDetail(ntYr - 2, 12).FundValueScene1)
                        dblOtherFundLoyaltyUnits2 = (dblGrowthAllocation(ntYr - 1, 4) + EbiOutputDetail(ntYr - 2, 12).OtherFunds2 + dblCapitalRetentionAllocation2) * (EbiOutputDetail(ntYr - 1, MonthNo).MortalityChargeScene2 + EbiOutputDetail(ntYr - 1, MonthNo).PolicyAdminCharge) / (EbiOutputDetail(ntYr - 1, MonthNo).AmountAvailableForInvestment + EbiOutputDetail(ntYr - 2, 12).FundValueScene2)
                        dblOtherFundLoyaltyYield1 = (dblGrowthAllocation2(ntYr - 1, 4) + EbiOutputDetail(ntYr - 2, 12).OtherFundsYLD1) * dblTotalFees / (dblAmountForInvestment2 + EbiOutputDetail(ntYr - 2, 12).FundValueForYieldScene1)
                        dblOtherFundLoyaltyYield2 = (dblGrowthAllocation2(ntYr - 1, 4) + EbiOutputDetail(ntYr - 2, 12).OtherFundsYLD2) * dblTotalFees / (dblAmountForInvestment2 + EbiOutputDetail(ntYr - 2, 12).FundValueForYieldScene2)
                    Else
                        dblOtherFundLoyaltyUnits1 = (EbiOutputDetail(ntYr - 1, MonthNo - 1).OtherFunds1 + dblCapitalRetentionAllocation1) * (EbiOutputDetail(ntYr - 1, MonthNo).MortalityChargeScene1 + EbiOutputDetail(ntYr - 1, MonthNo).PolicyAdminCharge) / (EbiOutputDetail(ntYr - 1, MonthNo).AmountAvailableForInvestment + EbiOutputDetail(ntYr - 1, MonthNo - 1).FundValueScene1)
                        dblOtherFundLoyaltyUnits2 = (EbiOutputDetail(ntYr - 1, MonthNo - 1).OtherFunds2 + dblCapitalRetentionAllocation2) * (EbiOutputDetail(ntYr - 1, MonthNo).MortalityChargeScene2 + EbiOutputDetail(ntYr - 1, MonthNo).PolicyAdminCharge) / (EbiOutputDetail(ntYr - 1, MonthNo).AmountAvailableForInvestment + EbiOutputDetail(ntYr - 1, MonthNo - 1).FundValueScene2)
                        dblOtherFundLoyaltyYield1 = EbiOutputDetail(ntYr - 1, MonthNo - 1).OtherFundsYLD1 * dblTotalFees / (dblAmountForInvestment2 + EbiOutputDetail(ntYr - 1, MonthNo - 1).FundValueForYieldScene1)
                        dblOtherFundLoyaltyYield2 = EbiOutputDetail(ntYr - 1, MonthNo - 1).OtherFundsYLD2 * dblTotalFees / (dblAmountForInvestment2 + EbiOutputDetail(ntYr - 1, MonthNo - 1).FundValueForYieldScene2)
                    End If

                    dblOtherFundGuarantee1 = 0
                    dblOtherFundGuarantee2 = 0
                    dblOtherFundGuaranteeYield1 = 0
                    dblOtherFundGuaranteeYield2 = 0
                    dblEquityMonthlyFMC = dblEquityMonthlyFMC

                    ' Equity FMC at dblEquityMonthlyFMC, which is 0 when there is no equity
                    ' allocation.
                    If ntYr = 1 And MonthNo = 1 Then
                        dblOtherFundCapitalAppreciation1 = (dblCapitalRetentionAllocation1 + dblGrowthAllocation(ntYr - 1, 4) - dblOtherFundLoyaltyUnits1) * dblMthRate_2_5_Int_B1 * dblEquityMonthlyFMC
                        dblOtherFundCapitalAppreciation2 = (dblCapitalRetentionAllocation2 + dblGrowthAllocation(ntYr - 1, 4) - dblOtherFundLoyaltyUnits2) * dblMthRate_2_5_Int_Per * dblEquityMonthlyFMC
                        dblOtherFundCapitalAppreciationYield1 = (dblGrowthAllocation2(ntYr - 1, 4) - dblOtherFundLoyaltyYield1) * dblMthRate_2_5_Int_B1 * dblEquityMonthlyFMC
                        dblOtherFundCapitalAppreciationYield2 = (dblGrowthAllocation2(ntYr - 1, 4) - dblOtherFundLoyaltyYield2) * dblMthRate_2_5_Int_Per * dblEquityMonthlyFMC
                    ElseIf MonthNo = 1 Then
                        dblOtherFundCapitalAppreciation1 = (dblCapitalRetentionAllocation1 + EbiOutputDetail(ntYr - 2, 12).OtherFunds1 + dblGrowthAllocation(ntYr - 1, 4) - dblOtherFundLoyaltyUnits1) * dblMthRate_2_5_Int_B1 * dblEquityMonthlyFMC
                        dblOtherFundCapitalAppreciation2 = (dblCapitalRetentionAllocation2 + EbiOutputDetail(ntYr - 2, 12).OtherFunds2 + dblGrowthAllocation(ntYr - 1, 4) - dblOtherFundLoyaltyUnits2) * dblMthRate_2_5_Int_Per * dblEquityMonthlyFMC
                        dblOtherFundCapitalAppreciationYield1 = (EbiOutputDetail(ntYr - 2, 12).OtherFundsYLD1 + dblGrowthAllocation2(ntYr - 1, 4) - dblOtherFundLoyaltyYield1) * dblMthRate_2_5_Int_B1 * dblEquityMonthlyFMC
                        dblOtherFundCapitalAppreciationYield2 = (EbiOutputDetail(ntYr - 2, 12).OtherFundsYLD2 + dblGrowthAllocation2(ntYr - 1, 4) - dblOtherFundLoyaltyYield2) * dblMthRate_2_5_Int_Per * dblEquityMonthlyFMC
                    Else
                        dblOtherFundCapitalAppreciation1 = (dblCapitalRetentionAllocation1 + EbiOutputDetail(ntYr - 1, MonthNo - 1).OtherFunds1 - dblOtherFundLoyaltyUnits1) * dblMthRate_2_5_Int_B1 * dblEquityMonthlyFMC
                        dblOtherFundCapitalAppreciation2 = (dblCapitalRetentionAllocation2 + EbiOutputDetail(ntYr - 1, MonthNo - 1).OtherFunds2 - dblOtherFundLoyaltyUnits2) * dblMthRate_2_5_Int_Per * dblEquityMonthlyFMC
                        dblOtherFundCapitalAppreciationYield1 = (EbiOutputDetail(ntYr - 1, MonthNo - 1).OtherFundsYLD1 - dblOtherFundLoyaltyYield1) * dblMthRate_2_5_Int_B1 * dblEquityMonthlyFMC
                        dblOtherFundCapitalAppreciationYield2 = (EbiOutputDetail(ntYr - 1, MonthNo - 1).OtherFundsYLD2 - dblOtherFundLoyaltyYield2) * dblMthRate_2_5_Int_Per * dblEquityMonthlyFMC
                    End If


                    Totalequitypercent = EbiInput_PinSup.MultiplierPCT + EbiInput_PinSup.BalancerPCT + EbiInput_PinSup.PreserverPCT + EbiInput_PinSup.ProtectorPCT
                    Totalequitypercent = dblEquityTotalPercent

                    ' Tax on equity FMC. All three branches use the same formula, and equity has
                    ' no guarantee.
                    If ntYr = 1 And MonthNo = 1 Then
                        dblOtherFundAmountInterest1 = dblOtherFundCapitalAppreciation1 * dblServicetaxPercentage
                        dblOtherFundAmountInterest2 = dblOtherFundCapitalAppreciation2 * dblServicetaxPercentage
                    ElseIf MonthNo = 1 Then
                        dblOtherFundAmountInterest1 = dblOtherFundCapitalAppreciation1 * dblServicetaxPercentage
                        dblOtherFundAmountInterest2 = dblOtherFundCapitalAppreciation2 * dblServicetaxPercentage
                    Else
                        dblOtherFundAmountInterest1 = dblOtherFundCapitalAppreciation1 * dblServicetaxPercentage
                        dblOtherFundAmountInterest2 = dblOtherFundCapitalAppreciation2 * dblServicetaxPercentage
                    End If
                    ' Yield equity values carry no tax.
                    dblOtherFundAmountInterest11 = 0
                    dblOtherFundAmountInterest22 = 0

                    ' New equity value: base grown for the month, less tax and FMC. The Yield
                    ' value takes the moved RGF5 Yield amount at year 6 month 1.
                    If ntYr = 1 And MonthNo = 1 Then
                        StrOtherFunds1 = (dblCapitalRetentionAllocation1 + dblGrowthAllocation(ntYr - 1, 4) - dblOtherFundLoyaltyUnits1) * dblMthRate_2_5_Int_B1 - dblOtherFundAmountInterest1 - dblOtherFundCapitalAppreciation1
                        StrOtherFunds2 = (dblCapitalRetentionAllocation2 + dblGrowthAllocation(ntYr - 1, 4) - dblOtherFundLoyaltyUnits2) * dblMthRate_2_5_Int_Per - dblOtherFundAmountInterest2 - dblOtherFundCapitalAppreciation2
                        StrOtherFundsYield1 = (dblCapitalRetentionAllocationYield1 + dblGrowthAllocation2(ntYr - 1, 4) - dblOtherFundLoyaltyYield1) * dblMthRate_2_5_Int_B1 - dblOtherFundAmountInterest11 - dblOtherFundCapitalAppreciationYield1
                        StrOtherFundsYield2 = (dblCapitalRetentionAllocationYield2 + dblGrowthAllocation2(ntYr - 1, 4) - dblOtherFundLoyaltyYield2) * dblMthRate_2_5_Int_Per - dblOtherFundAmountInterest22 - dblOtherFundCapitalAppreciationYield2
                    ElseIf MonthNo = 1 Then
                        StrOtherFunds1 = (dblCapitalRetentionAllocation1 + EbiOutputDetail(ntYr - 2, 12).OtherFunds1 + dblGrowthAllocation(ntYr - 1, 4) - dblOtherFundLoyaltyUnits1) * dblMthRate_2_5_Int_B1 - dblOtherFundAmountInterest1 - dblOtherFundCapitalAppreciation1
                        StrOtherFunds2 = (dblCapitalRetentionAllocation2 + EbiOutputDetail(ntYr - 2, 12).OtherFunds2 + dblGrowthAllocation(ntYr - 1, 4) - dblOtherFundLoyaltyUnits2) * dblMthRate_2_5_Int_Per - dblOtherFundAmountInterest2 - dblOtherFundCapitalAppreciation2
                        StrOtherFundsYield1 = (dblCapitalRetentionAllocationYield1 + EbiOutputDetail(ntYr - 2, 12).OtherFundsYLD1 + dblGrowthAllocation2(ntYr - 1, 4) - dblOtherFundLoyaltyYield1) * dblMthRate_2_5_Int_B1 - dblOtherFundAmountInterest11 - dblOtherFundCapitalAppreciationYield1
                        StrOtherFundsYield2 = (dblCapitalRetentionAllocationYield2 + EbiOutputDetail(ntYr - 2, 12).OtherFundsYLD2 + dblGrowthAllocation2(ntYr - 1, 4) - dblOtherFundLoyaltyYield2) * dblMthRate_2_5_Int_Per - dblOtherFundAmountInterest22 - dblOtherFundCapitalAppreciationYield2
                    Else
                        StrOtherFunds1 = (dblCapitalRetentionAllocation1 + EbiOutputDetail(ntYr - 1, MonthNo - 1).OtherFunds1 - dblOtherFundLoyaltyUnits1) * dblMthRate_2_5_Int_B1 - dblOtherFundAmountInterest1 - dblOtherFundCapitalAppreciation1
                        StrOtherFunds2 = (dblCapitalRetentionAllocation2 + EbiOutputDetail(ntYr - 1, MonthNo - 1).OtherFunds2 - dblOtherFundLoyaltyUnits2) * dblMthRate_2_5_Int_Per - dblOtherFundAmountInterest2 - dblOtherFundCapitalAppreciation2
                        StrOtherFundsYield1 = (dblCapitalRetentionAllocationYield1 + EbiOutputDetail(ntYr - 1, MonthNo - 1).OtherFundsYLD1 - dblOtherFundLoyaltyYield1) * dblMthRate_2_5_Int_B1 - dblOtherFundAmountInterest11 - dblOtherFundCapitalAppreciationYield1
                        StrOtherFundsYield2 = (dblCapitalRetentionAllocationYield2 + EbiOutputDetail(ntYr - 1, MonthNo - 1).OtherFundsYLD2 - dblOtherFundLoyaltyYield2) * dblMthRate_2_5_Int_Per - dblOtherFundAmountInterest22 - dblOtherFundCapitalAppreciationYield2
                    End If

                    ' Read by next month's equity lines.
                    EbiOutputDetail(ntYr - 1, MonthNo).OtherFunds1 = StrOtherFunds1
                    EbiOutputDetail(ntYr - 1, MonthNo).OtherFunds2 = StrOtherFunds2

                    EbiOutputDetail(ntYr - 1, MonthNo).OtherFundsYLD1 = StrOtherFundsYield1
                    EbiOutputDetail(ntYr - 1, MonthNo).OtherFundsYLD2 = StrOtherFundsYield2

                    ' The month's tax is the sum of several parts: RGF5 and RGF10 portions split
                    ' out of their grossed-up charges, HighNAV, equity and money-market tax,
                    ' mortality × 0.1236, and the tax inside the stored allocation and admin
                    ' charges. Example for the last part: 1,123.6 / 1.1236 × 0.1236 = 123.6.
                    ' Without tax every part is 0.
                    EbiOutputDetail(ntYr - 1, MonthNo).Servicetax1 = dblRGF5CapitalAppreciationScene1 + dblRGF10CapitalAppreciationScene1 + dblHighNAVServiceTax1 + dblOtherFundAmountInterest1 + dblMoneyMarketServiceTax1 + dblDeathBenefit1 * dblServicetaxPercentage + (EbiOutputDetail(ntYr - 1, MonthNo).PremiumAllocationCharge + EbiOutputDetail(ntYr - 1, MonthNo).PolicyAdminCharge) / dblTaxServiceNA * (dblTaxServiceNA - 1)
                    EbiOutputDetail(ntYr - 1, MonthNo).Servicetax2 = dblRGF5CapitalAppreciationScene2 + dblRGF10CapitalAppreciationScene2 + dblHighNAVServiceTax2 + dblOtherFundAmountInterest2 + dblMoneyMarketServiceTax2 + dblDeathBenefit2 * dblServicetaxPercentage + (EbiOutputDetail(ntYr - 1, MonthNo).PremiumAllocationCharge + EbiOutputDetail(ntYr - 1, MonthNo).PolicyAdminCharge) / dblTaxServiceNA * (dblTaxServiceNA - 1)


                    ' Guarantee total: the RGF5 and RGF10 amounts include tax through the factor,
                    ' and HighNAV's does not. Money market and equity add nothing.
                    EbiOutputDetail(ntYr - 1, MonthNo).GuranteedChargeScene1 = dblGFCPMC1 + dblRGF10GuaranteeCharge1 + dblHighNAVGuaranteeCharge1
                    EbiOutputDetail(ntYr - 1, MonthNo).GuranteedChargeScene2 = dblGFCPMC2 + dblRGF10GuaranteeCharge2 + dblHighNAVGuaranteeCharge2

                    ' The FMC total covers HighNAV, equity and money market. The RGF FMC amounts
                    ' worked out above are not part of this sum.
                    EbiOutputDetail(ntYr - 1, MonthNo).FundManagementChargeScene1 = dblHighNAVCapitalAppreciation1 + dblOtherFundCapitalAppreciation1 + dblMoneyMarketCapitalApp1
                    EbiOutputDetail(ntYr - 1, MonthNo).FundManagementChargeScene2 = dblHighNAVCapitalAppreciation2 + dblOtherFundCapitalAppreciation2 + dblMoneyMarketCapitalApp2

                    'FundManagementChargeScene1_Yield
                    EbiOutputDetail(ntYr - 1, MonthNo).FMCForRGFYeildScene1 = dblHighNAVCapitalAppreciationYield1 + dblOtherFundCapitalAppreciationYield1 + dblMoneyMarketCapitalAppYield1
                    EbiOutputDetail(ntYr - 1, MonthNo).FMCForRGFYeildScene2 = dblHighNAVCapitalAppreciationYield2 + dblOtherFundCapitalAppreciationYield2 + dblMoneyMarketCapitalAppYield2

                    ' In the last month of the term the summed bucket value gets a 2% addition.
                    ' For example, 1,000,000 becomes 1,020,000 and AdditionToFund records 20,000.
                    If ntYr = EbiInput_PinSup.Term And MonthNo = 12 Then
                        EbiOutputDetail(ntYr - 1, MonthNo).FundValueScene1 = (EbiOutputDetail(ntYr - 1, MonthNo).Final_FV1_5 + EbiOutputDetail(ntYr - 1, MonthNo).Final_FV1 + dblHighNAVAInterestFundValue1 + StrOtherFunds1 + dblMoneyMarketFund1) * 1.02
                        EbiOutputDetail(ntYr - 1, MonthNo).FundValueScene2 = (EbiOutputDetail(ntYr - 1, MonthNo).Final_FV2_5 + EbiOutputDetail(ntYr - 1, MonthNo).Final_FV2 + dblHighNAVAInterestFundValue2 + StrOtherFunds2 + dblMoneyMarketFund2) * 1.02

                        EbiOutputDetail(ntYr - 1, MonthNo).FundValueForYieldScene1 = (EbiOutputDetail(ntYr - 1, MonthNo).Final_FVYield1_5 + EbiOutputDetail(ntYr - 1, MonthNo).Final_FVYield1 + dblHighNAVAInterestFundValueforYield1 + StrOtherFundsYield1 + dblMoneyMarketFundYield1) * 1.02
                        EbiOutputDetail(ntYr - 1, MonthNo).FundValueForYieldScene2 = (EbiOutputDetail(ntYr - 1, MonthNo).Final_FVYield2_5 + EbiOutputDetail(ntYr - 1, MonthNo).Final_FVYield2 + dblHighNAVAInterestFundValueforYield2 + StrOtherFundsYield2 + dblMoneyMarketFundYield2) * 1.02

                    Else
                        ' Other months store the plain sum of five buckets: five-year and ten-year
                        ' unit tracks, HighNAV, equity and money market. Next month's deduction
                        ' shares use it as the total fund value.
                        EbiOutputDetail(ntYr - 1, MonthNo).FundValueScene1 = EbiOutputDetail(ntYr - 1, MonthNo).Final_FV1_5 + EbiOutputDetail(ntYr - 1, MonthNo).Final_FV1 + dblHighNAVAInterestFundValue1 + StrOtherFunds1 + dblMoneyMarketFund1
                        EbiOutputDetail(ntYr - 1, MonthNo).FundValueScene2 = EbiOutputDetail(ntYr - 1, MonthNo).Final_FV2_5 + EbiOutputDetail(ntYr - 1, MonthNo).Final_FV2 + dblHighNAVAInterestFundValue2 + StrOtherFunds2 + dblMoneyMarketFund2

                        EbiOutputDetail(ntYr - 1, MonthNo).FundValueForYieldScene1 = EbiOutputDetail(ntYr - 1, MonthNo).Final_FVYield1_5 + EbiOutputDetail(ntYr - 1, MonthNo).Final_FVYield1 + dblHighNAVAInterestFundValueforYield1 + StrOtherFundsYield1 + dblMoneyMarketFundYield1
                        EbiOutputDetail(ntYr - 1, MonthNo).FundValueForYieldScene2 = EbiOutputDetail(ntYr - 1, MonthNo).Final_FVYield2_5 + EbiOutputDetail(ntYr - 1, MonthNo).Final_FVYield2 + dblHighNAVAInterestFundValueforYield2 + StrOtherFundsYield2 + dblMoneyMarketFundYield2
                    End If


                    If ntYr = EbiInput_PinSup.Term And MonthNo = 12 Then
                        EbiOutputDetail(ntYr - 1, MonthNo).AdditionToFundScene1 = (EbiOutputDetail(ntYr - 1, MonthNo).Final_FV1_5 + EbiOutputDetail(ntYr - 1, MonthNo).Final_FV1 + dblHighNAVAInterestFundValue1 + StrOtherFunds1 + dblMoneyMarketFund1) * 0.02
                        EbiOutputDetail(ntYr - 1, MonthNo).AdditionToFundScene2 = (EbiOutputDetail(ntYr - 1, MonthNo).Final_FV2_5 + EbiOutputDetail(ntYr - 1, MonthNo).Final_FV2 + dblHighNAVAInterestFundValue2 + StrOtherFunds2 + dblMoneyMarketFund2) * 0.02

                        EbiOutputDetail(ntYr - 1, MonthNo).AdditionToFundSceneYield1 = (EbiOutputDetail(ntYr - 1, MonthNo).Final_FVYield1_5 + EbiOutputDetail(ntYr - 1, MonthNo).Final_FVYield1 + dblHighNAVAInterestFundValueforYield1 + StrOtherFundsYield1 + dblMoneyMarketFundYield1) * 0.02
                        EbiOutputDetail(ntYr - 1, MonthNo).AdditionToFundSceneYield2 = (EbiOutputDetail(ntYr - 1, MonthNo).Final_FVYield2_5 + EbiOutputDetail(ntYr - 1, MonthNo).Final_FVYield2 + dblHighNAVAInterestFundValueforYield2 + StrOtherFundsYield2 + dblMoneyMarketFundYield2) * 0.02

                    End If

                    ' A 5-year paying term pays fund value plus DeathBenefit. Any other term pays
                    ' the larger of the two.
                    If EbiInput_PinSup.PremiumPaymentTerm = 5 Then
                        EbiOutputDetail(ntYr - 1, MonthNo).DeathBenefitScene1 = EbiOutputDetail(ntYr - 1, MonthNo).FundValueScene1 + EbiInput_PinSup.DeathBenefit
                        EbiOutputDetail(ntYr - 1, MonthNo).DeathBenefitScene2 = EbiOutputDetail(ntYr - 1, MonthNo).FundValueScene2 + EbiInput_PinSup.DeathBenefit
                    Else
                        EbiOutputDetail(ntYr - 1, MonthNo).DeathBenefitScene1 = Math.Max(EbiOutputDetail(ntYr - 1, MonthNo).FundValueScene1, EbiInput_PinSup.DeathBenefit)
                        EbiOutputDetail(ntYr - 1, MonthNo).DeathBenefitScene2 = Math.Max(EbiOutputDetail(ntYr - 1, MonthNo).FundValueScene2, EbiInput_PinSup.DeathBenefit)
                    End If


                    ' Money flows are summed over the 12 months.
                    EBIOutputPinsup(ntYr - 1).AnnualPremium += EbiOutputDetail(ntYr - 1, MonthNo).AnnualPremium + EbiOutputDetail(ntYr - 1, MonthNo).TopUp
                    EBIOutputPinsup(ntYr - 1).PremiumAllocationCharge += EbiOutputDetail(ntYr - 1, MonthNo).PremiumAllocationCharge
                    EBIOutputPinsup(ntYr - 1).AmountAvailableForInvestment += EbiOutputDetail(ntYr - 1, MonthNo).AmountAvailableForInvestment
                    EBIOutputPinsup(ntYr - 1).PolicyAdminCharge += EbiOutputDetail(ntYr - 1, MonthNo).PolicyAdminCharge
                    EBIOutputPinsup(ntYr - 1).MortalityChargeScene1 += EbiOutputDetail(ntYr - 1, MonthNo).MortalityChargeScene1
                    EBIOutputPinsup(ntYr - 1).MortalityChargeScene2 += EbiOutputDetail(ntYr - 1, MonthNo).MortalityChargeScene2
                    EBIOutputPinsup(ntYr - 1).GuranteedChargeScene1 += EbiOutputDetail(ntYr - 1, MonthNo).GuranteedChargeScene1
                    EBIOutputPinsup(ntYr - 1).GuranteedChargeScene2 += EbiOutputDetail(ntYr - 1, MonthNo).GuranteedChargeScene2
                    EBIOutputPinsup(ntYr - 1).FundManagementChargeScene1 += EbiOutputDetail(ntYr - 1, MonthNo).FundManagementChargeScene1
                    EBIOutputPinsup(ntYr - 1).FundManagementChargeScene2 += EbiOutputDetail(ntYr - 1, MonthNo).FundManagementChargeScene2
                    EBIOutputPinsup(ntYr - 1).Servicetax1 += EbiOutputDetail(ntYr - 1, MonthNo).Servicetax1
                    EBIOutputPinsup(ntYr - 1).Servicetax2 += EbiOutputDetail(ntYr - 1, MonthNo).Servicetax2
                    EBIOutputPinsup(ntYr - 1).TotalChargeScene1 += EbiOutputDetail(ntYr - 1, MonthNo).TotalChargeScene1
                    EBIOutputPinsup(ntYr - 1).TotalChargeScene2 += EbiOutputDetail(ntYr - 1, MonthNo).TotalChargeScene2
                    EBIOutputPinsup(ntYr - 1).AdditionToFundScene1 += EbiOutputDetail(ntYr - 1, MonthNo).AdditionToFundScene1
                    EBIOutputPinsup(ntYr - 1).AdditionToFundScene2 += EbiOutputDetail(ntYr - 1, MonthNo).AdditionToFundScene2

                    ' Balances are overwritten each month, so the year keeps month 12's fund
                    ' value, and likewise its death benefit below.
                    EBIOutputPinsup(ntYr - 1).FundValueScene1 = EbiOutputDetail(ntYr - 1, MonthNo).FundValueScene1
                    EBIOutputPinsup(ntYr - 1).FundValueScene2 = EbiOutputDetail(ntYr - 1, MonthNo).FundValueScene2
                    EBIOutputPinsup(ntYr - 1).FundValueForYieldScene1 = EbiOutputDetail(ntYr - 1, MonthNo).FundValueForYieldScene1
                    EBIOutputPinsup(ntYr - 1).FundValueForYieldScene2 = EbiOutputDetail(ntYr - 1, MonthNo).FundValueForYieldScene2
                    ' Surrender value shows from year 5 onward; years 1–4 report 0.
                    If ntYr > 4 Then
                        EBIOutputPinsup(ntYr - 1).SurrenderValueScene1 = EbiOutputDetail(ntYr - 1, MonthNo).FundValueScene1
                        EBIOutputPinsup(ntYr - 1).SurrenderValueScene2 = EbiOutputDetail(ntYr - 1, MonthNo).FundValueScene2
                    Else
                        EBIOutputPinsup(ntYr - 1).SurrenderValueScene1 = 0
                        EBIOutputPinsup(ntYr - 1).SurrenderValueScene2 = 0
                    End If
                    EBIOutputPinsup(ntYr - 1).DeathBenefitScene1 = EbiOutputDetail(ntYr - 1, MonthNo).DeathBenefitScene1
                    EBIOutputPinsup(ntYr - 1).DeathBenefitScene2 = EbiOutputDetail(ntYr - 1, MonthNo).DeathBenefitScene2

                    ' Commission is summed over the year.
                    EBIOutputPinsup(ntYr - 1).AgentCommisiondScene1 += EbiOutputDetail(ntYr - 1, MonthNo).AgentCommisiondScene1
                    EBIOutputPinsup(ntYr - 1).AgentCommisiondScene2 += EbiOutputDetail(ntYr - 1, MonthNo).AgentCommisiondScene2

                    dblRates((ntYr - 1) * 12 + MonthNo - 1) = Nothing
                    ' Cash-flow slot for this month, negative for money paid in. Year 2 month 3
                    ' lands at (2 − 1) × 12 + 3 − 1 = 14.
                    dblRates((ntYr - 1) * 12 + MonthNo - 1) = -1 * (EbiOutputDetail(ntYr - 1, MonthNo).AnnualPremium + EbiOutputDetail(ntYr - 1, MonthNo).TopUp)

                Next


                ' Year end: taxed totals are divided by dblTaxServiceNA and rounded to whole
                ' units, and Math.Round rounds halves to even, so 2.5 gives 2.
                ' AmountAvailableForInvestment is recomputed as premium minus the rounded charge.
                ' For example, 100,000 − 5,618 / 1.1236 = 95,000.
                EBIOutputPinsup(ntYr - 1).PremiumAllocationCharge = Math.Round(EBIOutputPinsup(ntYr - 1).PremiumAllocationCharge / dblTaxServiceNA)
                EBIOutputPinsup(ntYr - 1).AmountAvailableForInvestment = EBIOutputPinsup(ntYr - 1).AnnualPremium - EBIOutputPinsup(ntYr - 1).PremiumAllocationCharge
                EBIOutputPinsup(ntYr - 1).MortalityChargeScene1 = Math.Round(EBIOutputPinsup(ntYr - 1).MortalityChargeScene1 / dblTaxServiceNA)
                EBIOutputPinsup(ntYr - 1).MortalityChargeScene2 = Math.Round(EBIOutputPinsup(ntYr - 1).MortalityChargeScene2 / dblTaxServiceNA)
                EBIOutputPinsup(ntYr - 1).PolicyAdminCharge = Math.Round(EBIOutputPinsup(ntYr - 1).PolicyAdminCharge / dblTaxServiceNA)
                ' Guarantee and FMC totals already include tax where they carry any, so they are
                ' only rounded.
                EBIOutputPinsup(ntYr - 1).GuranteedChargeScene1 = Math.Round(EBIOutputPinsup(ntYr - 1).GuranteedChargeScene1)

                EBIOutputPinsup(ntYr - 1).GuranteedChargeScene2 = Math.Round(EBIOutputPinsup(ntYr - 1).GuranteedChargeScene2)
                EBIOutputPinsup(ntYr - 1).FundManagementChargeScene1 = Math.Round(EBIOutputPinsup(ntYr - 1).FundManagementChargeScene1)
                EBIOutputPinsup(ntYr - 1).FundManagementChargeScene2 = Math.Round(EBIOutputPinsup(ntYr - 1).FundManagementChargeScene2)
                EBIOutputPinsup(ntYr - 1).FundValueScene1 = Math.Round(EBIOutputPinsup(ntYr - 1).FundValueScene1)
                EBIOutputPinsup(ntYr - 1).FundValueScene2 = Math.Round(EBIOutputPinsup(ntYr - 1).FundValueScene2)

                ' Fund before FMC = rounded FMC + fund value + guarantee − addition, all taken
                ' from already rounded yearly figures.
                EBIOutputPinsup(ntYr - 1).FundBeforeFMCScene1 = Math.Round(EBIOutputPinsup(ntYr - 1).FundManagementChargeScene1 + EBIOutputPinsup(ntYr - 1).FundValueScene1 + EBIOutputPinsup(ntYr - 1).GuranteedChargeScene1 - EBIOutputPinsup(ntYr - 1).AdditionToFundScene1)
                EBIOutputPinsup(ntYr - 1).FundBeforeFMCScene2 = Math.Round(EBIOutputPinsup(ntYr - 1).FundManagementChargeScene2 + EBIOutputPinsup(ntYr - 1).FundValueScene2 + EBIOutputPinsup(ntYr - 1).GuranteedChargeScene2 - EBIOutputPinsup(ntYr - 1).AdditionToFundScene2)

                ' Tax is shown only when service tax applies.
                If EbiInput_PinSup.ServiceTaxNotApplicable = False Then
                    EBIOutputPinsup(ntYr - 1).Servicetax1 = Math.Round(EBIOutputPinsup(ntYr - 1).Servicetax1)
                    EBIOutputPinsup(ntYr - 1).Servicetax2 = Math.Round(EBIOutputPinsup(ntYr - 1).Servicetax2)
                Else
                    EBIOutputPinsup(ntYr - 1).Servicetax1 = 0
                    EBIOutputPinsup(ntYr - 1).Servicetax2 = 0
                End If

                ' A negative yearly tax total is shown as 0.
                If EBIOutputPinsup(ntYr - 1).Servicetax1 < 0 Then
                    EBIOutputPinsup(ntYr - 1).Servicetax1 = 0
                End If
                If EBIOutputPinsup(ntYr - 1).Servicetax2 < 0 Then
                    EBIOutputPinsup(ntYr - 1).Servicetax2 = 0
                End If
                EBIOutputPinsup(ntYr - 1).SurrenderValueScene1 = EBIOutputPinsup(ntYr - 1).SurrenderValueScene1
                EBIOutputPinsup(ntYr - 1).SurrenderValueScene2 = EBIOutputPinsup(ntYr - 1).SurrenderValueScene2
                ' Only year 10 sets the vesting values. A term under 10 leaves them at 0, and a
                ' longer term still uses year 10. Scene2 feeds the "6" outputs and Scene1 the "10"
                ' outputs.
                If ntYr = 10 Then
                    dblFundValueAtVesting6 = EBIOutputPinsup(ntYr - 1).FundValueScene2
                    dblFundValueAtVesting10 = EBIOutputPinsup(ntYr - 1).FundValueScene1
                End If
            Next


            ' After the loops, Visual Basic leaves ntYr = Term + 1 and MonthNo = 13. This index is
            ' therefore (Term − 1) × 12 + 12 = Term × 12, the last slot, and Term 10 gives 120.
            ' The Yield fund value stored there is the final inflow set against the monthly
            ' premiums.
            dblRates((ntYr - 2) * 12 + MonthNo - 1) = EBIOutputPinsup(ntYr - 2).FundValueForYieldScene1
            ' IRR returns a monthly rate from guess 0, which is annualised as ((1 + r)^12 − 1) ×
            ' 100 and rounded to 2 places, so r = 0.005 gives 6.17. IRR raises ArgumentException
            ' when the flows lack a positive or a negative value. The slot is then overwritten
            ' with Scene2's value for the second call.
            dblYield10 = Math.Round(((1 + IRR(dblRates, 0)) ^ 12 - 1) * 100, 2)
            dblRates((ntYr - 2) * 12 + MonthNo - 1) = EBIOutputPinsup(ntYr - 2).FundValueForYieldScene2
            dblYield6 = Math.Round(((1 + IRR(dblRates, 0)) ^ 12 - 1) * 100, 2)

            For Each objNAV As EBIOutputParameters In EBIOutputPinsup
                objNAV.Round()
            Next

            ' Calculation_Annuaty turns each vesting value and the term into the annuity amounts
            ' reported below. Both inputs are 0 when Term is under 10.
            dblAnnuity6 = Calculation_Annuaty(dblFundValueAtVesting6, EbiInput_PinSup.Term)
            dblAnnuity10 = Calculation_Annuaty(dblFundValueAtVesting10, EbiInput_PinSup.Term)

        Catch ex As Exception
            ' Any failure in the projection, including bad text in the RGF percentage fields, goes
            ' to the caller, and nothing after the Try runs.
            Throw ex
        End Try

        ' temprider takes the payment-frequency text for the product code compared here, and
        ' "Single Pay" for any other code.
        If strProductCode = "U93" Then
            temprider = EbiInput_PinSup.PremiumPaymentFrequencyDesc

        Else
            temprider = "Single Pay"
        End If


        '****************4.Combo Investment Return****************
        ComboInvesmentReturn.Append("<ComboDetails>")
        ' This and the other builders are class members that this method only appends to. Rows run
        ' over GSIP_term and combine EbiOutputGSIP with this projection for years 1–10. Term must
        ' therefore be at least the smaller of GSIP_term and 10, or EBIOutputPinsup runs out of
        ' rows.
        For i = 1 To GSIP_term
            ComboInvesmentReturn.Append("<ComboInvestmentReturn>")
            ComboInvesmentReturn.Append("<PolicyYear>" + CStr(CInt(EbiOutputGSIP(i - 1).Year)) + "</PolicyYear>")
            ComboInvesmentReturn.Append("<Age>" + CStr(CInt(EbiOutputGSIP(i - 1).Age)) + "</Age>")
            ' Years up to 10 add this policy's premium and death benefits. Later years show the
            ' vesting values and annuities instead.
            If i <= 10 Then
                ComboInvesmentReturn.Append("<AnnualPremium>" + CStr(EbiOutputGSIP(i - 1).AnnualPremium + EBIOutputPinsup(i - 1).AnnualPremium) + "</AnnualPremium>")
                ComboInvesmentReturn.Append("<DeathBenefit6>" + CStr(EBIOutputPinsup(i - 1).DeathBenefitScene2 + EbiOutputGSIP(i - 1).DeathBenefit6) + "</DeathBenefit6>")
                ComboInvesmentReturn.Append("<DeathBenefit10>" + CStr(EBIOutputPinsup(i - 1).DeathBenefitScene1 + EbiOutputGSIP(i - 1).DeathBenefit10) + "</DeathBenefit10>")
                ComboInvesmentReturn.Append("<DeathBenefit_IA6>0</DeathBenefit_IA6>")
                ComboInvesmentReturn.Append("<DeathBenefit_IA10>0</DeathBenefit_IA10>")
                ComboInvesmentReturn.Append("<Annualincome6>0</Annualincome6>")
                ComboInvesmentReturn.Append("<Annualincome10>0</Annualincome10>")
            Else
                ComboInvesmentReturn.Append("<AnnualPremium>0</AnnualPremium>")
                ComboInvesmentReturn.Append("<DeathBenefit6>" + CStr(EbiOutputGSIP(i - 1).DeathBenefit6) + "</DeathBenefit6>")
                ComboInvesmentReturn.Append("<DeathBenefit10>" + CStr(EbiOutputGSIP(i - 1).DeathBenefit10) + "</DeathBenefit10>")
                ' Every row after year 10 repeats this policy's year-10 vesting value and annuity.
                ComboInvesmentReturn.Append("<DeathBenefit_IA6>" + CStr(dblFundValueAtVesting6) + "</DeathBenefit_IA6>")
                ComboInvesmentReturn.Append("<DeathBenefit_IA10>" + CStr(dblFundValueAtVesting10) + "</DeathBenefit_IA10>")
                ComboInvesmentReturn.Append("<Annualincome6>" + CStr(dblAnnuity6) + "</Annualincome6>")
                ComboInvesmentReturn.Append("<Annualincome10>" + CStr(dblAnnuity10) + "</Annualincome10>")
            End If

            ComboInvesmentReturn.Append("<EstimatedSurrendervalue6>" + CStr(EbiOutputGSIP(i - 1).EstSurrenderValue6) + "</EstimatedSurrendervalue6>")
            ComboInvesmentReturn.Append("<EstimatedSurrendervalue10>" + CStr(EbiOutputGSIP(i - 1).EstSurrenderValue10) + "</EstimatedSurrendervalue10>")

            ComboInvesmentReturn.Append("</ComboInvestmentReturn>")
        Next

        ' Closing summary row. After the loop i is GSIP_term + 1, so i − 2 is the last year;
        ' GSIP_term 15 gives the label "15+".
        ComboInvesmentReturn.Append("<ComboInvestmentReturn>")
        ComboInvesmentReturn.Append("<PolicyYear>" + CStr(CInt(EbiOutputGSIP(i - 2).Year)) + "+</PolicyYear>")
        ComboInvesmentReturn.Append("<Age>" + CStr(CInt(EbiOutputGSIP(i - 2).Age)) + "+</Age>")
        ComboInvesmentReturn.Append("<AnnualPremium>0</AnnualPremium>")
        ComboInvesmentReturn.Append("<DeathBenefit6>0</DeathBenefit6>")
        ComboInvesmentReturn.Append("<DeathBenefit10>0</DeathBenefit10>")
        ' i < 10 means GSIP_term under 9, which shows zeros. Otherwise this policy's vesting value
        ' and annuity are added to PurchasePrice6/10 and Annualincome6/AnnualIncome10.
        If i < 10 Then
            ComboInvesmentReturn.Append("<DeathBenefit_IA6>0</DeathBenefit_IA6>")
            ComboInvesmentReturn.Append("<DeathBenefit_IA10>0</DeathBenefit_IA10>")
            ComboInvesmentReturn.Append("<Annualincome6>0</Annualincome6>")
            ComboInvesmentReturn.Append("<Annualincome10>0</Annualincome10>")
        Else
            ComboInvesmentReturn.Append("<DeathBenefit_IA6>" + CStr(dblFundValueAtVesting6 + PurchasePrice6) + "</DeathBenefit_IA6>")
            ComboInvesmentReturn.Append("<DeathBenefit_IA10>" + CStr(dblFundValueAtVesting10 + PurchasePrice10) + "</DeathBenefit_IA10>")
            ComboInvesmentReturn.Append("<Annualincome6>" + CStr(dblAnnuity6 + Annualincome6) + "</Annualincome6>")
            ComboInvesmentReturn.Append("<Annualincome10>" + CStr(dblAnnuity10 + AnnualIncome10) + "</Annualincome10>")
        End If

        ComboInvesmentReturn.Append("<EstimatedSurrendervalue6>" + CStr(EbiOutputGSIP(i - 2).EstSurrenderValue6) + "</EstimatedSurrendervalue6>")
        ComboInvesmentReturn.Append("<EstimatedSurrendervalue10>" + CStr(EbiOutputGSIP(i - 2).EstSurrenderValue10) + "</EstimatedSurrendervalue10>")
        ComboInvesmentReturn.Append("</ComboInvestmentReturn>")
        ComboInvesmentReturn.Append("</ComboDetails>")


        ' One row per year of this projection, from the rounded yearly values of the year-end
        ' step.
        Illustration2.Append("<Illustration2>")
        For i = 1 To EbiInput_PinSup.Term
            Illustration2.Append("<InvestmentReturn2>")
            Illustration2.Append("<Year>" + CStr(CInt(EBIOutputPinsup(i - 1).Year)) + "</Year>")
            Illustration2.Append("<Age>" + CStr(CInt(EBIOutputPinsup(i - 1).Age)) + "</Age>")
            Illustration2.Append("<AnnualPremium>" + CStr(EBIOutputPinsup(i - 1).AnnualPremium) + "</AnnualPremium>")
            Illustration2.Append("<PremiumAllocationCharge>" + CStr(EBIOutputPinsup(i - 1).PremiumAllocationCharge) + "</PremiumAllocationCharge>")
            Illustration2.Append("<PolicyAdminCharge>" + CStr(EBIOutputPinsup(i - 1).PolicyAdminCharge) + "</PolicyAdminCharge>")
            Illustration2.Append("<AmountForInvestment>" + CStr(EBIOutputPinsup(i - 1).AmountAvailableForInvestment) + "</AmountForInvestment>")
            ' Topup and both guarantee charges are written as 0.
            Illustration2.Append("<Topup>" + "0" + "</Topup>")
            Illustration2.Append("<Commission>" + CStr(EBIOutputPinsup(i - 1).AgentCommisiondScene1) + "</Commission>")
            ' Tags ending in 6 take Scene2 and tags ending in 10 take Scene1.
            Illustration2.Append("<MortalityCharge6>" + CStr(EBIOutputPinsup(i - 1).MortalityChargeScene2) + "</MortalityCharge6>")
            Illustration2.Append("<ServiceTax6>" + CStr(EBIOutputPinsup(i - 1).Servicetax2) + "</ServiceTax6>")
            Illustration2.Append("<GuaranteeCharge6>" + CStr(0) + "</GuaranteeCharge6>")
            Illustration2.Append("<FMC6>" + CStr(EBIOutputPinsup(i - 1).FundManagementChargeScene2) + "</FMC6>")
            Illustration2.Append("<FundBeforeFMC6>" + CStr(EBIOutputPinsup(i - 1).FundBeforeFMCScene2) + "</FundBeforeFMC6>")
            Illustration2.Append("<TotalCharge6>" + CStr(EBIOutputPinsup(i - 1).TotalChargeScene2) + "</TotalCharge6>")
            Illustration2.Append("<FundValue6>" + CStr(EBIOutputPinsup(i - 1).FundValueScene2) + "</FundValue6>")
            Illustration2.Append("<ATF6>" + CStr(EBIOutputPinsup(i - 1).AdditionToFundScene2) + "</ATF6>")
            Illustration2.Append("<SurrenderValue6>" + CStr(EBIOutputPinsup(i - 1).SurrenderValueScene2) + "</SurrenderValue6>")
            Illustration2.Append("<DeathBenefit6>" + CStr(EBIOutputPinsup(i - 1).DeathBenefitScene2) + "</DeathBenefit6>")
            Illustration2.Append("<MortalityCharge10>" + CStr(EBIOutputPinsup(i - 1).MortalityChargeScene1) + "</MortalityCharge10>")
            Illustration2.Append("<ServiceTax10>" + CStr(EBIOutputPinsup(i - 1).Servicetax1) + "</ServiceTax10>")
            Illustration2.Append("<GuaranteeCharge10>" + CStr(0) + "</GuaranteeCharge10>")
            Illustration2.Append("<FMC10>" + CStr(EBIOutputPinsup(i - 1).FundManagementChargeScene1) + "</FMC10>")
            Illustration2.Append("<FundBeforeFMC10>" + CStr(EBIOutputPinsup(i - 1).FundBeforeFMCScene1) + "</FundBeforeFMC10>")
            Illustration2.Append("<TotalCharge10>" + CStr(EBIOutputPinsup(i - 1).TotalChargeScene1) + "</TotalCharge10>")
            Illustration2.Append("<FundValue10>" + CStr(EBIOutputPinsup(i - 1).FundValueScene1) + "</FundValue10>")
            Illustration2.Append("<ATF10>" + CStr(EBIOutputPinsup(i - 1).AdditionToFundScene1) + "</ATF10>")
            Illustration2.Append("<SurrenderValue10>" + CStr(EBIOutputPinsup(i - 1).SurrenderValueScene1) + "</SurrenderValue10>")
            Illustration2.Append("<DeathBenefit10>" + CStr(EBIOutputPinsup(i - 1).DeathBenefitScene1) + "</DeathBenefit10>")
            Illustration2.Append("</InvestmentReturn2>")
        Next
        Illustration2.Append("</Illustration2>")

        AnnutyPinsup.Append("<AnnuityPinSuper>")
        ' Ages at vesting are entry age + Term.
        AnnutyPinsup.Append("<Age>" & (Age + EbiInput_PinSup.Term) & "</Age>")
        ' Marital status text must be exactly "MARRIED"; any other value falls back to entry age −
        ' 5 as the spouse age.
        If EbiInput_PinSup.MaritalStatus = "MARRIED" Then
            AnnutyPinsup.Append("<SpouseAge>" + CStr(intSpouseAge + EbiInput_PinSup.Term) + "</SpouseAge>")
        Else
            ' "+" binds tighter than "&", so (Age − 5) + Term is added before concatenation: Age
            ' 40 and Term 10 give 45.
            AnnutyPinsup.Append("<SpouseAge>" & (Age - 5) + EbiInput_PinSup.Term & "</SpouseAge>")
        End If
        AnnutyPinsup.Append("<ModeOfPayment>Yearly</ModeOfPayment>")
        AnnutyPinsup.Append("<AnnuityOption>Joint Life, Last Survivor with Return of Purchase Price</AnnuityOption>")
        AnnutyPinsup.Append("<AnnuityPinSuper10>")
        ' Purchase price is the year-10 vesting value, and the annuity amount is what
        ' Calculation_Annuaty returned for it.
        AnnutyPinsup.Append("<PurchasePrice>" + CStr(dblFundValueAtVesting10) + "</PurchasePrice>")
        AnnutyPinsup.Append("<AnnuityAmount>" + CStr(dblAnnuity10) + "</AnnuityAmount>")
        AnnutyPinsup.Append("</AnnuityPinSuper10>")
        AnnutyPinsup.Append("<AnnuityPinSuper6>")
        AnnutyPinsup.Append("<PurchasePrice>" + CStr(dblFundValueAtVesting6) + "</PurchasePrice>")
        AnnutyPinsup.Append("<AnnuityAmount>" + CStr(dblAnnuity6) + "</AnnuityAmount>")
        AnnutyPinsup.Append("</AnnuityPinSuper6>")
        AnnutyPinsup.Append("</AnnuityPinSuper>")

        ' 3% of premium and 3% of that, each rounded: PinSup_Premium 100,000 gives 3,000 and 90.
        dblCommission = Math.Round(PinSup_Premium * 0.03)
        dblCommissionTax = Math.Round(PinSup_Premium * 0.03 * 0.03)

        ' Summary block with fixed labels plus the yields and annuities computed above and the
        ' Fund_allocation text.
        PremiumSummery.Append("<PremiumSummary2>")
        PremiumSummery.Append("<ProductType>ULIP</ProductType>")

        PremiumSummery.Append("<ProductName>PINNACLE SUPER</ProductName>")
        PremiumSummery.Append("<ProductCode>U93</ProductCode>")
        PremiumSummery.Append("<ModeOfPayment>Yearly</ModeOfPayment>")
        PremiumSummery.Append("<AnnualPremium>" + CStr(PinSup_Premium) + "</AnnualPremium>")
        PremiumSummery.Append("<Term>" + CStr(EbiInput_PinSup.Term) + "</Term>")
        PremiumSummery.Append("<DeathBenefit>" + CStr(PinSup_SumAssured) + "</DeathBenefit>")
        PremiumSummery.Append("<PremiumPaymentTerm>" + CStr(CInt(EbiInput_PinSup.PremiumPaymentTerm)) + "</PremiumPaymentTerm>")
        PremiumSummery.Append("<SalesChannel>" + EbiInput_PinSup.SalesChannel + " </SalesChannel>")
        PremiumSummery.Append("<PortfolioStrategy>Fixed</PortfolioStrategy>")
        PremiumSummery.Append("<RGF>False</RGF>")
        PremiumSummery.Append("<AnnuityOption>Joint Life, Last Survivor with Return of Purchase Price</AnnuityOption>")
        PremiumSummery.Append("<PensionFrequency>Yearly</PensionFrequency>")
        PremiumSummery.Append("<AnnuityYears></AnnuityYears>")
        ' Spouse age here adds GSIP_term, not this projection's Term.
        PremiumSummery.Append("<SpouseAge>" + CStr(intSpouseAge + GSIP_term) + "</SpouseAge>")
        PremiumSummery.Append("<ChildAge>0</ChildAge>")
        ' Yields are percentages with 2 decimals from the IRR step.
        PremiumSummery.Append("<Yield6>" + CStr(dblYield6) + "</Yield6>")
        PremiumSummery.Append("<Yield10>" + CStr(dblYield10) + "</Yield10>")
        PremiumSummery.Append("<AnnuityScene6>" + CStr(dblAnnuity6) + "</AnnuityScene6>")
        PremiumSummery.Append("<AnnuityScene10>" + CStr(dblAnnuity10) + "</AnnuityScene10>")
        PremiumSummery.Append(Fund_allocation)
        PremiumSummery.Append("</PremiumSummary2>")


        ' The order of these appends fixes the element order in the response.
        strResponseIllustration.Append(EBIResponse)
        strResponseIllustration.Append(ComboInvesmentReturn)
        strResponseIllustration.Append(Illustration1)
        strResponseIllustration.Append(Illustration2)
        strResponseIllustration.Append(AnnutyGSIP)
        strResponseIllustration.Append(AnnutyPinsup)
        strResponseIllustration.Append(PremiumSummery)
        strResponseIllustration.Append("<ErrorCode>E00</ErrorCode>")
        strResponseIllustration.Append("<ErrorMessage>Success</ErrorMessage>")
        ' Root close tag; LoadXml needs the text appended before it to supply the matching opening
        ' element.
        strResponseIllustration.Append("</EBIResponse>")

        ' LoadXml throws XmlException on malformed text, and this step is outside the Try.
        strReader = New XmlDocument
        strReader.LoadXml(strResponseIllustration.ToString)

        ' ReadXml infers tables from the nested elements, one table per repeated element name.
        dsIllustrationData = New DataSet
        dsIllustrationData.ReadXml(New XmlNodeReader(strReader))

        ' CreatePDF receives the DataSet built from the full response and returns the file path.
        pdfFilePath = CreatePDF(dsIllustrationData)
        ' Process.Start opens that path with the application associated with the file type.
        Process.Start(pdfFilePath)
    End Sub


End Class
