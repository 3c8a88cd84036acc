' Holds a flat set of policy inputs and per-year figures in private fields. Each field is exposed
' through a read/write property that stores and returns the value unchanged, with no validation,
' rounding or calculation. Callers fill an instance by assigning properties in any order and read
' the same values back later. No member depends on another, so nothing here keeps related figures
' consistent. Most figures come in parallel sets whose names end in 10 and 6, held separately.
' Every field is a Double except the cash benefit mode, a String, so unassigned numbers read back
' as 0 and the mode as Nothing.
Imports LAProducts
''' <summary>
''' The class declares no constructor, so instances come from the implicit parameterless one and
''' start empty. Because it is a mutable reference type, every holder of the same instance sees each
''' assignment made through any property.
''' </summary>
Public Class Ad_EBIInput



#Region " Inputs "

    ''' <summary>
    ''' Age is held as a Double, so fractional or negative ages are stored as given. It is read and
    ''' written only through Ad__EBI_Age.
    ''' </summary>
    Private Ad_EBI_Age As Double
    ''' <summary>
    ''' Exposed as Ad__PS2_PremiumPaymentTerm. It is a separate value from AD_PS1_PremiumPaymentTerm
    ''' further down, and assigning one never changes the other.
    ''' </summary>
    Private Ad_PS2_PremiumPaymentTerm As Double
    ''' <summary>
    ''' Exposed as AD__PS2_DeathBenefit, whose name carries a PS2 segment the field lacks. When
    ''' tracing where this value goes, follow the property body rather than matching names.
    ''' </summary>
    Private AD_DeathBenefit As Double
    ''' <summary>
    ''' Exposed as AD__Term. It is independent of AD_PS1_Term, so a caller that needs both to agree
    ''' must assign both.
    ''' </summary>
    Private AD_Term As Double
    ''' <summary>
    ''' Exposed as AD_PS2_ModalPremium. Nothing here derives it from an annual premium or payment
    ''' mode; it holds whatever the caller assigns.
    ''' </summary>
    Private AD_ModalPremium As Double
    ''' <summary>
    ''' The plain and _2 variants of service tax, education cess and premium installment are six
    ''' independent fields. No sum of premium, tax and cess is formed here, so a total installment
    ''' must be supplied by the caller.
    ''' </summary>
    Private AD_ServiceTax As Double
    Private AD_EduCess_2 As Double
    Private AD_EduCess As Double
    Private AD_ServiceTax_2 As Double
    ''' <summary>
    ''' Setting the tax or cess fields does not update either installment field. For example,
    ''' assigning a modal premium of 1000 and a service tax of 50 still leaves this field at 0 until
    ''' it is set.
    ''' </summary>
    Private AD_PremiumInstallment As Double
    Private AD_PremiumInstallment_2 As Double
    ''' <summary>
    ''' From here to the end of this group, each figure has a 10 and a 6 field with its own
    ''' property. Filling one member of a pair leaves its partner at 0.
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
    ''' The estimated total maturity fields are stored, not computed from the guaranteed benefit,
    ''' reversionary bonus and terminal bonus fields above. All of those values must be assigned
    ''' separately.
    ''' </summary>
    Private AD_EstimatedTotalMaturityBenefit10 As Double
    Private AD_EstimatedTotalMaturityBenefit6 As Double

    ''' <summary>
    ''' The Iv fields hold one set of scalar values, not a list. A caller producing several policy
    ''' years must read each year's values out before assigning the next year's, or the earlier ones
    ''' are overwritten.
    ''' </summary>
    Private AD_IvPolicyYear As Double
    Private AD_IvAge As Double
    Private AD_IvAnnualPremium As Double
    ''' <summary>
    ''' The fields ending in 1 have no 10 or 6 counterpart, so each is a single value shared by both
    ''' sets.
    ''' </summary>
    Private AD_IvGuaranteedCashBenefit1 As Double
    Private AD_IvMaturityBenefit1 As Double
    Private AD_IvGuaranteed_SV1 As Double

    ''' <summary>
    ''' These four fields are the 10 set of the Iv values. The matching 6 set starts a few lines
    ''' below with the same four names.
    ''' </summary>
    Private AD_IvEstimatedPVReversionaryBonus10 As Double
    Private AD_IvEstimatedTerminalBonus10 As Double
    Private AD_IvEstimated_Death_Benefit10 As Double
    Private AD_IvNonGuaranteed_SV10 As Double

    Private AD_IvEstimatedPVReversionaryBonus6 As Double
    Private AD_IvEstimatedTerminalBonus6 As Double
    ''' <summary>
    ''' This is the only String field. It reads Nothing until assigned and is exposed as
    ''' AD_PS2_CashBenefitMode rather than under an Iv name.
    ''' </summary>
    Private AD_CashBenefitMode As String
    Private AD_IvEstimated_Death_Benefit6 As Double
    Private AD_IvNonGuaranteed_SV6 As Double


    ''' <summary>
    ''' Its partner Ad_PS1_AnnuityScene6 is declared in the next block and exposed by the last
    ''' property in the class.
    ''' </summary>
    Private Ad_PS1_AnnuityScene10 As Double
    ''' <summary>
    ''' The misspelling is carried into the property name AD__PS1_AnuualPremium, and callers must
    ''' use that exact spelling.
    ''' </summary>
    Private AD_PS1_AnuualPremium As Double
    ''' <summary>
    ''' Payment mode is held as a Double. No set of allowed values is defined here, so whatever
    ''' number is assigned is stored.
    ''' </summary>
    Private AD_PS1_ModeOfPayment As Double
    Private AD_PS1_Term As Double
    Private AD_PS1_PremiumPaymentTerm As Double
    ''' <summary>
    ''' The assured benefit factor and the assured benefit are both stored. The benefit is not
    ''' multiplied out from the factor here, so both must be assigned.
    ''' </summary>
    Private AD_PS1_AssuredBenefitfactor As Double
    Private AD_PS1_AssuredBenefit As Double
    Private AD_PS1_VestingAge As Double
    ''' <summary>
    ''' The two fund fields are unconstrained. Nothing checks that they add up to any total or lie
    ''' in any range.
    ''' </summary>
    Private AD_PS1_Fund1 As Double
    Private AD_PS1_Fund2 As Double
    ''' <summary>
    ''' Sales channel is a numeric code stored as a Double, with no list of accepted codes in this
    ''' class.
    ''' </summary>
    Private AD_PS1_SalesChannel As Double
    Private AD_PS1_Yield10 As Double
    ''' <summary>
    ''' Gender is stored as a Double, so it can only carry a numeric code. Its meaning is left to
    ''' the code that assigns and reads it.
    ''' </summary>
    Private AD_EBI_Gender As Double
    ''' <summary>
    ''' The Ir1 fields, like the Iv fields, hold one row at a time. Each assignment replaces the
    ''' previous year's value.
    ''' </summary>
    Private AD_Ir1_Year As Double
    Private AD_Ir1_Age As Double
    Private AD_Ir1_AnnualPremium As Double
    ''' <summary>
    ''' The cumulative premium is not accumulated from AD_Ir1_AnnualPremium. For example, assigning
    ''' an annual premium of 1000 in two successive years leaves this field at 0 unless the caller
    ''' sets the running total of 2000 itself.
    ''' </summary>
    Private AD_Ir1_CumulativeAnnualPremium As Double
    Private AD_Ir1_PremiumAllocationCharge As Double
    ''' <summary>
    ''' The amount for investment is not computed by subtracting the allocation or admin charge. For
    ''' example, a premium of 1000 and an allocation charge of 50 leave this at 0 until 950 or
    ''' another value is assigned.
    ''' </summary>
    Private AD_Ir1_AmountForInvestment As Double
    Private AD_Ir1_PolicyAdminCharge As Double
    ''' <summary>
    ''' The fields from here to AD_Ir1_DeathBenefit10 form the 10 set of the Ir1 row.
    ''' </summary>
    Private AD_Ir1_ServiceTax10 As Double
    Private AD_Ir1_OtherCharge10 As Double
    Private AD_Ir1_FundBeforeFMC10 As Double
    Private AD_Ir1_FMC10 As Double
    Private AD_Ir1_Guaranteed_SV10 As Double
    Private AD_Ir1_ATF10 As Double
    Private AD_Ir1_FundValue10 As Double
    Private AD_Ir1_TotalAmountAtVestingScen10 As Double
    Private AD_Ir1_SurrenderValue10 As Double
    Private AD_Ir1_Guaranteed_Death_Benefit10 As Double
    Private AD_Ir1_DeathBenefit10 As Double
    ''' <summary>
    ''' Commission has no 6 counterpart, so a single value is shared by both sets.
    ''' </summary>
    Private AD_Ir1_Commission As Double

    ''' <summary>
    ''' This is the 6 partner of Ad_PS1_AnnuityScene10, declared here among the 6 fields.
    ''' </summary>
    Private Ad_PS1_AnnuityScene6 As Double
    ''' <summary>
    ''' The fields from here to the end of the region mirror the 10 set above, one for one, except
    ''' for commission.
    ''' </summary>
    Private AD_Ir1_ServiceTax6 As Double
    Private AD_Ir1_OtherCharge6 As Double
    Private AD_Ir1_FundBeforeFMC6 As Double
    Private AD_Ir1_FMC6 As Double
    Private AD_Ir1_Guaranteed_SV6 As Double
    Private AD_Ir1_ATF6 As Double
    Private AD_Ir1_FundValue6 As Double
    Private AD_Ir1_TotalAmountAtVestingScen6 As Double
    Private AD_Ir1_SurrenderValue6 As Double
    Private AD_Ir1_Guaranteed_Death_Benefit6 As Double
    Private AD_Ir1_DeathBenefit6 As Double

#End Region

#Region " Properties "
    ''' <summary>
    ''' The properties prefix field names with a doubled underscore. Visual Basic identifiers are
    ''' case-insensitive, so a differing letter case alone would not keep a property name apart from
    ''' its field.
    ''' </summary>
    Public Property Ad__EBI_Age() As Double
        Get
            Return Ad_EBI_Age
        End Get
        Set(ByVal Value As Double)
            Ad_EBI_Age = Value
        End Set
    End Property

    Public Property Ad__PS2_PremiumPaymentTerm() As Double
        Get
            Return Ad_PS2_PremiumPaymentTerm
        End Get
        Set(ByVal Value As Double)
            Ad_PS2_PremiumPaymentTerm = Value
        End Set
    End Property

    ''' <summary>
    ''' This property reads and writes AD_DeathBenefit, whose name has no PS2 segment.
    ''' </summary>
    Public Property AD__PS2_DeathBenefit() As Double
        Get
            Return AD_DeathBenefit
        End Get
        Set(ByVal Value As Double)
            AD_DeathBenefit = Value
        End Set
    End Property

    ''' <summary>
    ''' This property reads and writes AD_Term, a different field from the one behind AD__PS1_Term.
    ''' </summary>
    Public Property AD__Term() As Double
        Get
            Return AD_Term
        End Get
        Set(ByVal Value As Double)
            AD_Term = Value
        End Set
    End Property

    ''' <summary>
    ''' This and the other PS2 properties use a single underscore and a PS2 segment. That is what
    ''' keeps their names distinct from fields such as AD_ModalPremium.
    ''' </summary>
    Public Property AD_PS2_ModalPremium() As Double
        Get
            Return AD_ModalPremium
        End Get
        Set(ByVal Value As Double)
            AD_ModalPremium = Value
        End Set
    End Property

    Public Property AD_PS2_ServiceTax() As Double
        Get
            Return AD_ServiceTax
        End Get
        Set(ByVal Value As Double)
            AD_ServiceTax = Value
        End Set
    End Property

    ''' <summary>
    ''' This property stores AD_EduCess_2 independently of AD_PS2_EduCess, and neither setter
    ''' touches the other field.
    ''' </summary>
    Public Property AD_PS2_EduCess_2() As Double
        Get
            Return AD_EduCess_2
        End Get
        Set(ByVal Value As Double)
            AD_EduCess_2 = Value
        End Set
    End Property

    Public Property AD_PS2_EduCess() As Double
        Get
            Return AD_EduCess
        End Get
        Set(ByVal Value As Double)
            AD_EduCess = Value
        End Set
    End Property

    Public Property AD_PS2_ServiceTax_2() As Double
        Get
            Return AD_ServiceTax_2
        End Get
        Set(ByVal Value As Double)
            AD_ServiceTax_2 = Value
        End Set
    End Property

    Public Property AD_PS2_PremiumInstallment() As Double
        Get
            Return AD_PremiumInstallment
        End Get
        Set(ByVal Value As Double)
            AD_PremiumInstallment = Value
        End Set
    End Property

    Public Property AD_PS2_PremiumInstallment_2() As Double
        Get
            Return AD_PremiumInstallment_2
        End Get
        Set(ByVal Value As Double)
            AD_PremiumInstallment_2 = Value
        End Set
    End Property

    ''' <summary>
    ''' This property and its Scen6 sibling store separate values. Setting one does not copy to or
    ''' scale the other.
    ''' </summary>
    Public Property AD_PS2_GuaranteedSumAssuredScen10() As Double
        Get
            Return AD_GuaranteedSumAssuredScen10
        End Get
        Set(ByVal Value As Double)
            AD_GuaranteedSumAssuredScen10 = Value
        End Set
    End Property

    Public Property AD_PS2_GuaranteedSumAssuredScen6() As Double
        Get
            Return AD_GuaranteedSumAssuredScen6
        End Get
        Set(ByVal Value As Double)
            AD_GuaranteedSumAssuredScen6 = Value
        End Set
    End Property

    Public Property AD_PS2_AccumulatedReversionaryBonus10() As Double
        Get
            Return AD_AccumulatedReversionaryBonus10
        End Get
        Set(ByVal Value As Double)
            AD_AccumulatedReversionaryBonus10 = Value
        End Set
    End Property


    Public Property AD_PS2_AccumulatedReversionaryBonus6() As Double
        Get
            Return AD_AccumulatedReversionaryBonus6
        End Get
        Set(ByVal Value As Double)
            AD_AccumulatedReversionaryBonus6 = Value
        End Set
    End Property

    Public Property AD_PS2_GuaranteedMaturityBenefit6() As Double
        Get
            Return AD_GuaranteedMaturityBenefit6
        End Get
        Set(ByVal Value As Double)
            AD_GuaranteedMaturityBenefit6 = Value
        End Set
    End Property

    Public Property AD_PS2_GuaranteedMaturityBenefit10() As Double
        Get
            Return AD_GuaranteedMaturityBenefit10
        End Get
        Set(ByVal Value As Double)
            AD_GuaranteedMaturityBenefit10 = Value
        End Set
    End Property

    Public Property AD_PS2_EstimatedTerminalBonus10() As Double
        Get
            Return AD_EstimatedTerminalBonus10
        End Get
        Set(ByVal Value As Double)
            AD_EstimatedTerminalBonus10 = Value
        End Set
    End Property


    Public Property AD_PS2_EstimatedTerminalBonus6() As Double
        Get
            Return AD_EstimatedTerminalBonus6
        End Get
        Set(ByVal Value As Double)
            AD_EstimatedTerminalBonus6 = Value
        End Set
    End Property

    ''' <summary>
    ''' The getter returns only what was last assigned. It does not add the guaranteed benefit and
    ''' bonus properties, so a stale value stays until it is reassigned.
    ''' </summary>
    Public Property AD_PS2_EstimatedTotalMaturityBenefit10() As Double
        Get
            Return AD_EstimatedTotalMaturityBenefit10
        End Get
        Set(ByVal Value As Double)
            AD_EstimatedTotalMaturityBenefit10 = Value
        End Set
    End Property


    Public Property AD_PS2_EstimatedTotalMaturityBenefit6() As Double
        Get
            Return AD_EstimatedTotalMaturityBenefit6
        End Get
        Set(ByVal Value As Double)
            AD_EstimatedTotalMaturityBenefit6 = Value
        End Set
    End Property

    ''' <summary>
    ''' The policy year is a Double, so fractional years are accepted. Nothing checks it against
    ''' AD__IvAge or the term.
    ''' </summary>
    Public Property AD__IvPolicyYear() As Double
        Get
            Return AD_IvPolicyYear
        End Get
        Set(ByVal Value As Double)
            AD_IvPolicyYear = Value
        End Set
    End Property

    Public Property AD__IvAge() As Double
        Get
            Return AD_IvAge
        End Get
        Set(ByVal Value As Double)
            AD_IvAge = Value
        End Set
    End Property

    Public Property AD__IvAnnualPremium() As Double
        Get
            Return AD_IvAnnualPremium
        End Get
        Set(ByVal Value As Double)
            AD_IvAnnualPremium = Value
        End Set
    End Property

    ''' <summary>
    ''' The guaranteed cash benefit, maturity benefit and guaranteed surrender value properties
    ''' ending in 1 each expose a single field with no scenario partner.
    ''' </summary>
    Public Property AD__IvGuaranteedCashBenefit1() As Double
        Get
            Return AD_IvGuaranteedCashBenefit1
        End Get
        Set(ByVal Value As Double)
            AD_IvGuaranteedCashBenefit1 = Value
        End Set
    End Property

    Public Property AD__IvMaturityBenefit1() As Double
        Get
            Return AD_IvMaturityBenefit1
        End Get
        Set(ByVal Value As Double)
            AD_IvMaturityBenefit1 = Value
        End Set
    End Property

    Public Property AD__IvGuaranteed_SV1() As Double
        Get
            Return AD_IvGuaranteed_SV1
        End Get
        Set(ByVal Value As Double)
            AD_IvGuaranteed_SV1 = Value
        End Set
    End Property

    ''' <summary>
    ''' This is the first of four 10 properties for the Iv row. The 6 equivalents begin at
    ''' AD__IvEstimatedPVReversionaryBonus6.
    ''' </summary>
    Public Property AD__IvEstimatedPVReversionaryBonus10() As Double
        Get
            Return AD_IvEstimatedPVReversionaryBonus10
        End Get
        Set(ByVal Value As Double)
            AD_IvEstimatedPVReversionaryBonus10 = Value
        End Set
    End Property

    Public Property AD__IvEstimatedTerminalBonus10() As Double
        Get
            Return AD_IvEstimatedTerminalBonus10
        End Get
        Set(ByVal Value As Double)
            AD_IvEstimatedTerminalBonus10 = Value
        End Set
    End Property

    Public Property AD__IvEstimated_Death_Benefit10() As Double
        Get
            Return AD_IvEstimated_Death_Benefit10
        End Get
        Set(ByVal Value As Double)
            AD_IvEstimated_Death_Benefit10 = Value
        End Set
    End Property

    Public Property AD__IvNonGuaranteed_SV10() As Double
        Get
            Return AD_IvNonGuaranteed_SV10
        End Get
        Set(ByVal Value As Double)
            AD_IvNonGuaranteed_SV10 = Value
        End Set
    End Property

    Public Property AD__IvEstimatedPVReversionaryBonus6() As Double
        Get
            Return AD_IvEstimatedPVReversionaryBonus6
        End Get
        Set(ByVal Value As Double)
            AD_IvEstimatedPVReversionaryBonus6 = Value
        End Set
    End Property

    Public Property AD__IvEstimatedTerminalBonus6() As Double
        Get
            Return AD_IvEstimatedTerminalBonus6
        End Get
        Set(ByVal Value As Double)
            AD_IvEstimatedTerminalBonus6 = Value
        End Set
    End Property

    Public Property AD__IvEstimated_Death_Benefit6() As Double
        Get
            Return AD_IvEstimated_Death_Benefit6
        End Get
        Set(ByVal Value As Double)
            AD_IvEstimated_Death_Benefit6 = Value
        End Set
    End Property

    Public Property AD__IvNonGuaranteed_SV6() As Double
        Get
            Return AD_IvNonGuaranteed_SV6
        End Get
        Set(ByVal Value As Double)
            AD_IvNonGuaranteed_SV6 = Value
        End Set
    End Property

    ''' <summary>
    ''' The setter accepts Nothing or an empty string as readily as any other text, and the getter
    ''' returns it unchanged.
    ''' </summary>
    Public Property AD_PS2_CashBenefitMode() As String
        Get
            Return AD_CashBenefitMode
        End Get
        Set(ByVal Value As String)
            AD_CashBenefitMode = Value
        End Set
    End Property

    ''' <summary>
    ''' This property's 6 partner, Ad__PS1_AnnuityScene6, is the final property in the class.
    ''' </summary>
    Public Property Ad__PS1_AnnuityScene10() As Double
        Get
            Return Ad_PS1_AnnuityScene10
        End Get
        Set(ByVal Value As Double)
            Ad_PS1_AnnuityScene10 = Value
        End Set
    End Property

    ''' <summary>
    ''' Callers must use this exact spelling.
    ''' </summary>
    Public Property AD__PS1_AnuualPremium() As Double
        Get
            Return AD_PS1_AnuualPremium
        End Get
        Set(ByVal Value As Double)
            AD_PS1_AnuualPremium = Value
        End Set
    End Property

    Public Property AD__PS1_ModeOfPayment() As Double
        Get
            Return AD_PS1_ModeOfPayment
        End Get
        Set(ByVal Value As Double)
            AD_PS1_ModeOfPayment = Value
        End Set
    End Property

    Public Property AD__PS1_Term() As Double
        Get
            Return AD_PS1_Term
        End Get
        Set(ByVal Value As Double)
            AD_PS1_Term = Value
        End Set
    End Property

    Public Property AD__PS1_PremiumPaymentTerm() As Double
        Get
            Return AD_PS1_PremiumPaymentTerm
        End Get
        Set(ByVal Value As Double)
            AD_PS1_PremiumPaymentTerm = Value
        End Set
    End Property

    ''' <summary>
    ''' Reading this factor has no effect on AD__PS1_AssuredBenefit, which must be set on its own.
    ''' </summary>
    Public Property AD__PS1_AssuredBenefitfactor() As Double
        Get
            Return AD_PS1_AssuredBenefitfactor
        End Get
        Set(ByVal Value As Double)
            AD_PS1_AssuredBenefitfactor = Value
        End Set
    End Property

    Public Property AD__PS1_AssuredBenefit() As Double
        Get
            Return AD_PS1_AssuredBenefit
        End Get
        Set(ByVal Value As Double)
            AD_PS1_AssuredBenefit = Value
        End Set
    End Property

    Public Property AD__PS1_VestingAge() As Double
        Get
            Return AD_PS1_VestingAge
        End Get
        Set(ByVal Value As Double)
            AD_PS1_VestingAge = Value
        End Set
    End Property

    Public Property AD__PS1_Fund1() As Double
        Get
            Return AD_PS1_Fund1
        End Get
        Set(ByVal Value As Double)
            AD_PS1_Fund1 = Value
        End Set
    End Property

    Public Property AD__PS1_Fund2() As Double
        Get
            Return AD_PS1_Fund2
        End Get
        Set(ByVal Value As Double)
            AD_PS1_Fund2 = Value
        End Set
    End Property

    Public Property AD__PS1_SalesChannel() As Double
        Get
            Return AD_PS1_SalesChannel
        End Get
        Set(ByVal Value As Double)
            AD_PS1_SalesChannel = Value
        End Set
    End Property

    Public Property AD__PS1_Yield10() As Double
        Get
            Return AD_PS1_Yield10
        End Get
        Set(ByVal Value As Double)
            AD_PS1_Yield10 = Value
        End Set
    End Property

    ''' <summary>
    ''' The setter accepts any Double, including values outside whatever codes the caller uses.
    ''' </summary>
    Public Property AD__EBI_Gender() As Double
        Get
            Return AD_EBI_Gender
        End Get
        Set(ByVal Value As Double)
            AD_EBI_Gender = Value
        End Set
    End Property

    ''' <summary>
    ''' Year and age for the Ir1 row are independent Doubles. Nothing keeps age equal to a starting
    ''' age plus the year.
    ''' </summary>
    Public Property AD__Ir1_Year() As Double
        Get
            Return AD_Ir1_Year
        End Get
        Set(ByVal Value As Double)
            AD_Ir1_Year = Value
        End Set
    End Property

    Public Property AD__Ir1_Age() As Double
        Get
            Return AD_Ir1_Age
        End Get
        Set(ByVal Value As Double)
            AD_Ir1_Age = Value
        End Set
    End Property

    Public Property AD__Ir1_AnnualPremium() As Double
        Get
            Return AD_Ir1_AnnualPremium
        End Get
        Set(ByVal Value As Double)
            AD_Ir1_AnnualPremium = Value
        End Set
    End Property

    ''' <summary>
    ''' The getter returns the last assigned total. It is not recomputed from AD__Ir1_AnnualPremium
    ''' when that property changes.
    ''' </summary>
    Public Property AD__Ir1_CumulativeAnnualPremium() As Double
        Get
            Return AD_Ir1_CumulativeAnnualPremium
        End Get
        Set(ByVal Value As Double)
            AD_Ir1_CumulativeAnnualPremium = Value
        End Set
    End Property

    Public Property AD__Ir1_PremiumAllocationCharge() As Double
        Get
            Return AD_Ir1_PremiumAllocationCharge
        End Get
        Set(ByVal Value As Double)
            AD_Ir1_PremiumAllocationCharge = Value
        End Set
    End Property

    ''' <summary>
    ''' This is not derived from the premium and charges. It must be assigned after the caller
    ''' computes it.
    ''' </summary>
    Public Property AD__Ir1_AmountForInvestment() As Double
        Get
            Return AD_Ir1_AmountForInvestment
        End Get
        Set(ByVal Value As Double)
            AD_Ir1_AmountForInvestment = Value
        End Set
    End Property

    Public Property AD__Ir1_PolicyAdminCharge() As Double
        Get
            Return AD_Ir1_PolicyAdminCharge
        End Get
        Set(ByVal Value As Double)
            AD_Ir1_PolicyAdminCharge = Value
        End Set
    End Property

    Public Property AD__Ir1_ServiceTax10() As Double
        Get
            Return AD_Ir1_ServiceTax10
        End Get
        Set(ByVal Value As Double)
            AD_Ir1_ServiceTax10 = Value
        End Set
    End Property

    Public Property AD__Ir1_OtherCharge10() As Double
        Get
            Return AD_Ir1_OtherCharge10
        End Get
        Set(ByVal Value As Double)
            AD_Ir1_OtherCharge10 = Value
        End Set
    End Property

    Public Property AD__Ir1_FundBeforeFMC10() As Double
        Get
            Return AD_Ir1_FundBeforeFMC10
        End Get
        Set(ByVal Value As Double)
            AD_Ir1_FundBeforeFMC10 = Value
        End Set
    End Property

    Public Property AD__Ir1_FMC10() As Double
        Get
            Return AD_Ir1_FMC10
        End Get
        Set(ByVal Value As Double)
            AD_Ir1_FMC10 = Value
        End Set
    End Property

    ''' <summary>
    ''' This is the 10 guaranteed surrender value of the Ir1 row. AD__Ir1_Guaranteed_SV6 holds the 6
    ''' value separately.
    ''' </summary>
    Public Property AD__Ir1_Guaranteed_SV10() As Double
        Get
            Return AD_Ir1_Guaranteed_SV10
        End Get
        Set(ByVal Value As Double)
            AD_Ir1_Guaranteed_SV10 = Value
        End Set
    End Property

    Public Property AD__Ir1_ATF10() As Double
        Get
            Return AD_Ir1_ATF10
        End Get
        Set(ByVal Value As Double)
            AD_Ir1_ATF10 = Value
        End Set
    End Property

    Public Property AD__Ir1_FundValue10() As Double
        Get
            Return AD_Ir1_FundValue10
        End Get
        Set(ByVal Value As Double)
            AD_Ir1_FundValue10 = Value
        End Set
    End Property

    ''' <summary>
    ''' The vesting total for the 10 set is stored as given, not summed from the fund value or
    ''' annuity properties.
    ''' </summary>
    Public Property AD__Ir1_TotalAmountAtVestingScen10() As Double
        Get
            Return AD_Ir1_TotalAmountAtVestingScen10
        End Get
        Set(ByVal Value As Double)
            AD_Ir1_TotalAmountAtVestingScen10 = Value
        End Set
    End Property

    Public Property AD__Ir1_SurrenderValue10() As Double
        Get
            Return AD_Ir1_SurrenderValue10
        End Get
        Set(ByVal Value As Double)
            AD_Ir1_SurrenderValue10 = Value
        End Set
    End Property

    Public Property AD__Ir1_Guaranteed_Death_Benefit10() As Double
        Get
            Return AD_Ir1_Guaranteed_Death_Benefit10
        End Get
        Set(ByVal Value As Double)
            AD_Ir1_Guaranteed_Death_Benefit10 = Value
        End Set
    End Property

    Public Property AD__Ir1_DeathBenefit10() As Double
        Get
            Return AD_Ir1_DeathBenefit10
        End Get
        Set(ByVal Value As Double)
            AD_Ir1_DeathBenefit10 = Value
        End Set
    End Property

    ''' <summary>
    ''' This is the first of the 6 set of Ir1 properties. Each one maps to the field with the same
    ''' name minus the doubled underscore.
    ''' </summary>
    Public Property AD__Ir1_ServiceTax6() As Double
        Get
            Return AD_Ir1_ServiceTax6
        End Get
        Set(ByVal Value As Double)
            AD_Ir1_ServiceTax6 = Value
        End Set
    End Property

    Public Property AD__Ir1_OtherCharge6() As Double
        Get
            Return AD_Ir1_OtherCharge6
        End Get
        Set(ByVal Value As Double)
            AD_Ir1_OtherCharge6 = Value
        End Set
    End Property

    Public Property AD__Ir1_FundBeforeFMC6() As Double
        Get
            Return AD_Ir1_FundBeforeFMC6
        End Get
        Set(ByVal Value As Double)
            AD_Ir1_FundBeforeFMC6 = Value
        End Set
    End Property

    Public Property AD__Ir1_FMC6() As Double
        Get
            Return AD_Ir1_FMC6
        End Get
        Set(ByVal Value As Double)
            AD_Ir1_FMC6 = Value
        End Set
    End Property

    Public Property AD__Ir1_Guaranteed_SV6() As Double
        Get
            Return AD_Ir1_Guaranteed_SV6
        End Get
        Set(ByVal Value As Double)
            AD_Ir1_Guaranteed_SV6 = Value
        End Set
    End Property

    Public Property AD__Ir1_ATF6() As Double
        Get
            Return AD_Ir1_ATF6
        End Get
        Set(ByVal Value As Double)
            AD_Ir1_ATF6 = Value
        End Set
    End Property

    Public Property AD__Ir1_FundValue6() As Double
        Get
            Return AD_Ir1_FundValue6
        End Get
        Set(ByVal Value As Double)
            AD_Ir1_FundValue6 = Value
        End Set
    End Property

    Public Property AD__Ir1_TotalAmountAtVestingScen6() As Double
        Get
            Return AD_Ir1_TotalAmountAtVestingScen6
        End Get
        Set(ByVal Value As Double)
            AD_Ir1_TotalAmountAtVestingScen6 = Value
        End Set
    End Property

    Public Property AD__Ir1_SurrenderValue6() As Double
        Get
            Return AD_Ir1_SurrenderValue6
        End Get
        Set(ByVal Value As Double)
            AD_Ir1_SurrenderValue6 = Value
        End Set
    End Property

    Public Property AD__Ir1_Guaranteed_Death_Benefit6() As Double
        Get
            Return AD_Ir1_Guaranteed_Death_Benefit6
        End Get
        Set(ByVal Value As Double)
            AD_Ir1_Guaranteed_Death_Benefit6 = Value
        End Set
    End Property

    Public Property AD__Ir1_DeathBenefit6() As Double
        Get
            Return AD_Ir1_DeathBenefit6
        End Get
        Set(ByVal Value As Double)
            AD_Ir1_DeathBenefit6 = Value
        End Set
    End Property

    ''' <summary>
    ''' This is the only Ir1 figure without a 10 or 6 suffix, so one value is shared by both sets.
    ''' </summary>
    Public Property AD__Ir1_Commission() As Double
        Get
            Return AD_Ir1_Commission
        End Get
        Set(ByVal Value As Double)
            AD_Ir1_Commission = Value
        End Set
    End Property

    ''' <summary>
    ''' This exposes Ad_PS1_AnnuityScene6, the 6 partner of Ad__PS1_AnnuityScene10, and, like every
    ''' property here, stores the assigned value unchanged.
    ''' </summary>
    Public Property Ad__PS1_AnnuityScene6() As Double
        Get
            Return Ad_PS1_AnnuityScene6
        End Get
        Set(ByVal Value As Double)
            Ad_PS1_AnnuityScene6 = Value
        End Set
    End Property

#End Region

End Class
