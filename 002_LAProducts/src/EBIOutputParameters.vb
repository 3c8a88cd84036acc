Option Explicit On

Imports System.Math

''' <summary>
''' Holds one policy year's figures, identified by Year and Age. Every property only stores and
''' returns its field and nothing is derived on read or write, so keeping related figures
''' consistent with each other is the caller's job. Unassigned Double figures read back as 0 and
''' ProductCode as Nothing. Each Scene1 figure has a Scene2 counterpart, and some have a Scene3
''' one, each in its own field; writing one scenario never changes another.
''' </summary>
Public Class EBIOutputParameters
    '-----------------------------------------------------------------------------
    ' Member variables of this class corresponds to the output fields in
    ' the product specification documentation.
    '-----------------------------------------------------------------------------
    Private strProductCode As String
    ''' <summary>
    ''' Backs Year. It is a Short despite the int prefix, reads 0 on a new instance until a year is
    ''' assigned, and Round leaves it as it is.
    ''' </summary>
    Private intYear As Short
    ''' <summary>
    ''' Backs Age, also a Short under an int prefix. Nothing in the class ties Age to Year, so a
    ''' caller filling in one year's instance has to set both.
    ''' </summary>
    Private intAge As Short

    ''' <summary>
    ''' Backs AdditionalUnitAllocation, the first figure Round makes whole. Because halves go to the
    ''' even neighbour, 250.5 reads back as 250 and 251.5 as 252.
    ''' </summary>
    Private dblAdditionalUnitAllocation As Double 'Y
    ''' <summary>
    ''' Backs AnnualPremium. Round overwrites this field in place, so a caller that needs the
    ''' unrounded premium (say 1200.5 before it becomes 1200) has to read it before calling Round.
    ''' </summary>
    Private dblAnnualPremium As Double 'Y
    ''' <summary>
    ''' Backs ModalPremium. No code here derives it from AnnualPremium or the other way round, so
    ''' when one changes the caller has to write the other as well.
    ''' </summary>
    Private dblModalPremium As Double 'Y
    ''' <summary>
    ''' Backs Withdrawl, spelled the same way in its property. Round makes it whole, and a negative
    ''' amount rounds symmetrically: -2.5 becomes -2 and -3.5 becomes -4.
    ''' </summary>
    Private dblWithdrawl As Double 'Y
    ''' <summary>
    ''' Backs IncreaseDecreaseSumAssured. As a Double it can hold a negative change as well as a
    ''' positive one, and Round makes either whole, so -1000.5 reads back as -1000.
    ''' </summary>
    Private dblIncreaseDecreaseSumAssured As Double 'Y
    ''' <summary>
    ''' Backs PremiumAllocationCharge, one of the seven figures without a scenario suffix that Round
    ''' makes whole in its first block.
    ''' </summary>
    Private dblPremiumAllocationCharge As Double
    ''' <summary>
    ''' Backs MortalityCharge, which has no scenario suffix. Round rounds it along with the Scene1
    ''' and Scene2 mortality charges, while MortalityChargeScene3 keeps its fractions.
    ''' </summary>
    Private dblMortalityCharge As Double
    ''' <summary>
    ''' Backs PolicyAdminCharge, the last figure in Round's first block. A value of 49.5 reads back
    ''' as 50 after Round, since 50 is the even neighbour.
    ''' </summary>
    Private dblPolicyAdminCharge As Double

    ''' <summary>
    ''' Backs MortalityChargeScene1. Of the five Scene1 charge fields in this group, Round rounds
    ''' only this one and FundManagementChargeScene1. The ADBR, CRI and WOP charges below keep their
    ''' fractions.
    ''' </summary>
    Private dblMortalityChargeScene1 As Double
    ''' <summary>
    ''' Backs ADBRChargeScene1. Because Round skips it, a value of 12.6 here stays 12.6 after Round,
    ''' while a mortality charge of 12.6 in the field above becomes 13.
    ''' </summary>
    Private dblADBRChargeScene1 As Double
    ''' <summary>
    ''' Backs CRIChargeScene1, which Round keeps at full precision like the ADBR charge above it.
    ''' </summary>
    Private dblCRIChargeScene1 As Double
    ''' <summary>
    ''' Backs WOPChargeScene1, which Round also leaves alone. PayerWaiver1 further down is a
    ''' different field, so writing one does not change the other.
    ''' </summary>
    Private dblWOPChargeScene1 As Double
    ''' <summary>
    ''' Backs FundManagementChargeScene1, which Round rounds to a whole number. The _HS copy,
    ''' FundManagementChargeYield1, FundManagementChargeForRGFScene1 and
    ''' FundManagementChargeForFixedScene1 each sit in their own field, and Round rounds none of
    ''' them.
    ''' </summary>
    Private dblFundManagementChargeScene1 As Double

    ''' <summary>
    ''' Backs TotalChargeScene1. Round rounds this total by itself rather than adding up rounded
    ''' parts. If the caller stored it as a sum of charges, that equality can break: parts 10.4 and
    ''' 10.4 with a total of 20.8 become 10, 10 and 21.
    ''' </summary>
    Private dblTotalChargeScene1 As Double
    ''' <summary>
    ''' Backs FundValueScene1. Code that reads FundValueScene1 after Round gets the whole number, so
    ''' 1000.49 reads back as 1000 and the 0.49 is gone from this field.
    ''' </summary>
    Private dblFundValueScene1 As Double
    ''' <summary>
    ''' Backs AdditionToFundScene1, which Round makes whole. The three similarly named yield figures
    ''' are other fields and stay at full precision.
    ''' </summary>
    Private dblAdditionToFundScene1 As Double
    ''' <summary>
    ''' Backs SurrenderValueScene1. Round makes this field and SurrenderValueScene2 whole but leaves
    ''' SurrenderValueScene3 with its fractions, so the three surrender columns can differ in
    ''' precision after Round.
    ''' </summary>
    Private dblSurrenderValueScene1 As Double
    ''' <summary>
    ''' Backs AdditionToFundSceneForYield1. Despite the Scene in its name, Round does not treat it
    ''' as one of the Scene1 figures and leaves it unrounded.
    ''' </summary>
    Private dblAdditionToFundSceneForYield1 As Double
    ''' <summary>
    ''' Backs AdditionToFundSceneForYield2, the Scene2 partner of the field above, which Round also
    ''' leaves unrounded.
    ''' </summary>
    Private dblAdditionToFundSceneForYield2 As Double

    ''' <summary>
    ''' Backs DeathBenefitScene1. After Round, 500000.5 reads back as 500000 and 500001.5 as 500002.
    ''' </summary>
    Private dblDeathBenefitScene1 As Double 'Y
    ''' <summary>
    ''' Backs SAOption. It is a Double like the money figures, and neither the field nor its
    ''' property limits it to any set of values.
    ''' </summary>
    Private dblSAOption As Double 'Y

    ''' <summary>
    ''' Backs MortalityChargeScene2, which Round rounds in its Scene2 block. As in Scene1, Round
    ''' leaves the ADBR, CRI and WOP charges that follow at full precision.
    ''' </summary>
    Private dblMortalityChargeScene2 As Double
    ''' <summary>
    ''' Backs ADBRChargeScene2, which Round does not round, so it can still carry decimals after
    ''' Round.
    ''' </summary>
    Private dblADBRChargeScene2 As Double
    ''' <summary>
    ''' Backs CRIChargeScene2, which Round does not round either.
    ''' </summary>
    Private dblCRIChargeScene2 As Double
    ''' <summary>
    ''' Backs WOPChargeScene2. Round does not round it, and it is separate from PayerWaiver2.
    ''' </summary>
    Private dblWOPChargeScene2 As Double
    ''' <summary>
    ''' Backs FundManagementChargeScene2, which Round makes whole. Its _HS copy in
    ''' dblFundManagementChargeScene2_HS keeps full precision.
    ''' </summary>
    Private dblFundManagementChargeScene2 As Double

    ''' <summary>
    ''' Backs TotalChargeScene2. Round rounds it on its own, as it does TotalChargeScene1, so a
    ''' stored sum of rounded Scene2 parts need not match it after Round.
    ''' </summary>
    Private dblTotalChargeScene2 As Double
    ''' <summary>
    ''' Backs FundValueScene2, which Round makes whole. Round leaves FundValueScene3 alone, so after
    ''' Round the Scene2 column is whole while Scene3 can still show decimals.
    ''' </summary>
    Private dblFundValueScene2 As Double
    ''' <summary>
    ''' Backs AdditionToFundScene2, which Round makes whole; 700.5 becomes 700.
    ''' </summary>
    Private dblAdditionToFundScene2 As Double
    ''' <summary>
    ''' Backs SurrenderValueScene2, which Round makes whole along with SurrenderValueScene1.
    ''' </summary>
    Private dblSurrenderValueScene2 As Double
    ''' <summary>
    ''' Backs DeathBenefitScene2. Round makes it whole but does not touch the unsuffixed
    ''' DeathBenefit or GuaranteedDeathBenefitScene2.
    ''' </summary>
    Private dblDeathBenefitScene2 As Double
    ''' <summary>
    ''' Backs AmountAvailableForInvestment. The setter stores whatever the caller computes and does
    ''' none of the subtraction described in the comment above the property, so that rule holds only
    ''' if the caller applies it. Round then makes the stored figure whole.
    ''' </summary>
    Private dblAmountAvailableForInvestment As Double

    ''' <summary>
    ''' Backs GuaranteedFundValue. There is one field for it, with no Scene1 and Scene2 pair, so
    ''' both scenarios read the same value.
    ''' </summary>
    Private dblGuaranteedFundValue As Double
    ''' <summary>
    ''' Backs YieldScene1, which Round keeps to two decimals. For example, 9.8765 becomes 9.88. The
    ''' value 0.125, which a Double holds exactly, becomes 0.12 because the tie goes to the even
    ''' digit.
    ''' </summary>
    Private dblYieldScene1 As Double
    ''' <summary>
    ''' Backs YieldScene2, which Round rounds the same way as YieldScene1: 0.375 becomes 0.38, since
    ''' 8 is the even digit.
    ''' </summary>
    Private dblYieldScene2 As Double

    ''' <summary>
    ''' Backs FundValueForYieldScene1, a separate field from FundValueScene1. Round makes
    ''' FundValueScene1 whole but leaves this one unrounded.
    ''' </summary>
    Private dblFundValueForYieldScene1 As Double
    ''' <summary>
    ''' Backs FundValueForYieldScene2, which Round leaves unrounded. No code here derives it from
    ''' FundValueScene2.
    ''' </summary>
    Private dblFundValueForYieldScene2 As Double

    ''' <summary>
    ''' Backs FundMulValueScene1. The property stores and returns it as given, and Round does not
    ''' round it.
    ''' </summary>
    Private dblFundMulValueScene1 As Double
    ''' <summary>
    ''' Backs FundMulValueScene2, the Scene2 partner of the field above, also unrounded.
    ''' </summary>
    Private dblFundMulValueScene2 As Double
    ''' <summary>
    ''' Backs FundProValueScene1, which Round does not round.
    ''' </summary>
    Private dblFundProValueScene1 As Double
    ''' <summary>
    ''' Backs FundProValueScene2. Writing it leaves FundProValueScene1 unchanged.
    ''' </summary>
    Private dblFundProValueScene2 As Double

    ''' <summary>
    ''' Backs FundBalValueScene1. BalancedFund further down is a separate field with no scenario
    ''' suffix.
    ''' </summary>
    Private dblFundBalValueScene1 As Double
    ''' <summary>
    ''' Backs FundBalValueScene2, which Round does not round.
    ''' </summary>
    Private dblFundBalValueScene2 As Double
    ''' <summary>
    ''' Backs FundPreValueScene1, which Round does not round.
    ''' </summary>
    Private dblFundPreValueScene1 As Double
    ''' <summary>
    ''' Backs FundPreValueScene2, the Scene2 partner of the field above.
    ''' </summary>
    Private dblFundPreValueScene2 As Double

    ''' <summary>
    ''' Backs AnnuityScene1. Round keeps two decimals here, so 1234.567 becomes 1234.57, whereas the
    ''' money figures around it become whole numbers.
    ''' </summary>
    Private dblAnnuityScene1 As Double
    ''' <summary>
    ''' Backs AnnuityScene2, which Round rounds to two decimals like AnnuityScene1. Round does not
    ''' round the Growth annuity figures or AnnuityScene8Per2 at all.
    ''' </summary>
    Private dblAnnuityScene2 As Double

    ''' <summary>
    ''' Backs TopUp. Round makes it whole, so 99.5 reads back as 100 and 100.5 also reads back as
    ''' 100.
    ''' </summary>
    Private dblTopUp As Double
    ''' <summary>
    ''' Backs FundPercent. Nothing here checks its range, so the caller decides whether it holds a
    ''' fraction such as 0.25 or a figure such as 25.
    ''' </summary>
    Private dblFundPercent As Double

    ''' <summary>
    ''' Backs FMCForRGFScene1. FMCForRGFYeildScene1, FundManagementChargeForRGFScene1 and the _HS
    ''' copy are different fields, and Round rounds none of them.
    ''' </summary>
    Private dblFMCForRGFScene1 As Double
    ''' <summary>
    ''' Backs FMCForRGFScene2, which Round does not round.
    ''' </summary>
    Private dblFMCForRGFScene2 As Double
    ''' <summary>
    ''' Backs FMCForFXorLCScene1. It is separate from FMCForFXorLCYield1 and from
    ''' FMCForFXorLCScene1_HS.
    ''' </summary>
    Private dblFMCForFXorLCScene1 As Double
    ''' <summary>
    ''' Backs FMCForFXorLCScene2, which Round does not round.
    ''' </summary>
    Private dblFMCForFXorLCScene2 As Double

    ''' <summary>
    ''' Backs FundValueForRGFScene1. Nothing in the class adds the RGF and FXorLC fund values into
    ''' FundValueScene1, so any such total is the caller's to keep.
    ''' </summary>
    Private dblFundValueForRGFScene1 As Double
    ''' <summary>
    ''' Backs FundValueForRGFScene2, written only through its own property.
    ''' </summary>
    Private dblFundValueForRGFScene2 As Double
    ''' <summary>
    ''' Backs FundValueForFXorLCScene1. It is separate from its _HS copy and from
    ''' FundValueForFXorLCYieldScene1.
    ''' </summary>
    Private dblFundValueForFXorLCScene1 As Double
    ''' <summary>
    ''' Backs FundValueForFXorLCScene2, which Round does not round.
    ''' </summary>
    Private dblFundValueForFXorLCScene2 As Double

    ''' <summary>
    ''' Backs AnnualLimit, a single figure with no scenario pair. Nothing here compares other
    ''' amounts against it.
    ''' </summary>
    Private dblAnnualLimit As Double

    ''' <summary>
    ''' Backs TotalChargesWithOutFMC, whose name drops the underscores that the field carries. Round
    ''' does not touch it.
    ''' </summary>
    Private dblTotalCharges_WithOut_FMC As Double
    ''' <summary>
    ''' Backs HealthInsuranceCharge, which Round makes whole, so 33.5 becomes 34.
    ''' </summary>
    Private dblHealthInsuranceCharge As Double

    'working Fund value
    Private dblFundValueScene1_HS As Double
    ''' <summary>
    ''' Backs FundValueScene2_HS, the unrounded partner of FundValueScene2.
    ''' </summary>
    Private dblFundValueScene2_HS As Double

    'Multiple 13 RGF Component
    Private dblFMCForRGFScene1_HS As Double
    ''' <summary>
    ''' Backs FMCForRGFScene2_HS, which is written only through its own property.
    ''' </summary>
    Private dblFMCForRGFScene2_HS As Double
    Private dblFMCForFXorLCScene1_HS As Double
    ''' <summary>
    ''' Backs FMCForFXorLCScene2_HS, which Round does not round.
    ''' </summary>
    Private dblFMCForFXorLCScene2_HS As Double

    ''' <summary>
    ''' Backs FundValueForRGFScene1_HS, kept apart from FundValueForRGFScene1.
    ''' </summary>
    Private dblFundValueForRGFScene1_HS As Double
    Private dblFundValueForRGFScene2_HS As Double
    Private dblFundValueForFXorLCScene1_HS As Double
    ''' <summary>
    ''' Backs FundValueForFXorLCScene2_HS.
    ''' </summary>
    Private dblFundValueForFXorLCScene2_HS As Double

    ''' <summary>
    ''' Backs TotalChargesWithOutFMC_HS. Like the plain field, its property name drops the
    ''' underscores between Charges, WithOut and FMC.
    ''' </summary>
    Private dblTotalCharges_WithOut_FMC_HS As Double
    ''' <summary>
    ''' Backs HealthInsuranceCharge_HS. If it is written with the same value as
    ''' HealthInsuranceCharge, then after Round the two can differ by up to 0.5.
    ''' </summary>
    Private dblHealthInsuranceCharge_HS As Double

    'Multipe 13 values

    Private dblFundManagementChargeScene1_HS As Double
    ''' <summary>
    ''' Backs FundManagementChargeScene2_HS, which Round does not round.
    ''' </summary>
    Private dblFundManagementChargeScene2_HS As Double
    ''' <summary>
    ''' Backs TotalChargeScene1_HS. If both fields are written with 20.8, then after Round this one
    ''' still holds 20.8 while TotalChargeScene1 holds 21.
    ''' </summary>
    Private dblTotalChargeScene1_HS As Double
    ''' <summary>
    ''' Backs TotalChargeScene2_HS, the unrounded partner of TotalChargeScene2.
    ''' </summary>
    Private dblTotalChargeScene2_HS As Double

    ''' <summary>
    ''' Held as Integer behind a Double property; see ForeClosureAgeScene1.
    ''' </summary>
    Private intForeClosureAgeScene1 As Integer
    ''' <summary>
    ''' Backs ForeClosureAgeScene2. As an Integer it starts at 0, and its property returns it
    ''' widened to Double.
    ''' </summary>
    Private intForeClosureAgeScene2 As Integer

    ''' <summary>
    ''' Backs CostOfInvestmentGuaranteeScene1, the second to last figure Round rounds.
    ''' </summary>
    Private dblCostOfInvestmentGuaranteeScene1 As Double
    ''' <summary>
    ''' Backs CostOfInvestmentGuaranteeScene2, the last figure Round assigns before its Catch.
    ''' </summary>
    Private dblCostOfInvestmentGuaranteeScene2 As Double

    ''' <summary>
    ''' Backs Servicetax1. Visual Basic names ignore case, so the lower-case t in the property name
    ''' still refers to this field.
    ''' </summary>
    Private dblServiceTax1 As Double
    ''' <summary>
    ''' Backs Servicetax2, declared after the Scene1 field even though its property comes first.
    ''' </summary>
    Private dblServiceTax2 As Double


    'for RGF components

    Private dblOtherChargeScene1 As Double
    ''' <summary>
    ''' Backs OtherChargeScene2. Writing it leaves OtherChargeScene1 and OtherChargeScene3
    ''' unchanged.
    ''' </summary>
    Private dblOtherChargeScene2 As Double


    ''' <summary>
    ''' Backs GuranteedChargeScene1, spelled the same way in its property. It is separate from
    ''' RGFGuaranteeChargeScene1, whose name spells Guarantee in full.
    ''' </summary>
    Private dblGuranteedChargeScene1 As Double
    ''' <summary>
    ''' Backs GuranteedChargeScene2, which Round does not round.
    ''' </summary>
    Private dblGuranteedChargeScene2 As Double

    ''' <summary>
    ''' Backs FundBeforeFMCScene1. FundBeforeFMCScene3 sits in the Scene3 group further down.
    ''' </summary>
    Private dblFundBeforeFMCScene1 As Double
    ''' <summary>
    ''' Backs FundBeforeFMCScene2. Nothing here subtracts a fund management charge from it to give
    ''' FundValueScene2.
    ''' </summary>
    Private dblFundBeforeFMCScene2 As Double

    ''' <summary>
    ''' Backs RGFChargeScene1, the singular Charge form; the plural RGFChargesScene1 is another
    ''' field.
    ''' </summary>
    Private dblRGFChargeScene1 As Double
    ''' <summary>
    ''' Backs RGFChargeScene2, which Round does not round.
    ''' </summary>
    Private dblRGFChargeScene2 As Double

    ''' <summary>
    ''' Backs RGFChargeYieldScene1. It is separate from RGFChargesForYieldScene1 and RGFSceneYield1.
    ''' </summary>
    Private dblRGFChargeYieldScene1 As Double
    ''' <summary>
    ''' Backs RGFChargeYieldScene2, written only through its own property.
    ''' </summary>
    Private dblRGFChargeYieldScene2 As Double

    ''' <summary>
    ''' Backs RGFScene1, which is the only property that reads or writes it.
    ''' </summary>
    Private dblRGFScene1 As Double
    ''' <summary>
    ''' Backs RGFScene2, not a Scene12 property.
    ''' </summary>
    Private dblRGFScene12 As Double

    ''' <summary>
    ''' Backs FundValueForRGFYieldScene1, kept apart from FundValueForRGFScene1.
    ''' </summary>
    Private dblFundValueForRGFYieldScene1 As Double
    ''' <summary>
    ''' Backs FundValueForRGFYieldScene2, which Round does not round.
    ''' </summary>
    Private dblFundValueForRGFYieldScene2 As Double

    ''' <summary>
    ''' Backs RGFGuaranteeChargeScene1, which Round does not round.
    ''' </summary>
    Private dblRGFGuaranteeChargeScene1 As Double
    ''' <summary>
    ''' Backs RGFGuaranteeChargeScene2, written only through its own property.
    ''' </summary>
    Private dblRGFGuaranteeChargeScene2 As Double

    ''' <summary>
    ''' Backs FundManagementChargeForRGFScene1. No code here adds it into
    ''' FundManagementChargeScene1.
    ''' </summary>
    Private dblFundManagementChargeForRGFScene1 As Double
    Private dblFundManagementChargeForRGFScene2 As Double

    ''' <summary>
    ''' Backs FundManagementChargeForFixedScene1. Nothing here combines it with the RGF charge above
    ''' to form any total.
    ''' </summary>
    Private dblFundManagementChargeForFixedScene1 As Double
    Private dblFundManagementChargeForFixedScene2 As Double

    ''' <summary>
    ''' Backs FundValueForFXorLCYieldScene1. FundValueForFXorLCYieldScene3 sits in the Scene3 group.
    ''' </summary>
    Private dblFundValueForFXorLCYieldScene1 As Double
    Private dblFundValueForFXorLCYieldScene2 As Double

    ''' <summary>
    ''' Backs AmountAvailableForInvestmentWithOutST. No code here derives it from
    ''' AmountAvailableForInvestment, so the caller sets each one.
    ''' </summary>
    Private dblAmountAvailableForInvestmentWithOutST As Double
    'Medical Contribution(RD)

    Private dblRGFChargesScene1 As Double
    ''' <summary>
    ''' Backs RGFChargesScene2, which Round does not round.
    ''' </summary>
    Private dblRGFChargesScene2 As Double

    'Yield2

    Private dblRGFChargesForYieldScene1 As Double
    ''' <summary>
    ''' Backs RGFChargesForYieldScene2. Its Scene3 partner sits in the Scene3 group.
    ''' </summary>
    Private dblRGFChargesForYieldScene2 As Double

    'New Fields


    Private dblPayerWaiver1 As Double

    ''' <summary>
    ''' Backs PayerWaiver2, which Round does not round.
    ''' </summary>
    Private dblPayerWaiver2 As Double

    ''' <summary>
    ''' Backs IBRChargeScene1. Round does not round it, even though it rounds MortalityChargeScene1.
    ''' </summary>
    Private dblIBRChargeScene1 As Double
    ''' <summary>
    ''' Backs IBRChargeScene2, written only through its own property.
    ''' </summary>
    Private dblIBRChargeScene2 As Double


    ''' <summary>
    ''' Backs TotalchargeYeild1. Visual Basic names ignore case, so only the ei spelling of Yeild
    ''' keeps this name apart from dblTotalChargeYield1; if the two spellings matched, the
    ''' declarations would collide.
    ''' </summary>
    Private dblTotalchargeYeild1 As Double

    ''' <summary>
    ''' Backs TotalchargeYeild2, the Scene2 partner of the field above, separate from
    ''' dblTotalChargeYield2.
    ''' </summary>
    Private dblTotalchargeYeild2 As Double


    ''' <summary>
    ''' Backs AgentCommisiondScene1. AgentPayout1 further down is a separate figure.
    ''' </summary>
    Private dblAgentCommisionScene1 As Double
    ''' <summary>
    ''' Backs AgentCommisiondScene2, which Round does not round.
    ''' </summary>
    Private dblAgentCommisionScene2 As Double

    ''' <summary>
    ''' Backs FCMServiceTaxScene1. FCMServiceTaxYield1 and RGFFCMServiceTaxScene1 are separate
    ''' fields.
    ''' </summary>
    Private dblFCMServiceTaxScene1 As Double
    ''' <summary>
    ''' Backs FCMServiceTaxScene2, written only through its own property.
    ''' </summary>
    Private dblFCMServiceTaxScene2 As Double


    ''' <summary>
    ''' Backs RGFFCMServiceTaxScene1, which Round does not round.
    ''' </summary>
    Private dblRGFFCMServiceTaxScene1 As Double
    Private dblRGFFCMServiceTaxScene2 As Double

    ''' <summary>
    ''' Backs AgentPayout1. Nothing here derives it from AgentCommisiondScene1 or the other way
    ''' round.
    ''' </summary>
    Private dblAgentPayout1 As Double
    ''' <summary>
    ''' Backs AgentPayout2, the Scene2 partner of the field above.
    ''' </summary>
    Private dblAgentPayout2 As Double


    ''' <summary>
    ''' Backs FMCForRGFYeildScene1. Its Scene2 partner is declared much lower, among the yield
    ''' service tax fields.
    ''' </summary>
    Private dblFMCForRGFYeildScene1 As Double


    ''' <summary>
    ''' Backs PremiumAllocationChargeYeild, a single field with no scenario pair.
    ''' </summary>
    Private dblPremiumAllocationChargeYeild As Double

    ''' <summary>
    ''' Backs RGF5FV1. The 5 and 10 fund values, the HIGHNAV pair and the OtherFunds pair each hold
    ''' one figure per scenario, and nothing here sums them.
    ''' </summary>
    Private dblRGF5FV1 As Double
    ''' <summary>
    ''' Backs RGF5FV2, which Round does not round.
    ''' </summary>
    Private dblRGF5FV2 As Double
    ''' <summary>
    ''' Backs RGF10FV1, separate from RGF5FV1.
    ''' </summary>
    Private dblRGF10FV1 As Double
    Private dblRGF10FV2 As Double
    ''' <summary>
    ''' Backs HIGHNAVFV1, whose property name adds FV to this field's name.
    ''' </summary>
    Private dblHIGHNAV1 As Double
    Private dblHIGHNAV2 As Double
    ''' <summary>
    ''' Backs OtherFunds1, which Round does not round.
    ''' </summary>
    Private dblOtherFunds1 As Double
    Private dblOtherFunds2 As Double

    '************ RD/XL/PP ****************
    Private dblRGF5FVYLD1 As Double
    Private dblRGF5FVYLD2 As Double
    ''' <summary>
    ''' Backs RGF10FVYLD1, separate from dblRGF10FV1.
    ''' </summary>
    Private dblRGF10FVYLD1 As Double
    Private dblRGF10FVYLD2 As Double
    ''' <summary>
    ''' Backs HIGHNAVFVYLD1, whose property name also adds FV.
    ''' </summary>
    Private dblHIGHNAVYLD1 As Double
    Private dblHIGHNAVYLD2 As Double
    ''' <summary>
    ''' Backs OtherFundsYLD1, kept apart from dblOtherFunds1.
    ''' </summary>
    Private dblOtherFundsYLD1 As Double
    Private dblOtherFundsYLD2 As Double
    '**********************
    'Multiple – 5
    Private dblAssuredBenefit As Double
    'Multiple- 10
    Private dblAgentCommisionScene3 As Double
    ''' <summary>
    ''' Backs MortalityChargeScene3. Round leaves it unrounded, unlike the Scene1 and Scene2
    ''' mortality charges, so after Round the three columns can show 13, 13 and 12.6 for the same
    ''' input of 12.6.
    ''' </summary>
    Private dblMortalityChargeScene3 As Double
    ''' <summary>
    ''' Backs OtherChargeScene3, which Round does not round.
    ''' </summary>
    Private dblOtherChargeScene3 As Double
    ''' <summary>
    ''' Backs RGFChargesScene3, written only through its own property.
    ''' </summary>
    Private dblRGFChargesScene3 As Double
    Private dblRGFChargesForYieldScene3 As Double
    ''' <summary>
    ''' Backs FundValueScene3. Nothing here copies the Scene1 or Scene2 fund value into it.
    ''' </summary>
    Private dblFundValueScene3 As Double
    Private dblFundValueForFXorLCScene3 As Double
    Private dblFundValueForRGFScene3 As Double
    Private dblFundValueForRGFYieldScene3 As Double
    Private dblFundValueForYieldScene3 As Double
    ''' <summary>
    ''' Backs RGFFCMServiceTaxScene3, which Round does not round.
    ''' </summary>
    Private dblRGFFCMServiceTaxScene3 As Double
    ''' <summary>
    ''' Backs RGFScene3, which reads and writes this field directly by its own name, unlike
    ''' RGFScene2.
    ''' </summary>
    Private dblRGFScene3 As Double
    Private dblFMCForRGFScene3 As Double
    Private dblFMCForRGFYeildScene3 As Double
    ''' <summary>
    ''' Backs GuranteedChargeScene3, which keeps the same misspelling as its Scene1 and Scene2
    ''' partners.
    ''' </summary>
    Private dblGuranteedChargeScene3 As Double
    Private dblFMCForFXorLCScene3 As Double
    ''' <summary>
    ''' Backs TotalChargeScene3, which Round does not round, while it rounds the Scene1 and Scene2
    ''' totals.
    ''' </summary>
    Private dblTotalChargeScene3 As Double
    Private dblFCMServiceTaxScene3 As Double
    ''' <summary>
    ''' Backs FundManagementChargeScene3, which Round does not round.
    ''' </summary>
    Private dblFundManagementChargeScene3 As Double
    ''' <summary>
    ''' Backs AdditionToFundYieldScene3. It is distinct from dblAdditionToFundSceneYield3 just
    ''' below, which differs only in the order of its words.
    ''' </summary>
    Private dblAdditionToFundYieldScene3 As Double
    Private dblFundValueForFXorLCYieldScene3 As Double
    ''' <summary>
    ''' Backs AdditionToFundSceneYield3, written only through its own property.
    ''' </summary>
    Private dblAdditionToFundSceneYield3 As Double
    ''' <summary>
    ''' Backs AdditionToFundScene3. Round leaves it unrounded while it makes the Scene1 and Scene2
    ''' additions whole.
    ''' </summary>
    Private dblAdditionToFundScene3 As Double
    ''' <summary>
    ''' Backs Servicetax3. Visual Basic ignores case, so a field named dblServiceTax3 could not be
    ''' declared alongside this one.
    ''' </summary>
    Private dblServicetax3 As Double
    ''' <summary>
    ''' Backs SurrenderValueScene3, which Round does not round.
    ''' </summary>
    Private dblSurrenderValueScene3 As Double
    ''' <summary>
    ''' Backs DeathBenefitScene3, which Round does not round.
    ''' </summary>
    Private dblDeathBenefitScene3 As Double
    Private dblFundBeforeFMCScene3 As Double
    ''' <summary>
    ''' Backs YieldScene3, written only through its own property.
    ''' </summary>
    Private dblYieldScene3 As Double


    'DR
    Private dblEstLoanAvailable As Double
    'DS
    Private dblEstLoanAvailable6 As Double
    'DT

    Private dblEstLoanAvailable10 As Double
    'DU

    Private dblDeathBenefit As Double
    ''' <summary>
    ''' Backs OpeningNAV1, which Round does not round.
    ''' </summary>
    Private dblOpeningNAV1 As Double
    ''' <summary>
    ''' Backs ClosingNAV1. Nothing here copies it into OpeningNAV1, because each field is written
    ''' only by its own property.
    ''' </summary>
    Private dblClosingNAV1 As Double


    ''' <summary>
    ''' Backs TotalAllocatedPremiumRGF1, whose property name drops the "to" that this field name
    ''' has.
    ''' </summary>
    Private dblTotalAllocatedPremiumtoRGF1 As Double
    ''' <summary>
    ''' Backs UnitsAllocated1. Nothing here divides an allocated premium by a NAV to produce it.
    ''' </summary>
    Private dblUnitsAllocated1 As Double
    ''' <summary>
    ''' Backs Monthly_charge1, whose property name adds an underscore and a lower-case c.
    ''' </summary>
    Private dblMonthlyCharge1 As Double
    ''' <summary>
    ''' Backs ChargesInUnits1. The "In" appears only in the property name.
    ''' </summary>
    Private dblChargesUnits1 As Double
    ''' <summary>
    ''' Backs FinalUnits1. Nothing here works it out from allocated units minus charge units, so the
    ''' caller stores the result.
    ''' </summary>
    Private dblFinalUnits1 As Double
    ''' <summary>
    ''' Backs Final_FV1. No code here multiplies FinalUnits1 by ClosingNAV1 to produce it.
    ''' </summary>
    Private dblFinal_FV1 As Double

    'EC-EH
    Private dblOpeningNAV2 As Double
    Private dblClosingNAV2 As Double
    ''' <summary>
    ''' Backs TotalAllocatedPremiumRGF2, which Round does not round.
    ''' </summary>
    Private dblTotalAllocatedPremiumtoRGF2 As Double
    Private dblUnitsAllocated2 As Double
    Private dblMonthlyCharge2 As Double
    Private dblChargesUnits2 As Double
    ''' <summary>
    ''' Backs FinalUnits2, written only through its own property.
    ''' </summary>
    Private dblFinalUnits2 As Double
    Private dblFinal_FV2 As Double

    'EI-EL
    Private dblOpeningNAVYield1 As Double
    Private dblClosingNAVYield1 As Double
    Private dblTotalAllocatedPremiumtoRGFYield1 As Double
    Private dblUnitsAllocatedYield1 As Double
    Private dblMonthlyChargeYield1 As Double
    Private dblChargesUnitsYield1 As Double
    ''' <summary>
    ''' Backs FinalUnitsYield1, which Round does not round.
    ''' </summary>
    Private dblFinalUnitsYield1 As Double
    Private dblFinal_FVYield1 As Double

    'EM-EP
    Private dblOpeningNAVYield2 As Double
    Private dblClosingNAVYield2 As Double
    Private dblTotalAllocatedPremiumtoRGFYield2 As Double
    Private dblUnitsAllocatedYield2 As Double
    Private dblMonthlyChargeYield2 As Double
    Private dblChargesUnitsYield2 As Double
    Private dblFinalUnitsYield2 As Double
    Private dblFinal_FVYield2 As Double

    'EZ,FA
    Private AnnuityScene8Per1 As Double
    ''' <summary>
    ''' Partner of the field above, also without the prefix; AnnuityScene8Per_2 reads and writes it.
    ''' </summary>
    Private AnnuityScene8Per2 As Double

    'FB-FE
    Private dblOpeningNAV1_5 As Double
    Private dblClosingNAV1_5 As Double
    Private dblTotalAllocatedPremiumtoRGF1_5 As Double
    Private dblUnitsAllocated1_5 As Double
    Private dblMonthlyCharge1_5 As Double
    Private dblChargesUnits1_5 As Double
    ''' <summary>
    ''' Backs FinalUnits1_5, which Round does not round.
    ''' </summary>
    Private dblFinalUnits1_5 As Double
    Private dblFinal_FV1_5 As Double

    'FF-FI

    Private dblOpeningNAV2_5 As Double
    Private dblClosingNAV2_5 As Double
    Private dblTotalAllocatedPremiumtoRGF2_5 As Double
    Private dblUnitsAllocated2_5 As Double
    Private dblMonthlyCharge2_5 As Double
    Private dblChargesUnits2_5 As Double
    ''' <summary>
    ''' Backs FinalUnits2_5, written only through its own property.
    ''' </summary>
    Private dblFinalUnits2_5 As Double
    Private dblFinal_FV2_5 As Double

    'FJ-FM
    Private dblOpeningNAVYield1_5 As Double
    Private dblClosingNAVYield1_5 As Double
    Private dblTotalAllocatedPremiumtoRGFYield1_5 As Double
    Private dblUnitsAllocatedYield1_5 As Double
    Private dblMonthlyChargeYield1_5 As Double
    Private dblChargesUnitsYield1_5 As Double
    Private dblFinalUnitsYield1_5 As Double
    Private dblFinal_FVYield1_5 As Double

    'FN_FQ
    Private dblOpeningNAVYield2_5 As Double
    Private dblClosingNAVYield2_5 As Double
    Private dblTotalAllocatedPremiumtoRGFYield2_5 As Double
    Private dblUnitsAllocatedYield2_5 As Double
    Private dblMonthlyChargeYield2_5 As Double
    Private dblChargesUnitsYield2_5 As Double
    Private dblFinalUnitsYield2_5 As Double
    Private dblFinal_FVYield2_5 As Double

    ''' <summary>
    ''' Backs FCMServiceTaxYield1, separate from FCMServiceTaxScene1.
    ''' </summary>
    Private dblFCMServiceTaxYield1 As Double
    ''' <summary>
    ''' Backs FCMServiceTaxYield2, written only through its own property.
    ''' </summary>
    Private dblFCMServiceTaxYield2 As Double

    ''' <summary>
    ''' Backs FMCForRGFYeildScene2, the Scene2 partner of dblFMCForRGFYeildScene1 declared higher
    ''' up.
    ''' </summary>
    Private dblFMCForRGFYeildScene2 As Double
    ''' <summary>
    ''' Backs TopupAllocation. Nothing here derives it from TopUp.
    ''' </summary>
    Private dblTopupAllocation As Double

    ''' <summary>
    ''' Backs RGFSceneYield1, which is the only property that reads or writes it.
    ''' </summary>
    Private dblRGFSceneYield1 As Double
    ''' <summary>
    ''' Backs RGFSceneYield2.
    ''' </summary>
    Private dblRGFSceneYield12 As Double

    'Multiple- 3 , PP/RD/XL
    Private dblAnnualPremium_Cumulitive As Double
    'Multiple - 8
    Private dblPolicyAdminChargeYield As Double
    ''' <summary>
    ''' Backs FundManagementChargeYield1, separate from FundManagementChargeScene1.
    ''' </summary>
    Private dblFundManagementChargeYield1 As Double
    Private dblFundManagementChargeYield2 As Double
    ''' <summary>
    ''' Backs TotalChargeYield1, spelled with ie, unlike dblTotalchargeYeild1.
    ''' </summary>
    Private dblTotalChargeYield1 As Double
    Private dblTotalChargeYield2 As Double
    ''' <summary>
    ''' Backs AdditionToFundSceneYield1, which Round does not round.
    ''' </summary>
    Private dblAdditionToFundSceneYield1 As Double
    Private dblAdditionToFundSceneYield2 As Double
    ''' <summary>
    ''' Backs AdditionToFundYieldScene1, written only through its own property.
    ''' </summary>
    Private dblAdditionToFundYieldScene1 As Double ' Y
    Private dblAdditionToFundYieldScene2 As Double ' Y

    ''' <summary>
    ''' Backs GuaranteedDeathBenefitScene1. Nothing here compares it with DeathBenefitScene1 or
    ''' takes the larger of the two.
    ''' </summary>
    Private dblGuaranteedDeathBenefitScene1 As Double 'DV
    ''' <summary>
    ''' Backs GuaranteedDeathBenefitScene2, which Round does not round.
    ''' </summary>
    Private dblGuaranteedDeathBenefitScene2 As Double 'DW

    ''' <summary>
    ''' Backs SecuredFund, a single figure with no scenario pair.
    ''' </summary>
    Private dblSecuredFund As Double
    ''' <summary>
    ''' Backs BalancedFund, separate from FundBalValueScene1 and FundBalValueScene2.
    ''' </summary>
    Private dblBalancedFund As Double

    ''' <summary>
    ''' Backs AmountAvailableForInvestmentYeild, written only through its own property.
    ''' </summary>
    Private dblAmountAvailableForInvestmentYeild As Double
    ''' <summary>
    ''' Backs FundAtPreviousMonthScene1. Nothing here moves the current fund value into it, so the
    ''' caller sets it each time.
    ''' </summary>
    Private dblFundAtPreviousMonthScene1 As Double
    ''' <summary>
    ''' Backs FundAtPreviousMonthScene2, which Round does not round.
    ''' </summary>
    Private dblFundAtPreviousMonthScene2 As Double

    'multiple 1- additional annuity using guarnteed rate 8% for 8%
    Private dblGrowth8Annuity8 As Double
    Private dblGrowth8Annuity4 As Double
    Private dblGrowth4Annuity8 As Double
    Private dblGrowth4Annuity4 As Double

    ''' <summary>
    ''' Backs FMCForFXorLCYield1, separate from FMCForFXorLCScene1.
    ''' </summary>
    Private dblFMCForFXorLCYield1 As Double
    Private dblFMCForFXorLCYield2 As Double

    ''' <summary>
    ''' Backs MoneyMarketFV1, which Round does not round.
    ''' </summary>
    Private dblMoneyMarketFV1 As Double
    Private dblMoneyMarketFV2 As Double

    ''' <summary>
    ''' Backs MoneyMarketFVYLD1, kept apart from dblMoneyMarketFV1.
    ''' </summary>
    Private dblMoneyMarketFVYLD1 As Double
    Private dblMoneyMarketFVYLD2 As Double

    'Multiple - 9, RD/XL
    'EL Balances
    Private dblELBFinalAmountScene1 As Double
    Private dblELBFinalAmountScene2 As Double
    Private dblELBFinalAmountYield1 As Double
    Private dblELBFinalAmountYield2 As Double
    ''' <summary>
    ''' Backs TFinalAmountScene1, written only through its own property.
    ''' </summary>
    Private dblELTFinalAmountScene1 As Double
    Private dblELTFinalAmountScene2 As Double
    Private dblELTFinalAmountYield1 As Double
    Private dblELTFinalAmountYield2 As Double
    ''' <summary>
    ''' Backs BmChargeScene1, which Round does not round.
    ''' </summary>
    Private dblELBmChargeScene1 As Double
    Private dblELBmChargeScene2 As Double
    Private dblELBmChargeYield1 As Double
    Private dblELBmChargeYield2 As Double
    ''' <summary>
    ''' Backs BmTotalTaxScene1. Nothing here derives it from BmChargeScene1.
    ''' </summary>
    Private dblELBmTotalTaxScene1 As Double
    Private dblELBmTotalTaxScene2 As Double
    Private dblELBmTotalTaxYield1 As Double
    Private dblELBmTotalTaxYield2 As Double
    ''' <summary>
    ''' Backs BmTotalFVatMonthBeginScene1, separate from every opening fund value field.
    ''' </summary>
    Private dblELBmTotalFVatMonthBeginScene1 As Double
    Private dblELBmTotalFVatMonthBeginScene2 As Double
    Private dblELBmTotalFVatMonthBeginYield1 As Double
    Private dblELBmTotalFVatMonthBeginYield2 As Double
    ''' <summary>
    ''' Backs BmSumAtRiskScene1. Nothing here computes it from a benefit and a fund value, so the
    ''' field holds what the caller stored.
    ''' </summary>
    Private dblELBmSumAtRiskScene1 As Double
    Private dblELBmSumAtRiskScene2 As Double
    Private dblELBmSumAtRiskYield1 As Double
    Private dblELBmSumAtRiskYield2 As Double
    ''' <summary>
    ''' Backs BmMoratalityRateScene1, a Double with no range check.
    ''' </summary>
    Private dblELBmMoratalityRateScene1 As Double
    Private dblELBmMoratalityRateScene2 As Double
    Private dblELBmMoratalityRateYield1 As Double
    Private dblELBmMoratalityRateYield2 As Double
    ''' <summary>
    ''' Backs BmMoratalityChargeScene1. It is separate from MortalityChargeScene1, which is spelled
    ''' differently and which Round rounds.
    ''' </summary>
    Private dblELBmMoratalityChargeScene1 As Double
    Private dblELBmMoratalityChargeScene2 As Double
    Private dblELBmMoratalityChargeYield1 As Double
    Private dblELBmMoratalityChargeYield2 As Double
    ''' <summary>
    ''' Backs BmMoratalityTaxScene1, written only through its own property.
    ''' </summary>
    Private dblELBmMoratalityTaxScene1 As Double
    Private dblELBmMoratalityTaxScene2 As Double
    Private dblELBmMoratalityTaxYield1 As Double
    Private dblELBmMoratalityTaxYield2 As Double
    'EL Units
    Private dblELOpeningNAVScene1 As Double
    Private dblELOpeningNAVScene2 As Double
    Private dblELOpeningNAVYield1 As Double
    Private dblELOpeningNAVYield2 As Double
    ''' <summary>
    ''' Backs NAVAfterGrowthScene1. No growth rate is applied here to produce it.
    ''' </summary>
    Private dblELNAVAfterGrowthScene1 As Double
    Private dblELNAVAfterGrowthScene2 As Double
    Private dblELNAVAfterGrowthYield1 As Double
    Private dblELNAVAfterGrowthYield2 As Double
    ''' <summary>
    ''' Backs TotalFMCScene1, which Round does not round.
    ''' </summary>
    Private dblELTotalFMCScene1 As Double
    Private dblELTotalFMCScene2 As Double
    Private dblELTotalFMCYield1 As Double
    Private dblELTotalFMCYield2 As Double
    ''' <summary>
    ''' Backs FMCScene1, written only through its own property.
    ''' </summary>
    Private dblELFMCScene1 As Double
    Private dblELFMCScene2 As Double
    Private dblELFMCYield1 As Double
    Private dblELFMCYield2 As Double
    ''' <summary>
    ''' Backs GCScene1, separate from the GuranteedCharge and RGFGuaranteeCharge fields.
    ''' </summary>
    Private dblELGCScene1 As Double
    Private dblELGCScene2 As Double
    Private dblELGCYield1 As Double
    Private dblELGCYield2 As Double
    ''' <summary>
    ''' Backs TaxOnTotalFMCScene1. It is separate from TotalTaxOnFMCScene1 in the EL Funds group,
    ''' whose name has the same words in another order.
    ''' </summary>
    Private dblELTaxOnTotalFMCScene1 As Double
    Private dblELTaxOnTotalFMCScene2 As Double
    Private dblELTaxOnTotalFMCYield1 As Double
    Private dblELTaxOnTotalFMCYield2 As Double
    ''' <summary>
    ''' Backs FinalNAVScene1, which Round does not round.
    ''' </summary>
    Private dblELFinalNAVScene1 As Double
    Private dblELFinalNAVScene2 As Double
    Private dblELFinalNAVYield1 As Double
    Private dblELFinalNAVYield2 As Double
    ''' <summary>
    ''' Backs PremiumFlowScene1. Nothing here relates it to AnnualPremium.
    ''' </summary>
    Private dblELPremiumFlowScene1 As Double
    Private dblELPremiumFlowScene2 As Double
    Private dblELPremiumFlowYield1 As Double
    Private dblELPremiumFlowYield2 As Double
    ''' <summary>
    ''' Backs OpeningUnitsScene1, written only through its own property.
    ''' </summary>
    Private dblELOpeningUnitsScene1 As Double
    Private dblELOpeningUnitsScene2 As Double
    Private dblELOpeningUnitsYield1 As Double
    Private dblELOpeningUnitsYield2 As Double
    ''' <summary>
    ''' Backs AbsoluteChargesScene1, which Round does not round.
    ''' </summary>
    Private dblELAbsoluteChargesScene1 As Double
    Private dblELAbsoluteChargesScene2 As Double
    Private dblELAbsoluteChargesYield1 As Double
    Private dblELAbsoluteChargesYield2 As Double
    ''' <summary>
    ''' Backs UnitsDeductedScene1. No division of charges by a NAV happens here to produce it.
    ''' </summary>
    Private dblELUnitsDeductedScene1 As Double
    Private dblELUnitsDeductedScene2 As Double
    Private dblELUnitsDeductedYield1 As Double
    Private dblELUnitsDeductedYield2 As Double
    ''' <summary>
    ''' Backs ELFinalUnitsScene1, whose property keeps the EL prefix.
    ''' </summary>
    Private dblELFinalUnitsScene1 As Double
    Private dblELFinalUnitsScene2 As Double
    Private dblELFinalUnitsYield1 As Double
    Private dblELFinalUnitsYield2 As Double
    'EL Funds
    Private dblELOpeningFVScene1 As Double
    Private dblELOpeningFVScene2 As Double
    Private dblELOpeningFVYield1 As Double
    Private dblELOpeningFVYield2 As Double
    ''' <summary>
    ''' Backs FinalFVScene1, which Round does not round.
    ''' </summary>
    Private dblELFinalFVScene1 As Double
    Private dblELFinalFVScene2 As Double
    Private dblELFinalFVYield1 As Double
    Private dblELFinalFVYield2 As Double
    ''' <summary>
    ''' Backs RatioOfFVScene1. It is stored as given, and no division happens in this class, so any
    ''' zero denominator is handled by the caller.
    ''' </summary>
    Private dblELRatioOfFVScene1 As Double
    Private dblELRatioOfFVScene2 As Double
    Private dblELRatioOfFVYield1 As Double
    Private dblELRatioOfFVYield2 As Double
    ''' <summary>
    ''' Backs SumTotalFMCScene1. Nothing here adds TotalFMCScene1 values into it.
    ''' </summary>
    Private dblELSumTotalFMCScene1 As Double
    Private dblELSumTotalFMCScene2 As Double
    Private dblELSumTotalFMCYield1 As Double
    Private dblELSumTotalFMCYield2 As Double
    ''' <summary>
    ''' Backs SumTotalGCScene1, which Round does not round.
    ''' </summary>
    Private dblELSumTotalGCScene1 As Double
    Private dblELSumTotalGCScene2 As Double
    Private dblELSumTotalGCYield1 As Double
    Private dblELSumTotalGCYield2 As Double
    ''' <summary>
    ''' Backs TotalTaxOnFMCScene1, separate from TaxOnTotalFMCScene1.
    ''' </summary>
    Private dblELTotalTaxOnFMCScene1 As Double
    Private dblELTotalTaxOnFMCScene2 As Double
    Private dblELTotalTaxOnFMCYield1 As Double
    Private dblELTotalTaxOnFMCYield2 As Double
    ''' <summary>
    ''' Backs TotalFVBeforeGCScene1, written only through its own property.
    ''' </summary>
    Private dblELTotalFVBeforeGCScene1 As Double
    Private dblELTotalFVBeforeGCScene2 As Double
    Private dblELTotalFVBeforeGCYield1 As Double
    Private dblELTotalFVBeforeGCYield2 As Double
    ''' <summary>
    ''' Backs TotalFVBeforeLAScene1. Nothing here adds LoyaltyAdditionScene1 to it.
    ''' </summary>
    Private dblELTotalFVBeforeLAScene1 As Double
    Private dblELTotalFVBeforeLAScene2 As Double
    Private dblELTotalFVBeforeLAYield1 As Double
    Private dblELTotalFVBeforeLAYield2 As Double
    ''' <summary>
    ''' Backs LoyaltyAdditionScene1, which Round does not round.
    ''' </summary>
    Private dblELLoyaltyAdditionScene1 As Double
    Private dblELLoyaltyAdditionScene2 As Double
    Private dblELLoyaltyAdditionYield1 As Double
    Private dblELLoyaltyAdditionYield2 As Double
    ''' <summary>
    ''' Backs SumFinalFVScene1, written only through its own property.
    ''' </summary>
    Private dblELSumFinalFVScene1 As Double
    Private dblELSumFinalFVScene2 As Double
    Private dblELSumFinalFVYield1 As Double
    Private dblELSumFinalFVYield2 As Double
    ''' <summary>
    ''' Backs DistributionFundsScene1, which Round does not round.
    ''' </summary>
    Private dblELDistributionFundsScene1 As Double
    Private dblELDistributionFundsScene2 As Double
    Private dblELDistributionFundsYield1 As Double
    Private dblELDistributionFundsYield2 As Double
    ''' <summary>
    ''' Backs IRRScene1. No rate calculation runs in this class, so the field holds whatever the
    ''' caller computed.
    ''' </summary>
    Private dblELIRRScene1 As Double
    Private dblELIRRScene2 As Double
    Private dblELIRRYield1 As Double
    Private dblELIRRYield2 As Double

    ''' <summary>
    ''' Backs FVRatioIV. Its Scene2 partner is dblFVRatioIVScene2 below, and the four fields in this
    ''' group carry no Scene1 suffix.
    ''' </summary>
    Private dblFVRatioIV As Double 'D732
    ''' <summary>
    ''' Backs FVRatioIII, separate from dblFVRatioIIIYield.
    ''' </summary>
    Private dblFVRatioIII As Double 'D681
    ''' <summary>
    ''' Backs FVRatioIVYield, written only through its own property.
    ''' </summary>
    Private dblFVRatioIVYield As Double 'D732
    Private dblFVRatioIIIYield As Double 'D681




    ''' <summary>
    ''' Backs FVRatioIVScene2, the Scene2 partner of dblFVRatioIV.
    ''' </summary>
    Private dblFVRatioIVScene2 As Double
    Private dblFVRatioIIIScene2 As Double
    Private dblFVRatioIVYieldScene2 As Double
    Private dblFVRatioIIIYieldScene2 As Double

#Region "[ Public Properties ]"

    '-----------------------------------------------------------------------------
    ' Properties correspond to the member variables.
    '-----------------------------------------------------------------------------
    Public Property EstLoanAvailable() As Double
        Get
            ' The three loan figures are separate fields, and none is rounded by Round.
            Return dblEstLoanAvailable
        End Get
        Set(ByVal Value As Double)
            dblEstLoanAvailable = Value
        End Set
    End Property

    ''' <summary>
    ''' AssuredBenefit sits between EstLoanAvailable and EstLoanAvailable6 but has no link to
    ''' either.
    ''' </summary>
    Public Property AssuredBenefit() As Double
        Get
            Return dblAssuredBenefit
        End Get
        Set(ByVal Value As Double)
            dblAssuredBenefit = Value
        End Set
    End Property

    ''' <summary>
    ''' Plain storage for the second loan figure, which Round does not change.
    ''' </summary>
    Public Property EstLoanAvailable6() As Double
        Get
            Return dblEstLoanAvailable6
        End Get
        Set(ByVal Value As Double)
            dblEstLoanAvailable6 = Value
        End Set
    End Property

    Public Property EstLoanAvailable10() As Double
        Get
            Return dblEstLoanAvailable10
        End Get
        Set(ByVal Value As Double)
            dblEstLoanAvailable10 = Value
        End Set
    End Property

    ''' <summary>
    ''' Has no scenario suffix and is separate from DeathBenefitScene1, DeathBenefitScene2 and
    ''' DeathBenefitScene3. Round does not touch it.
    ''' </summary>
    Public Property DeathBenefit() As Double
        Get
            Return dblDeathBenefit
        End Get
        Set(ByVal Value As Double)
            dblDeathBenefit = Value
        End Set
    End Property

    ''' <summary>
    ''' This 1 and 2 set, the _5 set, and the Yield and Yield_5 sets each have their own eight
    ''' fields. ELOpeningNAVScene1 in the EL region is a separate field again.
    ''' </summary>
    Public Property OpeningNAV1() As Double
        Get
            Return dblOpeningNAV1
        End Get
        Set(ByVal Value As Double)
            dblOpeningNAV1 = Value
        End Set
    End Property
    ''' <summary>
    ''' The Scene2 opening NAV, set independently of OpeningNAV1.
    ''' </summary>
    Public Property OpeningNAV2() As Double
        Get
            Return dblOpeningNAV2
        End Get
        Set(ByVal Value As Double)
            dblOpeningNAV2 = Value
        End Set
    End Property

    Public Property ClosingNAV1() As Double
        Get
            Return dblClosingNAV1
        End Get
        Set(ByVal Value As Double)
            dblClosingNAV1 = Value
        End Set
    End Property
    Public Property ClosingNAV2() As Double
        Get
            Return dblClosingNAV2
        End Get
        Set(ByVal Value As Double)
            dblClosingNAV2 = Value
        End Set
    End Property

    ''' <summary>
    ''' Backs dblTotalAllocatedPremiumtoRGF1; the property name drops the "to".
    ''' </summary>
    Public Property TotalAllocatedPremiumRGF1() As Double
        Get
            Return dblTotalAllocatedPremiumtoRGF1
        End Get
        Set(ByVal Value As Double)
            dblTotalAllocatedPremiumtoRGF1 = Value
        End Set
    End Property
    ''' <summary>
    ''' Drops the "to" in the same way as TotalAllocatedPremiumRGF1, so code looking for the field
    ''' by the property name will not find it.
    ''' </summary>
    Public Property TotalAllocatedPremiumRGF2() As Double
        Get
            Return dblTotalAllocatedPremiumtoRGF2
        End Get
        Set(ByVal Value As Double)
            dblTotalAllocatedPremiumtoRGF2 = Value
        End Set
    End Property

    Public Property UnitsAllocated1() As Double
        Get
            Return dblUnitsAllocated1
        End Get
        Set(ByVal Value As Double)
            dblUnitsAllocated1 = Value
        End Set
    End Property
    Public Property UnitsAllocated2() As Double
        Get
            Return dblUnitsAllocated2
        End Get
        Set(ByVal Value As Double)
            dblUnitsAllocated2 = Value
        End Set
    End Property

    ''' <summary>
    ''' Backs dblMonthlyCharge2. The Scene2 property is declared ahead of the Scene1 one.
    ''' </summary>
    Public Property Monthly_charge2() As Double
        Get
            Return dblMonthlyCharge2
        End Get
        Set(ByVal Value As Double)
            dblMonthlyCharge2 = Value
        End Set
    End Property

    Public Property Monthly_charge1() As Double
        Get
            Return dblMonthlyCharge1
        End Get
        Set(ByVal Value As Double)
            dblMonthlyCharge1 = Value
        End Set
    End Property

    ''' <summary>
    ''' Backs dblChargesUnits1.
    ''' </summary>
    Public Property ChargesInUnits1() As Double
        Get
            Return dblChargesUnits1
        End Get
        Set(ByVal Value As Double)
            dblChargesUnits1 = Value
        End Set
    End Property
    ''' <summary>
    ''' Backs dblChargesUnits2. The "In" exists only in the property name.
    ''' </summary>
    Public Property ChargesInUnits2() As Double
        Get
            Return dblChargesUnits2
        End Get
        Set(ByVal Value As Double)
            dblChargesUnits2 = Value
        End Set
    End Property

    ''' <summary>
    ''' Declared before FinalUnits1, so the Scene order in this file is not a guide to field order.
    ''' </summary>
    Public Property FinalUnits2() As Double
        Get
            Return dblFinalUnits2
        End Get
        Set(ByVal Value As Double)
            dblFinalUnits2 = Value
        End Set
    End Property

    Public Property FinalUnits1() As Double
        Get
            Return dblFinalUnits1
        End Get
        Set(ByVal Value As Double)
            dblFinalUnits1 = Value
        End Set
    End Property

    Public Property Final_FV2() As Double
        Get
            Return dblFinal_FV2
        End Get
        Set(ByVal Value As Double)
            dblFinal_FV2 = Value
        End Set
    End Property

    Public Property Final_FV1() As Double
        Get
            Return dblFinal_FV1
        End Get
        Set(ByVal Value As Double)
            dblFinal_FV1 = Value
        End Set
    End Property

    ''' <summary>
    ''' The Yield figures are separate fields from OpeningNAV1 through Final_FV2 above.
    ''' </summary>
    Public Property OpeningNAVYield1() As Double
        Get
            Return dblOpeningNAVYield1
        End Get
        Set(ByVal Value As Double)
            dblOpeningNAVYield1 = Value
        End Set
    End Property
    Public Property OpeningNAVYield2() As Double
        Get
            Return dblOpeningNAVYield2
        End Get
        Set(ByVal Value As Double)
            dblOpeningNAVYield2 = Value
        End Set
    End Property

    Public Property ClosingNAVYield1() As Double
        Get
            Return dblClosingNAVYield1
        End Get
        Set(ByVal Value As Double)
            dblClosingNAVYield1 = Value
        End Set
    End Property
    Public Property ClosingNAVYield2() As Double
        Get
            Return dblClosingNAVYield2
        End Get
        Set(ByVal Value As Double)
            dblClosingNAVYield2 = Value
        End Set
    End Property

    ''' <summary>
    ''' Backs dblTotalAllocatedPremiumtoRGFYield1, again dropping the "to".
    ''' </summary>
    Public Property TotalAllocatedPremiumRGFYield1() As Double
        Get
            Return dblTotalAllocatedPremiumtoRGFYield1
        End Get
        Set(ByVal Value As Double)
            dblTotalAllocatedPremiumtoRGFYield1 = Value
        End Set
    End Property
    Public Property TotalAllocatedPremiumRGFYield2() As Double
        Get
            Return dblTotalAllocatedPremiumtoRGFYield2
        End Get
        Set(ByVal Value As Double)
            dblTotalAllocatedPremiumtoRGFYield2 = Value
        End Set
    End Property

    Public Property UnitsAllocatedYield1() As Double
        Get
            Return dblUnitsAllocatedYield1
        End Get
        Set(ByVal Value As Double)
            dblUnitsAllocatedYield1 = Value
        End Set
    End Property
    Public Property UnitsAllocatedYield2() As Double
        Get
            Return dblUnitsAllocatedYield2
        End Get
        Set(ByVal Value As Double)
            dblUnitsAllocatedYield2 = Value
        End Set
    End Property
    Public Property Monthly_chargeYield2() As Double
        Get
            Return dblMonthlyChargeYield2
        End Get
        Set(ByVal Value As Double)
            dblMonthlyChargeYield2 = Value
        End Set
    End Property

    Public Property Monthly_chargeYield1() As Double
        Get
            Return dblMonthlyChargeYield1
        End Get
        Set(ByVal Value As Double)
            dblMonthlyChargeYield1 = Value
        End Set
    End Property

    ''' <summary>
    ''' Backs dblChargesUnitsYield1, with the same added "In".
    ''' </summary>
    Public Property ChargesInUnitsYield1() As Double
        Get
            Return dblChargesUnitsYield1
        End Get
        Set(ByVal Value As Double)
            dblChargesUnitsYield1 = Value
        End Set
    End Property
    Public Property ChargesInUnitsYield2() As Double
        Get
            Return dblChargesUnitsYield2
        End Get
        Set(ByVal Value As Double)
            dblChargesUnitsYield2 = Value
        End Set
    End Property

    Public Property FinalUnitsYield2() As Double
        Get
            Return dblFinalUnitsYield2
        End Get
        Set(ByVal Value As Double)
            dblFinalUnitsYield2 = Value
        End Set
    End Property

    Public Property FinalUnitsYield1() As Double
        Get
            Return dblFinalUnitsYield1
        End Get
        Set(ByVal Value As Double)
            dblFinalUnitsYield1 = Value
        End Set
    End Property

    Public Property Final_FVYield2() As Double
        Get
            Return dblFinal_FVYield2
        End Get
        Set(ByVal Value As Double)
            dblFinal_FVYield2 = Value
        End Set
    End Property

    Public Property Final_FVYield1() As Double
        Get
            Return dblFinal_FVYield1
        End Get
        Set(ByVal Value As Double)
            dblFinal_FVYield1 = Value
        End Set
    End Property

    ''' <summary>
    ''' Backs the field AnnuityScene8Per1, which has no dbl prefix. The names differ only by the
    ''' underscore, so inside this class the name without the underscore is the field, not the
    ''' property. Round does not touch it.
    ''' </summary>
    Public Property AnnuityScene8Per_1() As Double
        Get
            Return AnnuityScene8Per1
        End Get
        Set(ByVal Value As Double)
            AnnuityScene8Per1 = Value
        End Set
    End Property

    Public Property AnnuityScene8Per_2() As Double
        Get
            Return AnnuityScene8Per2
        End Get
        Set(ByVal Value As Double)
            AnnuityScene8Per2 = Value
        End Set
    End Property

    ''' <summary>
    ''' The _5 figures are separate fields from the plain 1 and 2 figures above; setting one set
    ''' leaves the other unchanged.
    ''' </summary>
    Public Property OpeningNAV1_5() As Double
        Get
            Return dblOpeningNAV1_5
        End Get
        Set(ByVal Value As Double)
            dblOpeningNAV1_5 = Value
        End Set
    End Property
    Public Property OpeningNAV2_5() As Double
        Get
            Return dblOpeningNAV2_5
        End Get
        Set(ByVal Value As Double)
            dblOpeningNAV2_5 = Value
        End Set
    End Property

    Public Property ClosingNAV1_5() As Double
        Get
            Return dblClosingNAV1_5
        End Get
        Set(ByVal Value As Double)
            dblClosingNAV1_5 = Value
        End Set
    End Property
    Public Property ClosingNAV2_5() As Double
        Get
            Return dblClosingNAV2_5
        End Get
        Set(ByVal Value As Double)
            dblClosingNAV2_5 = Value
        End Set
    End Property
    ''' <summary>
    ''' Backs dblTotalAllocatedPremiumtoRGF1_5. The _5 suffix goes on both names, but the "to" only
    ''' on the field.
    ''' </summary>
    Public Property TotalAllocatedPremiumRGF1_5() As Double
        Get
            Return dblTotalAllocatedPremiumtoRGF1_5
        End Get
        Set(ByVal Value As Double)
            dblTotalAllocatedPremiumtoRGF1_5 = Value
        End Set
    End Property
    Public Property TotalAllocatedPremiumRGF2_5() As Double
        Get
            Return dblTotalAllocatedPremiumtoRGF2_5
        End Get
        Set(ByVal Value As Double)
            dblTotalAllocatedPremiumtoRGF2_5 = Value
        End Set
    End Property

    Public Property UnitsAllocated1_5() As Double
        Get
            Return dblUnitsAllocated1_5
        End Get
        Set(ByVal Value As Double)
            dblUnitsAllocated1_5 = Value
        End Set
    End Property
    Public Property UnitsAllocated2_5() As Double
        Get
            Return dblUnitsAllocated2_5
        End Get
        Set(ByVal Value As Double)
            dblUnitsAllocated2_5 = Value
        End Set
    End Property

    Public Property Monthly_charge2_5() As Double
        Get
            Return dblMonthlyCharge2_5
        End Get
        Set(ByVal Value As Double)
            dblMonthlyCharge2_5 = Value
        End Set
    End Property
    Public Property Monthly_charge1_5() As Double
        Get
            Return dblMonthlyCharge1_5
        End Get
        Set(ByVal Value As Double)
            dblMonthlyCharge1_5 = Value
        End Set
    End Property

    ''' <summary>
    ''' Backs dblChargesUnits1_5.
    ''' </summary>
    Public Property ChargesInUnits1_5() As Double
        Get
            Return dblChargesUnits1_5
        End Get
        Set(ByVal Value As Double)
            dblChargesUnits1_5 = Value
        End Set
    End Property
    Public Property ChargesInUnits2_5() As Double
        Get
            Return dblChargesUnits2_5
        End Get
        Set(ByVal Value As Double)
            dblChargesUnits2_5 = Value
        End Set
    End Property

    Public Property FinalUnits2_5() As Double
        Get
            Return dblFinalUnits2_5
        End Get
        Set(ByVal Value As Double)
            dblFinalUnits2_5 = Value
        End Set
    End Property

    Public Property FinalUnits1_5() As Double
        Get
            Return dblFinalUnits1_5
        End Get
        Set(ByVal Value As Double)
            dblFinalUnits1_5 = Value
        End Set
    End Property

    Public Property Final_FV2_5() As Double
        Get
            Return dblFinal_FV2_5
        End Get
        Set(ByVal Value As Double)
            dblFinal_FV2_5 = Value
        End Set
    End Property
    Public Property Final_FV1_5() As Double
        Get
            Return dblFinal_FV1_5
        End Get
        Set(ByVal Value As Double)
            dblFinal_FV1_5 = Value
        End Set
    End Property

    ''' <summary>
    ''' The Yield_5 figures are separate from both the Yield set and the _5 set.
    ''' </summary>
    Public Property OpeningNAVYield1_5() As Double
        Get
            Return dblOpeningNAVYield1_5
        End Get
        Set(ByVal Value As Double)
            dblOpeningNAVYield1_5 = Value
        End Set
    End Property
    Public Property OpeningNAVYield2_5() As Double
        Get
            Return dblOpeningNAVYield2_5
        End Get
        Set(ByVal Value As Double)
            dblOpeningNAVYield2_5 = Value
        End Set
    End Property

    Public Property ClosingNAVYield1_5() As Double
        Get
            Return dblClosingNAVYield1_5
        End Get
        Set(ByVal Value As Double)
            dblClosingNAVYield1_5 = Value
        End Set
    End Property
    Public Property ClosingNAVYield2_5() As Double
        Get
            Return dblClosingNAVYield2_5
        End Get
        Set(ByVal Value As Double)
            dblClosingNAVYield2_5 = Value
        End Set
    End Property

    ''' <summary>
    ''' Backs dblTotalAllocatedPremiumtoRGFYield1_5.
    ''' </summary>
    Public Property TotalAllocatedPremiumRGFYield1_5() As Double
        Get
            Return dblTotalAllocatedPremiumtoRGFYield1_5
        End Get
        Set(ByVal Value As Double)
            dblTotalAllocatedPremiumtoRGFYield1_5 = Value
        End Set
    End Property

    Public Property TotalAllocatedPremiumRGFYield2_5() As Double
        Get
            Return dblTotalAllocatedPremiumtoRGFYield2_5
        End Get
        Set(ByVal Value As Double)
            dblTotalAllocatedPremiumtoRGFYield2_5 = Value
        End Set
    End Property

    Public Property UnitsAllocatedYield1_5() As Double
        Get
            Return dblUnitsAllocatedYield1_5
        End Get
        Set(ByVal Value As Double)
            dblUnitsAllocatedYield1_5 = Value
        End Set
    End Property

    Public Property UnitsAllocatedYield2_5() As Double
        Get
            Return dblUnitsAllocatedYield2_5
        End Get
        Set(ByVal Value As Double)
            dblUnitsAllocatedYield2_5 = Value
        End Set
    End Property

    Public Property Monthly_chargeYield2_5() As Double
        Get
            Return dblMonthlyChargeYield2_5
        End Get
        Set(ByVal Value As Double)
            dblMonthlyChargeYield2_5 = Value
        End Set
    End Property

    Public Property Monthly_chargeYield1_5() As Double
        Get
            Return dblMonthlyChargeYield1_5
        End Get
        Set(ByVal Value As Double)
            dblMonthlyChargeYield1_5 = Value
        End Set
    End Property

    ''' <summary>
    ''' Backs dblChargesUnitsYield1_5.
    ''' </summary>
    Public Property ChargesInUnitsYield1_5() As Double
        Get
            Return dblChargesUnitsYield1_5
        End Get
        Set(ByVal Value As Double)
            dblChargesUnitsYield1_5 = Value
        End Set
    End Property
    Public Property ChargesInUnitsYield2_5() As Double
        Get
            Return dblChargesUnitsYield2_5
        End Get
        Set(ByVal Value As Double)
            dblChargesUnitsYield2_5 = Value
        End Set
    End Property

    Public Property FinalUnitsYield2_5() As Double
        Get
            Return dblFinalUnitsYield2_5
        End Get
        Set(ByVal Value As Double)
            dblFinalUnitsYield2_5 = Value
        End Set
    End Property

    Public Property FinalUnitsYield1_5() As Double
        Get
            Return dblFinalUnitsYield1_5
        End Get
        Set(ByVal Value As Double)
            dblFinalUnitsYield1_5 = Value
        End Set
    End Property
    Public Property Final_FVYield2_5() As Double
        Get
            Return dblFinal_FVYield2_5
        End Get
        Set(ByVal Value As Double)
            dblFinal_FVYield2_5 = Value
        End Set
    End Property
    Public Property Final_FVYield1_5() As Double
        Get
            Return dblFinal_FVYield1_5
        End Get
        Set(ByVal Value As Double)
            dblFinal_FVYield1_5 = Value
        End Set
    End Property

    ''' <summary>
    ''' RGFFCMServiceTaxScene1 and FCMServiceTaxScene1 are separate fields.
    ''' </summary>
    Public Property RGFFCMServiceTaxScene1() As Double
        Get
            Return dblRGFFCMServiceTaxScene1
        End Get
        Set(ByVal Value As Double)
            dblRGFFCMServiceTaxScene1 = Value
        End Set
    End Property

    Public Property RGFFCMServiceTaxScene2() As Double
        Get
            Return dblRGFFCMServiceTaxScene2
        End Get
        Set(ByVal Value As Double)
            dblRGFFCMServiceTaxScene2 = Value
        End Set
    End Property


    Public Property FCMServiceTaxScene1() As Double
        Get
            Return dblFCMServiceTaxScene1
        End Get
        Set(ByVal Value As Double)
            dblFCMServiceTaxScene1 = Value
        End Set
    End Property

    Public Property FCMServiceTaxScene2() As Double
        Get
            Return dblFCMServiceTaxScene2
        End Get
        Set(ByVal Value As Double)
            dblFCMServiceTaxScene2 = Value
        End Set
    End Property

    ''' <summary>
    ''' The yield counterpart of FCMServiceTaxScene1, held in its own field.
    ''' </summary>
    Public Property FCMServiceTaxYield1() As Double
        Get
            Return dblFCMServiceTaxYield1
        End Get
        Set(ByVal Value As Double)
            dblFCMServiceTaxYield1 = Value
        End Set
    End Property

    Public Property FCMServiceTaxYield2() As Double
        Get
            Return dblFCMServiceTaxYield2
        End Get
        Set(ByVal Value As Double)
            dblFCMServiceTaxYield2 = Value
        End Set
    End Property


    ''' <summary>
    ''' Backs dblAgentCommisionScene1. The property name carries an extra "d" that the field
    ''' does not.
    ''' </summary>
    Public Property AgentCommisiondScene1() As Double
        Get
            Return dblAgentCommisionScene1
        End Get
        Set(ByVal Value As Double)
            dblAgentCommisionScene1 = Value
        End Set
    End Property

    Public Property AgentCommisiondScene2() As Double
        Get
            Return dblAgentCommisionScene2
        End Get
        Set(ByVal Value As Double)
            dblAgentCommisionScene2 = Value
        End Set
    End Property

    ''' <summary>
    ''' Plain storage for AgentPayout1. Nothing here derives it from AgentCommisiondScene1.
    ''' </summary>
    Public Property AgentPayout1() As Double
        Get
            Return dblAgentPayout1
        End Get
        Set(ByVal Value As Double)
            dblAgentPayout1 = Value
        End Set
    End Property

    Public Property AgentPayout2() As Double
        Get
            Return dblAgentPayout2
        End Get
        Set(ByVal Value As Double)
            dblAgentPayout2 = Value
        End Set
    End Property
    ''' <summary>
    ''' Distinct from RGFChargeYieldScene1.
    ''' </summary>
    Public Property RGFChargesForYieldScene1() As Double

        Get
            Return dblRGFChargesForYieldScene1
        End Get
        Set(ByVal Value As Double)
            dblRGFChargesForYieldScene1 = Value
        End Set

    End Property

    ''' <summary>
    ''' Separate from FMCForRGFScene1 and from FundManagementChargeForRGFScene1.
    ''' </summary>
    Public Property FMCForRGFYeildScene1() As Double
        'Scene 1
        Get
            Return dblFMCForRGFYeildScene1
        End Get
        Set(ByVal Value As Double)
            dblFMCForRGFYeildScene1 = Value
        End Set
    End Property


    ''' <summary>
    ''' The Scene2 partner of FMCForRGFYeildScene1. Its field is declared among the yield service
    ''' tax fields, not next to the Scene1 field.
    ''' </summary>
    Public Property FMCForRGFYeildScene2() As Double
        'Scene 2
        Get
            Return dblFMCForRGFYeildScene2
        End Get
        Set(ByVal Value As Double)
            dblFMCForRGFYeildScene2 = Value
        End Set
    End Property


    Public Property RGFChargesForYieldScene2() As Double

        Get
            Return dblRGFChargesForYieldScene2
        End Get
        Set(ByVal Value As Double)
            dblRGFChargesForYieldScene2 = Value
        End Set

    End Property
    Public Property RGFChargesScene2() As Double

        Get
            Return dblRGFChargesScene2
        End Get
        Set(ByVal Value As Double)
            dblRGFChargesScene2 = Value
        End Set

    End Property

    ''' <summary>
    ''' Distinct from RGFChargeScene1 and RGFGuaranteeChargeScene1.
    ''' </summary>
    Public Property RGFChargesScene1() As Double

        Get
            Return dblRGFChargesScene1
        End Get
        Set(ByVal Value As Double)
            dblRGFChargesScene1 = Value
        End Set

    End Property
    ''' <summary>
    ''' A third field, separate from both AmountAvailableForInvestment and
    ''' AmountAvailableForInvestmentYeild.
    ''' </summary>
    Public Property AmountAvailableForInvestmentWithOutST() As Double

        Get
            Return dblAmountAvailableForInvestmentWithOutST
        End Get
        Set(ByVal Value As Double)
            dblAmountAvailableForInvestmentWithOutST = Value
        End Set

    End Property

    ''' <summary>
    ''' Separate from TopUp and not rounded by Round.
    ''' </summary>
    Public Property TopupAllocation() As Double
        Get
            Return dblTopupAllocation
        End Get
        Set(ByVal Value As Double)
            dblTopupAllocation = Value
        End Set
    End Property

    ''' <summary>
    ''' Separate from FundValueForFXorLCScene1 and from FMCForFXorLCYield1.
    ''' </summary>
    Public Property FundValueForFXorLCYieldScene1() As Double
        ' Scene 1
        Get
            Return dblFundValueForFXorLCYieldScene1
        End Get
        Set(ByVal Value As Double)
            dblFundValueForFXorLCYieldScene1 = Value
        End Set
    End Property

    Public Property FundValueForFXorLCYieldScene2() As Double
        'Scene 2
        Get
            Return dblFundValueForFXorLCYieldScene2
        End Get
        Set(ByVal Value As Double)
            dblFundValueForFXorLCYieldScene2 = Value
        End Set
    End Property


    ''' <summary>
    ''' Plain storage for the Scene1 fixed-fund management charge. Round does not round it.
    ''' </summary>
    Public Property FundManagementChargeForFixedScene1() As Double

        Get
            Return dblFundManagementChargeForFixedScene1
        End Get
        Set(ByVal Value As Double)
            dblFundManagementChargeForFixedScene1 = Value
        End Set
    End Property

    Public Property FundManagementChargeForFixedScene2() As Double

        Get
            Return dblFundManagementChargeForFixedScene2
        End Get
        Set(ByVal Value As Double)
            dblFundManagementChargeForFixedScene2 = Value
        End Set
    End Property

    ''' <summary>
    ''' Plain storage for the Scene1 RGF management charge, which is not added into
    ''' FundManagementChargeScene1.
    ''' </summary>
    Public Property FundManagementChargeForRGFScene1() As Double

        Get
            Return dblFundManagementChargeForRGFScene1
        End Get
        Set(ByVal Value As Double)
            dblFundManagementChargeForRGFScene1 = Value
        End Set
    End Property

    Public Property FundManagementChargeForRGFScene2() As Double

        Get
            Return dblFundManagementChargeForRGFScene2
        End Get
        Set(ByVal Value As Double)
            dblFundManagementChargeForRGFScene2 = Value
        End Set
    End Property

    Public Property RGFGuaranteeChargeScene1() As Double

        Get
            Return dblRGFGuaranteeChargeScene1
        End Get
        Set(ByVal Value As Double)
            dblRGFGuaranteeChargeScene1 = Value
        End Set
    End Property

    Public Property RGFGuaranteeChargeScene2() As Double

        Get
            Return dblRGFGuaranteeChargeScene2
        End Get
        Set(ByVal Value As Double)
            dblRGFGuaranteeChargeScene2 = Value
        End Set
    End Property


    Public Property FundValueForRGFYieldScene1() As Double

        Get
            Return dblFundValueForRGFYieldScene1
        End Get
        Set(ByVal Value As Double)
            dblFundValueForRGFYieldScene1 = Value
        End Set
    End Property

    Public Property FundValueForRGFYieldScene2() As Double

        Get
            Return dblFundValueForRGFYieldScene2
        End Get
        Set(ByVal Value As Double)
            dblFundValueForRGFYieldScene2 = Value
        End Set
    End Property

    ''' <summary>
    ''' Reads and writes dblRGFScene1 directly.
    ''' </summary>
    Public Property RGFScene1() As Double

        Get
            Return dblRGFScene1
        End Get
        Set(ByVal Value As Double)
            dblRGFScene1 = Value
        End Set

    End Property

    ''' <summary>
    ''' Reads and writes dblRGFScene12. dblRGFScene1 belongs to RGFScene1 only, so the two
    ''' scenario values stay in separate fields.
    ''' </summary>
    Public Property RGFScene2() As Double

        Get
            Return dblRGFScene12
        End Get
        Set(ByVal Value As Double)
            dblRGFScene12 = Value
        End Set

    End Property

    ''' <summary>
    ''' Reads and writes dblRGFSceneYield1, which no other property shares.
    ''' </summary>
    Public Property RGFSceneYield1() As Double

        Get
            Return dblRGFSceneYield1
        End Get
        Set(ByVal Value As Double)
            dblRGFSceneYield1 = Value
        End Set
    End Property

    ''' <summary>
    ''' Reads and writes dblRGFSceneYield12, kept apart from dblRGFSceneYield1 behind
    ''' RGFSceneYield1.
    ''' </summary>
    Public Property RGFSceneYield2() As Double

        Get
            Return dblRGFSceneYield12
        End Get
        Set(ByVal Value As Double)
            dblRGFSceneYield12 = Value
        End Set

    End Property


    ''' <summary>
    ''' Distinct from RGFChargesForYieldScene1.
    ''' </summary>
    Public Property RGFChargeYieldScene1() As Double

        Get
            Return dblRGFChargeYieldScene1
        End Get
        Set(ByVal Value As Double)
            dblRGFChargeYieldScene1 = Value
        End Set
    End Property

    Public Property RGFChargeYieldScene2() As Double

        Get
            Return dblRGFChargeYieldScene2
        End Get
        Set(ByVal Value As Double)
            dblRGFChargeYieldScene2 = Value
        End Set

    End Property

    ''' <summary>
    ''' RGFChargeScene1, RGFChargesScene1 and RGFGuaranteeChargeScene1 are three distinct
    ''' fields.
    ''' </summary>
    Public Property RGFChargeScene1() As Double

        Get
            Return dblRGFChargeScene1
        End Get
        Set(ByVal Value As Double)
            dblRGFChargeScene1 = Value
        End Set
    End Property

    Public Property RGFChargeScene2() As Double

        Get
            Return dblRGFChargeScene2
        End Get
        Set(ByVal Value As Double)
            dblRGFChargeScene2 = Value
        End Set
    End Property

    ''' <summary>
    ''' Keeps the "Guranteed" spelling of its field, so a search for "Guaranteed" will not find it.
    ''' </summary>
    Public Property GuranteedChargeScene1() As Double

        Get
            Return dblGuranteedChargeScene1
        End Get
        Set(ByVal Value As Double)
            dblGuranteedChargeScene1 = Value
        End Set
    End Property

    Public Property GuranteedChargeScene2() As Double

        Get
            Return dblGuranteedChargeScene2
        End Get
        Set(ByVal Value As Double)
            dblGuranteedChargeScene2 = Value
        End Set

    End Property

    ''' <summary>
    ''' Plain storage for the fund before management charges in Scene1. Nothing here deducts a
    ''' charge from it.
    ''' </summary>
    Public Property FundBeforeFMCScene1() As Double
        Get
            Return dblFundBeforeFMCScene1
        End Get
        Set(ByVal Value As Double)
            dblFundBeforeFMCScene1 = Value
        End Set
    End Property

    Public Property FundBeforeFMCScene2() As Double
        Get
            Return dblFundBeforeFMCScene2
        End Get
        Set(ByVal Value As Double)
            dblFundBeforeFMCScene2 = Value
        End Set
    End Property

    ''' <summary>
    ''' Returns Nothing until a value is assigned.
    ''' </summary>
    Public Property ProductCode() As String
        Get
            Return strProductCode
        End Get
        Set(ByVal Value As String)
            strProductCode = Value
        End Set
    End Property

    ''' <summary>
    ''' Stored as Short, so a value outside -32768 to 32767 fails in the conversion before this
    ''' setter runs.
    ''' </summary>
    Public Property Year() As Short
        Get
            Return intYear
        End Get
        Set(ByVal Value As Short)
            intYear = Value
        End Set
    End Property

    ''' <summary>
    ''' Also Short, with the same range limit as Year.
    ''' </summary>
    Public Property Age() As Short
        Get
            Return intAge
        End Get
        Set(ByVal Value As Short)
            intAge = Value
        End Set
    End Property

    ''' <summary>
    ''' Round reads and writes this property in its first block, so its value changes in place when
    ''' Round runs.
    ''' </summary>
    Public Property AdditionalUnitAllocation() As Double
        Get
            Return dblAdditionalUnitAllocation
        End Get
        Set(ByVal Value As Double)
            dblAdditionalUnitAllocation = Value
        End Set
    End Property

    ''' <summary>
    ''' Round reads and writes this property, so after Round it returns the whole-number premium.
    ''' </summary>
    Public Property AnnualPremium() As Double
        Get
            Return dblAnnualPremium
        End Get
        Set(ByVal Value As Double)
            dblAnnualPremium = Value
        End Set
    End Property

    ''' <summary>
    ''' Backs dblAnnualPremium_Cumulitive, which is kept apart from AnnualPremium. Round rounds
    ''' AnnualPremium only, so after Round this may hold a fraction while AnnualPremium is
    ''' whole.
    ''' </summary>
    Public Property Cumulitive_AnnualPremium() As Double
        Get
            Return dblAnnualPremium_Cumulitive
        End Get
        Set(ByVal Value As Double)
            dblAnnualPremium_Cumulitive = Value
        End Set
    End Property

    ''' <summary>
    ''' Not rounded by Round, unlike AnnualPremium.
    ''' </summary>
    Public Property ModalPremium() As Double
        Get
            Return dblModalPremium
        End Get
        Set(ByVal Value As Double)
            dblModalPremium = Value
        End Set
    End Property

    ''' <summary>
    ''' Round reads and writes this property, so after Round it returns the whole-number withdrawal.
    ''' </summary>
    Public Property Withdrawl() As Double
        Get
            Return dblWithdrawl
        End Get
        Set(ByVal Value As Double)
            dblWithdrawl = Value
        End Set
    End Property

    ''' <summary>
    ''' Round reads and writes this property; a Double lets it carry either a rise or a fall.
    ''' </summary>
    Public Property IncreaseDecreaseSumAssured() As Double
        Get
            Return dblIncreaseDecreaseSumAssured
        End Get
        Set(ByVal Value As Double)
            dblIncreaseDecreaseSumAssured = Value
        End Set
    End Property

    ''' <summary>
    ''' Round reads and writes this property in its first block.
    ''' </summary>
    Public Property PremiumAllocationCharge() As Double
        Get
            Return dblPremiumAllocationCharge
        End Get
        Set(ByVal Value As Double)
            dblPremiumAllocationCharge = Value
        End Set
    End Property
    ''' <summary>
    ''' Separate from PremiumAllocationCharge. Round rounds only that one, not this.
    ''' </summary>
    Public Property PremiumAllocationChargeYeild() As Double
        Get
            Return dblPremiumAllocationChargeYeild
        End Get
        Set(ByVal Value As Double)
            dblPremiumAllocationChargeYeild = Value
        End Set
    End Property

    ''' <summary>
    ''' Round reads and writes this property in its first block, separately from the scenario
    ''' mortality charges.
    ''' </summary>
    Public Property MortalityCharge() As Double
        Get
            Return dblMortalityCharge
        End Get
        Set(ByVal Value As Double)
            dblMortalityCharge = Value
        End Set
    End Property

    ''' <summary>
    ''' Round reads and writes this property in its first block; it is the last line of that block.
    ''' </summary>
    Public Property PolicyAdminCharge() As Double
        Get
            Return dblPolicyAdminCharge
        End Get
        Set(ByVal Value As Double)
            dblPolicyAdminCharge = Value
        End Set
    End Property


    ''' <summary>
    ''' Separate from PolicyAdminCharge and not rounded by Round.
    ''' </summary>
    Public Property PolicyAdminChargeYield() As Double
        Get
            Return dblPolicyAdminChargeYield
        End Get
        Set(ByVal Value As Double)
            dblPolicyAdminChargeYield = Value
        End Set
    End Property

    'Multiple 13
    Public Property MortalityChargeScene1() As Double
        Get
            Return dblMortalityChargeScene1
        End Get
        Set(ByVal Value As Double)
            dblMortalityChargeScene1 = Value
        End Set
    End Property

    ''' <summary>
    ''' Round has no line for this property, so it returns whatever was last stored.
    ''' </summary>
    Public Property ADBRChargeScene1() As Double
        Get
            Return dblADBRChargeScene1
        End Get
        Set(ByVal Value As Double)
            dblADBRChargeScene1 = Value
        End Set
    End Property

    Public Property CRIChargeScene1() As Double
        Get
            Return dblCRIChargeScene1
        End Get
        Set(ByVal Value As Double)
            dblCRIChargeScene1 = Value
        End Set
    End Property

    Public Property WOPChargeScene1() As Double
        Get
            Return dblWOPChargeScene1
        End Get
        Set(ByVal Value As Double)
            dblWOPChargeScene1 = Value
        End Set
    End Property
    'Multiple 13
    Public Property ADBRChargeScene2() As Double
        Get
            Return dblADBRChargeScene2
        End Get
        Set(ByVal Value As Double)
            dblADBRChargeScene2 = Value
        End Set
    End Property

    Public Property CRIChargeScene2() As Double
        Get
            Return dblCRIChargeScene2
        End Get
        Set(ByVal Value As Double)
            dblCRIChargeScene2 = Value
        End Set
    End Property

    Public Property WOPChargeScene2() As Double
        Get
            Return dblWOPChargeScene2
        End Get
        Set(ByVal Value As Double)
            dblWOPChargeScene2 = Value
        End Set
    End Property
    ''' <summary>
    ''' Round reads and writes this property in its Scene1 block.
    ''' </summary>
    Public Property FundManagementChargeScene1() As Double
        Get
            Return dblFundManagementChargeScene1
        End Get
        Set(ByVal Value As Double)
            dblFundManagementChargeScene1 = Value
        End Set
    End Property

    ''' <summary>
    ''' Round has no line for this property, unlike FundManagementChargeScene1.
    ''' </summary>
    Public Property FundManagementChargeYield1() As Double
        Get
            Return dblFundManagementChargeYield1
        End Get
        Set(ByVal Value As Double)
            dblFundManagementChargeYield1 = Value
        End Set
    End Property

    Public Property FundManagementChargeYield2() As Double
        Get
            Return dblFundManagementChargeYield2
        End Get
        Set(ByVal Value As Double)
            dblFundManagementChargeYield2 = Value
        End Set
    End Property

    ''' <summary>
    ''' Round reads and writes this property independently of the Scene1 charges it may be built
    ''' from.
    ''' </summary>
    Public Property TotalChargeScene1() As Double
        Get
            Return dblTotalChargeScene1
        End Get
        Set(ByVal Value As Double)
            dblTotalChargeScene1 = Value
        End Set
    End Property

    ''' <summary>
    ''' TotalChargeYield1 and TotalchargeYeild1 are separate fields.
    ''' </summary>
    Public Property TotalChargeYield1() As Double
        Get
            Return dblTotalChargeYield1
        End Get
        Set(ByVal Value As Double)
            dblTotalChargeYield1 = Value
        End Set
    End Property

    Public Property TotalChargeYield2() As Double
        Get
            Return dblTotalChargeYield2
        End Get
        Set(ByVal Value As Double)
            dblTotalChargeYield2 = Value
        End Set
    End Property
    ''' <summary>
    ''' Round reads and writes this property in its Scene1 block.
    ''' </summary>
    Public Property FundValueScene1() As Double
        Get
            Return dblFundValueScene1
        End Get
        Set(ByVal Value As Double)
            dblFundValueScene1 = Value
        End Set
    End Property
    Public Property AdditionToFundScene1() As Double
        Get
            Return dblAdditionToFundScene1
        End Get
        Set(ByVal Value As Double)
            dblAdditionToFundScene1 = Value
        End Set
    End Property

    ''' <summary>
    ''' AdditionToFundSceneYield1, AdditionToFundYieldScene1 and AdditionToFundSceneForYield1
    ''' are three different fields. Writing one leaves the other two as they were.
    ''' </summary>
    Public Property AdditionToFundSceneYield1() As Double
        Get
            Return dblAdditionToFundSceneYield1
        End Get
        Set(ByVal Value As Double)
            dblAdditionToFundSceneYield1 = Value
        End Set
    End Property
    Public Property AdditionToFundSceneYield2() As Double
        Get
            Return dblAdditionToFundSceneYield2
        End Get
        Set(ByVal Value As Double)
            dblAdditionToFundSceneYield2 = Value
        End Set
    End Property

    ''' <summary>
    ''' Not the same field as AdditionToFundSceneYield1 or AdditionToFundSceneForYield1.
    ''' </summary>
    Public Property AdditionToFundYieldScene1() As Double
        Get
            Return dblAdditionToFundYieldScene1
        End Get
        Set(ByVal Value As Double)
            dblAdditionToFundYieldScene1 = Value
        End Set
    End Property
    Public Property AdditionToFundYieldScene2() As Double
        Get
            Return dblAdditionToFundYieldScene2
        End Get
        Set(ByVal Value As Double)
            dblAdditionToFundYieldScene2 = Value
        End Set
    End Property

    ''' <summary>
    ''' Not the same field as AdditionToFundSceneYield1 or AdditionToFundYieldScene1.
    ''' </summary>
    Public Property AdditionToFundSceneForYield1() As Double
        Get
            Return dblAdditionToFundSceneForYield1
        End Get
        Set(ByVal Value As Double)
            dblAdditionToFundSceneForYield1 = Value
        End Set
    End Property
    Public Property AdditionToFundSceneForYield2() As Double
        Get
            Return dblAdditionToFundSceneForYield2
        End Get
        Set(ByVal Value As Double)
            dblAdditionToFundSceneForYield2 = Value
        End Set
    End Property

    ''' <summary>
    ''' Round reads and writes this property in its Scene1 block.
    ''' </summary>
    Public Property SurrenderValueScene1() As Double
        Get
            Return dblSurrenderValueScene1
        End Get
        Set(ByVal Value As Double)
            dblSurrenderValueScene1 = Value
        End Set
    End Property
    ''' <summary>
    ''' Round reads and writes this property in its Scene1 block.
    ''' </summary>
    Public Property DeathBenefitScene1() As Double
        Get
            Return dblDeathBenefitScene1
        End Get
        Set(ByVal Value As Double)
            dblDeathBenefitScene1 = Value
        End Set
    End Property

    ''' <summary>
    ''' Separate from DeathBenefitScene1. Only DeathBenefitScene1 is rounded by Round.
    ''' </summary>
    Public Property GuaranteedDeathBenefitScene1() As Double
        Get
            Return dblGuaranteedDeathBenefitScene1
        End Get
        Set(ByVal Value As Double)
            dblGuaranteedDeathBenefitScene1 = Value
        End Set
    End Property
    Public Property GuaranteedDeathBenefitScene2() As Double
        Get
            Return dblGuaranteedDeathBenefitScene2
        End Get
        Set(ByVal Value As Double)
            dblGuaranteedDeathBenefitScene2 = Value
        End Set
    End Property
    ''' <summary>
    ''' Not rounded by Round.
    ''' </summary>
    Public Property SAOption() As Double
        Get
            Return dblSAOption
        End Get
        Set(ByVal Value As Double)
            dblSAOption = Value
        End Set
    End Property
    'Multiple- 16
    Public Property SecuredFund() As Double
        Get
            Return dblSecuredFund
        End Get
        Set(ByVal Value As Double)
            dblSecuredFund = Value
        End Set
    End Property

    Public Property BalancedFund() As Double
        Get
            Return dblBalancedFund
        End Get
        Set(ByVal Value As Double)
            dblBalancedFund = Value
        End Set
    End Property
    'Multiple- 13
    Public Property MortalityChargeScene2() As Double
        Get
            Return dblMortalityChargeScene2
        End Get
        Set(ByVal Value As Double)
            dblMortalityChargeScene2 = Value
        End Set
    End Property

    ''' <summary>
    ''' Round reads and writes this property in its Scene2 block.
    ''' </summary>
    Public Property FundManagementChargeScene2() As Double
        Get
            Return dblFundManagementChargeScene2
        End Get
        Set(ByVal Value As Double)
            dblFundManagementChargeScene2 = Value
        End Set
    End Property

    Public Property TotalChargeScene2() As Double
        Get
            Return dblTotalChargeScene2
        End Get
        Set(ByVal Value As Double)
            dblTotalChargeScene2 = Value
        End Set
    End Property

    ''' <summary>
    ''' Round reads and writes this property in its Scene2 block.
    ''' </summary>
    Public Property FundValueScene2() As Double
        Get
            Return dblFundValueScene2
        End Get
        Set(ByVal Value As Double)
            dblFundValueScene2 = Value
        End Set
    End Property

    Public Property AdditionToFundScene2() As Double
        Get
            Return dblAdditionToFundScene2
        End Get
        Set(ByVal Value As Double)
            dblAdditionToFundScene2 = Value
        End Set
    End Property

    Public Property SurrenderValueScene2() As Double
        Get
            Return dblSurrenderValueScene2
        End Get
        Set(ByVal Value As Double)
            dblSurrenderValueScene2 = Value
        End Set
    End Property

    Public Property DeathBenefitScene2() As Double
        Get
            Return dblDeathBenefitScene2
        End Get
        Set(ByVal Value As Double)
            dblDeathBenefitScene2 = Value
        End Set
    End Property
    '-----------------------------------------------------------------------------
    ' Amount availableForInvestment is difference between Premium paid and
    ' Premium allocation charge in the policy year 1 and the annual premium minus
    ' premium allocation charge in the other years, added with additional unit
    ' allocation.
    '-----------------------------------------------------------------------------
    Public Property AmountAvailableForInvestment() As Double
        Get
            Return dblAmountAvailableForInvestment
        End Get
        Set(ByVal Value As Double)
            dblAmountAvailableForInvestment = Value
        End Set
    End Property

    ''' <summary>
    ''' Separate from AmountAvailableForInvestment. Only that one is rounded by Round.
    ''' </summary>
    Public Property AmountAvailableForInvestmentYeild() As Double
        Get
            Return dblAmountAvailableForInvestmentYeild
        End Get
        Set(ByVal Value As Double)
            dblAmountAvailableForInvestmentYeild = Value
        End Set
    End Property

    'multiple- 18
    Public Property FundAtPreviousMonthScene1() As Double
        Get
            Return dblFundAtPreviousMonthScene1
        End Get
        Set(ByVal Value As Double)
            dblFundAtPreviousMonthScene1 = Value
        End Set
    End Property

    ''' <summary>
    ''' Plain storage that nothing in the class updates from FundValueScene2.
    ''' </summary>
    Public Property FundAtPreviousMonthScene2() As Double
        Get
            Return dblFundAtPreviousMonthScene2
        End Get
        Set(ByVal Value As Double)
            dblFundAtPreviousMonthScene2 = Value
        End Set
    End Property
    ''' <summary>
    ''' Rounded to a whole number by Round.
    ''' </summary>
    Public Property GuaranteedFundValue() As Double
        Get
            Return dblGuaranteedFundValue
        End Get
        Set(ByVal Value As Double)
            dblGuaranteedFundValue = Value
        End Set
    End Property

    ''' <summary>
    ''' Rounded to two decimals by Round. YieldScene3 is not rounded.
    ''' </summary>
    Public Property YieldScene1() As Double
        Get
            Return dblYieldScene1
        End Get
        Set(ByVal Value As Double)
            dblYieldScene1 = Value
        End Set
    End Property
    Public Property YieldScene2() As Double
        Get
            Return dblYieldScene2
        End Get
        Set(ByVal Value As Double)
            dblYieldScene2 = Value
        End Set
    End Property

    ''' <summary>
    ''' Round has no line for this property, so it keeps full precision.
    ''' </summary>
    Public Property FundValueForYieldScene1() As Double
        Get
            Return dblFundValueForYieldScene1
        End Get
        Set(ByVal Value As Double)
            dblFundValueForYieldScene1 = Value
        End Set
    End Property
    Public Property FundValueForYieldScene2() As Double
        Get
            Return dblFundValueForYieldScene2
        End Get
        Set(ByVal Value As Double)
            dblFundValueForYieldScene2 = Value
        End Set
    End Property

    Public Property FundMulValueScene1() As Double
        Get
            Return dblFundMulValueScene1
        End Get
        Set(ByVal Value As Double)
            dblFundMulValueScene1 = Value
        End Set
    End Property

    Public Property FundMulValueScene2() As Double
        Get
            Return dblFundMulValueScene2
        End Get
        Set(ByVal Value As Double)
            dblFundMulValueScene2 = Value
        End Set
    End Property

    Public Property FundProValueScene1() As Double
        Get
            Return dblFundProValueScene1
        End Get
        Set(ByVal Value As Double)
            dblFundProValueScene1 = Value
        End Set
    End Property
    Public Property FundProValueScene2() As Double
        Get
            Return dblFundProValueScene2
        End Get
        Set(ByVal Value As Double)
            dblFundProValueScene2 = Value
        End Set
    End Property

    Public Property FundBalValueScene1() As Double
        Get
            Return dblFundBalValueScene1
        End Get
        Set(ByVal Value As Double)
            dblFundBalValueScene1 = Value
        End Set
    End Property

    Public Property FundBalValueScene2() As Double
        Get
            Return dblFundBalValueScene2
        End Get
        Set(ByVal Value As Double)
            dblFundBalValueScene2 = Value
        End Set
    End Property

    Public Property FundPreValueScene1() As Double
        Get
            Return dblFundPreValueScene1
        End Get
        Set(ByVal Value As Double)
            dblFundPreValueScene1 = Value
        End Set
    End Property

    Public Property FundPreValueScene2() As Double
        Get
            Return dblFundPreValueScene2
        End Get
        Set(ByVal Value As Double)
            dblFundPreValueScene2 = Value
        End Set
    End Property

    ''' <summary>
    ''' Kept to two decimals by Round. AnnuityScene8Per_1 is a separate field.
    ''' </summary>
    Public Property AnnuityScene1() As Double
        Get
            Return dblAnnuityScene1
        End Get
        Set(ByVal Value As Double)
            dblAnnuityScene1 = Value
        End Set
    End Property
    Public Property AnnuityScene2() As Double
        Get
            Return dblAnnuityScene2
        End Get
        Set(ByVal Value As Double)
            dblAnnuityScene2 = Value
        End Set
    End Property

    ''' <summary>
    ''' One of four independent Growth figures, which Round does not round.
    ''' </summary>
    Public Property Growth8Annuity8() As Double
        Get
            Return dblGrowth8Annuity8
        End Get
        Set(ByVal Value As Double)
            dblGrowth8Annuity8 = Value
        End Set
    End Property

    Public Property Growth8Annuity4() As Double
        Get
            Return dblGrowth8Annuity4
        End Get
        Set(ByVal Value As Double)
            dblGrowth8Annuity4 = Value
        End Set
    End Property

    Public Property Growth4Annuity8() As Double
        Get
            Return dblGrowth4Annuity8
        End Get
        Set(ByVal Value As Double)
            dblGrowth4Annuity8 = Value
        End Set
    End Property

    Public Property Growth4Annuity4() As Double
        Get
            Return dblGrowth4Annuity4
        End Get
        Set(ByVal Value As Double)
            dblGrowth4Annuity4 = Value
        End Set
    End Property

    ''' <summary>
    ''' Rounded to a whole number by Round. TopupAllocation is a separate field and is not
    ''' rounded.
    ''' </summary>
    Public Property TopUp() As Double
        Get
            Return dblTopUp
        End Get
        Set(ByVal Value As Double)
            dblTopUp = Value
        End Set
    End Property

    ''' <summary>
    ''' Plain storage with no range check.
    ''' </summary>
    Public Property FundPercent() As Double
        Get
            Return dblFundPercent
        End Get
        Set(ByVal Value As Double)
            dblFundPercent = Value
        End Set
    End Property

    '***************
    'BurdenOfCharges
    '**************
    Public Property FundValueForRGFScene1() As Double
        Get
            Return dblFundValueForRGFScene1
        End Get
        Set(ByVal Value As Double)
            dblFundValueForRGFScene1 = Value
        End Set
    End Property

    Public Property FundValueForRGFScene2() As Double
        Get
            Return dblFundValueForRGFScene2
        End Get
        Set(ByVal Value As Double)
            dblFundValueForRGFScene2 = Value
        End Set
    End Property

    Public Property FundValueForFXorLCScene1() As Double
        Get
            Return dblFundValueForFXorLCScene1
        End Get
        Set(ByVal Value As Double)
            dblFundValueForFXorLCScene1 = Value
        End Set
    End Property


    Public Property FundValueForFXorLCScene2() As Double
        Get
            Return dblFundValueForFXorLCScene2
        End Get
        Set(ByVal Value As Double)
            dblFundValueForFXorLCScene2 = Value
        End Set
    End Property

    Public Property FMCForRGFScene1() As Double
        Get
            Return dblFMCForRGFScene1
        End Get
        Set(ByVal Value As Double)
            dblFMCForRGFScene1 = Value
        End Set
    End Property

    Public Property FMCForRGFScene2() As Double
        Get
            Return dblFMCForRGFScene2
        End Get
        Set(ByVal Value As Double)
            dblFMCForRGFScene2 = Value
        End Set
    End Property

    Public Property FMCForFXorLCScene1() As Double
        Get
            Return dblFMCForFXorLCScene1
        End Get
        Set(ByVal Value As Double)
            dblFMCForFXorLCScene1 = Value
        End Set
    End Property

    ''' <summary>
    ''' Separate from FundValueForFXorLCYieldScene1 and FMCForFXorLCScene1.
    ''' </summary>
    Public Property FMCForFXorLCYield1() As Double
        Get
            Return dblFMCForFXorLCYield1
        End Get
        Set(ByVal Value As Double)
            dblFMCForFXorLCYield1 = Value
        End Set
    End Property
    Public Property FMCForFXorLCScene2() As Double
        Get
            Return dblFMCForFXorLCScene2
        End Get
        Set(ByVal Value As Double)
            dblFMCForFXorLCScene2 = Value
        End Set
    End Property
    Public Property FMCForFXorLCYield2() As Double
        Get
            Return dblFMCForFXorLCYield2
        End Get
        Set(ByVal Value As Double)
            dblFMCForFXorLCYield2 = Value
        End Set
    End Property

    ''' <summary>
    ''' Plain storage; nothing here enforces this limit against any other figure.
    ''' </summary>
    Public Property AnnualLimit() As Double
        Get
            Return dblAnnualLimit
        End Get
        Set(ByVal Value As Double)
            dblAnnualLimit = Value
        End Set
    End Property


    'health insurance charges
    Public Property HealthInsuranceCharge() As Double
        Get
            Return dblHealthInsuranceCharge
        End Get
        Set(ByVal Value As Double)
            dblHealthInsuranceCharge = Value
        End Set
    End Property

    ''' <summary>
    ''' Backs dblTotalCharges_WithOut_FMC. TotalChargesWithOutFMC_HS is a separate field.
    ''' </summary>
    Public Property TotalChargesWithOutFMC() As Double
        Get
            Return dblTotalCharges_WithOut_FMC
        End Get
        Set(ByVal Value As Double)
            dblTotalCharges_WithOut_FMC = Value
        End Set
    End Property


    ''' <summary>
    ''' The _HS figures are separate copies of the plain figures, and Round never touches them.
    ''' Rounding FundValueScene1, for example, leaves FundValueScene1_HS at full precision.
    ''' </summary>
    Public Property FundValueForRGFScene1_HS() As Double
        Get
            Return dblFundValueForRGFScene1_HS
        End Get
        Set(ByVal Value As Double)
            dblFundValueForRGFScene1_HS = Value
        End Set
    End Property

    ''' <summary>
    ''' Plain storage for an _HS figure, which Round does not round.
    ''' </summary>
    Public Property FundValueForRGFScene2_HS() As Double
        Get
            Return dblFundValueForRGFScene2_HS
        End Get
        Set(ByVal Value As Double)
            dblFundValueForRGFScene2_HS = Value
        End Set
    End Property

    Public Property FundValueForFXorLCScene1_HS() As Double
        Get
            Return dblFundValueForFXorLCScene1_HS
        End Get
        Set(ByVal Value As Double)
            dblFundValueForFXorLCScene1_HS = Value
        End Set
    End Property


    Public Property FundValueForFXorLCScene2_HS() As Double
        Get
            Return dblFundValueForFXorLCScene2_HS
        End Get
        Set(ByVal Value As Double)
            dblFundValueForFXorLCScene2_HS = Value
        End Set
    End Property


    Public Property FMCForRGFScene1_HS() As Double
        Get
            Return dblFMCForRGFScene1_HS
        End Get
        Set(ByVal Value As Double)
            dblFMCForRGFScene1_HS = Value
        End Set
    End Property

    Public Property FMCForRGFScene2_HS() As Double
        Get
            Return dblFMCForRGFScene2_HS
        End Get
        Set(ByVal Value As Double)
            dblFMCForRGFScene2_HS = Value
        End Set
    End Property

    Public Property FMCForFXorLCScene1_HS() As Double
        Get
            Return dblFMCForFXorLCScene1_HS
        End Get
        Set(ByVal Value As Double)
            dblFMCForFXorLCScene1_HS = Value
        End Set
    End Property

    Public Property FMCForFXorLCScene2_HS() As Double
        Get
            Return dblFMCForFXorLCScene2_HS
        End Get
        Set(ByVal Value As Double)
            dblFMCForFXorLCScene2_HS = Value
        End Set
    End Property

    ''' <summary>
    ''' Separate from HealthInsuranceCharge, which Round rounds; this one it does not.
    ''' </summary>
    Public Property HealthInsuranceCharge_HS() As Double
        Get
            Return dblHealthInsuranceCharge_HS
        End Get
        Set(ByVal Value As Double)
            dblHealthInsuranceCharge_HS = Value
        End Set
    End Property

    Public Property TotalChargesWithOutFMC_HS() As Double
        Get
            Return dblTotalCharges_WithOut_FMC_HS
        End Get
        Set(ByVal Value As Double)
            dblTotalCharges_WithOut_FMC_HS = Value
        End Set
    End Property
    ''' <summary>
    ''' Separate from FundValueScene1. Only FundValueScene1 is rounded by Round.
    ''' </summary>
    Public Property FundValueScene1_HS() As Double
        Get
            Return dblFundValueScene1_HS
        End Get
        Set(ByVal Value As Double)
            dblFundValueScene1_HS = Value
        End Set
    End Property

    ''' <summary>
    ''' Plain storage. Round has no line for this _HS property.
    ''' </summary>
    Public Property FundValueScene2_HS() As Double
        Get
            Return dblFundValueScene2_HS
        End Get
        Set(ByVal Value As Double)
            dblFundValueScene2_HS = Value
        End Set
    End Property

    Public Property FundManagementChargeScene1_HS() As Double
        Get
            Return dblFundManagementChargeScene1_HS
        End Get
        Set(ByVal Value As Double)
            dblFundManagementChargeScene1_HS = Value
        End Set
    End Property
    Public Property FundManagementChargeScene2_HS() As Double
        Get
            Return dblFundManagementChargeScene2_HS
        End Get
        Set(ByVal Value As Double)
            dblFundManagementChargeScene2_HS = Value
        End Set
    End Property

    ''' <summary>
    ''' Round has no line for this property, unlike TotalChargeScene1.
    ''' </summary>
    Public Property TotalChargeScene1_HS() As Double
        Get
            Return dblTotalChargeScene1_HS
        End Get
        Set(ByVal Value As Double)
            dblTotalChargeScene1_HS = Value
        End Set
    End Property

    Public Property TotalChargeScene2_HS() As Double
        Get
            Return dblTotalChargeScene2_HS
        End Get
        Set(ByVal Value As Double)
            dblTotalChargeScene2_HS = Value
        End Set
    End Property

    ''' <summary>
    ''' Plain storage that Round does not round.
    ''' </summary>
    Public Property OtherChargeScene1() As Double
        Get
            Return dblOtherChargeScene1
        End Get
        Set(ByVal Value As Double)
            dblOtherChargeScene1 = Value
        End Set
    End Property

    Public Property OtherChargeScene2() As Double
        Get
            Return dblOtherChargeScene2
        End Get
        Set(ByVal Value As Double)
            dblOtherChargeScene2 = Value
        End Set
    End Property

    ''' <summary>
    ''' Exposed as Double but stored in an Integer field. The setter's CInt rounds halves to
    ''' even (44.5 becomes 44, 45.5 becomes 46) and throws OverflowException outside the Integer
    ''' range. A fractional value written here therefore never reads back, and the getter always
    ''' returns a whole number.
    ''' </summary>
    Public Property ForeClosureAgeScene1() As Double
        Get
            ' The Integer is widened to Double on return, which loses nothing, so 45 reads back as
            ' 45.0.
            Return intForeClosureAgeScene1
        End Get
        Set(ByVal Value As Double)
            ' CInt decides the stored age, so 44.7 is stored as 45, not 44 as a truncating
            ' conversion would give.
            intForeClosureAgeScene1 = CInt(Value)
        End Set
    End Property

    ''' <summary>
    ''' Same conversion as ForeClosureAgeScene1: the value is rounded to a whole Integer on set,
    ''' and out-of-range values throw.
    ''' </summary>
    Public Property ForeClosureAgeScene2() As Double
        Get
            Return intForeClosureAgeScene2
        End Get
        Set(ByVal Value As Double)
            ' CInt rounds halves to even here as well, so -0.5 is stored as 0 and 46.5 as 46.
            intForeClosureAgeScene2 = CInt(Value)
        End Set
    End Property

    ''' <summary>
    ''' Rounded to a whole number by Round, as is the Scene2 figure.
    ''' </summary>
    Public Property CostOfInvestmentGuaranteeScene1() As Double
        Get
            Return dblCostOfInvestmentGuaranteeScene1
        End Get
        Set(ByVal Value As Double)
            dblCostOfInvestmentGuaranteeScene1 = Value
        End Set
    End Property

    ''' <summary>
    ''' Round rounds this property as the last step before its Catch.
    ''' </summary>
    Public Property CostOfInvestmentGuaranteeScene2() As Double
        Get
            Return dblCostOfInvestmentGuaranteeScene2
        End Get
        Set(ByVal Value As Double)
            dblCostOfInvestmentGuaranteeScene2 = Value
        End Set
    End Property
    ''' <summary>
    ''' Declared ahead of Servicetax1. Servicetax3 backs the separately named field
    ''' dblServicetax3.
    ''' </summary>
    Public Property Servicetax2() As Double
        Get
            Return dblServiceTax2
        End Get
        Set(ByVal Value As Double)
            dblServiceTax2 = Value
        End Set
    End Property

    ''' <summary>
    ''' Reads dblServiceTax1 even though the property spells tax with a lower-case t, because Visual
    ''' Basic ignores case.
    ''' </summary>
    Public Property Servicetax1() As Double
        Get
            Return dblServiceTax1
        End Get
        Set(ByVal Value As Double)
            dblServiceTax1 = Value
        End Set
    End Property


    ''' <summary>
    ''' Plain storage that Round does not round.
    ''' </summary>
    Public Property PayerWaiver1() As Double

        Get
            Return dblPayerWaiver1
        End Get
        Set(ByVal Value As Double)
            dblPayerWaiver1 = Value
        End Set
    End Property

    Public Property PayerWaiver2() As Double

        Get
            Return dblPayerWaiver2
        End Get
        Set(ByVal Value As Double)
            dblPayerWaiver2 = Value
        End Set
    End Property

    ''' <summary>
    ''' Plain storage that Round does not round.
    ''' </summary>
    Public Property IBRChargeScene1() As Double

        Get
            Return dblIBRChargeScene1
        End Get
        Set(ByVal Value As Double)
            dblIBRChargeScene1 = Value
        End Set
    End Property

    Public Property IBRChargeScene2() As Double

        Get
            Return dblIBRChargeScene2
        End Get
        Set(ByVal Value As Double)
            dblIBRChargeScene2 = Value
        End Set
    End Property
    ''' <summary>
    ''' Separate from TotalChargeYield1.
    ''' </summary>
    Public Property TotalchargeYeild1() As Double

        Get
            Return dblTotalchargeYeild1
        End Get
        Set(ByVal Value As Double)
            dblTotalchargeYeild1 = Value
        End Set
    End Property

    ''' <summary>
    ''' Separate from TotalChargeYield2; the two names differ only in the ei and ie spelling.
    ''' </summary>
    Public Property TotalchargeYeild2() As Double

        Get
            Return dblTotalchargeYeild2
        End Get
        Set(ByVal Value As Double)
            dblTotalchargeYeild2 = Value
        End Set
    End Property
    '**** RD/XL/PP Add On functionality ***************

    Public Property RGF5FV1() As Double

        Get
            Return dblRGF5FV1
        End Get
        Set(ByVal Value As Double)
            dblRGF5FV1 = Value
        End Set
    End Property
    ''' <summary>
    ''' Plain storage for the Scene2 RGF5 fund value.
    ''' </summary>
    Public Property RGF5FV2() As Double

        Get
            Return dblRGF5FV2
        End Get
        Set(ByVal Value As Double)
            dblRGF5FV2 = Value
        End Set
    End Property
    Public Property RGF10FV1() As Double

        Get
            Return dblRGF10FV1
        End Get
        Set(ByVal Value As Double)
            dblRGF10FV1 = Value
        End Set
    End Property
    Public Property RGF10FV2() As Double

        Get
            Return dblRGF10FV2
        End Get
        Set(ByVal Value As Double)
            dblRGF10FV2 = Value
        End Set
    End Property
    ''' <summary>
    ''' Backs dblHIGHNAV1; the property name adds FV.
    ''' </summary>
    Public Property HIGHNAVFV1() As Double

        Get
            Return dblHIGHNAV1
        End Get
        Set(ByVal Value As Double)
            dblHIGHNAV1 = Value
        End Set
    End Property
    ''' <summary>
    ''' Backs dblHIGHNAV2, with FV added to the property name as for HIGHNAVFV1.
    ''' </summary>
    Public Property HIGHNAVFV2() As Double

        Get
            Return dblHIGHNAV2
        End Get
        Set(ByVal Value As Double)
            dblHIGHNAV2 = Value
        End Set
    End Property

    Public Property OtherFunds1() As Double

        Get
            Return dblOtherFunds1
        End Get
        Set(ByVal Value As Double)
            dblOtherFunds1 = Value
        End Set
    End Property
    Public Property OtherFunds2() As Double

        Get
            Return dblOtherFunds2
        End Get
        Set(ByVal Value As Double)
            dblOtherFunds2 = Value
        End Set
    End Property
    'Multiple 15, RD/XL/PP
    Public Property RGF5FVYLD1() As Double

        Get
            Return dblRGF5FVYLD1
        End Get
        Set(ByVal Value As Double)
            dblRGF5FVYLD1 = Value
        End Set
    End Property
    Public Property RGF5FVYLD2() As Double

        Get
            Return dblRGF5FVYLD2
        End Get
        Set(ByVal Value As Double)
            dblRGF5FVYLD2 = Value
        End Set
    End Property
    Public Property RGF10FVYLD1() As Double

        Get
            Return dblRGF10FVYLD1
        End Get
        Set(ByVal Value As Double)
            dblRGF10FVYLD1 = Value
        End Set
    End Property
    Public Property RGF10FVYLD2() As Double

        Get
            Return dblRGF10FVYLD2
        End Get
        Set(ByVal Value As Double)
            dblRGF10FVYLD2 = Value
        End Set
    End Property
    ''' <summary>
    ''' Backs dblHIGHNAVYLD1; the property name adds FV.
    ''' </summary>
    Public Property HIGHNAVFVYLD1() As Double

        Get
            Return dblHIGHNAVYLD1
        End Get
        Set(ByVal Value As Double)
            dblHIGHNAVYLD1 = Value
        End Set
    End Property
    ''' <summary>
    ''' Backs dblHIGHNAVYLD2, with the same added FV.
    ''' </summary>
    Public Property HIGHNAVFVYLD2() As Double

        Get
            Return dblHIGHNAVYLD2
        End Get
        Set(ByVal Value As Double)
            dblHIGHNAVYLD2 = Value
        End Set
    End Property

    Public Property OtherFundsYLD1() As Double

        Get
            Return dblOtherFundsYLD1
        End Get
        Set(ByVal Value As Double)
            dblOtherFundsYLD1 = Value
        End Set
    End Property
    Public Property OtherFundsYLD2() As Double

        Get
            Return dblOtherFundsYLD2
        End Get
        Set(ByVal Value As Double)
            dblOtherFundsYLD2 = Value
        End Set
    End Property

    ''' <summary>
    ''' Backs dblAgentCommisionScene3, with the same extra "d" in the property name.
    ''' </summary>
    Public Property AgentCommisiondScene3() As Double
        Get
            Return dblAgentCommisionScene3
        End Get
        Set(ByVal Value As Double)
            dblAgentCommisionScene3 = Value
        End Set
    End Property

    ''' <summary>
    ''' Round has no line for this property, unlike MortalityChargeScene1 and MortalityChargeScene2.
    ''' </summary>
    Public Property MortalityChargeScene3() As Double
        Get
            Return dblMortalityChargeScene3
        End Get
        Set(ByVal Value As Double)
            dblMortalityChargeScene3 = Value
        End Set
    End Property

    Public Property OtherChargeScene3() As Double
        Get
            Return dblOtherChargeScene3
        End Get
        Set(ByVal Value As Double)
            dblOtherChargeScene3 = Value
        End Set
    End Property
    Public Property RGFChargesScene3() As Double
        Get
            Return dblRGFChargesScene3
        End Get
        Set(ByVal Value As Double)
            dblRGFChargesScene3 = Value
        End Set
    End Property

    Public Property RGFChargesForYieldScene3() As Double
        Get
            Return dblRGFChargesForYieldScene3
        End Get
        Set(ByVal Value As Double)
            dblRGFChargesForYieldScene3 = Value
        End Set
    End Property
    ''' <summary>
    ''' Plain storage for the Scene3 RGF fund value.
    ''' </summary>
    Public Property FundValueForRGFScene3() As Double
        Get
            Return dblFundValueForRGFScene3
        End Get
        Set(ByVal Value As Double)
            dblFundValueForRGFScene3 = Value
        End Set
    End Property
    ''' <summary>
    ''' Not rounded by Round. After Round, FundValueScene1 and FundValueScene2 are whole numbers
    ''' while this may not be.
    ''' </summary>
    Public Property FundValueScene3() As Double
        Get
            Return dblFundValueScene3
        End Get
        Set(ByVal Value As Double)
            dblFundValueScene3 = Value
        End Set
    End Property
    Public Property FundValueForRGFYieldScene3() As Double
        Get
            Return dblFundValueForRGFYieldScene3
        End Get
        Set(ByVal Value As Double)
            dblFundValueForRGFYieldScene3 = Value
        End Set
    End Property

    Public Property FundValueForYieldScene3() As Double
        Get
            Return dblFundValueForYieldScene3
        End Get
        Set(ByVal Value As Double)
            dblFundValueForYieldScene3 = Value
        End Set
    End Property

    Public Property RGFFCMServiceTaxScene3() As Double
        Get
            Return dblRGFFCMServiceTaxScene3
        End Get
        Set(ByVal Value As Double)
            dblRGFFCMServiceTaxScene3 = Value
        End Set
    End Property
    ''' <summary>
    ''' Reads and writes dblRGFScene3 directly.
    ''' </summary>
    Public Property RGFScene3() As Double

        Get
            Return dblRGFScene3
        End Get
        Set(ByVal Value As Double)
            dblRGFScene3 = Value
        End Set
    End Property

    Public Property FMCForRGFScene3() As Double

        Get
            Return dblFMCForRGFScene3
        End Get
        Set(ByVal Value As Double)
            dblFMCForRGFScene3 = Value
        End Set
    End Property
    Public Property FMCForRGFYeildScene3() As Double

        Get
            Return dblFMCForRGFYeildScene3
        End Get
        Set(ByVal Value As Double)
            dblFMCForRGFYeildScene3 = Value
        End Set
    End Property

    Public Property GuranteedChargeScene3() As Double

        Get
            Return dblGuranteedChargeScene3
        End Get
        Set(ByVal Value As Double)
            dblGuranteedChargeScene3 = Value
        End Set
    End Property

    Public Property FMCForFXorLCScene3() As Double

        Get
            Return dblFMCForFXorLCScene3
        End Get
        Set(ByVal Value As Double)
            dblFMCForFXorLCScene3 = Value
        End Set
    End Property

    ''' <summary>
    ''' Round has no line for this property, unlike TotalChargeScene1 and TotalChargeScene2.
    ''' </summary>
    Public Property TotalChargeScene3() As Double

        Get
            Return dblTotalChargeScene3
        End Get
        Set(ByVal Value As Double)
            dblTotalChargeScene3 = Value
        End Set
    End Property

    Public Property FundValueForFXorLCScene3() As Double

        Get
            Return dblFundValueForFXorLCScene3
        End Get
        Set(ByVal Value As Double)
            dblFundValueForFXorLCScene3 = Value
        End Set
    End Property
    Public Property FCMServiceTaxScene3() As Double

        Get
            Return dblFCMServiceTaxScene3
        End Get
        Set(ByVal Value As Double)
            dblFCMServiceTaxScene3 = Value
        End Set
    End Property

    ''' <summary>
    ''' Plain storage for the yield-basis money market value, separate from MoneyMarketFV1.
    ''' </summary>
    Public Property MoneyMarketFVYLD1() As Double

        Get
            Return dblMoneyMarketFVYLD1
        End Get
        Set(ByVal Value As Double)
            dblMoneyMarketFVYLD1 = Value
        End Set
    End Property
    Public Property MoneyMarketFVYLD2() As Double

        Get
            Return dblMoneyMarketFVYLD2
        End Get
        Set(ByVal Value As Double)
            dblMoneyMarketFVYLD2 = Value
        End Set
    End Property

    Public Property MoneyMarketFV1() As Double

        Get
            Return dblMoneyMarketFV1
        End Get
        Set(ByVal Value As Double)
            dblMoneyMarketFV1 = Value
        End Set
    End Property
    Public Property MoneyMarketFV2() As Double

        Get
            Return dblMoneyMarketFV2
        End Get
        Set(ByVal Value As Double)
            dblMoneyMarketFV2 = Value
        End Set
    End Property

    ''' <summary>
    ''' Round has no line for this property.
    ''' </summary>
    Public Property FundManagementChargeScene3() As Double
        Get
            Return dblFundManagementChargeScene3
        End Get
        Set(ByVal Value As Double)
            dblFundManagementChargeScene3 = Value
        End Set
    End Property

    Public Property FundValueForFXorLCYieldScene3() As Double
        Get
            Return dblFundValueForFXorLCYieldScene3
        End Get
        Set(ByVal Value As Double)
            dblFundValueForFXorLCYieldScene3 = Value
        End Set
    End Property

    ''' <summary>
    ''' Scene3 also has two separate fields: AdditionToFundSceneYield3 here and
    ''' AdditionToFundYieldScene3.
    ''' </summary>
    Public Property AdditionToFundSceneYield3() As Double
        Get
            Return dblAdditionToFundSceneYield3
        End Get
        Set(ByVal Value As Double)
            dblAdditionToFundSceneYield3 = Value
        End Set
    End Property

    ''' <summary>
    ''' Round has no line for this property, unlike AdditionToFundScene1 and AdditionToFundScene2.
    ''' </summary>
    Public Property AdditionToFundScene3() As Double
        Get
            Return dblAdditionToFundScene3
        End Get
        Set(ByVal Value As Double)
            dblAdditionToFundScene3 = Value
        End Set
    End Property

    ''' <summary>
    ''' Separate from AdditionToFundSceneYield3.
    ''' </summary>
    Public Property AdditionToFundYieldScene3() As Double
        Get
            Return dblAdditionToFundYieldScene3
        End Get
        Set(ByVal Value As Double)
            dblAdditionToFundYieldScene3 = Value
        End Set
    End Property

    Public Property Servicetax3() As Double

        Get
            Return dblServicetax3
        End Get
        Set(ByVal Value As Double)
            dblServicetax3 = Value
        End Set
    End Property

    ''' <summary>
    ''' Round has no line for this property.
    ''' </summary>
    Public Property SurrenderValueScene3() As Double

        Get
            Return dblSurrenderValueScene3
        End Get
        Set(ByVal Value As Double)
            dblSurrenderValueScene3 = Value
        End Set
    End Property

    ''' <summary>
    ''' Round has no line for this property, unlike DeathBenefitScene1 and DeathBenefitScene2.
    ''' </summary>
    Public Property DeathBenefitScene3() As Double
        Get
            Return dblDeathBenefitScene3
        End Get
        Set(ByVal Value As Double)
            dblDeathBenefitScene3 = Value
        End Set
    End Property

    ''' <summary>
    ''' Plain storage for the Scene3 fund before management charges.
    ''' </summary>
    Public Property FundBeforeFMCScene3() As Double
        Get
            Return dblFundBeforeFMCScene3
        End Get
        Set(ByVal Value As Double)
            dblFundBeforeFMCScene3 = Value
        End Set
    End Property

    ''' <summary>
    ''' Not rounded by Round. After Round runs, YieldScene1 and YieldScene2 have two decimals
    ''' while this keeps full precision.
    ''' </summary>
    Public Property YieldScene3() As Double
        Get
            Return dblYieldScene3
        End Get
        Set(ByVal Value As Double)
            dblYieldScene3 = Value
        End Set
    End Property

#End Region


#Region "[ Public Methods ]"

    '-----------------------------------------------------------------------------
    ' Round all the calculated fields.
    '-----------------------------------------------------------------------------
    Public Sub Round()

        ' Rounds in place through the property setters, so the unrounded figures are lost. Any
        ' calculation that reads these properties afterwards works on the rounded values, so
        ' call this only once the year's figures are final. Math.Round with no mode rounds
        ' halves to even: 12500.5 becomes 12500 and 12501.5 becomes 12502. Only the properties
        ' assigned below change. ModalPremium and the Scene3, yield-basis, RGF, _HS, loan and
        ' EL figures keep full precision. Running it a second time gives the same result as
        ' running it once.
        Try


            ' Round to the closest integral values.
            AdditionalUnitAllocation = Math.Round(AdditionalUnitAllocation)
            ' Math is written out because, inside this class, a bare Round names this Sub
            ' rather than System.Math.Round. The Imports of System.Math does not change that.
            AnnualPremium = Math.Round(AnnualPremium)
            ' Withdrawl is read through its getter and written back through its setter, so the
            ' field ends up whole; a withdrawal of 5000.5 becomes 5000.
            Withdrawl = Math.Round(Withdrawl)
            ' Rounded with the same halves-to-even rule, so a negative change such as -2500.5
            ' becomes -2500.
            IncreaseDecreaseSumAssured = Math.Round(IncreaseDecreaseSumAssured)
            ' A charge of 1.5 becomes 2 and one of 2.5 also becomes 2, so two charges a whole unit
            ' apart can round to the same figure.
            PremiumAllocationCharge = Math.Round(PremiumAllocationCharge)
            ' The unsuffixed mortality charge is rounded on its own, and no line here copies it
            ' into the scenario mortality charges.
            MortalityCharge = Math.Round(MortalityCharge)
            ' Ends the block of figures without a scenario suffix. A NaN or infinite value passes
            ' through Math.Round unchanged, so such a figure reaches the caller as it was.
            PolicyAdminCharge = Math.Round(PolicyAdminCharge)

            ' The Scene1 and Scene2 blocks round the same seven figures. A figure added to one
            ' block needs the matching line in the other, or the two scenario columns end up
            ' rounded differently.
            MortalityChargeScene1 = Math.Round(MortalityChargeScene1)
            ' The field becomes whole here, while its _HS copy, which this method never assigns,
            ' keeps full precision.
            FundManagementChargeScene1 = Math.Round(FundManagementChargeScene1)
            ' The total is rounded from its own stored value and is not rebuilt from the two
            ' rounded charges above it.
            TotalChargeScene1 = Math.Round(TotalChargeScene1)
            ' After this line FundValueScene1 is whole. A fund value of 98765.5 becomes 98766,
            ' since 98766 is the even neighbour.
            FundValueScene1 = Math.Round(FundValueScene1)
            ' Only AdditionToFundScene1 is rounded; the yield-named addition-to-fund fields have
            ' no line in this method.
            AdditionToFundScene1 = Math.Round(AdditionToFundScene1)
            ' Rounded from its own value. If the surrender value was set equal to the fund value
            ' before Round, both round the same way and stay equal.
            SurrenderValueScene1 = Math.Round(SurrenderValueScene1)
            ' Math.Round on a Double returns a Double, so the rounded death benefit is still
            ' stored as a Double such as 250000.0, not as an integer type.
            DeathBenefitScene1 = Math.Round(DeathBenefitScene1)
            'Schem2
            MortalityChargeScene2 = Math.Round(MortalityChargeScene2)
            ' Each Scene2 line reads only its own Scene2 property, so rounding here never picks up
            ' a Scene1 value.
            FundManagementChargeScene2 = Math.Round(FundManagementChargeScene2)
            ' The Scene2 total is rounded independently of the Scene2 charges above it.
            TotalChargeScene2 = Math.Round(TotalChargeScene2)
            ' FundValueScene2 becomes whole, while FundValueScene2_HS, which this method never
            ' assigns, keeps its decimals.
            FundValueScene2 = Math.Round(FundValueScene2)
            ' AdditionToFundScene2 becomes whole in the same way as its Scene1 partner.
            AdditionToFundScene2 = Math.Round(AdditionToFundScene2)
            ' SurrenderValueScene2 becomes whole; 1500.5 becomes 1500.
            SurrenderValueScene2 = Math.Round(SurrenderValueScene2)
            ' Ends the Scene2 block. The Scene3 figures have no block at all and keep every
            ' decimal they were set with.
            DeathBenefitScene2 = Math.Round(DeathBenefitScene2)

            'Multiple 13
            YieldScene1 = Math.Round(YieldScene1, 2)
            ' The second argument keeps two decimals, so 12.345678 becomes 12.35. Without it the
            ' yield would become a whole number like the charges.
            YieldScene2 = Math.Round(YieldScene2, 2)
            ' Annuity figures keep two decimals, while the other amounts in this method become
            ' whole numbers.
            AnnuityScene1 = Math.Round(AnnuityScene1, 2)
            ' AnnuityScene2 keeps two decimals; AnnuityScene8Per_2 has no line here.
            AnnuityScene2 = Math.Round(AnnuityScene2, 2)
            ' GuaranteedFundValue becomes whole, so 75000.5 becomes 75000.
            GuaranteedFundValue = Math.Round(GuaranteedFundValue)
            ' AmountAvailableForInvestment becomes whole. AmountAvailableForInvestmentYeild and
            ' AmountAvailableForInvestmentWithOutST keep their decimals, since neither appears
            ' here.
            AmountAvailableForInvestment = Math.Round(AmountAvailableForInvestment)
            ' A top-up of 0.5 rounds to 0, so a figure below one unit can drop to zero after
            ' Round.
            TopUp = Math.Round(TopUp)
            ' A charge of 0.4 rounds to 0 here, while the _HS copy keeps 0.4 if it was set to the
            ' same value.
            HealthInsuranceCharge = Math.Round(HealthInsuranceCharge)

            ' Neither cost-of-investment figure gets a digits argument, so both become whole
            ' numbers.
            CostOfInvestmentGuaranteeScene1 = Math.Round(CostOfInvestmentGuaranteeScene1)
            ' Last figure in the Try. Anything not listed in this method keeps full precision
            ' after Round returns.
            CostOfInvestmentGuaranteeScene2 = Math.Round(CostOfInvestmentGuaranteeScene2)


        Catch ex As Exception
            ' The exception goes back to the caller. Properties assigned above it stay
            ' rounded, and the rest keep the values they had.
            Throw (ex)
        End Try

    End Sub

#End Region

    'Multiple 9 , RD/XL
#Region "[EL Balances Scene1]"


    ''' <summary>
    ''' Although the region is named for Scene1, it holds the Scene1, Scene2, Yield1 and Yield2
    ''' versions of each figure. The properties drop the EL prefix that their fields carry, so
    ''' this one backs dblELBFinalAmountScene1. Nothing here is rounded by Round.
    ''' </summary>
    Public Property BFinalAmountScene1() As Double
        Get
            Return dblELBFinalAmountScene1
        End Get
        Set(ByVal Value As Double)
            dblELBFinalAmountScene1 = Value
        End Set
    End Property
    ''' <summary>
    ''' Backs dblELBFinalAmountScene2, which Round does not round.
    ''' </summary>
    Public Property BFinalAmountScene2() As Double
        Get
            Return dblELBFinalAmountScene2
        End Get
        Set(ByVal Value As Double)
            dblELBFinalAmountScene2 = Value
        End Set
    End Property
    Public Property BFinalAmountYield1() As Double
        Get
            Return dblELBFinalAmountYield1
        End Get
        Set(ByVal Value As Double)
            dblELBFinalAmountYield1 = Value
        End Set
    End Property
    Public Property BFinalAmountYield2() As Double
        Get
            Return dblELBFinalAmountYield2
        End Get
        Set(ByVal Value As Double)
            dblELBFinalAmountYield2 = Value
        End Set
    End Property
    ''' <summary>
    ''' Backs dblELTFinalAmountScene1, a separate figure from BFinalAmountScene1.
    ''' </summary>
    Public Property TFinalAmountScene1() As Double
        Get
            Return dblELTFinalAmountScene1
        End Get
        Set(ByVal Value As Double)
            dblELTFinalAmountScene1 = Value
        End Set
    End Property
    Public Property TFinalAmountScene2() As Double
        Get
            Return dblELTFinalAmountScene2
        End Get
        Set(ByVal Value As Double)
            dblELTFinalAmountScene2 = Value
        End Set
    End Property
    Public Property TFinalAmountYield1() As Double
        Get
            Return dblELTFinalAmountYield1
        End Get
        Set(ByVal Value As Double)
            dblELTFinalAmountYield1 = Value
        End Set
    End Property
    Public Property TFinalAmountYield2() As Double
        Get
            Return dblELTFinalAmountYield2
        End Get
        Set(ByVal Value As Double)
            dblELTFinalAmountYield2 = Value
        End Set
    End Property

    ''' <summary>
    ''' Backs dblELBmChargeScene1.
    ''' </summary>
    Public Property BmChargeScene1() As Double
        Get
            Return dblELBmChargeScene1
        End Get
        Set(ByVal Value As Double)
            dblELBmChargeScene1 = Value
        End Set
    End Property

    Public Property BmChargeScene2() As Double
        Get
            Return dblELBmChargeScene2
        End Get
        Set(ByVal Value As Double)
            dblELBmChargeScene2 = Value
        End Set
    End Property

    Public Property BmChargeYield1() As Double
        Get
            Return dblELBmChargeYield1
        End Get
        Set(ByVal Value As Double)
            dblELBmChargeYield1 = Value
        End Set
    End Property

    Public Property BmChargeYield2() As Double
        Get
            Return dblELBmChargeYield2
        End Get
        Set(ByVal Value As Double)
            dblELBmChargeYield2 = Value
        End Set
    End Property

    ''' <summary>
    ''' Backs dblELBmTotalTaxScene1. Nothing here derives it from BmChargeScene1.
    ''' </summary>
    Public Property BmTotalTaxScene1() As Double
        Get
            Return dblELBmTotalTaxScene1
        End Get
        Set(ByVal Value As Double)
            dblELBmTotalTaxScene1 = Value
        End Set
    End Property

    Public Property BmTotalTaxScene2() As Double
        Get
            Return dblELBmTotalTaxScene2
        End Get
        Set(ByVal Value As Double)
            dblELBmTotalTaxScene2 = Value
        End Set
    End Property

    Public Property BmTotalTaxYield1() As Double
        Get
            Return dblELBmTotalTaxYield1
        End Get
        Set(ByVal Value As Double)
            dblELBmTotalTaxYield1 = Value
        End Set
    End Property

    Public Property BmTotalTaxYield2() As Double
        Get
            Return dblELBmTotalTaxYield2
        End Get
        Set(ByVal Value As Double)
            dblELBmTotalTaxYield2 = Value
        End Set
    End Property
    ''' <summary>
    ''' Backs dblELBmTotalFVatMonthBeginScene1, which is separate from OpeningFVScene1.
    ''' </summary>
    Public Property BmTotalFVatMonthBeginScene1() As Double
        Get
            Return dblELBmTotalFVatMonthBeginScene1
        End Get
        Set(ByVal Value As Double)
            dblELBmTotalFVatMonthBeginScene1 = Value
        End Set
    End Property

    Public Property BmTotalFVatMonthBeginScene2() As Double
        Get
            Return dblELBmTotalFVatMonthBeginScene2
        End Get
        Set(ByVal Value As Double)
            dblELBmTotalFVatMonthBeginScene2 = Value
        End Set
    End Property
    Public Property BmTotalFVatMonthBeginYield1() As Double
        Get
            Return dblELBmTotalFVatMonthBeginYield1
        End Get
        Set(ByVal Value As Double)
            dblELBmTotalFVatMonthBeginYield1 = Value
        End Set
    End Property

    Public Property BmTotalFVatMonthBeginYield2() As Double
        Get
            Return dblELBmTotalFVatMonthBeginYield2
        End Get
        Set(ByVal Value As Double)
            dblELBmTotalFVatMonthBeginYield2 = Value
        End Set
    End Property
    ''' <summary>
    ''' Backs dblELBmSumAtRiskScene1 and stores the value as given.
    ''' </summary>
    Public Property BmSumAtRiskScene1() As Double
        Get
            Return dblELBmSumAtRiskScene1
        End Get
        Set(ByVal Value As Double)
            dblELBmSumAtRiskScene1 = Value
        End Set
    End Property
    Public Property BmSumAtRiskScene2() As Double
        Get
            Return dblELBmSumAtRiskScene2
        End Get
        Set(ByVal Value As Double)
            dblELBmSumAtRiskScene2 = Value
        End Set
    End Property
    Public Property BmSumAtRiskYield1() As Double
        Get
            Return dblELBmSumAtRiskYield1
        End Get
        Set(ByVal Value As Double)
            dblELBmSumAtRiskYield1 = Value
        End Set
    End Property
    Public Property BmSumAtRiskYield2() As Double
        Get
            Return dblELBmSumAtRiskYield2
        End Get
        Set(ByVal Value As Double)
            dblELBmSumAtRiskYield2 = Value
        End Set
    End Property

    ''' <summary>
    ''' Spelled the same way as the fields behind it, dblELBmMoratalityRate*.
    ''' </summary>
    Public Property BmMoratalityRateScene1() As Double
        Get
            Return dblELBmMoratalityRateScene1
        End Get
        Set(ByVal Value As Double)
            dblELBmMoratalityRateScene1 = Value
        End Set
    End Property


    Public Property BmMoratalityRateScene2() As Double
        Get
            Return dblELBmMoratalityRateScene2
        End Get
        Set(ByVal Value As Double)
            dblELBmMoratalityRateScene2 = Value
        End Set
    End Property


    Public Property BmMoratalityRateYield1() As Double
        Get
            Return dblELBmMoratalityRateYield1
        End Get
        Set(ByVal Value As Double)
            dblELBmMoratalityRateYield1 = Value
        End Set
    End Property

    Public Property BmMoratalityRateYield2() As Double
        Get
            Return dblELBmMoratalityRateYield2
        End Get
        Set(ByVal Value As Double)
            dblELBmMoratalityRateYield2 = Value
        End Set
    End Property

    ''' <summary>
    ''' Backs dblELBmMoratalityChargeScene1. It is not MortalityChargeScene1, which Round rounds.
    ''' </summary>
    Public Property BmMoratalityChargeScene1() As Double
        Get
            Return dblELBmMoratalityChargeScene1
        End Get
        Set(ByVal Value As Double)
            dblELBmMoratalityChargeScene1 = Value
        End Set
    End Property

    Public Property BmMoratalityChargeScene2() As Double
        Get
            Return dblELBmMoratalityChargeScene2
        End Get
        Set(ByVal Value As Double)
            dblELBmMoratalityChargeScene2 = Value
        End Set
    End Property

    Public Property BmMoratalityChargeYield1() As Double
        Get
            Return dblELBmMoratalityChargeYield1
        End Get
        Set(ByVal Value As Double)
            dblELBmMoratalityChargeYield1 = Value
        End Set
    End Property

    Public Property BmMoratalityChargeYield2() As Double
        Get
            Return dblELBmMoratalityChargeYield2
        End Get
        Set(ByVal Value As Double)
            dblELBmMoratalityChargeYield2 = Value
        End Set
    End Property

    ''' <summary>
    ''' Backs dblELBmMoratalityTaxScene1.
    ''' </summary>
    Public Property BmMoratalityTaxScene1() As Double
        Get
            Return dblELBmMoratalityTaxScene1
        End Get
        Set(ByVal Value As Double)
            dblELBmMoratalityTaxScene1 = Value
        End Set
    End Property

    Public Property BmMoratalityTaxScene2() As Double
        Get
            Return dblELBmMoratalityTaxScene2
        End Get
        Set(ByVal Value As Double)
            dblELBmMoratalityTaxScene2 = Value
        End Set
    End Property

    Public Property BmMoratalityTaxYield1() As Double
        Get
            Return dblELBmMoratalityTaxYield1
        End Get
        Set(ByVal Value As Double)
            dblELBmMoratalityTaxYield1 = Value
        End Set
    End Property

    Public Property BmMoratalityTaxYield2() As Double
        Get
            Return dblELBmMoratalityTaxYield2
        End Get
        Set(ByVal Value As Double)
            dblELBmMoratalityTaxYield2 = Value
        End Set
    End Property
#End Region

#Region "[EL Units Scene1]"

    ''' <summary>
    ''' Keeps the EL prefix and is distinct from OpeningNAV1 and OpeningNAVYield1.
    ''' </summary>
    Public Property ELOpeningNAVScene1() As Double
        Get
            Return dblELOpeningNAVScene1
        End Get
        Set(ByVal Value As Double)
            dblELOpeningNAVScene1 = Value
        End Set
    End Property
    Public Property ELOpeningNAVScene2() As Double
        Get
            Return dblELOpeningNAVScene2
        End Get
        Set(ByVal Value As Double)
            dblELOpeningNAVScene2 = Value
        End Set
    End Property
    Public Property ELOpeningNAVYield1() As Double
        Get
            Return dblELOpeningNAVYield1
        End Get
        Set(ByVal Value As Double)
            dblELOpeningNAVYield1 = Value
        End Set
    End Property
    Public Property ELOpeningNAVYield2() As Double
        Get
            Return dblELOpeningNAVYield2
        End Get
        Set(ByVal Value As Double)
            dblELOpeningNAVYield2 = Value
        End Set
    End Property

    ''' <summary>
    ''' Backs dblELNAVAfterGrowthScene1. No growth is applied in this class.
    ''' </summary>
    Public Property NAVAfterGrowthScene1() As Double
        Get
            Return dblELNAVAfterGrowthScene1
        End Get
        Set(ByVal Value As Double)
            dblELNAVAfterGrowthScene1 = Value
        End Set
    End Property

    Public Property NAVAfterGrowthScene2() As Double
        Get
            Return dblELNAVAfterGrowthScene2
        End Get
        Set(ByVal Value As Double)
            dblELNAVAfterGrowthScene2 = Value
        End Set
    End Property

    Public Property NAVAfterGrowthYield1() As Double
        Get
            Return dblELNAVAfterGrowthYield1
        End Get
        Set(ByVal Value As Double)
            dblELNAVAfterGrowthYield1 = Value
        End Set
    End Property
    Public Property NAVAfterGrowthYield2() As Double
        Get
            Return dblELNAVAfterGrowthYield2
        End Get
        Set(ByVal Value As Double)
            dblELNAVAfterGrowthYield2 = Value
        End Set
    End Property

    ''' <summary>
    ''' Distinct from SumTotalFMCScene1 and from FundManagementChargeScene1.
    ''' </summary>
    Public Property TotalFMCScene1() As Double
        Get
            Return dblELTotalFMCScene1
        End Get
        Set(ByVal Value As Double)
            dblELTotalFMCScene1 = Value
        End Set
    End Property
    ''' <summary>
    ''' Backs dblELTotalFMCScene2, the Scene2 partner of TotalFMCScene1.
    ''' </summary>
    Public Property TotalFMCScene2() As Double
        Get
            Return dblELTotalFMCScene2
        End Get
        Set(ByVal Value As Double)
            dblELTotalFMCScene2 = Value
        End Set
    End Property
    Public Property TotalFMCYield1() As Double
        Get
            Return dblELTotalFMCYield1
        End Get
        Set(ByVal Value As Double)
            dblELTotalFMCYield1 = Value
        End Set
    End Property
    Public Property TotalFMCYield2() As Double
        Get
            Return dblELTotalFMCYield2
        End Get
        Set(ByVal Value As Double)
            dblELTotalFMCYield2 = Value
        End Set
    End Property

    ''' <summary>
    ''' Backs dblELFMCScene1, not FundManagementChargeScene1 or FMCForRGFScene1.
    ''' </summary>
    Public Property FMCScene1() As Double
        Get
            Return dblELFMCScene1
        End Get
        Set(ByVal Value As Double)
            dblELFMCScene1 = Value
        End Set
    End Property
    Public Property FMCScene2() As Double
        Get
            Return dblELFMCScene2
        End Get
        Set(ByVal Value As Double)
            dblELFMCScene2 = Value
        End Set
    End Property
    Public Property FMCYield1() As Double
        Get
            Return dblELFMCYield1
        End Get
        Set(ByVal Value As Double)
            dblELFMCYield1 = Value
        End Set
    End Property
    Public Property FMCYield2() As Double
        Get
            Return dblELFMCYield2
        End Get
        Set(ByVal Value As Double)
            dblELFMCYield2 = Value
        End Set
    End Property

    ''' <summary>
    ''' Backs dblELGCScene1, which Round does not round.
    ''' </summary>
    Public Property GCScene1() As Double
        Get
            Return dblELGCScene1
        End Get
        Set(ByVal Value As Double)
            dblELGCScene1 = Value
        End Set
    End Property

    Public Property GCScene2() As Double
        Get
            Return dblELGCScene2
        End Get
        Set(ByVal Value As Double)
            dblELGCScene2 = Value
        End Set
    End Property

    Public Property GCYield1() As Double
        Get
            Return dblELGCYield1
        End Get
        Set(ByVal Value As Double)
            dblELGCYield1 = Value
        End Set
    End Property

    Public Property GCYield2() As Double
        Get
            Return dblELGCYield2
        End Get
        Set(ByVal Value As Double)
            dblELGCYield2 = Value
        End Set
    End Property

    ''' <summary>
    ''' Backs dblELTaxOnTotalFMCScene1, a separate field from TotalTaxOnFMCScene1.
    ''' </summary>
    Public Property TaxOnTotalFMCScene1() As Double
        Get
            Return dblELTaxOnTotalFMCScene1
        End Get
        Set(ByVal Value As Double)
            dblELTaxOnTotalFMCScene1 = Value
        End Set
    End Property

    Public Property TaxOnTotalFMCScene2() As Double
        Get
            Return dblELTaxOnTotalFMCScene2
        End Get
        Set(ByVal Value As Double)
            dblELTaxOnTotalFMCScene2 = Value
        End Set
    End Property

    Public Property TaxOnTotalFMCYield1() As Double
        Get
            Return dblELTaxOnTotalFMCYield1
        End Get
        Set(ByVal Value As Double)
            dblELTaxOnTotalFMCYield1 = Value
        End Set
    End Property

    Public Property TaxOnTotalFMCYield2() As Double
        Get
            Return dblELTaxOnTotalFMCYield2
        End Get
        Set(ByVal Value As Double)
            dblELTaxOnTotalFMCYield2 = Value
        End Set
    End Property

    ''' <summary>
    ''' Distinct from ClosingNAV1 and ClosingNAVYield1.
    ''' </summary>
    Public Property FinalNAVScene1() As Double
        Get
            Return dblELFinalNAVScene1
        End Get
        Set(ByVal Value As Double)
            dblELFinalNAVScene1 = Value
        End Set
    End Property

    Public Property FinalNAVScene2() As Double
        Get
            Return dblELFinalNAVScene2
        End Get
        Set(ByVal Value As Double)
            dblELFinalNAVScene2 = Value
        End Set
    End Property

    Public Property FinalNAVYield1() As Double
        Get
            Return dblELFinalNAVYield1
        End Get
        Set(ByVal Value As Double)
            dblELFinalNAVYield1 = Value
        End Set
    End Property

    Public Property FinalNAVYield2() As Double
        Get
            Return dblELFinalNAVYield2
        End Get
        Set(ByVal Value As Double)
            dblELFinalNAVYield2 = Value
        End Set
    End Property

    ''' <summary>
    ''' Backs dblELPremiumFlowScene1. Nothing here links it to AnnualPremium.
    ''' </summary>
    Public Property PremiumFlowScene1() As Double
        Get
            Return dblELPremiumFlowScene1
        End Get
        Set(ByVal Value As Double)
            dblELPremiumFlowScene1 = Value
        End Set
    End Property

    Public Property PremiumFlowScene2() As Double
        Get
            Return dblELPremiumFlowScene2
        End Get
        Set(ByVal Value As Double)
            dblELPremiumFlowScene2 = Value
        End Set
    End Property

    Public Property PremiumFlowYield1() As Double
        Get
            Return dblELPremiumFlowYield1
        End Get
        Set(ByVal Value As Double)
            dblELPremiumFlowYield1 = Value
        End Set
    End Property

    Public Property PremiumFlowYield2() As Double
        Get
            Return dblELPremiumFlowYield2
        End Get
        Set(ByVal Value As Double)
            dblELPremiumFlowYield2 = Value
        End Set
    End Property

    ''' <summary>
    ''' Backs dblELOpeningUnitsScene1, separate from UnitsAllocated1.
    ''' </summary>
    Public Property OpeningUnitsScene1() As Double
        Get
            Return dblELOpeningUnitsScene1
        End Get
        Set(ByVal Value As Double)
            dblELOpeningUnitsScene1 = Value
        End Set
    End Property

    Public Property OpeningUnitsScene2() As Double
        Get
            Return dblELOpeningUnitsScene2
        End Get
        Set(ByVal Value As Double)
            dblELOpeningUnitsScene2 = Value
        End Set
    End Property

    Public Property OpeningUnitsYield1() As Double
        Get
            Return dblELOpeningUnitsYield1
        End Get
        Set(ByVal Value As Double)
            dblELOpeningUnitsYield1 = Value
        End Set
    End Property

    Public Property OpeningUnitsYield2() As Double
        Get
            Return dblELOpeningUnitsYield2
        End Get
        Set(ByVal Value As Double)
            dblELOpeningUnitsYield2 = Value
        End Set
    End Property

    ''' <summary>
    ''' Backs dblELAbsoluteChargesScene1, which Round does not round.
    ''' </summary>
    Public Property AbsoluteChargesScene1() As Double
        Get
            Return dblELAbsoluteChargesScene1
        End Get
        Set(ByVal Value As Double)
            dblELAbsoluteChargesScene1 = Value
        End Set
    End Property

    Public Property AbsoluteChargesScene2() As Double
        Get
            Return dblELAbsoluteChargesScene2
        End Get
        Set(ByVal Value As Double)
            dblELAbsoluteChargesScene2 = Value
        End Set
    End Property

    Public Property AbsoluteChargesYield1() As Double
        Get
            Return dblELAbsoluteChargesYield1
        End Get
        Set(ByVal Value As Double)
            dblELAbsoluteChargesYield1 = Value
        End Set
    End Property

    Public Property AbsoluteChargesYield2() As Double
        Get
            Return dblELAbsoluteChargesYield2
        End Get
        Set(ByVal Value As Double)
            dblELAbsoluteChargesYield2 = Value
        End Set
    End Property

    ''' <summary>
    ''' Backs dblELUnitsDeductedScene1 and stores the value as given.
    ''' </summary>
    Public Property UnitsDeductedScene1() As Double
        Get
            Return dblELUnitsDeductedScene1
        End Get
        Set(ByVal Value As Double)
            dblELUnitsDeductedScene1 = Value
        End Set
    End Property

    Public Property UnitsDeductedScene2() As Double
        Get
            Return dblELUnitsDeductedScene2
        End Get
        Set(ByVal Value As Double)
            dblELUnitsDeductedScene2 = Value
        End Set
    End Property

    Public Property UnitsDeductedYield1() As Double
        Get
            Return dblELUnitsDeductedYield1
        End Get
        Set(ByVal Value As Double)
            dblELUnitsDeductedYield1 = Value
        End Set
    End Property

    Public Property UnitsDeductedYield2() As Double
        Get
            Return dblELUnitsDeductedYield2
        End Get
        Set(ByVal Value As Double)
            dblELUnitsDeductedYield2 = Value
        End Set
    End Property

    ''' <summary>
    ''' Distinct from FinalUnits1 and FinalUnitsYield1.
    ''' </summary>
    Public Property ELFinalUnitsScene1() As Double
        Get
            Return dblELFinalUnitsScene1
        End Get
        Set(ByVal Value As Double)
            dblELFinalUnitsScene1 = Value
        End Set
    End Property
    Public Property ELFinalUnitsScene2() As Double
        Get
            Return dblELFinalUnitsScene2
        End Get
        Set(ByVal Value As Double)
            dblELFinalUnitsScene2 = Value
        End Set
    End Property
    Public Property ELFinalUnitsYield1() As Double
        Get
            Return dblELFinalUnitsYield1
        End Get
        Set(ByVal Value As Double)
            dblELFinalUnitsYield1 = Value
        End Set
    End Property
    Public Property ELFinalUnitsYield2() As Double
        Get
            Return dblELFinalUnitsYield2
        End Get
        Set(ByVal Value As Double)
            dblELFinalUnitsYield2 = Value
        End Set
    End Property

#End Region

#Region "[EL Funds Scene1]"
    ''' <summary>
    ''' The EL region's own opening fund value, separate from every non-EL fund value field.
    ''' </summary>
    Public Property OpeningFVScene1() As Double
        Get
            Return dblELOpeningFVScene1
        End Get
        Set(ByVal Value As Double)
            dblELOpeningFVScene1 = Value
        End Set
    End Property
    ''' <summary>
    ''' Backs dblELOpeningFVScene2, the Scene2 partner of OpeningFVScene1.
    ''' </summary>
    Public Property OpeningFVScene2() As Double
        Get
            Return dblELOpeningFVScene2
        End Get
        Set(ByVal Value As Double)
            dblELOpeningFVScene2 = Value
        End Set
    End Property
    Public Property OpeningFVYield1() As Double
        Get
            Return dblELOpeningFVYield1
        End Get
        Set(ByVal Value As Double)
            dblELOpeningFVYield1 = Value
        End Set
    End Property
    Public Property OpeningFVYield2() As Double
        Get
            Return dblELOpeningFVYield2
        End Get
        Set(ByVal Value As Double)
            dblELOpeningFVYield2 = Value
        End Set
    End Property

    ''' <summary>
    ''' Distinct from Final_FV1 and Final_FVYield1.
    ''' </summary>
    Public Property FinalFVScene1() As Double
        Get
            Return dblELFinalFVScene1
        End Get
        Set(ByVal Value As Double)
            dblELFinalFVScene1 = Value
        End Set
    End Property
    Public Property FinalFVScene2() As Double
        Get
            Return dblELFinalFVScene2
        End Get
        Set(ByVal Value As Double)
            dblELFinalFVScene2 = Value
        End Set
    End Property
    Public Property FinalFVYield1() As Double
        Get
            Return dblELFinalFVYield1
        End Get
        Set(ByVal Value As Double)
            dblELFinalFVYield1 = Value
        End Set
    End Property
    Public Property FinalFVYield2() As Double
        Get
            Return dblELFinalFVYield2
        End Get
        Set(ByVal Value As Double)
            dblELFinalFVYield2 = Value
        End Set
    End Property

    ''' <summary>
    ''' Backs dblELRatioOfFVScene1 and does no division itself.
    ''' </summary>
    Public Property RatioOfFVScene1() As Double
        Get
            Return dblELRatioOfFVScene1
        End Get
        Set(ByVal Value As Double)
            dblELRatioOfFVScene1 = Value
        End Set
    End Property

    Public Property RatioOfFVScene2() As Double
        Get
            Return dblELRatioOfFVScene2
        End Get
        Set(ByVal Value As Double)
            dblELRatioOfFVScene2 = Value
        End Set
    End Property

    Public Property RatioOfFVYield1() As Double
        Get
            Return dblELRatioOfFVYield1
        End Get
        Set(ByVal Value As Double)
            dblELRatioOfFVYield1 = Value
        End Set
    End Property

    Public Property RatioOfFVYield2() As Double
        Get
            Return dblELRatioOfFVYield2
        End Get
        Set(ByVal Value As Double)
            dblELRatioOfFVYield2 = Value
        End Set
    End Property

    ''' <summary>
    ''' Backs dblELSumTotalFMCScene1. Nothing here accumulates TotalFMCScene1 into it.
    ''' </summary>
    Public Property SumTotalFMCScene1() As Double
        Get
            Return dblELSumTotalFMCScene1
        End Get
        Set(ByVal Value As Double)
            dblELSumTotalFMCScene1 = Value
        End Set
    End Property

    Public Property SumTotalFMCScene2() As Double
        Get
            Return dblELSumTotalFMCScene2
        End Get
        Set(ByVal Value As Double)
            dblELSumTotalFMCScene2 = Value
        End Set
    End Property

    Public Property SumTotalFMCYield1() As Double
        Get
            Return dblELSumTotalFMCYield1
        End Get
        Set(ByVal Value As Double)
            dblELSumTotalFMCYield1 = Value
        End Set
    End Property

    Public Property SumTotalFMCYield2() As Double
        Get
            Return dblELSumTotalFMCYield2
        End Get
        Set(ByVal Value As Double)
            dblELSumTotalFMCYield2 = Value
        End Set
    End Property

    ''' <summary>
    ''' Backs dblELSumTotalGCScene1, which Round does not round.
    ''' </summary>
    Public Property SumTotalGCScene1() As Double
        Get
            Return dblELSumTotalGCScene1
        End Get
        Set(ByVal Value As Double)
            dblELSumTotalGCScene1 = Value
        End Set
    End Property

    Public Property SumTotalGCScene2() As Double
        Get
            Return dblELSumTotalGCScene2
        End Get
        Set(ByVal Value As Double)
            dblELSumTotalGCScene2 = Value
        End Set
    End Property

    Public Property SumTotalGCYield1() As Double
        Get
            Return dblELSumTotalGCYield1
        End Get
        Set(ByVal Value As Double)
            dblELSumTotalGCYield1 = Value
        End Set
    End Property

    Public Property SumTotalGCYield2() As Double
        Get
            Return dblELSumTotalGCYield2
        End Get
        Set(ByVal Value As Double)
            dblELSumTotalGCYield2 = Value
        End Set
    End Property

    ''' <summary>
    ''' Backs dblELTotalTaxOnFMCScene1, which differs from TaxOnTotalFMCScene1 only in the order of
    ''' its words.
    ''' </summary>
    Public Property TotalTaxOnFMCScene1() As Double
        Get
            Return dblELTotalTaxOnFMCScene1
        End Get
        Set(ByVal Value As Double)
            dblELTotalTaxOnFMCScene1 = Value
        End Set
    End Property

    Public Property TotalTaxOnFMCScene2() As Double
        Get
            Return dblELTotalTaxOnFMCScene2
        End Get
        Set(ByVal Value As Double)
            dblELTotalTaxOnFMCScene2 = Value
        End Set
    End Property

    Public Property TotalTaxOnFMCYield1() As Double
        Get
            Return dblELTotalTaxOnFMCYield1
        End Get
        Set(ByVal Value As Double)
            dblELTotalTaxOnFMCYield1 = Value
        End Set
    End Property

    Public Property TotalTaxOnFMCYield2() As Double
        Get
            Return dblELTotalTaxOnFMCYield2
        End Get
        Set(ByVal Value As Double)
            dblELTotalTaxOnFMCYield2 = Value
        End Set
    End Property

    ''' <summary>
    ''' Backs dblELTotalFVBeforeGCScene1.
    ''' </summary>
    Public Property TotalFVBeforeGCScene1() As Double
        Get
            Return dblELTotalFVBeforeGCScene1
        End Get
        Set(ByVal Value As Double)
            dblELTotalFVBeforeGCScene1 = Value
        End Set
    End Property

    Public Property TotalFVBeforeGCScene2() As Double
        Get
            Return dblELTotalFVBeforeGCScene2
        End Get
        Set(ByVal Value As Double)
            dblELTotalFVBeforeGCScene2 = Value
        End Set
    End Property

    Public Property TotalFVBeforeGCYield1() As Double
        Get
            Return dblELTotalFVBeforeGCYield1
        End Get
        Set(ByVal Value As Double)
            dblELTotalFVBeforeGCYield1 = Value
        End Set
    End Property

    Public Property TotalFVBeforeGCYield2() As Double
        Get
            Return dblELTotalFVBeforeGCYield2
        End Get
        Set(ByVal Value As Double)
            dblELTotalFVBeforeGCYield2 = Value
        End Set
    End Property

    ''' <summary>
    ''' Backs dblELTotalFVBeforeLAScene1. LoyaltyAdditionScene1 is not added to it here.
    ''' </summary>
    Public Property TotalFVBeforeLAScene1() As Double
        Get
            Return dblELTotalFVBeforeLAScene1
        End Get
        Set(ByVal Value As Double)
            dblELTotalFVBeforeLAScene1 = Value
        End Set
    End Property

    Public Property TotalFVBeforeLAScene2() As Double
        Get
            Return dblELTotalFVBeforeLAScene2
        End Get
        Set(ByVal Value As Double)
            dblELTotalFVBeforeLAScene2 = Value
        End Set
    End Property

    Public Property TotalFVBeforeLAYield1() As Double
        Get
            Return dblELTotalFVBeforeLAYield1
        End Get
        Set(ByVal Value As Double)
            dblELTotalFVBeforeLAYield1 = Value
        End Set
    End Property

    Public Property TotalFVBeforeLAYield2() As Double
        Get
            Return dblELTotalFVBeforeLAYield2
        End Get
        Set(ByVal Value As Double)
            dblELTotalFVBeforeLAYield2 = Value
        End Set
    End Property

    ''' <summary>
    ''' Backs dblELLoyaltyAdditionScene1, which Round does not round.
    ''' </summary>
    Public Property LoyaltyAdditionScene1() As Double
        Get
            Return dblELLoyaltyAdditionScene1
        End Get
        Set(ByVal Value As Double)
            dblELLoyaltyAdditionScene1 = Value
        End Set
    End Property

    Public Property LoyaltyAdditionScene2() As Double
        Get
            Return dblELLoyaltyAdditionScene2
        End Get
        Set(ByVal Value As Double)
            dblELLoyaltyAdditionScene2 = Value
        End Set
    End Property

    Public Property LoyaltyAdditionYield1() As Double
        Get
            Return dblELLoyaltyAdditionYield1
        End Get
        Set(ByVal Value As Double)
            dblELLoyaltyAdditionYield1 = Value
        End Set
    End Property

    Public Property LoyaltyAdditionYield2() As Double
        Get
            Return dblELLoyaltyAdditionYield2
        End Get
        Set(ByVal Value As Double)
            dblELLoyaltyAdditionYield2 = Value
        End Set
    End Property

    ''' <summary>
    ''' Backs dblELSumFinalFVScene1, separate from FinalFVScene1.
    ''' </summary>
    Public Property SumFinalFVScene1() As Double
        Get
            Return dblELSumFinalFVScene1
        End Get
        Set(ByVal Value As Double)
            dblELSumFinalFVScene1 = Value
        End Set
    End Property

    Public Property SumFinalFVScene2() As Double
        Get
            Return dblELSumFinalFVScene2
        End Get
        Set(ByVal Value As Double)
            dblELSumFinalFVScene2 = Value
        End Set
    End Property

    Public Property SumFinalFVYield1() As Double
        Get
            Return dblELSumFinalFVYield1
        End Get
        Set(ByVal Value As Double)
            dblELSumFinalFVYield1 = Value
        End Set
    End Property

    Public Property SumFinalFVYield2() As Double
        Get
            Return dblELSumFinalFVYield2
        End Get
        Set(ByVal Value As Double)
            dblELSumFinalFVYield2 = Value
        End Set
    End Property

    ''' <summary>
    ''' Backs dblELDistributionFundsScene1 and stores the value as given.
    ''' </summary>
    Public Property DistributionFundsScene1() As Double
        Get
            Return dblELDistributionFundsScene1
        End Get
        Set(ByVal Value As Double)
            dblELDistributionFundsScene1 = Value
        End Set
    End Property

    Public Property DistributionFundsScene2() As Double
        Get
            Return dblELDistributionFundsScene2
        End Get
        Set(ByVal Value As Double)
            dblELDistributionFundsScene2 = Value
        End Set
    End Property

    Public Property DistributionFundsYield1() As Double
        Get
            Return dblELDistributionFundsYield1
        End Get
        Set(ByVal Value As Double)
            dblELDistributionFundsYield1 = Value
        End Set
    End Property

    Public Property DistributionFundsYield2() As Double
        Get
            Return dblELDistributionFundsYield2
        End Get
        Set(ByVal Value As Double)
            dblELDistributionFundsYield2 = Value
        End Set
    End Property

    ''' <summary>
    ''' Separate from YieldScene1 and not rounded by Round.
    ''' </summary>
    Public Property IRRScene1() As Double
        Get
            Return dblELIRRScene1
        End Get
        Set(ByVal Value As Double)
            dblELIRRScene1 = Value
        End Set
    End Property

    ''' <summary>
    ''' Backs dblELIRRScene2, which is separate from YieldScene2; Round gives YieldScene2 two
    ''' decimals but leaves this field alone.
    ''' </summary>
    Public Property IRRScene2() As Double
        Get
            Return dblELIRRScene2
        End Get
        Set(ByVal Value As Double)
            dblELIRRScene2 = Value
        End Set
    End Property
    Public Property IRRYield1() As Double
        Get
            Return dblELIRRYield1
        End Get
        Set(ByVal Value As Double)
            dblELIRRYield1 = Value
        End Set
    End Property

    Public Property IRRYield2() As Double
        Get
            Return dblELIRRYield2
        End Get
        Set(ByVal Value As Double)
            dblELIRRYield2 = Value
        End Set
    End Property
#End Region

    ''' <summary>
    ''' The four Scene2 ratio properties have counterparts without a Scene suffix: FVRatioIV,
    ''' FVRatioIII, FVRatioIVYield and FVRatioIIIYield. Each is a separate field.
    ''' </summary>
    Public Property FVRatioIVYieldScene2() As Double
        Get
            Return dblFVRatioIVYieldScene2
        End Get
        Set(ByVal Value As Double)
            dblFVRatioIVYieldScene2 = Value
        End Set

    End Property

    ''' <summary>
    ''' Backs dblFVRatioIIIYieldScene2, which Round does not round.
    ''' </summary>
    Public Property FVRatioIIIYieldScene2() As Double
        Get
            Return dblFVRatioIIIYieldScene2
        End Get
        Set(ByVal Value As Double)
            dblFVRatioIIIYieldScene2 = Value
        End Set

    End Property

    ''' <summary>
    ''' Backs dblFVRatioIVScene2, the Scene2 partner of FVRatioIV.
    ''' </summary>
    Public Property FVRatioIVScene2() As Double
        Get
            Return dblFVRatioIVScene2
        End Get
        Set(ByVal Value As Double)
            dblFVRatioIVScene2 = Value
        End Set

    End Property

    ''' <summary>
    ''' Backs dblFVRatioIIIScene2, the Scene2 partner of FVRatioIII.
    ''' </summary>
    Public Property FVRatioIIIScene2() As Double
        Get
            Return dblFVRatioIIIScene2
        End Get
        Set(ByVal Value As Double)
            dblFVRatioIIIScene2 = Value
        End Set

    End Property
    ''' <summary>
    ''' Backs dblFVRatioIVYield, separate from FVRatioIVYieldScene2.
    ''' </summary>
    Public Property FVRatioIVYield() As Double
        Get
            Return dblFVRatioIVYield
        End Get
        Set(ByVal Value As Double)
            dblFVRatioIVYield = Value
        End Set

    End Property
    ''' <summary>
    ''' Backs dblFVRatioIIIYield, separate from FVRatioIIIYieldScene2.
    ''' </summary>
    Public Property FVRatioIIIYield() As Double
        Get
            Return dblFVRatioIIIYield
        End Get
        Set(ByVal Value As Double)
            dblFVRatioIIIYield = Value
        End Set

    End Property
    ''' <summary>
    ''' Has no Scene suffix. FVRatioIVScene2 is a separate field.
    ''' </summary>
    Public Property FVRatioIV() As Double
        Get
            Return dblFVRatioIV
        End Get
        Set(ByVal Value As Double)
            dblFVRatioIV = Value
        End Set

    End Property

    ''' <summary>
    ''' Has no Scene suffix. FVRatioIIIScene2 is a separate field.
    ''' </summary>
    Public Property FVRatioIII() As Double
        Get
            Return dblFVRatioIII
        End Get
        Set(ByVal Value As Double)
            dblFVRatioIII = Value
        End Set

    End Property


End Class
