''' <summary>
''' Holds one set of illustration values and computes nothing. Every field is a scalar, so a table
''' that runs year by year needs one instance per row, or the caller must overwrite the fields for
''' each row. Each setter stores its value without checks, so negative, zero or NaN values pass
''' through unchanged. Fields have no initializers, so an unset Double reads as 0 and an unset
''' String as Nothing. A report cannot tell a value that was never set from a real zero.
''' </summary>
Public Class InputFiles
    '31.8.2009
    Private ValueF As Double
    ''' <summary>
    ''' NameF is reached only through F_Name, which pairs it with ValueF. As a String it reads
    ''' Nothing until set. VB's &amp; operator treats Nothing as empty text, but calling a String
    ''' method such as Trim on the unset value throws a NullReferenceException.
    ''' </summary>
    Private NameF As String
    'End
    'IR
    'Eureka for BBD
    Private YearIR As Double
    ''' <summary>
    ''' One IR row. Fields ending in 10 hold the 10% growth scenario, and the 6% counterparts start
    ''' below. The year, premium, allocation charge, amount for investment, policy admin charge and
    ''' commission have no 6 version. Both scenarios read these same values, so a change here
    ''' affects both.
    ''' </summary>
    Private AnnualPremiumIR As Double
    ''' <summary>
    ''' PremiumAllocationChargeIR, AnnualPremiumIR and AmountForInvestmentIR are stored
    ''' independently. Nothing here subtracts the charge from the premium. If a caller wants the
    ''' amount for investment to match, say, 50000 minus 2500 giving 47500, it must set all three
    ''' values itself.
    ''' </summary>
    Private PremiumAllocationChargeIR As Double
    Private AmountForInvestmentIR As Double
    Private MortalityCharge10IR As Double
    Private ServiceTax10IR As Double
    Private PolicyAdminChargeIR As Double
    ''' <summary>
    ''' FundBeforeFMC10IR, FMC10IR and FundValue10IR are three separate numbers. The fund value is
    ''' not computed as the fund before FMC less the FMC. Changing one through its property leaves
    ''' the other two as they were, so a row can disagree with itself.
    ''' </summary>
    Private FundBeforeFMC10IR As Double
    Private FMC10IR As Double
    Private GuaranteeCharge10IR As Double
    Private ATF10IR As Double
    Private FundValue10IR As Double
    ''' <summary>
    ''' SurrenderValue10IR and DeathBenefit10IR are kept apart from FundValue10IR. No getter falls
    ''' back to the fund value when one of them is unset, so an unset surrender or death value reads
    ''' as 0 even when the fund value is filled.
    ''' </summary>
    Private SurrenderValue10IR As Double
    Private DeathBenefit10IR As Double
    Private CommissionIR As Double

    ''' <summary>
    ''' 6% counterparts of the 10-suffixed IR fields above. Each scenario's mortality charge, tax,
    ''' fund and benefit values are kept separately, and nothing here keeps the two sets consistent.
    ''' </summary>
    Private MortalityCharge6IR As Double
    Private ServiceTax6IR As Double
    Private FundBeforeFMC6IR As Double
    Private FMC6IR As Double
    ''' <summary>
    ''' The Ir1 set has no guarantee or mortality charge field, only its other-charge pair. Values
    ''' in this IR block therefore have no slot in an Ir1 row, and the class maps nothing between
    ''' the two sets.
    ''' </summary>
    Private GuaranteeCharge6IR As Double
    Private ATF6IR As Double
    Private FundValue6IR As Double
    Private SurrenderValue6IR As Double
    Private DeathBenefit6IR As Double
    'CRW6 for AA
    Private strName As String
    ''' <summary>
    ''' strGender is reached through Gender. The class applies no case folding or trimming, so " M"
    ''' and "M" are stored and returned as two different values.
    ''' </summary>
    Private strGender As String
    Private strCashBenefitMode As String
    ''' <summary>
    ''' EarlyliquidityMonthly is exposed as ELMonthly, and para2MonthlyAnnual below is exposed as
    ''' Para2MA. The property names shorten the field names, so a text search for one name does not
    ''' find the other.
    ''' </summary>
    Private EarlyliquidityMonthly As Double
    Private para2MonthlyAnnual As Double
    Private whatYouPayAmt As Double
    ''' <summary>
    ''' cashbenefitAmt (CBAmt) and cashbenefitMonthYear (CBMonthYear) are both Doubles. A
    ''' month-or-year choice stored here has to be a number, and text such as a month name cannot be
    ''' kept in these fields.
    ''' </summary>
    Private cashbenefitAmt As Double
    Private cashbenefitMonthYear As Double
    ''' <summary>
    ''' BenefitAmtA10th through BenefitAmtD15th are four independent amounts, exposed as BAmtA10th,
    ''' BAmtB10th, BAmtC15th and BAmtD15th. The class neither adds nor compares them, so any total
    ''' shown beside them must be computed by the caller.
    ''' </summary>
    Private BenefitAmtA10th As Double
    Private BenefitAmtB10th As Double
    Private BenefitAmtC15th As Double
    Private BenefitAmtD15th As Double
    ''' <summary>
    ''' premiumsPayable is exposed as PPayable. It is separate from PremiumPayabletable_year1to5 and
    ''' from every annual premium field.
    ''' </summary>
    Private premiumsPayable As Double
    'BTS Inputs for AA

    Private PolicyYear As Double
    ''' <summary>
    ''' VB names are case-insensitive, so this field already holds the name age within the class.
    ''' Its property therefore cannot be called age and is named age_a instead, and any new member
    ''' spelled age or AGE would fail to compile.
    ''' </summary>
    Private Age As Double
    ''' <summary>
    ''' AnnualisedPremium is reached through aPremium. Other premium fields sit beside it:
    ''' Annualpremium, Annualpremium2, AnnualPremiumIR, AnnualPremiumCIR, AnnualPremiumPS,
    ''' AD_Ir1_AnnualPremium, AD_IvAnnualPremium and AD_PS1_AnuualPremium. None of them is filled
    ''' from another.
    ''' </summary>
    Private AnnualisedPremium As Double
    ''' <summary>
    ''' AnnualisedGuaranteedCashBenfit is reached through annualisedGuaranteedCB. It has no link to
    ''' cashbenefitAmt or AD_IvGuaranteedCashBenefit1.
    ''' </summary>
    Private AnnualisedGuaranteedCashBenfit As Double
    Private MaturityBenefit As Double
    ''' <summary>
    ''' DeathBenefit (deathB) is apart from AD_DeathBenefit, DeathBenefitPs and the scenario death
    ''' benefits of the IR, CIR, Iv and Ir1 sets. Because names ignore case, a new member spelled
    ''' deathbenefit would clash with this field.
    ''' </summary>
    Private DeathBenefit As Double
    Private DeathBenefitA As Double

    ''' <summary>
    ''' Image values stored as plain Doubles with no relation enforced between them.
    ''' </summary>
    Private img5yearAmt As Double
    Private imgAmount As Double
    ''' <summary>
    ''' imgCurrentage is exposed as imgAge, and imgMonthYear as imgMonthyr. Neither is tied to the
    ''' age or policy-year fields of the BTS set above.
    ''' </summary>
    Private imgCurrentage As Double
    Private imgMB10 As Double
    Private imgMonthYear As Double

    ''' <summary>
    ''' imgMB6, imgMB8 and imgMB4 are exposed as imgMB_6, imgMB_8 and imgMB_4. No ordering is kept
    ''' among the four imgMB values, so imgMB_4 may hold a larger number than imgMB_10 and both are
    ''' returned as set.
    ''' </summary>
    Private imgMB6 As Double
    Private imgMB8 As Double
    Private imgMB4 As Double
    Private MaturityBenefitA As Double

    'End
    Private AgeEBI As Double
    ''' <summary>
    ''' SpouseEBI is declared with no As clause, so it is an Object that starts as Nothing rather
    ''' than as a Double 0. EBI_Spouse is the only member that touches it.
    ''' </summary>
    Private SpouseEBI
    'End
    'CIR
    'CIR for Eureka

    Private PolicyYearCIR As Double
    Private AgeCIR As Double
    Private AnnualPremiumCIR As Double
    ''' <summary>
    ''' DeathBenefit6CIR and DeathBenefit10CIR are apart from IR_DeathBenefit6, IR_DeathBenefit10
    ''' and the Ir1 death benefits. A CIR row never picks up values set through those properties.
    ''' </summary>
    Private DeathBenefit6CIR As Double
    Private ATF6CIR As Double
    Private FundValue6CIR As Double
    ''' <summary>
    ''' AnnualIncome6CIR and AnnualIncome10CIR have no counterpart in the IR or Ir1 sets, which
    ''' carry no annual income field.
    ''' </summary>
    Private AnnualIncome6CIR As Double
    Private DeathBenefit10CIR As Double
    Private ATF10CIR As Double
    Private FundValue10CIR As Double
    Private AnnualIncome10CIR As Double
    'End
    'BI-PS-Ir

    Private Ad_EBI_Age As Double
    ''' <summary>
    ''' The other PS2 values sit in AD_ fields without PS2 in their names, but this field keeps PS2.
    ''' It is separate from AD_PS1_PremiumPaymentTerm, PremiumPaymentTermPS, PremiumPaymentTerm and
    ''' PremiumPaymentTerm2.
    ''' </summary>
    Private Ad_PS2_PremiumPaymentTerm As Double
    Private AD_DeathBenefit As Double
    Private AD_Term As Double
    ''' <summary>
    ''' AD_ModalPremium is held apart from every annual premium field, and no conversion by payment
    ''' mode happens here. A modal premium of 5000 paid monthly is not turned into an annual 60000,
    ''' so a caller that needs both values sets both.
    ''' </summary>
    Private AD_ModalPremium As Double
    ''' <summary>
    ''' The _2 fields are stored apart from their counterparts without the suffix. Nothing here
    ''' copies or sums between them.
    ''' </summary>
    Private AD_ServiceTax As Double
    Private AD_EduCess_2 As Double
    Private AD_EduCess As Double
    Private AD_ServiceTax_2 As Double
    ''' <summary>
    ''' AD_PremiumInstallment is not computed from AD_ModalPremium, AD_ServiceTax and AD_EduCess.
    ''' For a modal premium of 1000 with a tax of 100 and a cess of 2, nothing here produces 1102.
    ''' The installment reads 0 until the caller stores it.
    ''' </summary>
    Private AD_PremiumInstallment As Double
    Private AD_PremiumInstallment_2 As Double
    ''' <summary>
    ''' The guaranteed sum assured is kept once per scenario, so AD_GuaranteedSumAssuredScen10 and
    ''' AD_GuaranteedSumAssuredScen6 can differ. When only one is set, nothing copies it into the
    ''' other.
    ''' </summary>
    Private AD_GuaranteedSumAssuredScen10 As Double
    Private AD_GuaranteedSumAssuredScen6 As Double
    Private AD_AccumulatedReversionaryBonus10 As Double
    Private AD_AccumulatedReversionaryBonus6 As Double
    Private AD_GuaranteedMaturityBenefit6 As Double
    Private AD_GuaranteedMaturityBenefit10 As Double
    Private AD_EstimatedTerminalBonus10 As Double
    Private AD_EstimatedTerminalBonus6 As Double
    ''' <summary>
    ''' AD_EstimatedTotalMaturityBenefit10 is stored, not summed from the guaranteed maturity
    ''' benefit, the accumulated reversionary bonus and the terminal bonus for the same scenario. If
    ''' a caller changes any of those parts, the total keeps its old value until it is set again.
    ''' The 6% total behaves the same way.
    ''' </summary>
    Private AD_EstimatedTotalMaturityBenefit10 As Double
    Private AD_EstimatedTotalMaturityBenefit6 As Double

    'AD_BenefitIllustration6
    Private AD_IvPolicyYear As Double
    ''' <summary>
    ''' AD_IvPolicyYear is distinct from PolicyYear, PolicyYearCIR, YearIR and AD_Ir1_Year. An Iv
    ''' row and an Ir1 row for the same year each need the year set.
    ''' </summary>
    Private AD_IvAge As Double
    Private AD_IvAnnualPremium As Double
    ''' <summary>
    ''' The fields ending in 1 have no 10 or 6 twin. The estimated bonus, estimated death benefit
    ''' and non-guaranteed surrender value fields come in both 10 and 6 versions.
    ''' </summary>
    Private AD_IvGuaranteedCashBenefit1 As Double
    Private AD_IvMaturityBenefit1 As Double
    Private AD_IvGuaranteed_SV1 As Double
    Private AD_IvEstimatedPVReversionaryBonus10 As Double
    Private AD_IvEstimatedTerminalBonus10 As Double
    Private AD_IvEstimated_Death_Benefit10 As Double
    ''' <summary>
    ''' AD_IvNonGuaranteed_SV10 and AD_IvGuaranteed_SV1 are separate numbers. The class neither adds
    ''' them nor picks between them, so any combined surrender value is left to the caller.
    ''' </summary>
    Private AD_IvNonGuaranteed_SV10 As Double
    '6% Scenario
    Private AD_IvEstimatedPVReversionaryBonus6 As Double
    Private AD_IvEstimatedTerminalBonus6 As Double
    ''' <summary>
    ''' A String stored among the Double benefit fields. It is separate from strCashBenefitMode,
    ''' which backs S_CashBenefitMode.
    ''' </summary>
    Private AD_CashBenefitMode As String
    ''' <summary>
    ''' These two 6% fields are split from the other 6% fields by the AD_CashBenefitMode
    ''' declaration. Field order in a VB class does not affect how the properties read or write
    ''' them.
    ''' </summary>
    Private AD_IvEstimated_Death_Benefit6 As Double
    Private AD_IvNonGuaranteed_SV6 As Double
    'AD_ProfleSheet2
    Private Ad_PS1_AnnuityScene10 As Double
    ''' <summary>
    ''' The spelling AnuualPremium carries over to the property AD__PS1_AnuualPremium, so a text
    ''' search for AnnualPremium misses both the field and the property.
    ''' </summary>
    Private AD_PS1_AnuualPremium As Double
    ''' <summary>
    ''' Stored as a Double. ModeOfPaymentPS is a String, so a mode passed between the PS1 and PS-ATP
    ''' sets needs a conversion.
    ''' </summary>
    Private AD_PS1_ModeOfPayment As Double
    ''' <summary>
    ''' AD_PS1_Term and AD_PS1_PremiumPaymentTerm are stored with no check between them. A payment
    ''' term of 20 with a term of 15 is accepted and returned as given.
    ''' </summary>
    Private AD_PS1_Term As Double
    Private AD_PS1_PremiumPaymentTerm As Double
    ''' <summary>
    ''' AD_PS1_AssuredBenefit is not derived from AD_PS1_AssuredBenefitfactor. Changing the factor
    ''' through its property leaves the benefit as it was, so a caller must set both to keep them in
    ''' step.
    ''' </summary>
    Private AD_PS1_AssuredBenefitfactor As Double
    Private AD_PS1_AssuredBenefit As Double
    ''' <summary>
    ''' AD_PS1_VestingAge has no link to any age field or to AD_PS1_Term, and none of them is
    ''' checked against it.
    ''' </summary>
    Private AD_PS1_VestingAge As Double
    ''' <summary>
    ''' AD_PS1_Fund1 and AD_PS1_Fund2 are Doubles, while the ATP source and target funds in the
    ''' PS-ATP set are Strings. A fund known by text there has no place here unless it is given a
    ''' numeric form.
    ''' </summary>
    Private AD_PS1_Fund1 As Double
    Private AD_PS1_Fund2 As Double
    ''' <summary>
    ''' An Integer here, while SalesChannelPs in the PS-ATP set is a Double. Values moved between
    ''' the two properties change type.
    ''' </summary>
    Private AD_PS1_SalesChannel As Integer
    ''' <summary>
    ''' Only a 10 yield exists in this set, as in PS-ATP with Yield10Ps. No field holds a yield for
    ''' the 6% scenario.
    ''' </summary>
    Private AD_PS1_Yield10 As Double
    ''' <summary>
    ''' Gender is a Double in this set but a String in strGender. The two are separate fields and
    ''' hold different representations.
    ''' </summary>
    Private AD_EBI_Gender As Double

    ''' <summary>
    ''' Ir1 row. The year, age, annual premium, cumulative premium, allocation charge, amount for
    ''' investment and admin charge are shared by both scenarios. The 10-suffixed fields follow, and
    ''' their 6-suffixed counterparts start under the 6% comment. Commission has only one field.
    ''' </summary>
    Private AD_Ir1_Year As Double
    Private AD_Ir1_Age As Double
    Private AD_Ir1_AnnualPremium As Double
    ''' <summary>
    ''' AD_Ir1_CumulativeAnnualPremium is stored, not accumulated. For a premium of 10000 a year,
    ''' the caller sets 10000, 20000 and 30000 for years one to three. If it is left unset, every
    ''' row shows 0.
    ''' </summary>
    Private AD_Ir1_CumulativeAnnualPremium As Double
    Private AD_Ir1_PremiumAllocationCharge As Double
    Private AD_Ir1_AmountForInvestment As Double
    Private AD_Ir1_PolicyAdminCharge As Double
    ''' <summary>
    ''' Ir1 rows carry an other-charge value where IR rows carry separate mortality and guarantee
    ''' charges. Values copied between the two sets need mapping by the caller.
    ''' </summary>
    Private AD_Ir1_ServiceTax10 As Double
    Private AD_Ir1_OtherCharge10 As Double
    Private AD_Ir1_FundBeforeFMC10 As Double
    Private AD_Ir1_FMC10 As Double
    ''' <summary>
    ''' AD_Ir1_Guaranteed_SV10 and AD_Ir1_SurrenderValue10 are separate. So are
    ''' AD_Ir1_Guaranteed_Death_Benefit10 and AD_Ir1_DeathBenefit10 below. Neither pair is compared
    ''' or combined here.
    ''' </summary>
    Private AD_Ir1_Guaranteed_SV10 As Double
    Private AD_Ir1_ATF10 As Double
    Private AD_Ir1_FundValue10 As Double
    ''' <summary>
    ''' AD_Ir1_TotalAmountAtVestingScen10 is set independently of AD_Ir1_FundValue10. The two can
    ''' differ if a caller fills only one of them.
    ''' </summary>
    Private AD_Ir1_TotalAmountAtVestingScen10 As Double
    Private AD_Ir1_SurrenderValue10 As Double
    Private AD_Ir1_Guaranteed_Death_Benefit10 As Double
    Private AD_Ir1_DeathBenefit10 As Double
    Private AD_Ir1_Commission As Double
    '6% scenario
    Private Ad_PS1_AnnuityScene6 As Double
    Private AD_Ir1_ServiceTax6 As Double
    Private AD_Ir1_OtherCharge6 As Double
    Private AD_Ir1_FundBeforeFMC6 As Double
    Private AD_Ir1_FMC6 As Double
    Private AD_Ir1_Guaranteed_SV6 As Double
    ''' <summary>
    ''' AD_Ir1_ATF6 and AD_Ir1_FundValue6 mirror the 10% pair. They share no storage with those
    ''' fields or with ATF6IR and FundValue6IR in the IR set.
    ''' </summary>
    Private AD_Ir1_ATF6 As Double
    Private AD_Ir1_FundValue6 As Double
    Private AD_Ir1_TotalAmountAtVestingScen6 As Double
    Private AD_Ir1_SurrenderValue6 As Double
    Private AD_Ir1_Guaranteed_Death_Benefit6 As Double
    Private AD_Ir1_DeathBenefit6 As Double

    ''' <summary>
    ''' Annuity amount and purchase price are paired per scenario. The A10 and A6 values never
    ''' derive from each other here.
    ''' </summary>
    Private AnnuityAmountA10 As Double
    Private PurchasePriceA10 As Double

    Private PurchasePriceA6 As Double
    Private AnnuityAmountA6 As Double
    ''' <summary>
    ''' A member named name in any case would clash with this field, so its property is nameA.
    ''' NameF, strName and OnDeathDuringtheterm_spouseName are further separate name slots.
    ''' </summary>
    Private Name As String
    ' BS  Inputs
    Private whatyoupay As Double
    Private MaturitybenefitABS As Double
    Private Deathbenefit_A As Double
    Private Deathbenefit_B As Double
    ''' <summary>
    ''' IfYouSurvive_Pay, IfyouServive_term and IfyouServive_Age make up one block. The age field is
    ''' reached through Ifyou_Servive_Year.
    ''' </summary>
    Private IfYouSurvive_Pay As Double
    Private IfyouServive_term As Double
    Private OnDeathDuringtheterm_SumAssured As Double
    Private OnDeathDuringtheterm_Secured As Double
    ''' <summary>
    ''' OnDeathDuringtheterm_spouseName is a String and is unrelated to SpouseEBI, which has no
    ''' declared type and is read back as a Double.
    ''' </summary>
    Private OnDeathDuringtheterm_spouseName As String
    ''' <summary>
    ''' PremiumPayabletable_year1to5 is a single Double, separate from premiumsPayable. Nothing here
    ''' spreads it over years.
    ''' </summary>
    Private PremiumPayabletable_year1to5 As Double
    Private DeathBenefittable_EliteLifeII As Double
    Private DeathBenefittable_incomeProtect As Double
    Private DeathBenefittable_perAnnum As Double
    ''' <summary>
    ''' LivingBenefitTable_year, LivingBenefitTable_Age and the two benefit amounts hold one set of
    ''' values. The BenefitAmount8 and BenefitAmount4 fields are separate from imgMB8 and imgMB4.
    ''' </summary>
    Private LivingBenefitTable_year As Double
    Private LivingBenefitTable_Age As Double
    Private LivingBenefitTable_BenefitAmount8 As Double
    Private LivingBenefitTable_BenefitAmount4 As Double
    ''' <summary>
    ''' AdvtNo is a Double, so leading zeros cannot survive: text 0042 converted before assignment
    ''' reads back as 42. Whole numbers above 2^53 are not all exact; 9007199254740993 is held as
    ''' 9007199254740992.
    ''' </summary>
    Private AdvtNo As Double
    Private PolicyTerm As Double
    Private PremiumPaymentTerm As Double
    ''' <summary>
    ''' PremiumPaymentMode is a Double, like AD_PS1_ModeOfPayment and unlike the String
    ''' ModeOfPaymentPS. The class attaches no meaning to its numbers.
    ''' </summary>
    Private PremiumPaymentMode As Double
    Private Annualpremium As Double
    ''' <summary>
    ''' SumAssured and SumAssured2 belong to the two parallel sets. Neither is linked to the
    ''' guaranteed sum assured fields of either scenario.
    ''' </summary>
    Private SumAssured As Double
    ''' <summary>
    ''' A parallel set to PolicyTerm through SumAssured above, with its own fields. Setting one set
    ''' never fills the other.
    ''' </summary>
    Private PolicyTerm2 As Double
    Private PremiumPaymentTerm2 As Double
    Private PremiumPaymentMode2 As Double
    Private Annualpremium2 As Double
    Private SumAssured2 As Double
    ''' <summary>
    ''' OnDeathDuringtheterm_Year, OnDeathDuringtheterm_Age and OnDeathDuringtheterm_Term are each
    ''' exposed by a property whose name differs from the field only by an inserted underscore.
    ''' </summary>
    Private OnDeathDuringtheterm_Year As Double
    Private OnDeathDuringtheterm_Age As Double
    Private OnDeathDuringtheterm_Term As Double
    ''' <summary>
    ''' No property is named for this age. It is read and written through Ifyou_Servive_Year.
    ''' </summary>
    Private IfyouServive_Age As Double

    'PS-ATP
    Private TermPS, ATPAmountPS, PremiumPaymentTermPS, AnnualPremiumPS, DeathBenefitPs, SalesChannelPs, Yield10Ps, AnnuityScene6Ps, AnnuityScene10Ps As Double
    Private ModeOfPaymentPS As String
    ''' <summary>
    ''' An Integer, not a Date. The class imposes no format or range on the value it stores.
    ''' </summary>
    Private ATPTransferDatePs As Integer
    ''' <summary>
    ''' Both names take the As String clause.
    ''' </summary>
    Private TargetFundATPPs, SourceFundATPPs As String

    Public Property Ifyou_Servive_Year() As Double
        Get
            ' Returns the field IfyouServive_Age, so the survival year and that age field are one
            ' storage and the block has no separate year field. Me. here and the bare field names
            ' in other accessors reach the same field.
            Return Me.IfyouServive_Age
        End Get
        Set(ByVal value As Double)
            ' The Double is passed ByVal and copied, so later changes to the caller's variable do
            ' not reach the stored value. Only another call to this setter changes it.
            Me.IfyouServive_Age = value
        End Set
    End Property
    Public Property OnDeathDuring_theterm_Year() As Double
        Get
            ' The year, age and term properties of this block each read their own field. Setting
            ' the year does not move the age or the term, so a row needs all three set.
            Return Me.OnDeathDuringtheterm_Year
        End Get
        Set(ByVal value As Double)
            Me.OnDeathDuringtheterm_Year = value
        End Set
    End Property
    Public Property OnDeathDuring_theterm_Age() As Double
        Get
            Return Me.OnDeathDuringtheterm_Age
        End Get
        Set(ByVal value As Double)
            Me.OnDeathDuringtheterm_Age = value
        End Set
    End Property
    Public Property OnDeathDuring_theterm_Term() As Double
        Get
            Return Me.OnDeathDuringtheterm_Term
        End Get
        Set(ByVal value As Double)
            Me.OnDeathDuringtheterm_Term = value
        End Set
    End Property
    ''' <summary>
    ''' Backs the field Name. nameCRW stores its text in strName, so the two names are independent
    ''' and never copy each other.
    ''' </summary>
    Public Property nameA() As String
        Get
            Return Me.Name
        End Get
        Set(ByVal value As String)
            ' Accepts Nothing as well as text, and Nothing puts the name back to its unset state.
            ' No trimming or length limit is applied.
            Me.Name = value
        End Set
    End Property
    ''' <summary>
    ''' Backs whatyoupay. WhatYouAmt backs a separate field, whatYouPayAmt, so a value set through
    ''' one name does not appear through the other.
    ''' </summary>
    Public Property whatyou_pay() As Double
        Get
            Return Me.whatyoupay
        End Get
        Set(ByVal value As Double)
            Me.whatyoupay = value
        End Set
    End Property
    ''' <summary>
    ''' Backs MaturitybenefitABS. That is a different field from the one behind maturityB
    ''' (MaturityBenefit) and the one behind maturityBA (MaturityBenefitA). Setting one of the three
    ''' leaves the other two unchanged.
    ''' </summary>
    Public Property Maturity_benefit() As Double
        Get
            Return Me.MaturitybenefitABS
        End Get
        Set(ByVal value As Double)
            Me.MaturitybenefitABS = value
        End Set
    End Property
    ''' <summary>
    ''' Backs Deathbenefit_A. The similar deathBA property backs DeathBenefitA, which is a separate
    ''' field. The same split applies to deathB, which backs DeathBenefit.
    ''' </summary>
    Public Property Death_benefit_A() As Double
        Get
            Return Me.Deathbenefit_A
        End Get
        Set(ByVal value As Double)
            Me.Deathbenefit_A = value
        End Set
    End Property
    Public Property Death_benefit_B() As Double
        Get
            ' deathB backs DeathBenefit, not this field, so no BTS property reads Deathbenefit_B.
            Return Me.Deathbenefit_B
        End Get
        Set(ByVal value As Double)
            Me.Deathbenefit_B = value
        End Set
    End Property
    Public Property IfYou_Survive_Pay() As Double
        Get
            Return Me.IfYouSurvive_Pay
        End Get
        Set(ByVal value As Double)
            Me.IfYouSurvive_Pay = value
        End Set
    End Property
    Public Property Ifyou_Servive_term() As Double
        Get
            ' Ifyou_Servive_term has its own field, while the year property of the same block
            ' stores into the age field.
            Return Me.IfyouServive_term
        End Get
        Set(ByVal value As Double)
            Me.IfyouServive_term = value
        End Set
    End Property
    Public Property OnDeathDuring_theterm_SumAssured() As Double
        Get
            ' Separate from Sum_Assured and Sum_Assured2, so a sum assured set through either of
            ' those does not show here.
            Return Me.OnDeathDuringtheterm_SumAssured
        End Get
        Set(ByVal value As Double)
            Me.OnDeathDuringtheterm_SumAssured = value
        End Set
    End Property
    Public Property OnDeath_Duringtheterm_Secured() As Double
        Get
            ' No relation is kept between the secured amount and the sum assured of this block.
            ' Each is returned exactly as stored.
            Return Me.OnDeathDuringtheterm_Secured
        End Get
        Set(ByVal value As Double)
            Me.OnDeathDuringtheterm_Secured = value
        End Set
    End Property
    Public Property OnDeath_Duringtheterm_spouseName() As String
        Get
            Return Me.OnDeathDuringtheterm_spouseName
        End Get
        Set(ByVal value As String)
            ' A String passed ByVal hands over a reference to immutable text. The caller cannot
            ' alter the stored name afterwards except by calling this setter again.
            Me.OnDeathDuringtheterm_spouseName = value
        End Set
    End Property
    Public Property Premium_Payabletable_year1to5() As Double
        Get
            Return Me.PremiumPayabletable_year1to5
        End Get
        Set(ByVal value As Double)
            Me.PremiumPayabletable_year1to5 = value
        End Set
    End Property
    Public Property DeathBenefit_table_EliteLifeII() As Double
        Get
            Return Me.DeathBenefittable_EliteLifeII
        End Get
        Set(ByVal value As Double)
            Me.DeathBenefittable_EliteLifeII = value
        End Set
    End Property
    Public Property DeathBenefit_table_incomeProtect() As Double
        Get
            ' The three death-benefit table values are independent, and none of them is summed
            ' into another.
            Return Me.DeathBenefittable_incomeProtect
        End Get
        Set(ByVal value As Double)
            Me.DeathBenefittable_incomeProtect = value
        End Set
    End Property
    ''' <summary>
    ''' The property name is spelled as shown, and callers have to use it exactly. Its field is
    ''' DeathBenefittable_perAnnum.
    ''' </summary>
    Public Property DeathBenef_ittable_perAnnum() As Double
        Get
            Return Me.DeathBenefittable_perAnnum
        End Get
        Set(ByVal value As Double)
            Me.DeathBenefittable_perAnnum = value
        End Set
    End Property
    Public Property LivingBenefit_Table_year() As Double
        Get
            ' LivingBenefit_Table_year and LivingBenefit_Table_Age are separate from PYear and
            ' age_a. A living-benefit row and a BTS row each need their own year and age.
            Return Me.LivingBenefitTable_year
        End Get
        Set(ByVal value As Double)
            Me.LivingBenefitTable_year = value
        End Set
    End Property
    Public Property LivingBenefit_Table_Age() As Double
        Get
            Return Me.LivingBenefitTable_Age
        End Get
        Set(ByVal value As Double)
            Me.LivingBenefitTable_Age = value
        End Set
    End Property
    Public Property LivingBenefit_Table_BenefitAmount8() As Double
        Get
            ' BenefitAmount8 and BenefitAmount4 are stored side by side with no order enforced
            ' between them.
            Return Me.LivingBenefitTable_BenefitAmount8
        End Get
        Set(ByVal value As Double)
            Me.LivingBenefitTable_BenefitAmount8 = value
        End Set
    End Property
    Public Property LivingBenefit_Table_BenefitAmount4() As Double
        Get
            Return Me.LivingBenefitTable_BenefitAmount4
        End Get
        Set(ByVal value As Double)
            Me.LivingBenefitTable_BenefitAmount4 = value
        End Set
    End Property
    Public Property Advt_No() As Double
        Get
            Return Me.AdvtNo
        End Get
        Set(ByVal value As Double)
            Me.AdvtNo = value
        End Set
    End Property
    Public Property Policy_Term() As Double
        Get
            Return Me.PolicyTerm
        End Get
        Set(ByVal value As Double)
            Me.PolicyTerm = value
        End Set
    End Property
    Public Property PremiumPayment_Term() As Double
        Get
            Return Me.PremiumPaymentTerm
        End Get
        Set(ByVal value As Double)
            Me.PremiumPaymentTerm = value
        End Set
    End Property


    Public Property Premium_PaymentMode() As Double
        Get
            Return Me.PremiumPaymentMode
        End Get
        Set(ByVal value As Double)
            Me.PremiumPaymentMode = value
        End Set
    End Property

    Public Property Annual_premium() As Double
        Get
            ' Because VB ignores case, dropping the underscore from this property name would
            ' collide with the field Annualpremium. The same holds for Sum_Assured with SumAssured
            ' and Policy_Term with PolicyTerm.
            Return Me.Annualpremium
        End Get
        Set(ByVal value As Double)
            Me.Annualpremium = value
        End Set
    End Property

    Public Property Sum_Assured() As Double
        Get
            Return Me.SumAssured
        End Get
        Set(ByVal value As Double)
            Me.SumAssured = value
        End Set
    End Property


    Public Property Policy_Term2() As Double
        Get
            ' Reads PolicyTerm2 only and never falls back to PolicyTerm, so an unfilled second set
            ' reads 0 even when the first set is filled.
            Return Me.PolicyTerm2
        End Get
        Set(ByVal value As Double)
            Me.PolicyTerm2 = value
        End Set
    End Property

    Public Property PremiumPayment_Term2() As Double
        Get
            Return Me.PremiumPaymentTerm2
        End Get
        Set(ByVal value As Double)
            Me.PremiumPaymentTerm2 = value
        End Set
    End Property

    Public Property Premium_PaymentMode2() As Double
        Get
            Return Me.PremiumPaymentMode2
        End Get
        Set(ByVal value As Double)
            Me.PremiumPaymentMode2 = value
        End Set
    End Property


    Public Property Annual_premium2() As Double
        Get
            Return Me.Annualpremium2
        End Get
        Set(ByVal value As Double)
            Me.Annualpremium2 = value
        End Set
    End Property

    Public Property Sum_Assured2() As Double
        Get
            Return Me.SumAssured2
        End Get
        Set(ByVal value As Double)
            Me.SumAssured2 = value
        End Set
    End Property
    'End
    'BS

    Public Property A6_AnnuityAmount() As Double
        Get
            Return Me.AnnuityAmountA6
        End Get
        Set(ByVal value As Double)
            ' The annuity amount is not computed from A6_PurchasePrice. Both must be set for a
            ' complete 6% pair.
            Me.AnnuityAmountA6 = value
        End Set
    End Property

    Public Property A6_PurchasePrice() As Double
        Get
            Return Me.PurchasePriceA6
        End Get
        Set(ByVal value As Double)
            Me.PurchasePriceA6 = value
        End Set
    End Property

    Public Property A10_AnnuityAmount() As Double
        Get
            Return Me.AnnuityAmountA10
        End Get
        Set(ByVal value As Double)
            Me.AnnuityAmountA10 = value
        End Set
    End Property

    Public Property A10_PurchasePrice() As Double
        Get
            Return Me.PurchasePriceA10
        End Get
        Set(ByVal value As Double)
            Me.PurchasePriceA10 = value
        End Set
    End Property

    ''' <summary>
    ''' This age is independent of EBI_Age (AgeEBI), AD__IvAge, AD__Ir1_Age, CIR_Age and age_a. Each
    ''' document's age must be set on its own property.
    ''' </summary>
    Public Property Ad__EBI_Age() As Double
        Get
            Return Ad_EBI_Age
        End Get
        Set(ByVal value As Double)
            Ad_EBI_Age = value
        End Set
    End Property
    Public Property Ad__PS2_PremiumPaymentTerm() As Double
        Get
            Return Ad_PS2_PremiumPaymentTerm
        End Get
        Set(ByVal value As Double)
            Ad_PS2_PremiumPaymentTerm = value
        End Set
    End Property
    ''' <summary>
    ''' The property carries PS2 in its name but the backing field does not, so search by the field
    ''' name when tracing it. It is separate from the value behind PS_DeathBenefit.
    ''' </summary>
    Public Property AD__PS2_DeathBenefit() As Double
        Get
            Return AD_DeathBenefit
        End Get
        Set(ByVal value As Double)
            AD_DeathBenefit = value
        End Set
    End Property
    ''' <summary>
    ''' One of several term values. AD__PS1_Term, PS_Term, Policy_Term and Policy_Term2 each have
    ''' their own field, and none is derived from another.
    ''' </summary>
    Public Property AD__Term() As Double
        Get
            Return AD_Term
        End Get
        Set(ByVal value As Double)
            AD_Term = value
        End Set
    End Property
    ''' <summary>
    ''' The AD_PS2_ properties from here on store into AD_ fields that lack the PS2 part, for
    ''' example AD_PS2_ModalPremium into AD_ModalPremium.
    ''' </summary>
    Public Property AD_PS2_ModalPremium() As Double
        Get
            Return AD_ModalPremium
        End Get
        Set(ByVal value As Double)
            AD_ModalPremium = value
        End Set
    End Property
    Public Property AD_PS2_ServiceTax() As Double
        Get
            Return AD_ServiceTax
        End Get
        Set(ByVal value As Double)
            AD_ServiceTax = value
        End Set
    End Property
    Public Property AD_PS2_EduCess_2() As Double
        Get
            Return AD_EduCess_2
        End Get
        Set(ByVal value As Double)
            AD_EduCess_2 = value
        End Set
    End Property
    Public Property AD_PS2_EduCess() As Double
        Get
            Return AD_EduCess
        End Get
        Set(ByVal value As Double)
            AD_EduCess = value
        End Set
    End Property
    Public Property AD_PS2_ServiceTax_2() As Double
        Get
            Return AD_ServiceTax_2
        End Get
        Set(ByVal value As Double)
            AD_ServiceTax_2 = value
        End Set
    End Property
    Public Property AD_PS2_PremiumInstallment() As Double
        Get
            Return AD_PremiumInstallment
        End Get
        Set(ByVal value As Double)
            AD_PremiumInstallment = value
        End Set
    End Property
    Public Property AD_PS2_PremiumInstallment_2() As Double
        Get
            Return AD_PremiumInstallment_2
        End Get
        Set(ByVal value As Double)
            AD_PremiumInstallment_2 = value
        End Set
    End Property
    Public Property AD_PS2_GuaranteedSumAssuredScen10() As Double
        Get
            Return AD_GuaranteedSumAssuredScen10
        End Get
        Set(ByVal value As Double)
            AD_GuaranteedSumAssuredScen10 = value
        End Set
    End Property
    Public Property AD_PS2_GuaranteedSumAssuredScen6() As Double
        Get
            Return AD_GuaranteedSumAssuredScen6
        End Get
        Set(ByVal value As Double)
            AD_GuaranteedSumAssuredScen6 = value
        End Set
    End Property
    Public Property AD_PS2_AccumulatedReversionaryBonus10() As Double
        Get
            ' Separate from AD_IvEstimatedPVReversionaryBonus10 in the Iv set. Neither value is
            ' derived from the other.
            Return AD_AccumulatedReversionaryBonus10
        End Get
        Set(ByVal value As Double)
            AD_AccumulatedReversionaryBonus10 = value
        End Set
    End Property
    Public Property AD_PS2_AccumulatedReversionaryBonus6() As Double
        Get
            Return AD_AccumulatedReversionaryBonus6
        End Get
        Set(ByVal value As Double)
            AD_AccumulatedReversionaryBonus6 = value
        End Set
    End Property
    Public Property AD_PS2_GuaranteedMaturityBenefit6() As Double
        Get
            Return AD_GuaranteedMaturityBenefit6
        End Get
        Set(ByVal value As Double)
            AD_GuaranteedMaturityBenefit6 = value
        End Set
    End Property
    Public Property AD_PS2_GuaranteedMaturityBenefit10() As Double
        Get
            Return AD_GuaranteedMaturityBenefit10
        End Get
        Set(ByVal value As Double)
            AD_GuaranteedMaturityBenefit10 = value
        End Set
    End Property
    Public Property AD_PS2_EstimatedTerminalBonus10() As Double
        Get
            ' Separate from AD_IvEstimatedTerminalBonus10, which has a similar name. A PS2 figure
            ' and an Iv row figure must each be set on their own property.
            Return AD_EstimatedTerminalBonus10
        End Get
        Set(ByVal value As Double)
            AD_EstimatedTerminalBonus10 = value
        End Set
    End Property
    Public Property AD_PS2_EstimatedTerminalBonus6() As Double
        Get
            Return AD_EstimatedTerminalBonus6
        End Get
        Set(ByVal value As Double)
            AD_EstimatedTerminalBonus6 = value
        End Set
    End Property
    Public Property AD_PS2_EstimatedTotalMaturityBenefit10() As Double
        Get
            Return AD_EstimatedTotalMaturityBenefit10
        End Get
        Set(ByVal value As Double)
            AD_EstimatedTotalMaturityBenefit10 = value
        End Set
    End Property
    Public Property AD_PS2_EstimatedTotalMaturityBenefit6() As Double
        Get
            Return AD_EstimatedTotalMaturityBenefit6
        End Get
        Set(ByVal value As Double)
            AD_EstimatedTotalMaturityBenefit6 = value
        End Set
    End Property
    Public Property AD__IvPolicyYear() As Double
        Get
            Return AD_IvPolicyYear
        End Get
        Set(ByVal value As Double)
            AD_IvPolicyYear = value
        End Set
    End Property
    Public Property AD__IvAge() As Double
        Get
            Return AD_IvAge
        End Get
        Set(ByVal value As Double)
            AD_IvAge = value
        End Set
    End Property
    Public Property AD__IvAnnualPremium() As Double
        Get
            Return AD_IvAnnualPremium
        End Get
        Set(ByVal value As Double)
            AD_IvAnnualPremium = value
        End Set
    End Property
    Public Property AD__IvGuaranteedCashBenefit1() As Double
        Get
            ' AD__IvGuaranteedCashBenefit1 has no link to CBAmt or annualisedGuaranteedCB.
            Return AD_IvGuaranteedCashBenefit1
        End Get
        Set(ByVal value As Double)
            AD_IvGuaranteedCashBenefit1 = value
        End Set
    End Property
    Public Property AD__IvMaturityBenefit1() As Double
        Get
            ' Separate from maturityB, maturityBA and Maturity_benefit. Each of those reads its
            ' own field.
            Return AD_IvMaturityBenefit1
        End Get
        Set(ByVal value As Double)
            AD_IvMaturityBenefit1 = value
        End Set
    End Property
    Public Property AD__IvGuaranteed_SV1() As Double
        Get
            Return AD_IvGuaranteed_SV1
        End Get
        Set(ByVal value As Double)
            AD_IvGuaranteed_SV1 = value
        End Set
    End Property
    Public Property AD__IvEstimatedPVReversionaryBonus10() As Double
        Get
            Return AD_IvEstimatedPVReversionaryBonus10
        End Get
        Set(ByVal value As Double)
            AD_IvEstimatedPVReversionaryBonus10 = value
        End Set
    End Property
    Public Property AD__IvEstimatedTerminalBonus10() As Double
        Get
            Return AD_IvEstimatedTerminalBonus10
        End Get
        Set(ByVal value As Double)
            AD_IvEstimatedTerminalBonus10 = value
        End Set
    End Property
    Public Property AD__IvEstimated_Death_Benefit10() As Double
        Get
            ' The Iv estimated death benefit shares no field with the IR, CIR or Ir1 death
            ' benefits of the same scenario.
            Return AD_IvEstimated_Death_Benefit10
        End Get
        Set(ByVal value As Double)
            AD_IvEstimated_Death_Benefit10 = value
        End Set
    End Property
    Public Property AD__IvNonGuaranteed_SV10() As Double
        Get
            Return AD_IvNonGuaranteed_SV10
        End Get
        Set(ByVal value As Double)
            AD_IvNonGuaranteed_SV10 = value
        End Set
    End Property
    Public Property AD__IvEstimatedPVReversionaryBonus6() As Double
        Get
            ' Mirrors the 10 property but has its own field, so a row filled only for the 10%
            ' scenario reads 0 here.
            Return AD_IvEstimatedPVReversionaryBonus6
        End Get
        Set(ByVal value As Double)
            AD_IvEstimatedPVReversionaryBonus6 = value
        End Set
    End Property
    Public Property AD__IvEstimatedTerminalBonus6() As Double
        Get
            Return AD_IvEstimatedTerminalBonus6
        End Get
        Set(ByVal value As Double)
            AD_IvEstimatedTerminalBonus6 = value
        End Set
    End Property
    Public Property AD__IvEstimated_Death_Benefit6() As Double
        Get
            Return AD_IvEstimated_Death_Benefit6
        End Get
        Set(ByVal value As Double)
            AD_IvEstimated_Death_Benefit6 = value
        End Set
    End Property
    Public Property AD__IvNonGuaranteed_SV6() As Double
        Get
            Return AD_IvNonGuaranteed_SV6
        End Get
        Set(ByVal value As Double)
            AD_IvNonGuaranteed_SV6 = value
        End Set
    End Property
    ''' <summary>
    ''' Backs AD_CashBenefitMode, not strCashBenefitMode. S_CashBenefitMode holds the other value.
    ''' </summary>
    Public Property AD_PS2_CashBenefitMode() As String
        Get
            Return AD_CashBenefitMode
        End Get
        Set(ByVal value As String)
            AD_CashBenefitMode = value
        End Set
    End Property

    Public Property Ad__PS1_AnnuityScene10() As Double
        Get
            Return Ad_PS1_AnnuityScene10
        End Get
        Set(ByVal value As Double)
            Ad_PS1_AnnuityScene10 = value
        End Set
    End Property
    Public Property AD__PS1_AnuualPremium() As Double
        Get
            Return AD_PS1_AnuualPremium
        End Get
        Set(ByVal value As Double)
            AD_PS1_AnuualPremium = value
        End Set
    End Property
    Public Property AD__PS1_ModeOfPayment() As Double
        Get
            ' Taking a value from PS_ModeOfPayment needs a String-to-Double conversion. "12"
            ' becomes 12, while non-numeric text throws InvalidCastException.
            Return AD_PS1_ModeOfPayment
        End Get
        Set(ByVal value As Double)
            AD_PS1_ModeOfPayment = value
        End Set
    End Property
    Public Property AD__PS1_Term() As Double
        Get
            Return AD_PS1_Term
        End Get
        Set(ByVal value As Double)
            AD_PS1_Term = value
        End Set
    End Property
    Public Property AD__PS1_PremiumPaymentTerm() As Double
        Get
            Return AD_PS1_PremiumPaymentTerm
        End Get
        Set(ByVal value As Double)
            AD_PS1_PremiumPaymentTerm = value
        End Set
    End Property
    Public Property AD__PS1_AssuredBenefitfactor() As Double
        Get
            Return AD_PS1_AssuredBenefitfactor
        End Get
        Set(ByVal value As Double)
            AD_PS1_AssuredBenefitfactor = value
        End Set
    End Property
    Public Property AD__PS1_AssuredBenefit() As Double
        Get
            Return AD_PS1_AssuredBenefit
        End Get
        Set(ByVal value As Double)
            AD_PS1_AssuredBenefit = value
        End Set
    End Property
    Public Property AD__PS1_VestingAge() As Double
        Get
            Return AD_PS1_VestingAge
        End Get
        Set(ByVal value As Double)
            AD_PS1_VestingAge = value
        End Set
    End Property
    Public Property AD__PS1_Fund1() As Double
        Get
            Return AD_PS1_Fund1
        End Get
        Set(ByVal value As Double)
            AD_PS1_Fund1 = value
        End Set
    End Property
    Public Property AD__PS1_Fund2() As Double
        Get
            Return AD_PS1_Fund2
        End Get
        Set(ByVal value As Double)
            AD_PS1_Fund2 = value
        End Set
    End Property
    ''' <summary>
    ''' Integer-typed, unlike PS_SalesChannel, which is a Double.
    ''' </summary>
    Public Property AD__PS1_SalesChannel() As Integer
        Get
            Return AD_PS1_SalesChannel
        End Get
        Set(ByVal value As Integer)
            ' A Double given to this Integer setter is converted first with VB's
            ' round-half-to-even rule: 2.5 is stored as 2 and 3.5 as 4. A value beyond the Integer
            ' range, such as 3000000000, throws OverflowException.
            AD_PS1_SalesChannel = value
        End Set
    End Property
    Public Property AD__PS1_Yield10() As Double
        Get
            Return AD_PS1_Yield10
        End Get
        Set(ByVal value As Double)
            AD_PS1_Yield10 = value
        End Set
    End Property
    ''' <summary>
    ''' Exposed as a Double. The Gender property further down is a String backed by a different
    ''' field.
    ''' </summary>
    Public Property AD__EBI_Gender() As Double
        Get
            Return AD_EBI_Gender
        End Get
        Set(ByVal value As Double)
            ' Taking a value from Gender needs a conversion from String. "1" becomes 1, while text
            ' that is not a number throws InvalidCastException.
            AD_EBI_Gender = value
        End Set
    End Property

    Public Property AD__Ir1_Year() As Double
        Get
            ' The year is a Double with no whole-number check, so 1.5 is stored and returned
            ' unchanged.
            Return AD_Ir1_Year
        End Get
        Set(ByVal value As Double)
            AD_Ir1_Year = value
        End Set
    End Property
    Public Property AD__Ir1_Age() As Double
        Get
            Return AD_Ir1_Age
        End Get
        Set(ByVal value As Double)
            AD_Ir1_Age = value
        End Set
    End Property
    Public Property AD__Ir1_AnnualPremium() As Double
        Get
            Return AD_Ir1_AnnualPremium
        End Get
        Set(ByVal value As Double)
            AD_Ir1_AnnualPremium = value
        End Set
    End Property
    Public Property AD__Ir1_CumulativeAnnualPremium() As Double
        Get
            Return AD_Ir1_CumulativeAnnualPremium
        End Get
        Set(ByVal value As Double)
            AD_Ir1_CumulativeAnnualPremium = value
        End Set
    End Property
    Public Property AD__Ir1_PremiumAllocationCharge() As Double
        Get
            Return AD_Ir1_PremiumAllocationCharge
        End Get
        Set(ByVal value As Double)
            AD_Ir1_PremiumAllocationCharge = value
        End Set
    End Property
    Public Property AD__Ir1_AmountForInvestment() As Double
        Get
            ' The Ir1 amount for investment is not derived from the Ir1 premium and allocation
            ' charge. It reads 0 until set.
            Return AD_Ir1_AmountForInvestment
        End Get
        Set(ByVal value As Double)
            AD_Ir1_AmountForInvestment = value
        End Set
    End Property
    Public Property AD__Ir1_PolicyAdminCharge() As Double
        Get
            Return AD_Ir1_PolicyAdminCharge
        End Get
        Set(ByVal value As Double)
            AD_Ir1_PolicyAdminCharge = value
        End Set
    End Property
    Public Property AD__Ir1_ServiceTax10() As Double
        Get
            Return AD_Ir1_ServiceTax10
        End Get
        Set(ByVal value As Double)
            AD_Ir1_ServiceTax10 = value
        End Set
    End Property
    Public Property AD__Ir1_OtherCharge10() As Double
        Get
            Return AD_Ir1_OtherCharge10
        End Get
        Set(ByVal value As Double)
            AD_Ir1_OtherCharge10 = value
        End Set
    End Property
    Public Property AD__Ir1_FundBeforeFMC10() As Double
        Get
            ' The Ir1 fund before FMC, FMC and fund value are unlinked, as in the IR set. Setting
            ' one never updates the others.
            Return AD_Ir1_FundBeforeFMC10
        End Get
        Set(ByVal value As Double)
            AD_Ir1_FundBeforeFMC10 = value
        End Set
    End Property
    Public Property AD__Ir1_FMC10() As Double
        Get
            Return AD_Ir1_FMC10
        End Get
        Set(ByVal value As Double)
            AD_Ir1_FMC10 = value
        End Set
    End Property
    Public Property AD__Ir1_Guaranteed_SV10() As Double
        Get
            Return AD_Ir1_Guaranteed_SV10
        End Get
        Set(ByVal value As Double)
            AD_Ir1_Guaranteed_SV10 = value
        End Set
    End Property
    Public Property AD__Ir1_ATF10() As Double
        Get
            Return AD_Ir1_ATF10
        End Get
        Set(ByVal value As Double)
            AD_Ir1_ATF10 = value
        End Set
    End Property
    Public Property AD__Ir1_FundValue10() As Double
        Get
            Return AD_Ir1_FundValue10
        End Get
        Set(ByVal value As Double)
            AD_Ir1_FundValue10 = value
        End Set
    End Property
    Public Property AD__Ir1_TotalAmountAtVestingScen10() As Double
        Get
            Return AD_Ir1_TotalAmountAtVestingScen10
        End Get
        Set(ByVal value As Double)
            AD_Ir1_TotalAmountAtVestingScen10 = value
        End Set
    End Property
    Public Property AD__Ir1_SurrenderValue10() As Double
        Get
            Return AD_Ir1_SurrenderValue10
        End Get
        Set(ByVal value As Double)
            AD_Ir1_SurrenderValue10 = value
        End Set
    End Property
    Public Property AD__Ir1_Guaranteed_Death_Benefit10() As Double
        Get
            Return AD_Ir1_Guaranteed_Death_Benefit10
        End Get
        Set(ByVal value As Double)
            AD_Ir1_Guaranteed_Death_Benefit10 = value
        End Set
    End Property
    Public Property AD__Ir1_DeathBenefit10() As Double
        Get
            Return AD_Ir1_DeathBenefit10
        End Get
        Set(ByVal value As Double)
            AD_Ir1_DeathBenefit10 = value
        End Set
    End Property
    Public Property AD__Ir1_ServiceTax6() As Double
        Get
            Return AD_Ir1_ServiceTax6
        End Get
        Set(ByVal value As Double)
            AD_Ir1_ServiceTax6 = value
        End Set
    End Property
    Public Property AD__Ir1_OtherCharge6() As Double
        Get
            Return AD_Ir1_OtherCharge6
        End Get
        Set(ByVal value As Double)
            AD_Ir1_OtherCharge6 = value
        End Set
    End Property
    Public Property AD__Ir1_FundBeforeFMC6() As Double
        Get
            Return AD_Ir1_FundBeforeFMC6
        End Get
        Set(ByVal value As Double)
            AD_Ir1_FundBeforeFMC6 = value
        End Set
    End Property
    Public Property AD__Ir1_FMC6() As Double
        Get
            Return AD_Ir1_FMC6
        End Get
        Set(ByVal value As Double)
            AD_Ir1_FMC6 = value
        End Set
    End Property
    Public Property AD__Ir1_Guaranteed_SV6() As Double
        Get
            Return AD_Ir1_Guaranteed_SV6
        End Get
        Set(ByVal value As Double)
            AD_Ir1_Guaranteed_SV6 = value
        End Set
    End Property
    Public Property AD__Ir1_ATF6() As Double
        Get
            Return AD_Ir1_ATF6
        End Get
        Set(ByVal value As Double)
            AD_Ir1_ATF6 = value
        End Set
    End Property
    Public Property AD__Ir1_FundValue6() As Double
        Get
            ' Separate from CIR_FundValue6 and IR_FundValue6, so each set's 6% fund value must be
            ' filled on its own.
            Return AD_Ir1_FundValue6
        End Get
        Set(ByVal value As Double)
            AD_Ir1_FundValue6 = value
        End Set
    End Property
    Public Property AD__Ir1_TotalAmountAtVestingScen6() As Double
        Get
            Return AD_Ir1_TotalAmountAtVestingScen6
        End Get
        Set(ByVal value As Double)
            AD_Ir1_TotalAmountAtVestingScen6 = value
        End Set
    End Property
    Public Property AD__Ir1_SurrenderValue6() As Double
        Get
            Return AD_Ir1_SurrenderValue6
        End Get
        Set(ByVal value As Double)
            AD_Ir1_SurrenderValue6 = value
        End Set
    End Property
    Public Property AD__Ir1_Guaranteed_Death_Benefit6() As Double
        Get
            Return AD_Ir1_Guaranteed_Death_Benefit6
        End Get
        Set(ByVal value As Double)
            AD_Ir1_Guaranteed_Death_Benefit6 = value
        End Set
    End Property
    Public Property AD__Ir1_DeathBenefit6() As Double
        Get
            Return AD_Ir1_DeathBenefit6
        End Get
        Set(ByVal value As Double)
            AD_Ir1_DeathBenefit6 = value
        End Set
    End Property
    Public Property AD__Ir1_Commission() As Double
        Get
            ' Ir1 has a single commission value, as IR does with IR_Commission. No 6% or 10%
            ' version exists to keep in step.
            Return AD_Ir1_Commission
        End Get
        Set(ByVal value As Double)
            AD_Ir1_Commission = value
        End Set
    End Property
    ''' <summary>
    ''' Independent of PS_AnnuityScene6. The two properties carry the same figure name but have
    ''' separate fields.
    ''' </summary>
    Public Property Ad__PS1_AnnuityScene6() As Double
        Get
            Return Ad_PS1_AnnuityScene6
        End Get
        Set(ByVal value As Double)
            Ad_PS1_AnnuityScene6 = value
        End Set
    End Property
    'CIR Eureka
    Public Property CIR_PolicyYear() As Double
        Get
            ' The CIR accessors use fields whose names put CIR last, such as PolicyYearCIR. A
            ' search for the CIR_ prefix finds only the properties.
            Return PolicyYearCIR
        End Get
        Set(ByVal value As Double)
            PolicyYearCIR = value
        End Set
    End Property
    Public Property CIR_Age() As Double
        Get
            Return AgeCIR
        End Get
        Set(ByVal value As Double)
            AgeCIR = value
        End Set
    End Property
    Public Property CIR_AnnualPremium() As Double
        Get
            Return AnnualPremiumCIR
        End Get
        Set(ByVal value As Double)
            AnnualPremiumCIR = value
        End Set
    End Property
    Public Property CIR_DeathBenefit6() As Double
        Get
            Return DeathBenefit6CIR
        End Get
        Set(ByVal value As Double)
            DeathBenefit6CIR = value
        End Set
    End Property
    Public Property CIR_ATF6() As Double
        Get
            Return ATF6CIR
        End Get
        Set(ByVal value As Double)
            ATF6CIR = value
        End Set
    End Property
    Public Property CIR_FundValue6() As Double
        Get
            Return FundValue6CIR
        End Get
        Set(ByVal value As Double)
            FundValue6CIR = value
        End Set
    End Property
    Public Property CIR_AnnualIncome6() As Double
        Get
            Return AnnualIncome6CIR
        End Get
        Set(ByVal value As Double)
            AnnualIncome6CIR = value
        End Set
    End Property
    Public Property CIR_DeathBenefit10() As Double
        Get
            Return DeathBenefit10CIR
        End Get
        Set(ByVal value As Double)
            DeathBenefit10CIR = value
        End Set
    End Property
    Public Property CIR_ATF10() As Double
        Get
            Return ATF10CIR
        End Get
        Set(ByVal value As Double)
            ATF10CIR = value
        End Set
    End Property
    Public Property CIR_FundValue10() As Double
        Get
            Return FundValue10CIR
        End Get
        Set(ByVal value As Double)
            FundValue10CIR = value
        End Set
    End Property
    Public Property CIR_AnnualIncome10() As Double
        Get
            Return AnnualIncome10CIR
        End Get
        Set(ByVal value As Double)
            AnnualIncome10CIR = value
        End Set
    End Property
    ''' <summary>
    ''' Backs AgeEBI, which is independent of Ad__EBI_Age.
    ''' </summary>
    Public Property EBI_Age() As Double
        Get
            Return AgeEBI
        End Get
        Set(ByVal value As Double)
            AgeEBI = value
        End Set
    End Property
    Public Property EBI_Spouse() As Double
        Get
            ' Converts the Object field to Double on every read. Before any set the field is
            ' Nothing, which VB converts to 0.
            Return SpouseEBI
        End Get
        Set(ByVal value As Double)
            ' Stores the Double into the Object field by boxing it. No other member writes
            ' SpouseEBI, so the field holds either Nothing or a Double.
            SpouseEBI = value
        End Set
    End Property
    'for CRW , PC in AA
    Public Property nameCRW() As String
        Get
            Return strName
        End Get
        Set(ByVal value As String)
            strName = value
        End Set
    End Property
    ''' <summary>
    ''' String gender for the CRW set. It shares no storage with AD__EBI_Gender.
    ''' </summary>
    Public Property Gender() As String
        Get
            Return strGender
        End Get
        Set(ByVal value As String)
            strGender = value
        End Set
    End Property

    Public Property S_CashBenefitMode() As String
        Get
            Return strCashBenefitMode
        End Get
        Set(ByVal value As String)
            strCashBenefitMode = value
        End Set
    End Property

    Public Property ELMonthly() As Double
        Get
            Return EarlyliquidityMonthly
        End Get
        Set(ByVal value As Double)
            EarlyliquidityMonthly = value
        End Set
    End Property

    Public Property Para2MA() As Double
        Get
            Return para2MonthlyAnnual
        End Get
        Set(ByVal value As Double)
            para2MonthlyAnnual = value
        End Set
    End Property


    Public Property WhatYouAmt() As Double
        Get
            Return whatYouPayAmt
        End Get
        Set(ByVal value As Double)
            whatYouPayAmt = value
        End Set
    End Property


    Public Property CBAmt() As Double
        Get
            Return cashbenefitAmt
        End Get
        Set(ByVal value As Double)
            cashbenefitAmt = value
        End Set
    End Property

    Public Property CBMonthYear() As Double
        Get
            Return cashbenefitMonthYear
        End Get
        Set(ByVal value As Double)
            cashbenefitMonthYear = value
        End Set
    End Property


    Public Property BAmtA10th() As Double
        Get
            Return BenefitAmtA10th
        End Get
        Set(ByVal value As Double)
            BenefitAmtA10th = value
        End Set
    End Property


    Public Property BAmtB10th() As Double
        Get
            Return BenefitAmtB10th
        End Get
        Set(ByVal value As Double)
            BenefitAmtB10th = value
        End Set
    End Property

    Public Property BAmtC15th() As Double
        Get
            Return BenefitAmtC15th
        End Get
        Set(ByVal value As Double)
            BenefitAmtC15th = value
        End Set
    End Property


    Public Property BAmtD15th() As Double
        Get
            Return BenefitAmtD15th
        End Get
        Set(ByVal value As Double)
            BenefitAmtD15th = value
        End Set
    End Property


    Public Property PPayable() As Double
        Get
            Return premiumsPayable
        End Get
        Set(ByVal value As Double)
            premiumsPayable = value
        End Set
    End Property

    'for BTS Inputs
    Public Property PYear() As Double
        Get
            ' Reads the field PolicyYear. Because VB names ignore case, the property could not
            ' share that name.
            Return PolicyYear
        End Get
        Set(ByVal value As Double)
            PolicyYear = value
        End Set
    End Property

    ''' <summary>
    ''' Backs the field Age. The other age properties in this class have their own fields.
    ''' </summary>
    Public Property age_a() As Double
        Get
            Return Age
        End Get
        Set(ByVal value As Double)
            Age = value
        End Set
    End Property

    Public Property aPremium() As Double
        Get
            Return AnnualisedPremium
        End Get
        Set(ByVal value As Double)
            AnnualisedPremium = value
        End Set
    End Property

    Public Property annualisedGuaranteedCB() As Double
        Get
            Return AnnualisedGuaranteedCashBenfit
        End Get
        Set(ByVal value As Double)
            AnnualisedGuaranteedCashBenfit = value
        End Set
    End Property

    Public Property maturityB() As Double
        Get
            Return MaturityBenefit
        End Get
        Set(ByVal value As Double)
            MaturityBenefit = value
        End Set
    End Property

    Public Property deathB() As Double
        Get
            Return DeathBenefit
        End Get
        Set(ByVal value As Double)
            DeathBenefit = value
        End Set
    End Property


    Public Property deathBA() As Double
        Get
            Return DeathBenefitA
        End Get
        Set(ByVal value As Double)
            DeathBenefitA = value
        End Set
    End Property

    Public Property img5yrAmt() As Double
        Get
            ' img5yrAmt shortens the field name img5yearAmt and is separate from imgAmt.
            Return img5yearAmt
        End Get
        Set(ByVal value As Double)
            img5yearAmt = value
        End Set
    End Property


    Public Property imgAmt() As Double
        Get
            Return imgAmount
        End Get
        Set(ByVal value As Double)
            imgAmount = value
        End Set
    End Property

    Public Property imgAge() As Double
        Get
            Return imgCurrentage
        End Get
        Set(ByVal value As Double)
            imgCurrentage = value
        End Set
    End Property



    Public Property imgMonthyr() As Double
        Get
            Return imgMonthYear
        End Get
        Set(ByVal value As Double)
            imgMonthYear = value
        End Set
    End Property


    Public Property imgMB_10() As Double
        Get
            ' imgMB_10 has no link to the PS2 maturity benefit fields for the 10% scenario.
            Return imgMB10
        End Get
        Set(ByVal value As Double)
            imgMB10 = value
        End Set
    End Property


    Public Property imgMB_6() As Double
        Get
            Return imgMB6
        End Get
        Set(ByVal value As Double)
            imgMB6 = value
        End Set
    End Property

    Public Property imgMB_8() As Double
        Get
            Return imgMB8
        End Get
        Set(ByVal value As Double)
            imgMB8 = value
        End Set
    End Property

    Public Property imgMB_4() As Double
        Get
            Return imgMB4
        End Get
        Set(ByVal value As Double)
            imgMB4 = value
        End Set
    End Property

    Public Property maturityBA() As Double
        Get
            Return MaturityBenefitA
        End Get
        Set(ByVal value As Double)
            MaturityBenefitA = value
        End Set
    End Property

    'end
    Public Property IR_Year() As Double
        Get
            Return YearIR
        End Get
        Set(ByVal value As Double)
            YearIR = value
        End Set
    End Property
    Public Property IR_AnnualPremium() As Double
        Get
            Return AnnualPremiumIR
        End Get
        Set(ByVal value As Double)
            AnnualPremiumIR = value
        End Set
    End Property
    Public Property IR_PremiumAllocationCharge() As Double
        Get
            Return PremiumAllocationChargeIR
        End Get
        Set(ByVal value As Double)
            PremiumAllocationChargeIR = value
        End Set
    End Property
    Public Property IR_AmountForInvestment() As Double
        Get
            Return AmountForInvestmentIR
        End Get
        Set(ByVal value As Double)
            AmountForInvestmentIR = value
        End Set
    End Property
    Public Property IR_MortalityCharge10() As Double
        Get
            Return MortalityCharge10IR
        End Get
        Set(ByVal value As Double)
            MortalityCharge10IR = value
        End Set
    End Property
    Public Property IR_ServiceTax10() As Double
        Get
            Return ServiceTax10IR
        End Get
        Set(ByVal value As Double)
            ServiceTax10IR = value
        End Set
    End Property
    Public Property IR_PolicyAdminCharge() As Double
        Get
            Return PolicyAdminChargeIR
        End Get
        Set(ByVal value As Double)
            PolicyAdminChargeIR = value
        End Set
    End Property
    Public Property IR_FundBeforeFMC10() As Double
        Get
            Return FundBeforeFMC10IR
        End Get
        Set(ByVal value As Double)
            FundBeforeFMC10IR = value
        End Set
    End Property
    Public Property IR_FMC10() As Double
        Get
            Return FMC10IR
        End Get
        Set(ByVal value As Double)
            FMC10IR = value
        End Set
    End Property
    Public Property IR_GuaranteeCharge10() As Double
        Get
            Return GuaranteeCharge10IR
        End Get
        Set(ByVal value As Double)
            GuaranteeCharge10IR = value
        End Set
    End Property
    Public Property IR_ATF10() As Double
        Get
            Return ATF10IR
        End Get
        Set(ByVal value As Double)
            ATF10IR = value
        End Set
    End Property
    Public Property IR_FundValue10() As Double
        Get
            Return FundValue10IR
        End Get
        Set(ByVal value As Double)
            FundValue10IR = value
        End Set
    End Property
    Public Property IR_SurrenderValue10() As Double
        Get
            Return SurrenderValue10IR
        End Get
        Set(ByVal value As Double)
            SurrenderValue10IR = value
        End Set
    End Property
    Public Property IR_DeathBenefit10() As Double
        Get
            Return DeathBenefit10IR
        End Get
        Set(ByVal value As Double)
            DeathBenefit10IR = value
        End Set
    End Property

    Public Property IR_Commission() As Double
        Get
            Return CommissionIR
        End Get
        Set(ByVal value As Double)
            CommissionIR = value
        End Set
    End Property

    '6% Scenario
    Public Property IR_MortalityCharge6() As Double
        Get
            ' A 6% row whose charges are never set reads 0 for each of them, while the shared
            ' premium and admin charge still show their values.
            Return MortalityCharge6IR
        End Get
        Set(ByVal value As Double)
            MortalityCharge6IR = value
        End Set
    End Property
    Public Property IR_ServiceTax6() As Double
        Get
            Return ServiceTax6IR
        End Get
        Set(ByVal value As Double)
            ServiceTax6IR = value
        End Set
    End Property
    Public Property IR_FundBeforeFMC6() As Double
        Get
            Return FundBeforeFMC6IR
        End Get
        Set(ByVal value As Double)
            FundBeforeFMC6IR = value
        End Set
    End Property
    Public Property IR_FMC6() As Double
        Get
            Return FMC6IR
        End Get
        Set(ByVal value As Double)
            FMC6IR = value
        End Set
    End Property
    Public Property IR_GuaranteeCharge6() As Double
        Get
            Return GuaranteeCharge6IR
        End Get
        Set(ByVal value As Double)
            GuaranteeCharge6IR = value
        End Set
    End Property
    Public Property IR_ATF6() As Double
        Get
            Return ATF6IR
        End Get
        Set(ByVal value As Double)
            ATF6IR = value
        End Set
    End Property
    Public Property IR_FundValue6() As Double
        Get
            Return FundValue6IR
        End Get
        Set(ByVal value As Double)
            FundValue6IR = value
        End Set
    End Property
    Public Property IR_SurrenderValue6() As Double
        Get
            Return SurrenderValue6IR
        End Get
        Set(ByVal value As Double)
            SurrenderValue6IR = value
        End Set
    End Property
    Public Property IR_DeathBenefit6() As Double
        Get
            Return DeathBenefit6IR
        End Get
        Set(ByVal value As Double)
            DeathBenefit6IR = value
        End Set
    End Property
    ''' <summary>
    ''' Backs ValueF. This class neither reads nor changes it elsewhere.
    ''' </summary>
    Public Property F_Value() As Double
        Get
            Return ValueF
        End Get
        Set(ByVal value As Double)
            ValueF = value
        End Set
    End Property
    Public Property F_Name() As String
        Get
            Return NameF
        End Get
        Set(ByVal value As String)
            NameF = value
        End Set
    End Property

    Public Property PS_AnnuityScene6() As Double
        Get
            Return AnnuityScene6Ps
        End Get
        Set(ByVal value As Double)
            AnnuityScene6Ps = value
        End Set
    End Property

    Public Property PS_AnnuityScene10() As Double
        Get
            Return AnnuityScene10Ps
        End Get
        Set(ByVal value As Double)
            AnnuityScene10Ps = value
        End Set
    End Property

    Public Property PS_Term() As Double
        Get
            Return TermPS
        End Get
        Set(ByVal value As Double)
            TermPS = value
        End Set
    End Property

    Public Property PS_ATPAmount() As Double
        Get
            ' The ATP amount has no link to the fund names or the transfer date. Each is set on
            ' its own.
            Return ATPAmountPS
        End Get
        Set(ByVal value As Double)
            ATPAmountPS = value
        End Set
    End Property

    Public Property PS_PremiumPaymentTerm() As Double
        Get
            Return PremiumPaymentTermPS
        End Get
        Set(ByVal value As Double)
            PremiumPaymentTermPS = value
        End Set
    End Property

    Public Property PS_AnnualPremium() As Double
        Get
            Return AnnualPremiumPS
        End Get
        Set(ByVal value As Double)
            AnnualPremiumPS = value
        End Set
    End Property

    ''' <summary>
    ''' A String, whereas AD__PS1_ModeOfPayment is a Double.
    ''' </summary>
    Public Property PS_ModeOfPayment() As String
        Get
            Return ModeOfPaymentPS
        End Get
        Set(ByVal value As String)
            ModeOfPaymentPS = value
        End Set
    End Property

    Public Property PS_DeathBenefit() As Double
        Get
            Return DeathBenefitPs
        End Get
        Set(ByVal value As Double)
            DeathBenefitPs = value
        End Set
    End Property

    Public Property PS_TargetFundATP() As String
        Get
            ' Accepts Nothing or any text unchanged, with no trimming, so " A" and "A" are stored
            ' as different values.
            Return TargetFundATPPs
        End Get
        Set(ByVal value As String)
            TargetFundATPPs = value
        End Set
    End Property

    Public Property PS_SourceFundATP() As String
        Get
            Return SourceFundATPPs
        End Get
        Set(ByVal value As String)
            SourceFundATPPs = value
        End Set
    End Property

    ''' <summary>
    ''' Integer, matching its field. A Date value has to be converted before it can be assigned
    ''' here.
    ''' </summary>
    Public Property PS_ATPTransferDate() As Integer
        Get
            Return ATPTransferDatePs
        End Get
        Set(ByVal value As Integer)
            ATPTransferDatePs = value
        End Set
    End Property

    ''' <summary>
    ''' Double, whereas AD__PS1_SalesChannel is an Integer.
    ''' </summary>
    Public Property PS_SalesChannel() As Double
        Get
            Return SalesChannelPs
        End Get
        Set(ByVal value As Double)
            SalesChannelPs = value
        End Set
    End Property

    Public Property PS_Yield10() As Double
        Get
            ' Separate from AD__PS1_Yield10, so a yield set on one set does not reach the other.
            Return Yield10Ps
        End Get
        Set(ByVal value As Double)
            Yield10Ps = value
        End Set
    End Property

End Class
