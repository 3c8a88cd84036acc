''' <summary>
''' One row of a benefit illustration, holding about two hundred independent figures. Each numeric
''' field starts at 0 and ProductCode starts as Nothing, so a figure that was never set reads as
''' zero instead of raising an error. No setter validates its input: negative, NaN and infinite
''' values are stored as given. TotalTax is the only derived member. Round and RoundGSIP overwrite
''' values in place.
''' </summary>
Public Class TraditionalOutputParameters

    ''' <summary>
    ''' Each field backs exactly one property. Fields with similar names are separate storage, for
    ''' example dblTotalMaturityBenefit1, dblTotalMaturityBenefitscene1 and
    ''' dblTotalMaturityBenefit_Scene1. Writing one of them leaves the others unchanged.
    ''' </summary>
    Private dblAnnualPremium As Double
    ''' <summary>
    ''' dblAnnuityAmmount is kept apart from dblAnnuityAmountScene1 and dblAnnuityAmountScene2.
    ''' Neither rounding method reads or writes any of the three, so they keep whatever precision
    ''' the caller stored.
    ''' </summary>
    Private dblAnnuityAmmount As Double
    ''' <summary>
    ''' dblBasePremium is the one field that both Round and RoundGSIP rewrite. After either call it
    ''' holds a whole number, for example 5000.5 becomes 5000 and 5001.5 becomes 5002.
    ''' </summary>
    Private dblBasePremium As Double
    Private dblABRPremium As Double
    Private dblADBRPremium As Double
    Private dblCIRPremium As Double
    Private dblWOPPremium As Double
    ''' <summary>
    ''' dblTotalPremium is stored, not summed from the base and rider premium fields around it. A
    ''' caller that changes BasePremium or a rider premium must update TotalPremium itself, or the
    ''' two will disagree.
    ''' </summary>
    Private dblTotalPremium As Double
    Private dblIBRPremium As Double
    ''' <summary>
    ''' dblDeathBenefit is never rounded by this class, unlike dblDeathBenefityear (rounded by
    ''' Round) and dblDeathBenefit6/10 (rounded by RoundGSIP).
    ''' </summary>
    Private dblDeathBenefit As Double
    ''' <summary>
    ''' dblServiceTax and dblEducationCess are the only two inputs of TotalTax. Changing either one
    ''' changes the next TotalTax read, with no cached total to refresh.
    ''' </summary>
    Private dblServiceTax As Double
    Private dblEducationCess As Double
    ''' <summary>
    ''' intYear and intAge are Short, so Year and Age hold only -32768 to 32767. Converting a wider
    ''' value outside that range to Short raises OverflowException.
    ''' </summary>
    Private intYear As Short
    ''' <summary>
    ''' intAge backs Age only. currentAge has its own Int32 field, so the two ages can differ after
    ''' any single set.
    ''' </summary>
    Private intAge As Short
    ''' <summary>
    ''' strproductCode starts as Nothing. Calling a String method such as Length on ProductCode
    ''' before it is set raises NullReferenceException.
    ''' </summary>
    Private strproductCode As String
    ''' <summary>
    ''' The Scene1 and Scene2 fields from here pair up by name. Each pair is two independent values,
    ''' and setting one member of a pair leaves the other at its previous value.
    ''' </summary>
    Private dblAccumulatedGuaranteedAdditionScene1 As Double
    Private dblAccumulatedGuaranteedAdditionScene2 As Double
    Private dblAccumulatedGuaranteedAdditionEstimatedBonusesScene1 As Double
    Private dblAccumulatedGuaranteedAdditionEstimatedBonusesScene2 As Double
    Private dblEstimatedAccumulatedBonusNonGuaranteedScene1 As Double
    Private dblEstimatedAccumulatedBonusNonGuaranteedScene2 As Double
    ''' <summary>
    ''' dblEstimatedTotalVestingAmtScene1/2 and dblAnnuityAmountScene1/2 are outside both rounding
    ''' lists and keep their fractions.
    ''' </summary>
    Private dblEstimatedTotalVestingAmtScene1 As Double
    Private dblEstimatedTotalVestingAmtScene2 As Double
    Private dblAnnuityAmountScene1 As Double
    Private dblAnnuityAmountScene2 As Double
    ''' <summary>
    ''' dblSurvivalBenifitsyear is plain storage. It is not rounded and no other member reads it.
    ''' </summary>
    Private dblSurvivalBenifitsyear As Double
    Private dblTopUp As Double
    ''' <summary>
    ''' The three AdditionsEstimatedBonuses fields are all rounded by Round, so after that call each
    ''' holds a whole number.
    ''' </summary>
    Private dblAdditionsEstimatedBonuses As Double
    Private dblAdditionsEstimatedBonuses1 As Double
    Private dblAdditionsEstimatedBonuses2 As Double
    ''' <summary>
    ''' The three DeathBenefityear fields are all rounded by Round. They are separate from
    ''' dblDeathBenefit, which is never rounded.
    ''' </summary>
    Private dblDeathBenefityear As Double
    Private dblDeathBenefityear1 As Double
    Private dblDeathBenefityear2 As Double
    ''' <summary>
    ''' dblEstimatedLoanAvailable1/2 are rounded by Round. dblEstimatedLoanAvailable_Scene1/2,
    ''' dblEstLoanAvailable and dblEstLoanAvailable6/10 are separate stores with different rounding
    ''' treatment.
    ''' </summary>
    Private dblEstimatedLoanAvailable1 As Double
    Private dblEstimatedLoanAvailable2 As Double
    ''' <summary>
    ''' Six yield fields exist: dblYieldScene1/2 and dblYield1/2/6/10. None is rounded or derived
    ''' from another, so each must be set on its own.
    ''' </summary>
    Private dblYieldScene1 As Double
    Private dblYieldScene2 As Double
    ''' <summary>
    ''' dblGASurrenderValue1/2 are rounded by Round. The other surrender value fields are handled
    ''' separately; see the Round method.
    ''' </summary>
    Private dblGASurrenderValue1 As Double
    Private dblGASurrenderValue2 As Double
    Private dblYield1 As Double
    Private dblYield2 As Double
    Private dblYield10 As Double
    Private dblYield6 As Double
    ''' <summary>
    ''' dblEstimatedAccumulatedBonusScene1/2 are not rounded. The similarly named
    ''' dblEstimatedAccumulatedBonusNonGuaranteedScene1/2 are rounded by Round.
    ''' </summary>
    Private dblEstimatedAccumulatedBonusScene1 As Double
    Private dblEstimatedAccumulatedBonusScene2 As Double
    ''' <summary>
    ''' dblEstimatedTerminalBonus1/2 are rounded by Round. dblTerminalBonus,
    ''' dblTerminalBonus_Scene1/2 and dblEstimatedTerminalBonus_Scene1/2 are left alone.
    ''' </summary>
    Private dblEstimatedTerminalBonus1 As Double
    Private dblEstimatedTerminalBonus2 As Double
    ''' <summary>
    ''' dblEstimatedPVReversionaryBonus1/2 are rounded by Round. dblReversionaryBonus and the
    ''' accumulated reversionary bonus fields further down are not.
    ''' </summary>
    Private dblEstimatedPVReversionaryBonus1 As Double
    Private dblEstimatedPVReversionaryBonus2 As Double
    Private dblEstimatedGuaranteedSurrenderValue1 As Double
    Private dblEstimatedGuaranteedSurrenderValue2 As Double
    ''' <summary>
    ''' The _US fields from here to dblADBRSA_US are outside both rounding lists. Each keeps full
    ''' precision even when its counterpart without the suffix has been rounded.
    ''' </summary>
    Private dblAnnualPremium_US As Double
    Private dblBasePremium_US As Double
    Private dblADBRPremium_US As Double
    Private dblTotalPremium_US As Double
    Private dblDeathBenefit_US As Double
    Private dblServiceTax_US As Double
    Private dblEducationCess_US As Double
    Private dblADBRSA_US As Double
    ''' <summary>
    ''' dblADBRSA and dblADBRSA_US are two independent values. Nothing copies one into the other.
    ''' </summary>
    Private dblADBRSA As Double
    ''' <summary>
    ''' The fields from dblPolicyIFstarts through dblTerminalBonus are plain stores. None is
    ''' computed from another, and neither rounding method changes any of them.
    ''' </summary>
    Private dblPolicyIFstarts As Double
    Private dblExpQ_PC As Double
    Private dblDeathRate As Double
    Private dblDeathNumbers As Double
    Private dblPolicyIFend As Double
    Private dblPremiumIncome As Double
    Private dblInitialFixedExp As Double
    Private dblInitialPremRelatedExp As Double
    Private dblInflation As Double
    Private dblRenewalFixedExp As Double
    Private dblCommission As Double
    Private dblTotExpAndCommission As Double
    Private dblASBeforeGrowth As Double
    Private dblMonthlyFER As Double
    Private dblASAfterGrowth As Double
    Private dblASPPAfterGrowth As Double
    Private dblDeathOutgo As Double
    Private dblASAfterExitsBeforeSHtransfer As Double
    Private dblReversionaryBonus As Double
    Private dblVestedBonusAtStart As Double
    Private dblABARCostofBonus As Double
    Private dblCostofBonusPP As Double
    Private dblSHTransferPP As Double
    Private dblTaxReversionaryBonus As Double
    Private dblASAfterRevBonus As Double
    Private dblSurplusASOutgo As Double
    Private dblABARSumAss As Double
    Private dblABAREx As Double
    Private dblReserveELCComponent As Double
    Private dblSurplusAfterReserveELCComponent As Double
    ''' <summary>
    ''' dblTax backs the stored Tax property. It is unrelated to the read-only TotalTax, which is
    ''' recomputed from ServiceTax and EducationCess on each read.
    ''' </summary>
    Private dblTax As Double
    Private dblSurplusAfterTax As Double
    Private dblPHShareTerminalBonusPP As Double
    Private dblSHTransferTerminalBonus As Double
    Private dblAsAtEnd As Double
    Private dblAsAtEndPP As Double
    Private dblTerminalBonus As Double
    ''' <summary>
    ''' dblPremiumAllocCharge is separate from dblPremiumAllocationCharge_Scene1/2. Setting one
    ''' leaves the Scene values unchanged.
    ''' </summary>
    Private dblPremiumAllocCharge As Double
    ''' <summary>
    ''' Of the 6/10 pairs, RoundGSIP rounds only the maturity addition, surrender value, loan
    ''' available and death benefit pairs. dblEstFundValue6/10 and dblEstRegularAdditions6/10 keep
    ''' their fractions.
    ''' </summary>
    Private dblEstFundValue6 As Double
    Private dblEstFundValue10 As Double
    Private dblEstRegularAdditions6 As Double
    Private dblEstRegularAdditions10 As Double
    Private dblEstMaturityAddition6 As Double
    Private dblEstMaturityAddition10 As Double
    Private dblEstSurrenderValue6 As Double
    Private dblEstSurrenderValue10 As Double
    Private dblEstLoanAvailable6 As Double
    Private dblEstLoanAvailable10 As Double
    Private dblDeathBenefit6 As Double
    Private dblDeathBenefit10 As Double
    ''' <summary>
    ''' dblNonGuaranteedSurrenderValue1/2 and dblGuaranteedSurrenderValue1/2 are not rounded by
    ''' either method.
    ''' </summary>
    Private dblNonGuaranteedSurrenderValue1 As Double
    Private dblNonGuaranteedSurrenderValue2 As Double
    Private dblGuaranteedSurrenderValue1 As Double
    Private dblGuaranteedSurrenderValue2 As Double
    ''' <summary>
    ''' dblTotalMaturityBenefit1/2 stay unrounded. The class has no rule tying them to the scene
    ''' maturity totals.
    ''' </summary>
    Private dblTotalMaturityBenefit1 As Double
    Private dblTotalMaturityBenefit2 As Double
    ''' <summary>
    ''' dblTotalDiduction is stored directly. It is not the sum of the expense, risk, commission and
    ''' ST components listed beside it, so a caller must keep them consistent.
    ''' </summary>
    Private dblExpenceComponenet As Double
    Private dblRiskComponent As Double
    Private dblCommisionComponent As Double
    Private dblST As Double
    Private dblTotalDiduction As Double
    ''' <summary>
    ''' The opening account value, interest and end-of-year account value fields for 6 and 10 are
    ''' independent. The end value is not computed here from opening value plus interest.
    ''' </summary>
    Private dblOpeningAccountValue6 As Double
    Private dblOpeningAccountValue10 As Double
    Private dblGuaranteeinterest6 As Double
    Private dblGuaranteeinterest10 As Double
    Private dblAnnualinterest6 As Double
    Private dblAnnualinterest10 As Double
    Private dblTotalinterest6 As Double
    Private dblTotalinterest10 As Double
    Private dblAccountValueatEndofyear6 As Double
    Private dblAccountValueatEndofyear10 As Double
    ''' <summary>
    ''' dblPolicyYear is a Double, while intYear is a Short. A fractional policyYear is kept as
    ''' given.
    ''' </summary>
    Private dblPolicyYear As Double
    ''' <summary>
    ''' iCurrentAge is Int32 while the currentAge property exposes it as Double. See currentAge for
    ''' how the value is converted on the way in.
    ''' </summary>
    Private iCurrentAge As Int32
    ''' <summary>
    ''' The sixteen _Scene1 fields from here mirror the sixteen _Scene2 fields that start with
    ''' dblAnnualisedPremium_Scene2.
    ''' </summary>
    Private dblAnnualisedPremium_Scene1 As Double
    Private dblPremiumAllocationCharge_Scene1 As Double
    Private dblAmtAvailableForInvestment_Scene1 As Double
    Private dblMortalityCharge_Scene1 As Double
    Private dblServiceTaxYearly_Scene1 As Double
    Private dlbPolAdminChargeYearly_Scene1 As Double
    Private dblOtherCharges_Scene1 As Double
    Private dblTotalFMCYearly_Scene1 As Double
    Private dblTotalGCYearly_Scene1 As Double
    Private dblLoyaltyAdditionYearly_Scene1 As Double
    Private dblWealthBoosterYearly_Scene1 As Double
    Private dblFundAtEnd_Scene1 As Double
    Private dblSurrenderValue_Scene1 As Double
    Private dblDeathBenefit_Scene1 As Double
    Private dblCommisionBrokerage_Scene1 As Double
    Private dblFundBeforeFMC_Scene1 As Double
    Private dblAnnualisedPremium_Scene2 As Double
    Private dblPremiumAllocationCharge_Scene2 As Double
    Private dblAmtAvailableForInvestment_Scene2 As Double
    Private dblMortalityCharge_Scene2 As Double
    Private dblServiceTaxYearly_Scene2 As Double
    Private dlbPolAdminChargeYearly_Scene2 As Double
    Private dblOtherCharges_Scene2 As Double
    Private dblTotalFMCYearly_Scene2 As Double
    Private dblTotalGCYearly_Scene2 As Double
    Private dblLoyaltyAdditionYearly_Scene2 As Double
    Private dblWealthBoosterYearly_Scene2 As Double
    Private dblFundAtEnd_Scene2 As Double
    Private dblSurrenderValue_Scene2 As Double
    Private dblDeathBenefit_Scene2 As Double
    Private dblCommisionBrokerage_Scene2 As Double
    Private dblFundBeforeFMC_Scene2 As Double
    ''' <summary>
    ''' dblTotalMaturityBenefit_Scene1/2 and dblGuaranteedAddition_Scene1/2 are reached only through
    ''' the BenefitSummary_ properties, not through properties named after the fields.
    ''' </summary>
    Private dblTotalMaturityBenefit_Scene1 As Double
    Private dblTotalMaturityBenefit_Scene2 As Double
    Private dblGuaranteedAddition_Scene1 As Double
    Private dblGuaranteedAddition_Scene2 As Double
    ''' <summary>
    ''' dblEstimatedLoanAvailable_Scene1/2 are never rounded, unlike dblEstimatedLoanAvailable1/2.
    ''' </summary>
    Private dblEstimatedLoanAvailable_Scene1 As Double
    Private dblEstimatedLoanAvailable_Scene2 As Double
    ''' <summary>
    ''' dblAnnualIRR10 and dblAnnualIRR6 keep full precision. Neither rounding method lists them.
    ''' </summary>
    Private dblAnnualIRR10 As Double
    Private dblAnnualIRR6 As Double
    Private dblEstLoanAvailable As Double
    ''' <summary>
    ''' dblGuaranteeMaturityBanefit is separate from dblGuaranteedMaturityBenefit. The two names
    ''' differ by a few letters but refer to different storage.
    ''' </summary>
    Private dblGuaranteeMaturityBanefit As Double
    Private dblTotalMaturityBenefitscene1 As Double
    Private dblTotalMaturityBenefitscene2 As Double
    ''' <summary>
    ''' dblTotalGuaranteeCashBanefit, dblGuaranteedCashBenefit and
    ''' dblTotalGuaranteedCashBenefit_Scene1/2 are four unrelated stores.
    ''' </summary>
    Private dblTotalGuaranteeCashBanefit As Double
    ''' <summary>
    ''' dblNoADBRPremium is stored apart from dblADBRPremium. Neither is derived from the other or
    ''' from dblBasePremium.
    ''' </summary>
    Private dblNoADBRPremium As Double
    ''' <summary>
    ''' dblTotalFirstPremium and dblAnnualPremiumWithTax are stored values, not sums of the premium
    ''' and tax fields. Setting the taxes does not change them.
    ''' </summary>
    Private dblTotalFirstPremium As Double
    Private dblAnnualPremiumWithTax As Double
    ''' <summary>
    ''' dblSwatchBharat and dblSwatchBharat_US are left out of TotalTax. Adding them there would
    ''' change every TotalTax read.
    ''' </summary>
    Private dblSwatchBharat As Double
    Private dblSwatchBharat_US As Double
    ''' <summary>
    ''' dblGuaranteeAddition and dblGuaranteedAdditions are two separate fields, and neither is
    ''' rounded.
    ''' </summary>
    Private dblGuaranteeAddition As Double
    ''' <summary>
    ''' dblAccumulated_Deaths is overwritten on each set. Nothing in this class adds dblDeathNumbers
    ''' into it.
    ''' </summary>
    Private dblAccumulated_Deaths As Double
    Private dblRenewalcharge As Double
    ''' <summary>
    ''' The fund-before-growth, mortality, residual and reserve charge fields and the fund reserve
    ''' fields for 6 and 10 keep full precision under both rounding methods.
    ''' </summary>
    Private dblFundbeforegrowth6 As Double
    Private dblFundbeforegrowth10 As Double
    Private dblMortalitycharge6 As Double
    Private dblMortalitycharge10 As Double
    Private dblResidualcharge6 As Double
    Private dblResidualcharge10 As Double
    Private dblReserveCharge6 As Double
    Private dblReserveCharge10 As Double
    Private dblFundReserve6 As Double
    Private dblFundReserve10 As Double
    Private dblGuaranteedAdditions As Double
    ''' <summary>
    ''' dblTotalGuaranteedCashBenefit_Scene1/2 and dblTerminalBonus_Scene1/2 are reached only
    ''' through the BenefitSummary_ properties.
    ''' </summary>
    Private dblTotalGuaranteedCashBenefit_Scene1 As Double
    Private dblTotalGuaranteedCashBenefit_Scene2 As Double
    Private dblBenefitSummary_EstimatedAccumulatedReversionaryBonus_Scene1 As Double
    Private dblBenefitSummary_EstimatedAccumulatedReversionaryBonus_Scene2 As Double
    Private dblTerminalBonus_Scene1 As Double
    Private dblTerminalBonus_Scene2 As Double
    ''' <summary>
    ''' dblGuaranteedMaturityBenefit, dblGuaranteedSurrenderValue and dblGuaranteedCashBenefit are
    ''' not rounded by either method.
    ''' </summary>
    Private dblGuaranteedMaturityBenefit As Double
    Private dblGuaranteedSurrenderValue As Double
    Private dblGuaranteedCashBenefit As Double
    ''' <summary>
    ''' The four Estimated and NonGuaranteed _Scene1 fields here mirror the four _Scene2 fields that
    ''' follow. None of the eight is rounded.
    ''' </summary>
    Private dblEstimatedAccumulatedReversionaryBonus_Scene1 As Double
    Private dblEstimatedTerminalBonus_Scene1 As Double
    Private dblEstimatedDeathBenefit_Scene1 As Double
    Private dblNonGuaranteedSurrenderValue_Scene1 As Double
    Private dblEstimatedAccumulatedReversionaryBonus_Scene2 As Double
    Private dblEstimatedTerminalBonus_Scene2 As Double
    Private dblEstimatedDeathBenefit_Scene2 As Double
    Private dblNonGuaranteedSurrenderValue_Scene2 As Double

    ''' <summary>
    ''' policyYear is a Double with its own field. Year is a Short with a different field. Nothing
    ''' keeps the two equal.
    ''' </summary>
    Public Property policyYear() As Double
        Get
            Return dblPolicyYear
        End Get
        Set(ByVal Value As Double)
            dblPolicyYear = Value
        End Set
    End Property

    ''' <summary>
    ''' annualIRR10 and annualIRR6 begin with a lower-case letter, like policyYear and currentAge.
    ''' Both store the value exactly as passed.
    ''' </summary>
    Public Property annualIRR10() As Double
        Get
            Return dblAnnualIRR10
        End Get
        Set(ByVal Value As Double)
            dblAnnualIRR10 = Value
        End Set
    End Property
    Public Property annualIRR6() As Double
        Get
            Return dblAnnualIRR6
        End Get
        Set(ByVal Value As Double)
            dblAnnualIRR6 = Value
        End Set
    End Property
    ''' <summary>
    ''' The setter stores the value through CInt, which rounds half to even: 30.5 becomes 30, 31.5
    ''' becomes 32 and 30.7 becomes 31. The getter returns that whole number, so a fractional age
    ''' does not survive a set followed by a get. NaN, or a value outside the Int32 range, makes the
    ''' setter throw OverflowException.
    ''' </summary>
    Public Property currentAge() As Double
        Get
            ' The Int32 field widens to Double without loss, so the getter returns a whole number.
            ' For example, it returns 31 after a set of 30.7.
            Return iCurrentAge
        End Get
        Set(ByVal Value As Double)
            ' Negative halves also go to the even neighbour: -0.5 is stored as 0 and -1.5 as -2.
            iCurrentAge = CInt(Value)
        End Set
    End Property
    ''' <summary>
    ''' Every _Scene1 property from here to fundBeforeFMC_Scene1 has a matching _Scene2 property
    ''' below. Neither Round nor RoundGSIP touches either set, so these keep full precision.
    ''' </summary>
    Public Property annualisedPremium_Scene1() As Double
        Get
            Return dblAnnualisedPremium_Scene1
        End Get
        Set(ByVal Value As Double)
            dblAnnualisedPremium_Scene1 = Value
        End Set
    End Property
    ''' <summary>
    ''' premiumAllocationCharge_Scene1 has its own field. PremiumAllocCharge is a different
    ''' property, and a change to one is not seen through the other.
    ''' </summary>
    Public Property premiumAllocationCharge_Scene1() As Double
        Get
            Return dblPremiumAllocationCharge_Scene1
        End Get
        Set(ByVal Value As Double)
            dblPremiumAllocationCharge_Scene1 = Value
        End Set
    End Property
    Public Property amtAvailableForInvestment_Scene1() As Double
        Get
            Return dblAmtAvailableForInvestment_Scene1
        End Get
        Set(ByVal Value As Double)
            dblAmtAvailableForInvestment_Scene1 = Value
        End Set
    End Property
    Public Property mortalityCharge_Scene1() As Double
        Get
            Return dblMortalityCharge_Scene1
        End Get
        Set(ByVal Value As Double)
            dblMortalityCharge_Scene1 = Value
        End Set
    End Property
    Public Property serviceTaxYearly_Scene1() As Double
        Get
            Return dblServiceTaxYearly_Scene1
        End Get
        Set(ByVal Value As Double)
            dblServiceTaxYearly_Scene1 = Value
        End Set
    End Property
    ''' <summary>
    ''' This property reads and writes dlbPolAdminChargeYearly_Scene1, which starts with dlb rather
    ''' than dbl. A search on the dbl prefix will miss it, and the same applies to the Scene2 twin.
    ''' </summary>
    Public Property polAdminChargeYearly_Scene1() As Double
        Get
            Return dlbPolAdminChargeYearly_Scene1
        End Get
        Set(ByVal Value As Double)
            dlbPolAdminChargeYearly_Scene1 = Value
        End Set
    End Property
    Public Property otherCharges_Scene1() As Double
        Get
            Return dblOtherCharges_Scene1
        End Get
        Set(ByVal Value As Double)
            dblOtherCharges_Scene1 = Value
        End Set
    End Property
    ''' <summary>
    ''' totalFMCYearly_Scene1, fundBeforeFMC_Scene1 and fundAtEnd_Scene1 are each set by the caller.
    ''' This class does not subtract the charge to produce the end fund.
    ''' </summary>
    Public Property totalFMCYearly_Scene1() As Double
        Get
            Return dblTotalFMCYearly_Scene1
        End Get
        Set(ByVal Value As Double)
            dblTotalFMCYearly_Scene1 = Value
        End Set
    End Property
    Public Property totalGCYearly_Scene1() As Double
        Get
            Return dblTotalGCYearly_Scene1
        End Get
        Set(ByVal Value As Double)
            dblTotalGCYearly_Scene1 = Value
        End Set
    End Property
    Public Property loyaltyAdditionYearly_Scene1() As Double
        Get
            Return dblLoyaltyAdditionYearly_Scene1
        End Get
        Set(ByVal Value As Double)
            dblLoyaltyAdditionYearly_Scene1 = Value
        End Set
    End Property
    Public Property wealthBoosterYearly_Scene1() As Double
        Get
            Return dblWealthBoosterYearly_Scene1
        End Get
        Set(ByVal Value As Double)
            dblWealthBoosterYearly_Scene1 = Value
        End Set
    End Property
    Public Property fundAtEnd_Scene1() As Double
        Get
            Return dblFundAtEnd_Scene1
        End Get
        Set(ByVal Value As Double)
            dblFundAtEnd_Scene1 = Value
        End Set
    End Property
    ''' <summary>
    ''' surrenderValue_Scene1 is unrelated to the surrender value properties outside the Scene
    ''' block, including NonGuaranteedSurrenderValue_Scene1, which has its own field.
    ''' </summary>
    Public Property surrenderValue_Scene1() As Double
        Get
            Return dblSurrenderValue_Scene1
        End Get
        Set(ByVal Value As Double)
            dblSurrenderValue_Scene1 = Value
        End Set
    End Property
    ''' <summary>
    ''' deathBenefit_Scene1 is separate from EstimatedDeathBenefit_Scene1 and from DeathBenefit.
    ''' Only DeathBenefityear and DeathBenefit6/10 are ever rounded.
    ''' </summary>
    Public Property deathBenefit_Scene1() As Double
        Get
            Return dblDeathBenefit_Scene1
        End Get
        Set(ByVal Value As Double)
            dblDeathBenefit_Scene1 = Value
        End Set
    End Property
    Public Property commisionBrokerage_Scene1() As Double
        Get
            Return dblCommisionBrokerage_Scene1
        End Get
        Set(ByVal Value As Double)
            dblCommisionBrokerage_Scene1 = Value
        End Set
    End Property
    Public Property fundBeforeFMC_Scene1() As Double
        Get
            Return dblFundBeforeFMC_Scene1
        End Get
        Set(ByVal Value As Double)
            dblFundBeforeFMC_Scene1 = Value
        End Set
    End Property
    ''' <summary>
    ''' annualisedPremium_Scene2 starts the Scene2 block. It is independent of
    ''' annualisedPremium_Scene1 and of AnnualPremium.
    ''' </summary>
    Public Property annualisedPremium_Scene2() As Double
        Get
            Return dblAnnualisedPremium_Scene2
        End Get
        Set(ByVal Value As Double)
            dblAnnualisedPremium_Scene2 = Value
        End Set
    End Property
    Public Property premiumAllocationCharge_Scene2() As Double
        Get
            Return dblPremiumAllocationCharge_Scene2
        End Get
        Set(ByVal Value As Double)
            dblPremiumAllocationCharge_Scene2 = Value
        End Set
    End Property
    Public Property amtAvailableForInvestment_Scene2() As Double
        Get
            Return dblAmtAvailableForInvestment_Scene2
        End Get
        Set(ByVal Value As Double)
            dblAmtAvailableForInvestment_Scene2 = Value
        End Set
    End Property
    Public Property mortalityCharge_Scene2() As Double
        Get
            Return dblMortalityCharge_Scene2
        End Get
        Set(ByVal Value As Double)
            dblMortalityCharge_Scene2 = Value
        End Set
    End Property
    Public Property serviceTaxYearly_Scene2() As Double
        Get
            Return dblServiceTaxYearly_Scene2
        End Get
        Set(ByVal Value As Double)
            dblServiceTaxYearly_Scene2 = Value
        End Set
    End Property
    Public Property polAdminChargeYearly_Scene2() As Double
        Get
            Return dlbPolAdminChargeYearly_Scene2
        End Get
        Set(ByVal Value As Double)
            dlbPolAdminChargeYearly_Scene2 = Value
        End Set
    End Property
    Public Property otherCharges_Scene2() As Double
        Get
            Return dblOtherCharges_Scene2
        End Get
        Set(ByVal Value As Double)
            dblOtherCharges_Scene2 = Value
        End Set
    End Property
    Public Property totalFMCYearly_Scene2() As Double
        Get
            Return dblTotalFMCYearly_Scene2
        End Get
        Set(ByVal Value As Double)
            dblTotalFMCYearly_Scene2 = Value
        End Set
    End Property
    Public Property totalGCYearly_Scene2() As Double
        Get
            Return dblTotalGCYearly_Scene2
        End Get
        Set(ByVal Value As Double)
            dblTotalGCYearly_Scene2 = Value
        End Set
    End Property
    Public Property loyaltyAdditionYearly_Scene2() As Double
        Get
            Return dblLoyaltyAdditionYearly_Scene2
        End Get
        Set(ByVal Value As Double)
            dblLoyaltyAdditionYearly_Scene2 = Value
        End Set
    End Property
    Public Property wealthBoosterYearly_Scene2() As Double
        Get
            Return dblWealthBoosterYearly_Scene2
        End Get
        Set(ByVal Value As Double)
            dblWealthBoosterYearly_Scene2 = Value
        End Set
    End Property
    Public Property fundAtEnd_Scene2() As Double
        Get
            Return dblFundAtEnd_Scene2
        End Get
        Set(ByVal Value As Double)
            dblFundAtEnd_Scene2 = Value
        End Set
    End Property
    Public Property surrenderValue_Scene2() As Double
        Get
            Return dblSurrenderValue_Scene2
        End Get
        Set(ByVal Value As Double)
            dblSurrenderValue_Scene2 = Value
        End Set
    End Property
    Public Property deathBenefit_Scene2() As Double
        Get
            Return dblDeathBenefit_Scene2
        End Get
        Set(ByVal Value As Double)
            dblDeathBenefit_Scene2 = Value
        End Set
    End Property
    Public Property commisionBrokerage_Scene2() As Double
        Get
            Return dblCommisionBrokerage_Scene2
        End Get
        Set(ByVal Value As Double)
            dblCommisionBrokerage_Scene2 = Value
        End Set
    End Property
    Public Property fundBeforeFMC_Scene2() As Double
        Get
            Return dblFundBeforeFMC_Scene2
        End Get
        Set(ByVal Value As Double)
            dblFundBeforeFMC_Scene2 = Value
        End Set
    End Property

    ''' <summary>
    ''' This property has no access modifier. In a VB class an unmarked Property is Public, so this
    ''' one and every other unmarked property below is as visible as the ones marked Public.
    ''' </summary>
    Property IBRPremium() As Double
        Get
            Return dblIBRPremium
        End Get
        Set(ByVal Value As Double)
            dblIBRPremium = Value

        End Set
    End Property

    ''' <summary>
    ''' TotalMaturityBenefit1/2, TotalMaturityBenefitscene1/2 and
    ''' BenefitSummary_TotalMaturityBenefit_Scene1/2 are six separate stores. None of them is
    ''' derived from another, so each must be set on its own.
    ''' </summary>
    Public Property TotalMaturityBenefit1() As Double
        Get
            Return dblTotalMaturityBenefit1
        End Get
        Set(ByVal Value As Double)
            dblTotalMaturityBenefit1 = Value

        End Set
    End Property

    ''' <summary>
    ''' TotalMaturityBenefit2, like TotalMaturityBenefit1, is never rounded, so it can hold
    ''' fractions even after Round has run.
    ''' </summary>
    Public Property TotalMaturityBenefit2() As Double
        Get
            Return dblTotalMaturityBenefit2
        End Get
        Set(ByVal Value As Double)
            dblTotalMaturityBenefit2 = Value

        End Set
    End Property

    ''' <summary>
    ''' Round makes both AccumulatedGuaranteedAdditionEstimatedBonuses properties whole. They are
    ''' declared Scene2 before Scene1.
    ''' </summary>
    Public Property AccumulatedGuaranteedAdditionEstimatedBonusesScene2() As Double
        Get
            Return dblAccumulatedGuaranteedAdditionEstimatedBonusesScene2
        End Get
        Set(ByVal Value As Double)
            dblAccumulatedGuaranteedAdditionEstimatedBonusesScene2 = Value

        End Set
    End Property
    Public Property AccumulatedGuaranteedAdditionEstimatedBonusesScene1() As Double
        Get
            Return dblAccumulatedGuaranteedAdditionEstimatedBonusesScene1
        End Get
        Set(ByVal Value As Double)
            dblAccumulatedGuaranteedAdditionEstimatedBonusesScene1 = Value

        End Set
    End Property
    ''' <summary>
    ''' EstimatedAccumulatedBonusScene1 is not rounded. The NonGuaranteed variant with a similar
    ''' name is.
    ''' </summary>
    Property EstimatedAccumulatedBonusScene1() As Double
        Get
            Return dblEstimatedAccumulatedBonusScene1
        End Get
        Set(ByVal Value As Double)
            dblEstimatedAccumulatedBonusScene1 = Value
        End Set
    End Property

    ''' <summary>
    ''' EstLoanAvailable is separate from EstimatedLoanAvailable1/2, EstimatedLoanAvailable_Scene1/2
    ''' and EstLoanAvailable6/10. Neither rounding method touches it.
    ''' </summary>
    Property EstLoanAvailable() As Double
        Get
            Return dblEstLoanAvailable
        End Get
        Set(ByVal Value As Double)
            dblEstLoanAvailable = Value
        End Set
    End Property

    ''' <summary>
    ''' GuaranteeMaturityBanefit reads and writes its own field. GuaranteedMaturityBenefit, declared
    ''' further down, is a different value.
    ''' </summary>
    Property GuaranteeMaturityBanefit() As Double
        Get
            Return dblGuaranteeMaturityBanefit
        End Get
        Set(ByVal Value As Double)
            dblGuaranteeMaturityBanefit = Value
        End Set
    End Property

    Property EstimatedAccumulatedBonusScene2() As Double
        Get
            Return dblEstimatedAccumulatedBonusScene2
        End Get
        Set(ByVal Value As Double)
            dblEstimatedAccumulatedBonusScene2 = Value
        End Set
    End Property

    ''' <summary>
    ''' Round rounds EstimatedTerminalBonus1, so after that call it no longer keeps any fraction
    ''' that the caller set.
    ''' </summary>
    Property EstimatedTerminalBonus1() As Double
        Get
            Return dblEstimatedTerminalBonus1
        End Get
        Set(ByVal Value As Double)
            dblEstimatedTerminalBonus1 = Value

        End Set
    End Property

    Property EstimatedTerminalBonus2() As Double
        Get
            Return dblEstimatedTerminalBonus2
        End Get
        Set(ByVal Value As Double)
            dblEstimatedTerminalBonus2 = Value

        End Set
    End Property
    Property EstimatedLoanAvailable2() As Double
        Get
            Return dblEstimatedLoanAvailable2
        End Get
        Set(ByVal Value As Double)
            dblEstimatedLoanAvailable2 = Value

        End Set
    End Property

    ''' <summary>
    ''' Round rounds EstimatedPVReversionaryBonus1 and its twin. ReversionaryBonus and
    ''' VestedBonusAtStart are not rounded.
    ''' </summary>
    Property EstimatedPVReversionaryBonus1() As Double
        Get
            Return dblEstimatedPVReversionaryBonus1
        End Get
        Set(ByVal Value As Double)
            dblEstimatedPVReversionaryBonus1 = Value
        End Set
    End Property

    Property EstimatedPVReversionaryBonus2() As Double
        Get
            Return dblEstimatedPVReversionaryBonus2
        End Get
        Set(ByVal Value As Double)
            dblEstimatedPVReversionaryBonus2 = Value
        End Set
    End Property

    Property EstimatedGuaranteedSurrenderValue1() As Double
        Get
            Return dblEstimatedGuaranteedSurrenderValue1
        End Get
        Set(ByVal Value As Double)
            dblEstimatedGuaranteedSurrenderValue1 = Value
        End Set
    End Property

    Property EstimatedGuaranteedSurrenderValue2() As Double
        Get
            Return dblEstimatedGuaranteedSurrenderValue2
        End Get
        Set(ByVal Value As Double)
            dblEstimatedGuaranteedSurrenderValue2 = Value
        End Set
    End Property

    Property EstimatedLoanAvailable1() As Double
        Get
            Return dblEstimatedLoanAvailable1
        End Get
        Set(ByVal Value As Double)
            dblEstimatedLoanAvailable1 = Value
        End Set
    End Property

    ''' <summary>
    ''' Neither rounding method touches Yield2 or the other five yields, so a yield set as 0.0675
    ''' stays 0.0675.
    ''' </summary>
    Property Yield2() As Double
        Get
            Return dblYield2
        End Get
        Set(ByVal Value As Double)
            dblYield2 = Value
        End Set
    End Property

    Property Yield1() As Double
        Get
            Return dblYield1
        End Get
        Set(ByVal Value As Double)
            dblYield1 = Value
        End Set
    End Property

    Property Yield6() As Double
        Get
            Return dblYield6
        End Get
        Set(ByVal Value As Double)
            dblYield6 = Value
        End Set
    End Property


    Property Yield10() As Double
        Get
            Return dblYield10
        End Get
        Set(ByVal Value As Double)
            dblYield10 = Value
        End Set
    End Property


    ''' <summary>
    ''' Round rounds GASurrenderValue2 together with GASurrenderValue1.
    ''' </summary>
    Property GASurrenderValue2() As Double
        Get
            Return dblGASurrenderValue2
        End Get
        Set(ByVal Value As Double)
            dblGASurrenderValue2 = Value
        End Set
    End Property

    Property GASurrenderValue1() As Double
        Get
            Return dblGASurrenderValue1
        End Get
        Set(ByVal Value As Double)
            dblGASurrenderValue1 = Value
        End Set
    End Property
    ''' <summary>
    ''' AnnuityAmmount has its own field, separate from AnnuityAmountScene1 and AnnuityAmountScene2.
    ''' </summary>
    Property AnnuityAmmount() As Double
        Get
            Return dblAnnuityAmmount
        End Get
        Set(ByVal Value As Double)
            dblAnnuityAmmount = Value
        End Set
    End Property

    ''' <summary>
    ''' Round rounds DeathBenefityear1, for example 250000.5 becomes 250000.
    ''' </summary>
    Property DeathBenefityear1() As Double
        Get
            Return dblDeathBenefityear1
        End Get
        Set(ByVal Value As Double)
            dblDeathBenefityear1 = Value
        End Set
    End Property
    Property DeathBenefityear2() As Double
        Get
            Return dblDeathBenefityear2
        End Get
        Set(ByVal Value As Double)
            dblDeathBenefityear2 = Value
        End Set
    End Property
    Property DeathBenefityear() As Double
        Get
            Return dblDeathBenefityear
        End Get
        Set(ByVal Value As Double)
            dblDeathBenefityear = Value

        End Set
    End Property
    ''' <summary>
    ''' Round rounds AdditionsEstimatedBonuses and its 1 and 2 variants together.
    ''' </summary>
    Property AdditionsEstimatedBonuses() As Double
        Get
            Return dblAdditionsEstimatedBonuses
        End Get
        Set(ByVal Value As Double)
            dblAdditionsEstimatedBonuses = Value
        End Set
    End Property
    Property AdditionsEstimatedBonuses1() As Double
        Get
            Return dblAdditionsEstimatedBonuses1
        End Get
        Set(ByVal Value As Double)
            dblAdditionsEstimatedBonuses1 = Value
        End Set
    End Property

    Property AdditionsEstimatedBonuses2() As Double
        Get
            Return dblAdditionsEstimatedBonuses2
        End Get
        Set(ByVal Value As Double)
            dblAdditionsEstimatedBonuses2 = Value
        End Set
    End Property
    ''' <summary>
    ''' SurvivalBenifitsyear keeps full precision, and no other member of the class reads it.
    ''' </summary>
    Property SurvivalBenifitsyear() As Double
        Get
            Return dblSurvivalBenifitsyear
        End Get
        Set(ByVal Value As Double)
            dblSurvivalBenifitsyear = Value
        End Set
    End Property
    Property AnnuityAmountScene2() As Double
        Get
            Return dblAnnuityAmountScene2
        End Get
        Set(ByVal Value As Double)
            dblAnnuityAmountScene2 = Value
        End Set
    End Property
    Property AnnuityAmountScene1() As Double
        Get
            Return dblAnnuityAmountScene1
        End Get
        Set(ByVal Value As Double)
            dblAnnuityAmountScene1 = Value
        End Set
    End Property
    ''' <summary>
    ''' EstimatedTotalVestingAmtScene2 is outside both rounding lists, as is its Scene1 twin.
    ''' </summary>
    Property EstimatedTotalVestingAmtScene2() As Double
        Get
            Return dblEstimatedTotalVestingAmtScene2
        End Get
        Set(ByVal Value As Double)
            dblEstimatedTotalVestingAmtScene2 = Value

        End Set
    End Property
    Property TotalMaturityBenefitscene1() As Double
        Get
            Return dblTotalMaturityBenefitscene1
        End Get
        Set(ByVal Value As Double)
            dblTotalMaturityBenefitscene1 = Value
        End Set
    End Property
    Property TotalMaturityBenefitscene2() As Double
        Get
            Return dblTotalMaturityBenefitscene2
        End Get
        Set(ByVal Value As Double)
            dblTotalMaturityBenefitscene2 = Value
        End Set
    End Property
    ''' <summary>
    ''' TotalGuaranteeCashBanefit is not a sum of GuaranteedCashBenefit values. It is set directly.
    ''' </summary>
    Property TotalGuaranteeCashBanefit() As Double
        Get
            Return dblTotalGuaranteeCashBanefit
        End Get
        Set(ByVal Value As Double)
            dblTotalGuaranteeCashBanefit = Value

        End Set
    End Property
    Property EstimatedTotalVestingAmtScene1() As Double
        Get
            Return dblEstimatedTotalVestingAmtScene1
        End Get
        Set(ByVal Value As Double)
            dblEstimatedTotalVestingAmtScene1 = Value
        End Set
    End Property

    ''' <summary>
    ''' Round rounds EstimatedAccumulatedBonusNonGuaranteedScene2, but not the
    ''' EstimatedAccumulatedBonusScene2 declared earlier.
    ''' </summary>
    Property EstimatedAccumulatedBonusNonGuaranteedScene2() As Double
        Get
            Return dblEstimatedAccumulatedBonusNonGuaranteedScene2
        End Get
        Set(ByVal Value As Double)
            dblEstimatedAccumulatedBonusNonGuaranteedScene2 = Value

        End Set
    End Property

    Property EstimatedAccumulatedBonusNonGuaranteedScene1() As Double
        Get
            Return dblEstimatedAccumulatedBonusNonGuaranteedScene1
        End Get
        Set(ByVal Value As Double)
            dblEstimatedAccumulatedBonusNonGuaranteedScene1 = Value

        End Set
    End Property
    ''' <summary>
    ''' Round rounds AccumulatedGuaranteedAdditionScene2.
    ''' AccumulatedGuaranteedAdditionEstimatedBonusesScene2 is a different field that Round also
    ''' rounds.
    ''' </summary>
    Property AccumulatedGuaranteedAdditionScene2() As Double
        Get
            Return dblAccumulatedGuaranteedAdditionScene2
        End Get
        Set(ByVal Value As Double)
            dblAccumulatedGuaranteedAdditionScene2 = Value
        End Set
    End Property

    Property AccumulatedGuaranteedAdditionScene1() As Double
        Get
            Return dblAccumulatedGuaranteedAdditionScene1
        End Get
        Set(ByVal Value As Double)
            dblAccumulatedGuaranteedAdditionScene1 = Value
        End Set
    End Property

    ''' <summary>
    ''' Year is a Short. Assigning an Integer here narrows it, which throws once the value is above
    ''' 32767.
    ''' </summary>
    Property Year() As Short
        Get
            Return intYear
        End Get
        Set(ByVal Value As Short)
            intYear = Value
        End Set
    End Property

    ''' <summary>
    ''' Age is a Short stored apart from currentAge. Setting one leaves the other at its old value.
    ''' </summary>
    Property Age() As Short
        Get
            Return intAge
        End Get
        Set(ByVal Value As Short)
            ' Age reads 0 until it is set, because the Short field starts at 0.
            intAge = Value
        End Set
    End Property

    Property ABRPremium() As Double
        Get
            Return dblABRPremium
        End Get
        Set(ByVal Value As Double)
            dblABRPremium = Value
        End Set
    End Property

    ''' <summary>
    ''' ProductCode stores Nothing or an empty string as given, and does not trim or change the case
    ''' of the value.
    ''' </summary>
    Property ProductCode() As String
        Get
            Return strproductCode
        End Get
        Set(ByVal Value As String)
            strproductCode = Value
        End Set
    End Property

    ''' <summary>
    ''' AnnualPremium is independent of AnnualPremium_US, AnnualPremiumWithTax and
    ''' annualisedPremium_Scene1/2, and it is not rounded.
    ''' </summary>
    Property AnnualPremium() As Double
        Get
            Return dblAnnualPremium
        End Get
        Set(ByVal Value As Double)
            dblAnnualPremium = Value
        End Set
    End Property

    Property BasePremium() As Double
        Get
            Return dblBasePremium
        End Get
        Set(ByVal Value As Double)
            dblBasePremium = Value
        End Set
    End Property

    Property ADBRPremium() As Double
        Get
            Return dblADBRPremium
        End Get
        Set(ByVal Value As Double)
            dblADBRPremium = Value
        End Set
    End Property


    ''' <summary>
    ''' NoADBRPremium is independent of ADBRPremium. Setting one leaves the other at its previous
    ''' value.
    ''' </summary>
    Property NoADBRPremium() As Double
        Get
            Return dblNoADBRPremium
        End Get
        Set(ByVal Value As Double)
            dblNoADBRPremium = Value
        End Set
    End Property

    Property CIRPremium() As Double
        Get
            Return dblCIRPremium
        End Get
        Set(ByVal Value As Double)
            dblCIRPremium = Value
        End Set
    End Property

    Property WOPPremium() As Double
        Get
            Return dblWOPPremium
        End Get
        Set(ByVal Value As Double)
            dblWOPPremium = Value
        End Set
    End Property

    ''' <summary>
    ''' TotalPremium is read back exactly as set. It does not recompute from BasePremium and the
    ''' rider premiums.
    ''' </summary>
    Property TotalPremium() As Double
        Get
            Return dblTotalPremium
        End Get
        Set(ByVal Value As Double)
            dblTotalPremium = Value
        End Set
    End Property
    Property TotalFirstPremium() As Double
        Get
            Return dblTotalFirstPremium
        End Get
        Set(ByVal Value As Double)
            dblTotalFirstPremium = Value
        End Set
    End Property
    ''' <summary>
    ''' AnnualPremiumWithTax is stored, not derived. Changing ServiceTax afterwards leaves it
    ''' unchanged.
    ''' </summary>
    Property AnnualPremiumWithTax() As Double
        Get
            Return dblAnnualPremiumWithTax
        End Get
        Set(ByVal Value As Double)
            dblAnnualPremiumWithTax = Value
        End Set
    End Property
    ''' <summary>
    ''' ServiceTax is one of the two addends in TotalTax. The property named ST is separate and is
    ''' not part of that sum.
    ''' </summary>
    Property ServiceTax() As Double
        Get
            Return dblServiceTax
        End Get
        Set(ByVal Value As Double)
            dblServiceTax = Value

        End Set
    End Property

    ''' <summary>
    ''' SwatchBharat is stored but not added into TotalTax.
    ''' </summary>
    Property SwatchBharat() As Double
        Get
            Return dblSwatchBharat
        End Get
        Set(ByVal Value As Double)
            dblSwatchBharat = Value
        End Set
    End Property
    Property SwatchBharat_US() As Double
        Get
            Return dblSwatchBharat_US
        End Get
        Set(ByVal Value As Double)
            dblSwatchBharat_US = Value
        End Set
    End Property
    Property EducationCess() As Double
        Get
            Return dblEducationCess
        End Get
        Set(ByVal Value As Double)
            dblEducationCess = Value
        End Set
    End Property

    ''' <summary>
    ''' DeathBenefit keeps its fractions through both Round and RoundGSIP.
    ''' </summary>
    Property DeathBenefit() As Double
        Get
            Return dblDeathBenefit
        End Get
        Set(ByVal Value As Double)
            dblDeathBenefit = Value
        End Set
    End Property


    ''' <summary>
    ''' TotalTax is computed on every read and never stored, so it follows later changes to
    ''' ServiceTax or EducationCess. Example: 1800 + 36 = 1836. SwatchBharat and the _US amounts are
    ''' not part of this sum. Round does not round either input, so the total can carry fractions.
    ''' </summary>
    ReadOnly Property TotalTax() As Double
        Get
            ' The getter goes through the properties, which return their fields directly. If
            ' either input is NaN, or they are opposite infinities, the sum is NaN.
            Return ServiceTax + EducationCess
        End Get
    End Property

    Property GuaranteeAddition() As Double
        Get
            Return dblGuaranteeAddition
        End Get
        Set(ByVal Value As Double)
            dblGuaranteeAddition = Value
        End Set
    End Property

    ''' <summary>
    ''' The _US properties are independent of their counterparts without the suffix. Nothing in this
    ''' class copies or derives one from the other.
    ''' </summary>
    Property AnnualPremium_US() As Double
        Get
            Return dblAnnualPremium_US
        End Get
        Set(ByVal Value As Double)
            dblAnnualPremium_US = Value
        End Set
    End Property
    Property BasePremium_US() As Double
        Get
            Return dblBasePremium_US
        End Get
        Set(ByVal Value As Double)
            dblBasePremium_US = Value
        End Set
    End Property
    Property ADBRPremium_US() As Double
        Get
            Return dblADBRPremium_US
        End Get
        Set(ByVal Value As Double)
            dblADBRPremium_US = Value
        End Set
    End Property

    Property TotalPremium_US() As Double
        Get
            Return dblTotalPremium_US
        End Get
        Set(ByVal Value As Double)
            dblTotalPremium_US = Value
        End Set
    End Property
    ''' <summary>
    ''' ServiceTax_US and EducationCess_US have no combined total in this class, unlike TotalTax for
    ''' the values without the suffix.
    ''' </summary>
    Property ServiceTax_US() As Double
        Get
            Return dblServiceTax_US
        End Get
        Set(ByVal Value As Double)
            dblServiceTax_US = Value
        End Set
    End Property
    Property EducationCess_US() As Double
        Get
            Return dblEducationCess_US
        End Get
        Set(ByVal Value As Double)
            dblEducationCess_US = Value
        End Set
    End Property
    Property DeathBenefit_US() As Double
        Get
            Return dblDeathBenefit_US
        End Get
        Set(ByVal Value As Double)
            dblDeathBenefit_US = Value
        End Set
    End Property
    ''' <summary>
    ''' ADBRSA_US is stored apart from ADBRSA, and neither is rounded.
    ''' </summary>
    Property ADBRSA_US() As Double
        Get
            Return dblADBRSA_US
        End Get
        Set(ByVal Value As Double)
            dblADBRSA_US = Value
        End Set
    End Property
    Property ADBRSA() As Double
        Get
            Return dblADBRSA
        End Get
        Set(ByVal Value As Double)
            dblADBRSA = Value
        End Set
    End Property
    ''' <summary>
    ''' PolicyIFend is not computed from PolicyIFstarts and DeathNumbers. All three are set by the
    ''' caller.
    ''' </summary>
    Property PolicyIFstarts() As Double
        Get
            Return dblPolicyIFstarts
        End Get
        Set(ByVal Value As Double)
            dblPolicyIFstarts = Value
        End Set
    End Property
    Property ExpQ_PC() As Double
        Get
            Return dblExpQ_PC
        End Get
        Set(ByVal Value As Double)
            dblExpQ_PC = Value
        End Set
    End Property
    Property DeathRate() As Double
        Get
            Return dblDeathRate
        End Get
        Set(ByVal Value As Double)
            dblDeathRate = Value
        End Set
    End Property
    Property DeathNumbers() As Double
        Get
            Return dblDeathNumbers
        End Get
        Set(ByVal Value As Double)
            dblDeathNumbers = Value
        End Set
    End Property
    Property PolicyIFend() As Double
        Get
            Return dblPolicyIFend
        End Get
        Set(ByVal Value As Double)
            dblPolicyIFend = Value
        End Set
    End Property
    ''' <summary>
    ''' Each set of Accumulated_Deaths replaces the stored value. This setter names its parameter
    ''' value in lower case; VB names are not case sensitive, so this has no effect.
    ''' </summary>
    Property Accumulated_Deaths() As Double
        Get
            Return dblAccumulated_Deaths
        End Get
        Set(ByVal value As Double)
            dblAccumulated_Deaths = value
        End Set
    End Property
    Property PremiumIncome() As Double
        Get
            Return dblPremiumIncome
        End Get
        Set(ByVal Value As Double)
            dblPremiumIncome = Value
        End Set
    End Property
    Property InitialFixedExp() As Double
        Get
            Return dblInitialFixedExp
        End Get
        Set(ByVal Value As Double)
            dblInitialFixedExp = Value
        End Set
    End Property
    Property InitialPremRelatedExp() As Double
        Get
            Return dblInitialPremRelatedExp
        End Get
        Set(ByVal Value As Double)
            dblInitialPremRelatedExp = Value
        End Set
    End Property
    Property Inflation() As Double
        Get
            Return dblInflation
        End Get
        Set(ByVal Value As Double)
            dblInflation = Value
        End Set
    End Property
    Property RenewalFixedExp() As Double
        Get
            Return dblRenewalFixedExp
        End Get
        Set(ByVal Value As Double)
            dblRenewalFixedExp = Value
        End Set
    End Property
    Property Commission() As Double
        Get
            Return dblCommission
        End Get
        Set(ByVal Value As Double)
            dblCommission = Value
        End Set
    End Property
    ''' <summary>
    ''' TotExpAndCommission is stored, not summed from the expense and Commission properties.
    ''' </summary>
    Property TotExpAndCommission() As Double
        Get
            Return dblTotExpAndCommission
        End Get
        Set(ByVal Value As Double)
            dblTotExpAndCommission = Value
        End Set
    End Property
    ''' <summary>
    ''' ASBeforeGrowth, ASAfterGrowth and ASPPAfterGrowth are three independent values. No growth is
    ''' applied here.
    ''' </summary>
    Property ASBeforeGrowth() As Double
        Get
            Return dblASBeforeGrowth
        End Get
        Set(ByVal Value As Double)
            dblASBeforeGrowth = Value
        End Set
    End Property
    Property MonthlyFER() As Double
        Get
            Return dblMonthlyFER
        End Get
        Set(ByVal Value As Double)
            dblMonthlyFER = Value
        End Set
    End Property
    Property ASAfterGrowth() As Double
        Get
            Return dblASAfterGrowth
        End Get
        Set(ByVal Value As Double)
            dblASAfterGrowth = Value
        End Set
    End Property
    Property ASPPAfterGrowth() As Double
        Get
            Return dblASPPAfterGrowth
        End Get
        Set(ByVal Value As Double)
            dblASPPAfterGrowth = Value
        End Set
    End Property
    Property DeathOutgo() As Double
        Get
            Return dblDeathOutgo
        End Get
        Set(ByVal Value As Double)
            dblDeathOutgo = Value
        End Set
    End Property
    Property ASAfterExitsBeforeSHtransfer() As Double
        Get
            Return dblASAfterExitsBeforeSHtransfer
        End Get
        Set(ByVal Value As Double)
            dblASAfterExitsBeforeSHtransfer = Value
        End Set
    End Property
    ''' <summary>
    ''' ReversionaryBonus is unrelated to EstimatedPVReversionaryBonus1/2, which Round rounds.
    ''' </summary>
    Property ReversionaryBonus() As Double
        Get
            Return dblReversionaryBonus
        End Get
        Set(ByVal Value As Double)
            dblReversionaryBonus = Value
        End Set
    End Property
    Property VestedBonusAtStart() As Double
        Get
            Return dblVestedBonusAtStart
        End Get
        Set(ByVal Value As Double)
            dblVestedBonusAtStart = Value
        End Set
    End Property
    Property ABARCostofBonus() As Double
        Get
            Return dblABARCostofBonus
        End Get
        Set(ByVal Value As Double)
            dblABARCostofBonus = Value
        End Set
    End Property
    Property CostofBonusPP() As Double
        Get
            Return dblCostofBonusPP
        End Get
        Set(ByVal Value As Double)
            dblCostofBonusPP = Value
        End Set
    End Property
    Property SHTransferPP() As Double
        Get
            Return dblSHTransferPP
        End Get
        Set(ByVal Value As Double)
            dblSHTransferPP = Value
        End Set
    End Property
    Property TaxReversionaryBonus() As Double
        Get
            Return dblTaxReversionaryBonus
        End Get
        Set(ByVal Value As Double)
            dblTaxReversionaryBonus = Value
        End Set
    End Property
    Property ASAfterRevBonus() As Double
        Get
            Return dblASAfterRevBonus
        End Get
        Set(ByVal Value As Double)
            dblASAfterRevBonus = Value
        End Set
    End Property
    Property SurplusASOutgo() As Double
        Get
            Return dblSurplusASOutgo
        End Get
        Set(ByVal Value As Double)
            dblSurplusASOutgo = Value
        End Set
    End Property
    Property ABARSumAss() As Double
        Get
            Return dblABARSumAss
        End Get
        Set(ByVal Value As Double)
            dblABARSumAss = Value
        End Set
    End Property
    Property ABAREx() As Double
        Get
            Return dblABAREx
        End Get
        Set(ByVal Value As Double)
            dblABAREx = Value
        End Set
    End Property
    Property ReserveELCComponent() As Double
        Get
            Return dblReserveELCComponent
        End Get
        Set(ByVal Value As Double)
            dblReserveELCComponent = Value
        End Set
    End Property
    Property SurplusAfterReserveELCComponent() As Double
        Get
            Return dblSurplusAfterReserveELCComponent
        End Get
        Set(ByVal Value As Double)
            dblSurplusAfterReserveELCComponent = Value
        End Set
    End Property
    ''' <summary>
    ''' Tax is a stored property and is distinct from the computed TotalTax and from
    ''' TaxReversionaryBonus.
    ''' </summary>
    Property Tax() As Double
        Get
            Return dblTax
        End Get
        Set(ByVal Value As Double)
            dblTax = Value
        End Set
    End Property
    Property SurplusAfterTax() As Double
        Get
            Return dblSurplusAfterTax
        End Get
        Set(ByVal Value As Double)
            dblSurplusAfterTax = Value
        End Set
    End Property
    Property PHShareTerminalBonusPP() As Double
        Get
            Return dblPHShareTerminalBonusPP
        End Get
        Set(ByVal Value As Double)
            dblPHShareTerminalBonusPP = Value
        End Set
    End Property
    Property SHTransferTerminalBonus() As Double
        Get
            Return dblSHTransferTerminalBonus
        End Get
        Set(ByVal Value As Double)
            dblSHTransferTerminalBonus = Value
        End Set
    End Property
    ''' <summary>
    ''' AsAtEnd and AsAtEndPP are not derived from the surplus or bonus values above. Each is set
    ''' directly.
    ''' </summary>
    Property AsAtEnd() As Double
        Get
            Return dblAsAtEnd
        End Get
        Set(ByVal Value As Double)
            dblAsAtEnd = Value
        End Set
    End Property
    Property AsAtEndPP() As Double
        Get
            Return dblAsAtEndPP
        End Get
        Set(ByVal Value As Double)
            dblAsAtEndPP = Value
        End Set
    End Property
    Property TerminalBonus() As Double
        Get
            Return dblTerminalBonus
        End Get
        Set(ByVal Value As Double)
            dblTerminalBonus = Value
        End Set
    End Property

    ''' <summary>
    ''' PremiumAllocCharge has no link to premiumAllocationCharge_Scene1/2.
    ''' </summary>
    Property PremiumAllocCharge() As Double
        Get
            Return dblPremiumAllocCharge
        End Get
        Set(ByVal Value As Double)
            dblPremiumAllocCharge = Value
        End Set
    End Property

    ''' <summary>
    ''' Renewalcharge and RenewalFixedExp are separate fields.
    ''' </summary>
    Property Renewalcharge() As Double
        Get
            Return dblRenewalcharge
        End Get
        Set(ByVal Value As Double)
            dblRenewalcharge = Value
        End Set
    End Property

    ''' <summary>
    ''' The properties ending in 6 and 10 come in pairs with separate fields. Only the pairs listed
    ''' in RoundGSIP are ever rounded by this class. EstFundValue, EstRegularAdditions, account
    ''' values and interest stay at full precision.
    ''' </summary>
    Property Fundbeforegrowth6() As Double
        Get
            Return dblFundbeforegrowth6
        End Get
        Set(ByVal Value As Double)
            dblFundbeforegrowth6 = Value
        End Set
    End Property

    Property Fundbeforegrowth10() As Double
        Get
            Return dblFundbeforegrowth10
        End Get
        Set(ByVal Value As Double)
            dblFundbeforegrowth10 = Value
        End Set
    End Property

    ''' <summary>
    ''' Mortalitycharge6 and Mortalitycharge10 keep full precision. They are unrelated to
    ''' mortalityCharge_Scene1/2.
    ''' </summary>
    Property Mortalitycharge6() As Double
        Get
            Return dblMortalitycharge6
        End Get
        Set(ByVal Value As Double)
            dblMortalitycharge6 = Value
        End Set
    End Property

    Property Mortalitycharge10() As Double
        Get
            Return dblMortalitycharge10
        End Get
        Set(ByVal Value As Double)
            dblMortalitycharge10 = Value
        End Set
    End Property

    Property Residualcharge6() As Double
        Get
            Return dblResidualcharge6
        End Get
        Set(ByVal Value As Double)
            dblResidualcharge6 = Value
        End Set
    End Property

    Property Residualcharge10() As Double
        Get
            Return dblResidualcharge10
        End Get
        Set(ByVal Value As Double)
            dblResidualcharge10 = Value
        End Set
    End Property

    Property ReserveCharge6() As Double
        Get
            Return dblReserveCharge6
        End Get
        Set(ByVal Value As Double)
            dblReserveCharge6 = Value
        End Set
    End Property

    Property ReserveCharge10() As Double
        Get
            Return dblReserveCharge10
        End Get
        Set(ByVal Value As Double)
            dblReserveCharge10 = Value
        End Set
    End Property

    Property FundReserve6() As Double
        Get
            Return dblFundReserve6
        End Get
        Set(ByVal Value As Double)
            dblFundReserve6 = Value
        End Set
    End Property

    Property FundReserve10() As Double
        Get
            Return dblFundReserve10
        End Get
        Set(ByVal Value As Double)
            dblFundReserve10 = Value
        End Set
    End Property

    ''' <summary>
    ''' EstFundValue6/10 are not in the RoundGSIP list, so a fund value such as 10432.75 keeps its
    ''' fraction.
    ''' </summary>
    Property EstFundValue6() As Double
        Get
            Return dblEstFundValue6
        End Get
        Set(ByVal Value As Double)
            dblEstFundValue6 = Value
        End Set
    End Property

    Property EstFundValue10() As Double
        Get
            Return dblEstFundValue10
        End Get
        Set(ByVal Value As Double)
            dblEstFundValue10 = Value
        End Set
    End Property

    Property EstRegularAdditions6() As Double
        Get
            Return dblEstRegularAdditions6
        End Get
        Set(ByVal Value As Double)
            dblEstRegularAdditions6 = Value
        End Set
    End Property

    Property EstRegularAdditions10() As Double
        Get
            Return dblEstRegularAdditions10
        End Get
        Set(ByVal Value As Double)
            dblEstRegularAdditions10 = Value
        End Set
    End Property

    ''' <summary>
    ''' RoundGSIP rounds EstMaturityAddition6 and EstMaturityAddition10.
    ''' </summary>
    Property EstMaturityAddition6() As Double
        Get
            Return dblEstMaturityAddition6
        End Get
        Set(ByVal Value As Double)
            dblEstMaturityAddition6 = Value
        End Set
    End Property

    Property EstMaturityAddition10() As Double
        Get
            Return dblEstMaturityAddition10
        End Get
        Set(ByVal Value As Double)
            dblEstMaturityAddition10 = Value
        End Set
    End Property

    Property EstSurrenderValue6() As Double
        Get
            Return dblEstSurrenderValue6
        End Get
        Set(ByVal Value As Double)
            dblEstSurrenderValue6 = Value
        End Set
    End Property

    Property EstSurrenderValue10() As Double
        Get
            Return dblEstSurrenderValue10
        End Get
        Set(ByVal Value As Double)
            dblEstSurrenderValue10 = Value
        End Set
    End Property

    ''' <summary>
    ''' RoundGSIP rounds EstLoanAvailable6/10. EstLoanAvailable without a suffix is a separate field
    ''' that neither method rounds.
    ''' </summary>
    Property EstLoanAvailable6() As Double
        Get
            Return dblEstLoanAvailable6
        End Get
        Set(ByVal Value As Double)
            dblEstLoanAvailable6 = Value
        End Set
    End Property

    Property EstLoanAvailable10() As Double
        Get
            Return dblEstLoanAvailable10
        End Get
        Set(ByVal Value As Double)
            dblEstLoanAvailable10 = Value
        End Set
    End Property

    ''' <summary>
    ''' RoundGSIP rounds DeathBenefit6/10. Round does not touch them.
    ''' </summary>
    Property DeathBenefit6() As Double
        Get
            Return dblDeathBenefit6
        End Get
        Set(ByVal Value As Double)
            dblDeathBenefit6 = Value
        End Set
    End Property

    Property DeathBenefit10() As Double
        Get
            Return dblDeathBenefit10
        End Get
        Set(ByVal Value As Double)
            dblDeathBenefit10 = Value
        End Set
    End Property

    ''' <summary>
    ''' AccountValueatEndofyear6 is set directly. OpeningAccountValue6 and Totalinterest6 are not
    ''' added up to produce it.
    ''' </summary>
    Property AccountValueatEndofyear6() As Double
        Get
            Return dblAccountValueatEndofyear6
        End Get
        Set(ByVal Value As Double)
            dblAccountValueatEndofyear6 = Value
        End Set
    End Property

    Property AccountValueatEndofyear10() As Double
        Get
            Return dblAccountValueatEndofyear10
        End Get
        Set(ByVal Value As Double)
            dblAccountValueatEndofyear10 = Value
        End Set
    End Property

    Property Totalinterest6() As Double
        Get
            Return dblTotalinterest6
        End Get
        Set(ByVal Value As Double)
            dblTotalinterest6 = Value
        End Set
    End Property

    Property Totalinterest10() As Double
        Get
            Return dblTotalinterest10
        End Get
        Set(ByVal Value As Double)
            dblTotalinterest10 = Value
        End Set
    End Property

    Property Annualinterest6() As Double
        Get
            Return dblAnnualinterest6
        End Get
        Set(ByVal Value As Double)
            dblAnnualinterest6 = Value
        End Set
    End Property

    Property Annualinterest10() As Double
        Get
            Return dblAnnualinterest10
        End Get
        Set(ByVal Value As Double)
            dblAnnualinterest10 = Value
        End Set
    End Property

    Property Guaranteeinterest6() As Double
        Get
            Return dblGuaranteeinterest6
        End Get
        Set(ByVal Value As Double)
            dblGuaranteeinterest6 = Value
        End Set
    End Property

    Property Guaranteeinterest10() As Double
        Get
            Return dblGuaranteeinterest10
        End Get
        Set(ByVal Value As Double)
            dblGuaranteeinterest10 = Value
        End Set
    End Property

    Property OpeningAccountValue6() As Double
        Get
            Return dblOpeningAccountValue6
        End Get
        Set(ByVal Value As Double)
            dblOpeningAccountValue6 = Value
        End Set
    End Property

    Property OpeningAccountValue10() As Double
        Get
            Return dblOpeningAccountValue10
        End Get
        Set(ByVal Value As Double)
            dblOpeningAccountValue10 = Value
        End Set
    End Property

    ''' <summary>
    ''' ExpenceComponenet, RiskComponent, CommisionComponent and ST are not summed into
    ''' TotalDiduction. Each of the five is set on its own.
    ''' </summary>
    Property ExpenceComponenet() As Double
        Get
            Return dblExpenceComponenet
        End Get
        Set(ByVal Value As Double)
            dblExpenceComponenet = Value
        End Set
    End Property

    Property RiskComponent() As Double
        Get
            Return dblRiskComponent
        End Get
        Set(ByVal Value As Double)
            dblRiskComponent = Value
        End Set
    End Property

    Property CommisionComponent() As Double
        Get
            Return dblCommisionComponent
        End Get
        Set(ByVal Value As Double)
            dblCommisionComponent = Value
        End Set
    End Property

    ''' <summary>
    ''' ST simply stores and returns dblST, with no link to ServiceTax or ServiceTax_US.
    ''' </summary>
    Property ST() As Double
        Get
            Return dblST
        End Get
        Set(ByVal Value As Double)
            dblST = Value
        End Set
    End Property

    Property TotalDiduction() As Double
        Get
            Return dblTotalDiduction
        End Get
        Set(ByVal Value As Double)
            dblTotalDiduction = Value
        End Set
    End Property

    Property GuaranteedAdditions() As Double
        Get
            Return dblGuaranteedAdditions
        End Get
        Set(ByVal Value As Double)
            dblGuaranteedAdditions = Value
        End Set
    End Property

    ''' <summary>
    ''' NonGuaranteedSurrenderValue1/2 keep their fractions through both rounding methods.
    ''' </summary>
    Property NonGuaranteedSurrenderValue1() As Double
        Get
            Return dblNonGuaranteedSurrenderValue1
        End Get
        Set(ByVal Value As Double)
            dblNonGuaranteedSurrenderValue1 = Value
        End Set
    End Property

    Property NonGuaranteedSurrenderValue2() As Double
        Get
            Return dblNonGuaranteedSurrenderValue2
        End Get
        Set(ByVal Value As Double)
            dblNonGuaranteedSurrenderValue2 = Value
        End Set
    End Property

    ''' <summary>
    ''' GuaranteedSurrenderValue1 is not rounded. Its twin GuaranteedSurrenderValue2 is declared at
    ''' the end of the class.
    ''' </summary>
    Property GuaranteedSurrenderValue1() As Double
        Get
            Return dblGuaranteedSurrenderValue1
        End Get
        Set(ByVal Value As Double)
            dblGuaranteedSurrenderValue1 = Value
        End Set
    End Property

    ''' <summary>
    ''' BenefitSummary_TotalGuaranteedCashBenefit_Scene1 stores into
    ''' dblTotalGuaranteedCashBenefit_Scene1, without the prefix. The prefixed property is the only
    ''' accessor for that field.
    ''' </summary>
    Property BenefitSummary_TotalGuaranteedCashBenefit_Scene1() As Double
        Get
            Return dblTotalGuaranteedCashBenefit_Scene1
        End Get
        Set(ByVal Value As Double)
            dblTotalGuaranteedCashBenefit_Scene1 = Value
        End Set
    End Property

    Property BenefitSummary_TotalGuaranteedCashBenefit_Scene2() As Double
        Get
            Return dblTotalGuaranteedCashBenefit_Scene2
        End Get
        Set(ByVal Value As Double)
            dblTotalGuaranteedCashBenefit_Scene2 = Value
        End Set
    End Property

    ''' <summary>
    ''' Unlike its neighbours, this field keeps the BenefitSummary_ prefix. It is separate storage
    ''' from EstimatedAccumulatedReversionaryBonus_Scene1.
    ''' </summary>
    Property BenefitSummary_EstimatedAccumulatedReversionaryBonus_Scene1() As Double
        Get
            Return dblBenefitSummary_EstimatedAccumulatedReversionaryBonus_Scene1
        End Get
        Set(ByVal Value As Double)
            dblBenefitSummary_EstimatedAccumulatedReversionaryBonus_Scene1 = Value
        End Set
    End Property

    Property BenefitSummary_EstimatedAccumulatedReversionaryBonus_Scene2() As Double
        Get
            Return dblBenefitSummary_EstimatedAccumulatedReversionaryBonus_Scene2
        End Get
        Set(ByVal Value As Double)
            dblBenefitSummary_EstimatedAccumulatedReversionaryBonus_Scene2 = Value
        End Set
    End Property

    ''' <summary>
    ''' BenefitSummary_TerminalBonus_Scene1 stores into dblTerminalBonus_Scene1. That field is
    ''' distinct from dblTerminalBonus (behind TerminalBonus) and from
    ''' EstimatedTerminalBonus_Scene1.
    ''' </summary>
    Property BenefitSummary_TerminalBonus_Scene1() As Double
        Get
            Return dblTerminalBonus_Scene1
        End Get
        Set(ByVal Value As Double)
            dblTerminalBonus_Scene1 = Value
        End Set
    End Property

    Property BenefitSummary_TerminalBonus_Scene2() As Double
        Get
            Return dblTerminalBonus_Scene2
        End Get
        Set(ByVal Value As Double)
            dblTerminalBonus_Scene2 = Value
        End Set
    End Property

    ''' <summary>
    ''' BenefitSummary_GuaranteedAddition_Scene1 stores into dblGuaranteedAddition_Scene1. It is
    ''' unrelated to GuaranteeAddition and GuaranteedAdditions, which have fields of their own.
    ''' </summary>
    Property BenefitSummary_GuaranteedAddition_Scene1() As Double
        Get
            Return dblGuaranteedAddition_Scene1
        End Get
        Set(ByVal Value As Double)
            dblGuaranteedAddition_Scene1 = Value
        End Set
    End Property

    Property BenefitSummary_GuaranteedAddition_Scene2() As Double
        Get
            Return dblGuaranteedAddition_Scene2
        End Get
        Set(ByVal Value As Double)
            dblGuaranteedAddition_Scene2 = Value
        End Set
    End Property

    ''' <summary>
    ''' BenefitSummary_TotalMaturityBenefit_Scene1 stores into dblTotalMaturityBenefit_Scene1. See
    ''' TotalMaturityBenefit1 for the other maturity totals that are kept apart.
    ''' </summary>
    Property BenefitSummary_TotalMaturityBenefit_Scene1() As Double
        Get
            Return dblTotalMaturityBenefit_Scene1
        End Get
        Set(ByVal Value As Double)
            dblTotalMaturityBenefit_Scene1 = Value
        End Set
    End Property

    Property BenefitSummary_TotalMaturityBenefit_Scene2() As Double
        Get
            Return dblTotalMaturityBenefit_Scene2
        End Get
        Set(ByVal Value As Double)
            dblTotalMaturityBenefit_Scene2 = Value
        End Set
    End Property

    ''' <summary>
    ''' GuaranteedMaturityBenefit is separate from GuaranteeMaturityBanefit and is not rounded.
    ''' </summary>
    Property GuaranteedMaturityBenefit() As Double
        Get
            Return dblGuaranteedMaturityBenefit
        End Get
        Set(ByVal Value As Double)
            dblGuaranteedMaturityBenefit = Value
        End Set
    End Property

    Property GuaranteedSurrenderValue() As Double
        Get
            Return dblGuaranteedSurrenderValue
        End Get
        Set(ByVal Value As Double)
            dblGuaranteedSurrenderValue = Value
        End Set
    End Property


    ''' <summary>
    ''' GuaranteedCashBenefit is independent of TotalGuaranteeCashBanefit and the BenefitSummary
    ''' cash benefit properties.
    ''' </summary>
    Property GuaranteedCashBenefit() As Double
        Get
            Return dblGuaranteedCashBenefit
        End Get
        Set(ByVal Value As Double)
            dblGuaranteedCashBenefit = Value
        End Set
    End Property

    Property EstimatedAccumulatedReversionaryBonus_Scene1() As Double
        Get
            Return dblEstimatedAccumulatedReversionaryBonus_Scene1
        End Get
        Set(ByVal Value As Double)
            dblEstimatedAccumulatedReversionaryBonus_Scene1 = Value
        End Set
    End Property

    ''' <summary>
    ''' EstimatedLoanAvailable_Scene1/2 are separate from EstimatedLoanAvailable1/2. Round rounds
    ''' only the latter pair, so these keep their fractions.
    ''' </summary>
    Property EstimatedLoanAvailable_Scene1() As Double
        Get
            Return dblEstimatedLoanAvailable_Scene1
        End Get
        Set(ByVal Value As Double)
            dblEstimatedLoanAvailable_Scene1 = Value
        End Set
    End Property

    Property EstimatedLoanAvailable_Scene2() As Double
        Get
            Return dblEstimatedLoanAvailable_Scene2
        End Get
        Set(ByVal Value As Double)
            dblEstimatedLoanAvailable_Scene2 = Value
        End Set
    End Property

    ''' <summary>
    ''' EstimatedTerminalBonus_Scene1/2 are separate from EstimatedTerminalBonus1/2. Only the 1/2
    ''' pair is rounded by Round.
    ''' </summary>
    Property EstimatedTerminalBonus_Scene1() As Double
        Get
            Return dblEstimatedTerminalBonus_Scene1
        End Get
        Set(ByVal Value As Double)
            dblEstimatedTerminalBonus_Scene1 = Value
        End Set
    End Property

    ''' <summary>
    ''' EstimatedDeathBenefit_Scene1 is separate from deathBenefit_Scene1, and neither is rounded.
    ''' </summary>
    Property EstimatedDeathBenefit_Scene1() As Double
        Get
            Return dblEstimatedDeathBenefit_Scene1
        End Get
        Set(ByVal Value As Double)
            dblEstimatedDeathBenefit_Scene1 = Value
        End Set
    End Property

    Property NonGuaranteedSurrenderValue_Scene1() As Double
        Get
            Return dblNonGuaranteedSurrenderValue_Scene1
        End Get
        Set(ByVal Value As Double)
            dblNonGuaranteedSurrenderValue_Scene1 = Value
        End Set
    End Property

    ''' <summary>
    ''' TopUp is stored as given and is not added into any premium total in this class.
    ''' </summary>
    Property TopUp() As Double
        Get
            Return dblTopUp
        End Get
        Set(ByVal Value As Double)
            dblTopUp = Value
        End Set
    End Property

    Property EstimatedAccumulatedReversionaryBonus_Scene2() As Double
        Get
            Return dblEstimatedAccumulatedReversionaryBonus_Scene2
        End Get
        Set(ByVal Value As Double)
            dblEstimatedAccumulatedReversionaryBonus_Scene2 = Value
        End Set
    End Property

    Property EstimatedTerminalBonus_Scene2() As Double
        Get
            Return dblEstimatedTerminalBonus_Scene2
        End Get
        Set(ByVal Value As Double)
            dblEstimatedTerminalBonus_Scene2 = Value
        End Set
    End Property

    Property EstimatedDeathBenefit_Scene2() As Double
        Get
            Return dblEstimatedDeathBenefit_Scene2
        End Get
        Set(ByVal Value As Double)
            dblEstimatedDeathBenefit_Scene2 = Value
        End Set
    End Property

    Property NonGuaranteedSurrenderValue_Scene2() As Double
        Get
            Return dblNonGuaranteedSurrenderValue_Scene2
        End Get
        Set(ByVal Value As Double)
            dblNonGuaranteedSurrenderValue_Scene2 = Value
        End Set
    End Property

    ''' <summary>
    ''' YieldScene1 and YieldScene2 are two of the six independent yield properties.
    ''' </summary>
    Property YieldScene1() As Double
        Get
            Return dblYieldScene1
        End Get
        Set(ByVal Value As Double)
            dblYieldScene1 = Value
        End Set
    End Property

    Property YieldScene2() As Double
        Get
            Return dblYieldScene2
        End Get
        Set(ByVal Value As Double)
            dblYieldScene2 = Value
        End Set
    End Property

    ''' <summary>
    ''' GuaranteedSurrenderValue2 pairs with GuaranteedSurrenderValue1, and neither is rounded.
    ''' </summary>
    Property GuaranteedSurrenderValue2() As Double
        Get
            Return dblGuaranteedSurrenderValue2
        End Get
        Set(ByVal Value As Double)
            dblGuaranteedSurrenderValue2 = Value
        End Set
    End Property
    '////////////////////////Traditional Output ///////////////////////////////////////////


    Public Sub Round()
        ' Round rewrites selected figures as whole numbers in place. Math.Round(Double) uses
        ' half-to-even rounding, so 1234.5 becomes 1234 while 1235.5 becomes 1236; a half does not
        ' always go up. NaN and infinities come back unchanged. Calling Round twice gives the same
        ' result as calling it once, because a whole number rounds to itself. Any figure later
        ' built from these fields uses the rounded values, so fractions lost here cannot be
        ' recovered. Fields not listed keep full precision, including DeathBenefit, TotalPremium,
        ' ServiceTax, EducationCess and every _Scene1/_Scene2 property.
        Try
            ' RoundGSIP also rounds BasePremium. Since rounding a whole number changes nothing,
            ' calling both methods in either order leaves the same BasePremium.
            BasePremium = Math.Round(BasePremium)
            ' Each rounded value is written back through its property setter, so the getter
            ' returns the whole number from then on. For example, 1234.49 becomes 1234.
            EstimatedTerminalBonus1 = Math.Round(EstimatedTerminalBonus1)
            EstimatedTerminalBonus2 = Math.Round(EstimatedTerminalBonus2)

            ' A negative input also rounds to the nearest whole number, with halves going to the
            ' even neighbour: -2.5 becomes -2.
            EstimatedPVReversionaryBonus1 = Math.Round(EstimatedPVReversionaryBonus1)
            EstimatedPVReversionaryBonus2 = Math.Round(EstimatedPVReversionaryBonus2)

            ' Round makes EstimatedGuaranteedSurrenderValue1/2 whole, while
            ' GuaranteedSurrenderValue1/2 keep their fractions.
            EstimatedGuaranteedSurrenderValue1 = Math.Round(EstimatedGuaranteedSurrenderValue1)
            EstimatedGuaranteedSurrenderValue2 = Math.Round(EstimatedGuaranteedSurrenderValue2)

            ' Round makes both EstimatedAccumulatedBonusNonGuaranteed fields whole, but
            ' EstimatedAccumulatedBonusScene1/2 keep their fractions.
            EstimatedAccumulatedBonusNonGuaranteedScene1 = Math.Round(EstimatedAccumulatedBonusNonGuaranteedScene1)
            EstimatedAccumulatedBonusNonGuaranteedScene2 = Math.Round(EstimatedAccumulatedBonusNonGuaranteedScene2)

            ' Round makes both AccumulatedGuaranteedAddition scene fields whole. A value of 0.5
            ' becomes 0.
            AccumulatedGuaranteedAdditionScene1 = Math.Round(AccumulatedGuaranteedAdditionScene1)
            AccumulatedGuaranteedAdditionScene2 = Math.Round(AccumulatedGuaranteedAdditionScene2)

            ' Only EstimatedLoanAvailable1/2 are rounded here. EstLoanAvailable and
            ' EstimatedLoanAvailable_Scene1/2 are left as they are.
            EstimatedLoanAvailable2 = Math.Round(EstimatedLoanAvailable2)

            ' EstimatedLoanAvailable1 is rounded after EstimatedLoanAvailable2. The order has no
            ' effect on the results, because no line reads a value that another line writes.
            EstimatedLoanAvailable1 = Math.Round(EstimatedLoanAvailable1)
            ' Round rounds both AccumulatedGuaranteedAdditionEstimatedBonuses fields, Scene2
            ' before Scene1 as in their declarations.
            AccumulatedGuaranteedAdditionEstimatedBonusesScene2 = Math.Round(AccumulatedGuaranteedAdditionEstimatedBonusesScene2)
            AccumulatedGuaranteedAdditionEstimatedBonusesScene1 = Math.Round(AccumulatedGuaranteedAdditionEstimatedBonusesScene1)


            ' The unsuffixed AdditionsEstimatedBonuses is rounded along with its 1 and 2 variants,
            ' so all three end up whole.
            AdditionsEstimatedBonuses = Math.Round(AdditionsEstimatedBonuses)
            ' For example, AdditionsEstimatedBonuses1 of 7.5 becomes 8 and 6.5 becomes 6.
            AdditionsEstimatedBonuses1 = Math.Round(AdditionsEstimatedBonuses1)
            AdditionsEstimatedBonuses2 = Math.Round(AdditionsEstimatedBonuses2)


            ' DeathBenefityear and its 1/2 variants are rounded. DeathBenefit, DeathBenefit6/10
            ' and the Scene death benefits are not touched by this method.
            DeathBenefityear = Math.Round(DeathBenefityear)
            ' DeathBenefityear1 and DeathBenefityear2 are rounded right after DeathBenefityear.
            ' None of the three reads another, so each rounds independently.
            DeathBenefityear1 = Math.Round(DeathBenefityear1)
            DeathBenefityear2 = Math.Round(DeathBenefityear2)

            ' GASurrenderValue1/2 are rounded, and so are EstimatedGuaranteedSurrenderValue1/2
            ' above. GuaranteedSurrenderValue, GuaranteedSurrenderValue1/2 and the NonGuaranteed
            ' surrender values keep their fractions.
            GASurrenderValue1 = Math.Round(GASurrenderValue1)
            ' GASurrenderValue2 is the last field Round writes before the method returns.
            GASurrenderValue2 = Math.Round(GASurrenderValue2)
        Catch ex As Exception
            ' An exception is passed on to the caller. Any field already assigned keeps its
            ' rounded value and any later field does not, so the object can be left partly
            ' rounded.
            Throw (ex)
        End Try

    End Sub

    Public Sub RoundGSIP()
        ' RoundGSIP rounds BasePremium and four 6/10 pairs: maturity addition, death benefit,
        ' surrender value and loan available. It uses the same half-to-even rule as Round, so 2.5
        ' becomes 2. It is independent of Round and neither method calls the other. Each one
        ' rounds only the fields it names.
        Try
            ' RoundGSIP rounds BasePremium first, with the same result Round would give for it.
            BasePremium = Math.Round(BasePremium)
            ' For example, an EstMaturityAddition6 of 1500.5 becomes 1500 and one of 1501.5
            ' becomes 1502.
            EstMaturityAddition6 = Math.Round(EstMaturityAddition6)
            EstMaturityAddition10 = Math.Round(EstMaturityAddition10)
            ' DeathBenefit6/10 are rounded here, but the unsuffixed DeathBenefit is not. A total
            ' that mixes these fields can therefore combine whole and fractional amounts.
            DeathBenefit6 = Math.Round(DeathBenefit6)
            DeathBenefit10 = Math.Round(DeathBenefit10)
            ' RoundGSIP makes EstSurrenderValue6/10 whole. The other surrender value properties
            ' are not in this method.
            EstSurrenderValue6 = Math.Round(EstSurrenderValue6)
            EstSurrenderValue10 = Math.Round(EstSurrenderValue10)
            ' The two EstLoanAvailable figures are the last fields RoundGSIP writes.
            EstLoanAvailable6 = Math.Round(EstLoanAvailable6)
            EstLoanAvailable10 = Math.Round(EstLoanAvailable10)
        Catch ex As Exception
            ' As in Round, the exception reaches the caller, and any fields assigned before it
            ' stay rounded.
            Throw (ex)
        End Try

    End Sub

End Class
