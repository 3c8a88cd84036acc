''' <summary>
''' Carries one set of policy illustration inputs as a mutable bag of values: personal details,
''' terms, premiums, benefit amounts, two sets of fund allocation percentages and loan figures. Each
''' property reads and writes exactly one private field with no validation, conversion between
''' related values or side effects, so callers can set properties in any order. Nothing ties one
''' property to another: Age is not derived from DateOfBirth, and AnnualPremium is not derived from
''' ModalPremium. Copy gives an independent duplicate, because every field is a value type or an
''' immutable String, so changing the copy never alters the original.
''' </summary>
Public Class TradInputParameter
#Region "Class Variable"
    ''' <summary>
    ''' No field has an initializer, so each keeps the language default until its property is set.
    ''' That default is 0 for numbers, False for Boolean, Nothing for String and midnight on 1
    ''' January of year 1 for Date, and reading an unset property returns it without error.
    ''' </summary>
    Private strFirstName, strLastName As String
    Private iAge, iTerm As Integer
    ''' <summary>
    ''' Declared Integer, so only whole multiples are kept; fractional inputs are rounded when the
    ''' caller converts them for saMultiple.
    ''' </summary>
    Private dblSaMultiple As Integer
    Private iGender As Integer
    Private iPremiumPaymentTerm As Integer
    Private iPremiumFrequency As Integer
    Private dblDeathBenefit As Double
    Private strPremiumPaymentFrequencyDesc As String
    Private dblModalPremium As Double
    Private dblAnnualPremium As Double
    Private strGender As String
    Private blRGF As Boolean
    Private strPlanType As String
    Private strLifeCoverOption As String
    Private dblSinglePremium As Double
    ''' <summary>
    ''' Three separate income amounts, each read and written only through its own AnnualIncome_R
    ''' property; none is computed from another or from AnnuityRate.
    ''' </summary>
    Private dblAnnualIncome_R1, dblAnnualIncome_R2, dblAnnualIncome_R3 As Double
    Private dblAnnuityRate As Double
    Private strSalesChannel As String
    Private iPayoutTerm As Integer
    Private dblApplicableRefRate As Double
    Private strPPTOption As String
    Private strSAOption As String
    Private dblSumAssured As Double
    Private iLoanTenure As Integer
    Private dblLoanAmountOS As Double
    ''' <summary>
    ''' Declared Integer like dblSaMultiple, so cashStartYear holds whole years only.
    ''' </summary>
    Private dblCashStartYear As Integer
    Private dblpremiumFirstYear As Double
    Private dblpremiumSecondYear As Double
    Private dblServiceTaxFirstYear As Double
    Private dblServiceTaxSecondYear As Double

    Private strPremiumPaymentOption As String
    Private dblMultiplierPCT As Double
    Private dblMaximizerPCT As Double
    Private dblRICHPCT As Double
    Private dblFlexiBalancerPCT As Double
    Private dblProtectorPCT As Double
    Private dblBalancerPCT As Double
    Private dblPreserverPCT As Double
    Private dblHighNAVAPCT As Double
    Private dblHighNAVBPCT As Double
    Private dblHighNAVCPCT As Double
    Private dblRGF5PCT As Double
    Private dblRGF10PCT As Double
    Private intTobacco As Integer
    Private dblOpportunityPCT As Double
    Private dblMultiCapGrowthPCT As Double
    Private dblBlueChipPCT As Double
    Private dblMultiCapBalPCT As Double
    Private dblIncomePCT As Double
    Private dblMoneyMarketPCT As Double
    Private dblDynamicPEPCT As Double

    ''' <summary>
    ''' This block is the second allocation set, exposed through the properties ending in 2. Setting
    ''' OpportunityPCT leaves OpportunityPCT2 untouched, and the reverse.
    ''' </summary>
    Private dbl2OpportunityPCT As Double 'For Return Guaranteed Fund
    Private dbl2MultiCapGrowthPCT As Double
    Private dbl2BlueChipPCT As Double
    Private dbl2MultiCapBalPCT As Double
    Private dbl2IncomePCT As Double
    Private dbl2MoneyMarketPCT As Double
    Private dbl2DynamicPEPCT As Double

    ''' <summary>
    ''' Neither birth date is linked to iAge or intSpouseAge; the age fields and the date fields are
    ''' filled separately.
    ''' </summary>
    Private dob As Date
    Private dateSpouseDateofBirth As Date
    Private intSpouseAge As Integer

    Private dblMaximiserIndiaFund As Double

    Private dblIBRSumAssured As Double
    Private intIBRTerm As Integer

    Private dblPremiumAmount As Double
    Private strPremiumOption As String
    ''' <summary>
    ''' Declared Double but exposed only through the Integer property ADBRTerm, so it can only
    ''' receive whole values, and any Integer fits in a Double exactly.
    ''' </summary>
    Private intADBRTerm As Double
    ''' <summary>
    ''' Holds a String, which PortfolioStrategy passes through unchanged.
    ''' </summary>
    Private intPortfolioStrategy As String



    Private blnServiceTaxNotApplicable As Boolean

    Private strChildName As String
    Private strChildGender As String
    Private strModeOfIncome As String
    Private intChildAge As Integer

    Private dblADBRSumAssured As Double
    Private dblMaximizerPCT2 As Double

    Private strProductCode As String
    Private strStoryCode As String
    Private strProductName As String
    ''' <summary>
    ''' Int16 fields accept only -32768 to 32767; a wider value fails with an overflow when the
    ''' caller converts it for PensionType or PremiumPaymentFrequency.
    ''' </summary>
    Private intPensionType As Int16
    Private strPaytype As String
    Private dblSinglePremiumAmount As Double
    Private dblAnnPremium As Double
    Private intPremiumPaymentFrequency As Int16
    Private Marital_Status As String
    Private blnIsStaff As Boolean
#End Region
    ''' <summary>
    ''' Independent of SpouseBirthDate; setting the birth date does not update this age.
    ''' </summary>
    Public Property SpouseAge() As Integer
        Get
            Return intSpouseAge
        End Get
        Set(ByVal value As Integer)
            intSpouseAge = value
        End Set

    End Property

    ''' <summary>
    ''' Each fund percentage property stores the value as given. Nothing checks a range or a total,
    ''' so setting 60 here and 50 in BalancerPCT keeps both, even though they sum to 110.
    ''' </summary>
    Public Property MultiplierPCT() As Double
        Get
            Return dblMultiplierPCT
        End Get
        Set(ByVal Value As Double)
            dblMultiplierPCT = Value
        End Set
    End Property
    Public Property OpportunityPCT() As Double
        Get
            Return dblOpportunityPCT
        End Get
        Set(ByVal value As Double)
            dblOpportunityPCT = value
        End Set
    End Property
    Public Property MultiCapGrowthPCT() As Double
        Get
            Return dblMultiCapGrowthPCT
        End Get
        Set(ByVal value As Double)
            dblMultiCapGrowthPCT = value
        End Set

    End Property
    Public Property BluechipPCT() As Double
        Get
            Return dblBlueChipPCT
        End Get
        Set(ByVal value As Double)
            dblBlueChipPCT = value
        End Set
    End Property
    Public Property MultiCapBalPCT() As Double
        Get
            Return dblMultiCapBalPCT
        End Get
        Set(ByVal value As Double)
            dblMultiCapBalPCT = value
        End Set
    End Property

    Public Property IncomePCT() As Double
        Get
            Return dblIncomePCT
        End Get
        Set(ByVal value As Double)
            dblIncomePCT = value
        End Set
    End Property
    Public Property MoneyMarketPCT() As Double
        Get
            Return dblMoneyMarketPCT
        End Get
        Set(ByVal value As Double)
            dblMoneyMarketPCT = value
        End Set
    End Property
    Public Property MaximiserIndiaFund() As Double
        Get
            Return dblMaximiserIndiaFund
        End Get
        Set(ByVal value As Double)
            dblMaximiserIndiaFund = value
        End Set
    End Property
    Public Property DynamicPEPCT() As Double
        Get
            Return dblDynamicPEPCT
        End Get
        Set(ByVal value As Double)
            dblDynamicPEPCT = value
        End Set
    End Property
    Public Property FlexiBalancerPCT() As Double
        Get
            Return dblFlexiBalancerPCT
        End Get
        Set(ByVal Value As Double)
            dblFlexiBalancerPCT = Value
        End Set
    End Property

    Public Property MaximizerPCT() As Double
        Get
            Return dblMaximizerPCT
        End Get
        Set(ByVal Value As Double)
            dblMaximizerPCT = Value
        End Set
    End Property

    Public Property RICHPCT() As Double
        Get
            Return dblRICHPCT
        End Get
        Set(ByVal Value As Double)
            dblRICHPCT = Value
        End Set
    End Property
    Public Property ProtectorPCT() As Double
        Get
            Return dblProtectorPCT
        End Get
        Set(ByVal Value As Double)
            dblProtectorPCT = Value
        End Set
    End Property
    Public Property BalancerPCT() As Double
        Get
            Return dblBalancerPCT
        End Get
        Set(ByVal Value As Double)
            dblBalancerPCT = Value
        End Set
    End Property

    Public Property PreserverPCT() As Double
        Get
            Return dblPreserverPCT
        End Get
        Set(ByVal Value As Double)
            dblPreserverPCT = Value
        End Set
    End Property

    ''' <summary>
    ''' Properties ending in 2 write the second allocation set, so a fund can hold different
    ''' percentages in the two sets at once.
    ''' </summary>
    Public Property BluechipPCT2() As Double
        Get
            Return dbl2BlueChipPCT
        End Get
        Set(ByVal value As Double)
            dbl2BlueChipPCT = value
        End Set
    End Property

    Public Property OpportunityPCT2() As Double
        Get
            Return dbl2OpportunityPCT
        End Get
        Set(ByVal value As Double)
            dbl2OpportunityPCT = value
        End Set
    End Property

    Public Property DynamicPEPCT2() As Double
        Get
            Return dbl2DynamicPEPCT
        End Get
        Set(ByVal value As Double)
            dbl2DynamicPEPCT = value
        End Set
    End Property

    Public Property MultiCapBalPCT2() As Double
        Get
            Return dbl2MultiCapBalPCT
        End Get
        Set(ByVal value As Double)
            dbl2MultiCapBalPCT = value
        End Set
    End Property
    Public Property IncomePCT2() As Double
        Get
            Return dbl2IncomePCT
        End Get
        Set(ByVal value As Double)
            dbl2IncomePCT = value
        End Set
    End Property

    Public Property HighNAVAPCT() As Double
        Get
            Return dblHighNAVAPCT
        End Get
        Set(ByVal value As Double)
            dblHighNAVAPCT = value
        End Set
    End Property

    ''' <summary>
    ''' Stored separately from SumAssured and ADBRSumAssured; none of the three is copied into
    ''' another.
    ''' </summary>
    Public Property IBRSumAssured() As Double
        Get
            Return dblIBRSumAssured
        End Get
        Set(ByVal value As Double)

            dblIBRSumAssured = value
        End Set

    End Property
    Public Property PremiumAmount() As Double
        Get
            Return dblPremiumAmount
        End Get
        Set(ByVal value As Double)
            dblPremiumAmount = value
        End Set
    End Property
    ''' <summary>
    ''' The Get returns the Double field through an Integer signature. Because the Set only ever
    ''' stores whole numbers, reading it back gives the same value that was written.
    ''' </summary>
    Public Property ADBRTerm() As Integer
        Get
            Return intADBRTerm
        End Get
        Set(ByVal value As Integer)
            intADBRTerm = value
        End Set
    End Property

    ''' <summary>
    ''' Defaults to False when never set.
    ''' </summary>
    Public Property ServiceTaxNotApplicable() As Boolean
        Get
            Return blnServiceTaxNotApplicable
        End Get
        Set(ByVal value As Boolean)
            blnServiceTaxNotApplicable = value
        End Set

    End Property

    ''' <summary>
    ''' Typed String to match its backing field; any text, including Nothing, is stored unchanged.
    ''' </summary>
    Public Property PortfolioStrategy() As String
        Get
            Return intPortfolioStrategy
        End Get
        Set(ByVal value As String)
            intPortfolioStrategy = value
        End Set

    End Property


    ''' <summary>
    ''' One of three separate option strings, with PremiumOption and PremiumPayOption. Each has its
    ''' own field, so a caller must set the one the consumer reads.
    ''' </summary>
    Public Property PremiumPaymentOption() As String
        Get
            Return strPremiumPaymentOption
        End Get
        Set(ByVal Value As String)
            strPremiumPaymentOption = Value
        End Set
    End Property

   

    Public Property ChildName() As String
        Get
            Return strChildName
        End Get
        Set(ByVal value As String)
            strChildName = value
        End Set

    End Property

    Public Property ChildGender() As String
        Get
            Return strChildGender
        End Get
        Set(ByVal value As String)
            strChildGender = value
        End Set

    End Property
    Public Property ModeOfIncome() As String
        Get
            Return strModeOfIncome
        End Get
        Set(ByVal value As String)
            strModeOfIncome = value
        End Set

    End Property
    ''' <summary>
    ''' Independent of the policyholder's Age; no relation between the two ages is enforced.
    ''' </summary>
    Public Property ChildAge() As Integer
        Get
            Return intChildAge
        End Get
        Set(ByVal value As Integer)
            intChildAge = value
        End Set

    End Property

    Public Property ADBRSumAssured() As Double
        Get
            Return dblADBRSumAssured
        End Get
        Set(ByVal value As Double)
            dblADBRSumAssured = value
        End Set

    End Property

    Public Property PremiumOption() As String
        Get
            Return strPremiumOption
        End Get
        Set(ByVal value As String)
            strPremiumOption = value

        End Set
    End Property

    Public Property IBRTerm() As Integer
        Get
            Return intIBRTerm
        End Get
        Set(ByVal value As Integer)
            intIBRTerm = value
        End Set

    End Property

    ''' <summary>
    ''' Backed by dblMaximizerPCT2, a field apart from both MaximizerPCT and the second allocation
    ''' block, so it must be set on its own.
    ''' </summary>
    Public Property MaximizerPCT2() As Double
        Get
            Return dblMaximizerPCT2
        End Get
        Set(ByVal value As Double)
            dblMaximizerPCT2 = value
        End Set

    End Property
    Public Property HighNAVBPCT() As Double
        Get
            Return dblHighNAVBPCT
        End Get
        Set(ByVal value As Double)
            dblHighNAVBPCT = value
        End Set
    End Property

    Public Property HighNAVCPCT() As Double
        Get
            Return dblHighNAVCPCT
        End Get
        Set(ByVal value As Double)
            dblHighNAVCPCT = value
        End Set
    End Property
    Public Property RGF5PCT() As Double
        Get
            Return dblRGF5PCT
        End Get
        Set(ByVal value As Double)
            dblRGF5PCT = value
        End Set

    End Property

    Public Property RGF10PCT() As Double
        Get
            Return dblRGF10PCT
        End Get
        Set(ByVal value As Double)
            dblRGF10PCT = value
        End Set

    End Property

    Public Property MoneyMarketPCT2() As Double
        Get
            Return dbl2MoneyMarketPCT
        End Get
        Set(ByVal value As Double)
            dbl2MoneyMarketPCT = value
        End Set
    End Property


    Public Property MultiCapGrowthPCT2() As Double
        Get
            Return dbl2MultiCapGrowthPCT
        End Get
        Set(ByVal value As Double)
            dbl2MultiCapGrowthPCT = value
        End Set


    End Property
    ''' <summary>
    ''' Reads as midnight on 1 January of year 1 when never set, because Date fields default to that
    ''' value.
    ''' </summary>
    Public Property SpouseBirthDate() As Date
        Get
            Return dateSpouseDateofBirth
        End Get
        Set(ByVal value As Date)
            dateSpouseDateofBirth = value
        End Set

    End Property
    ''' <summary>
    ''' Not linked to Age; for example, setting a birth date that implies age 40 while Age stays 35
    ''' keeps both values exactly as written.
    ''' </summary>
    Public Property DateOfBirth() As Date
        Get
            Return dob
        End Get
        Set(ByVal Value As Date)
            dob = Value
        End Set
    End Property
    Public Property ProductCode() As String
        Get
            Return strProductCode
        End Get
        Set(ByVal value As String)
            strProductCode = value
        End Set

    End Property

    Public Property ProductName() As String
        Get
            Return strProductName
        End Get
        Set(ByVal value As String)
            strProductName = value
        End Set

    End Property
    Public Property StoryCode() As String
        Get
            Return strStoryCode
        End Get
        Set(ByVal value As String)
            strStoryCode = value

        End Set
    End Property


    ''' <summary>
    ''' The service tax amounts and premiumFirstYear and premiumSecondYear are four independent
    ''' values; no total of premium plus tax is kept here.
    ''' </summary>
    Public Property ServiceTaxFirstYear() As Double
        Get
            Return dblServiceTaxFirstYear

        End Get
        Set(ByVal value As Double)

            dblServiceTaxFirstYear = value
        End Set
    End Property
    Public Property ServiceTaxSecondYear() As Double
        Get
            Return dblServiceTaxSecondYear

        End Get
        Set(ByVal value As Double)

            dblServiceTaxSecondYear = value
        End Set
    End Property

    Public Property premiumFirstYear() As Double
        Get
            Return dblpremiumFirstYear

        End Get
        Set(ByVal value As Double)

            dblpremiumFirstYear = value
        End Set


    End Property
    Public Property premiumSecondYear() As Double
        Get
            Return dblpremiumSecondYear

        End Get
        Set(ByVal value As Double)

            dblpremiumSecondYear = value
        End Set


    End Property
    ''' <summary>
    ''' A Double passed here under implicit conversion is rounded to the nearest even integer on
    ''' ties, so 10.5 becomes 10 and 11.5 becomes 12.
    ''' </summary>
    Public Property saMultiple() As Integer
        Get
            Return dblSaMultiple
        End Get
        Set(ByVal value As Integer)

            dblSaMultiple = value
        End Set

    End Property
    ''' <summary>
    ''' Separate from PremiumPaymentFrequency, which is Int16 and has its own field; setting one
    ''' leaves the other at its previous value.
    ''' </summary>
    Public Property premiumFrequency() As Integer
        Get
            Return iPremiumFrequency
        End Get
        Set(ByVal value As Integer)

            iPremiumFrequency = value
        End Set


    End Property
    ''' <summary>
    ''' Integer-typed, so a fractional start year is rounded when the caller converts it, as in
    ''' saMultiple.
    ''' </summary>
    Public Property cashStartYear() As Integer
        Get
            Return dblCashStartYear
        End Get
        Set(ByVal value As Integer)

            dblCashStartYear = value
        End Set

    End Property

    Public Property FirstName() As String
        Get
            Return strFirstName


        End Get
        Set(ByVal value As String)
            strFirstName = value

        End Set
    End Property
    Public Property salesChannel() As String
        Get
            Return strSalesChannel


        End Get
        Set(ByVal value As String)
            strSalesChannel = value

        End Set
    End Property
    Public Property LastName() As String
        Get
            Return strLastName


        End Get
        Set(ByVal value As String)
            strLastName = value

        End Set
    End Property
    ''' <summary>
    ''' Int16, so the caller must convert Integer values, and a value above 32767 raises an overflow
    ''' at that conversion.
    ''' </summary>
    Public Property PensionType() As Int16

        Get
            Return intPensionType

        End Get
        Set(ByVal Value As Int16)
            intPensionType = Value

        End Set
    End Property
    ''' <summary>
    ''' Returns the stored value only; no age is calculated from DateOfBirth or from any date.
    ''' </summary>
    Public Property Age() As Integer
        Get
            Return (iAge)

        End Get
        Set(ByVal Value As Integer)
            iAge = Value

        End Set
    End Property
    Public Property Term() As Integer
        Get
            Return iTerm

        End Get
        Set(ByVal Value As Integer)
            iTerm = Value

        End Set

    End Property

    Public Property PremiumPaymentTerm() As Integer
        Get
            Return iPremiumPaymentTerm
        End Get
        Set(ByVal value As Integer)
            iPremiumPaymentTerm = value
        End Set

    End Property

    ''' <summary>
    ''' Text kept independently of both numeric frequency properties; changing a frequency does not
    ''' update this description.
    ''' </summary>
    Public Property PremiumPaymentFrequencyDesc() As String
        Get
            Return strPremiumPaymentFrequencyDesc
        End Get
        Set(ByVal value As String)
            strPremiumPaymentFrequencyDesc = value
        End Set

    End Property

    Public Property PayType() As String
        Get
            Return strPaytype
        End Get
        Set(ByVal Value As String)
            strPaytype = Value

        End Set
    End Property
    ''' <summary>
    ''' Not converted by frequency. Setting ModalPremium to 1000 with a monthly frequency does not
    ''' set AnnualPremium to 12000, so both must be supplied.
    ''' </summary>
    Public Property ModalPremium() As Double
        Get
            Return dblModalPremium
        End Get
        Set(ByVal value As Double)
            dblModalPremium = value
        End Set

    End Property
    ''' <summary>
    ''' Backed by dblAnnPremium, a different field from AnnualPremium's dblAnnualPremium, so reading
    ''' one after setting the other returns 0 unless both were set.
    ''' </summary>
    Public Property AnnPremium() As Double
        Get
            Return dblAnnPremium

        End Get
        Set(ByVal Value As Double)
            dblAnnPremium = Value

        End Set
    End Property
    ''' <summary>
    ''' Separate from SinglePremium; the two single-premium properties never share a value.
    ''' </summary>
    Public Property SinglePremiumAmount() As Double
        Get
            Return dblSinglePremiumAmount


        End Get
        Set(ByVal Value As Double)

            dblSinglePremiumAmount = Value
        End Set
    End Property
    Public Property AnnualPremium() As Double
        Get
            Return dblAnnualPremium
        End Get
        Set(ByVal value As Double)
            dblAnnualPremium = value
        End Set

    End Property
    Public Property DeathBenefit() As Double
        Get
            Return dblDeathBenefit
        End Get
        Set(ByVal value As Double)
            dblDeathBenefit = value
        End Set

    End Property
    ''' <summary>
    ''' The Int16 counterpart of premiumFrequency, with its own field and the same independence.
    ''' </summary>
    Public Property PremiumPaymentFrequency() As Int16
        Get
            Return intPremiumPaymentFrequency
        End Get
        Set(ByVal value As Int16)
            intPremiumPaymentFrequency = value
        End Set

    End Property
    ''' <summary>
    ''' Numeric code stored apart from the Gender text; setting one does not translate into the
    ''' other.
    ''' </summary>
    Public Property GenderID() As Integer
        Get
            Return (iGender)


        End Get
        Set(ByVal Value As Integer)
            iGender = Value

        End Set
    End Property
    Public Property MaritalStatus() As String
        Get
            Return Marital_Status
        End Get
        Set(ByVal Value As String)
            Marital_Status = Value
        End Set

    End Property
    ''' <summary>
    ''' Returned as set, with no case or value normalisation, so it reads Nothing when only GenderID
    ''' was supplied.
    ''' </summary>
    Public Property Gender() As String
        Get

            Return strGender

        End Get
        Set(ByVal Value As String)
            strGender = Value

        End Set
    End Property

    Public Property IsStaff() As Boolean
        Get
            Return blnIsStaff
        End Get
        Set(ByVal value As Boolean)
            blnIsStaff = value
        End Set
    End Property
    Public Property PlanType() As String
        Get
            Return strPlanType
        End Get
        Set(ByVal value As String)
            strPlanType = value
        End Set
    End Property

    Public Property LifeCoverOption() As String
        Get
            Return strLifeCoverOption
        End Get
        Set(ByVal value As String)
            strLifeCoverOption = value
        End Set
    End Property

    Public Property SinglePremium() As Double
        Get
            Return dblSinglePremium
        End Get
        Set(ByVal value As Double)
            dblSinglePremium = value
        End Set
    End Property
    Public Property AnnualIncome_R1() As Double
        Get
            Return dblAnnualIncome_R1
        End Get
        Set(ByVal value As Double)
            dblAnnualIncome_R1 = value
        End Set
    End Property
    Public Property AnnualIncome_R2() As Double
        Get
            Return dblAnnualIncome_R2
        End Get
        Set(ByVal value As Double)
            dblAnnualIncome_R2 = value
        End Set
    End Property
    Public Property AnnualIncome_R3() As Double
        Get
            Return dblAnnualIncome_R3
        End Get
        Set(ByVal value As Double)
            dblAnnualIncome_R3 = value
        End Set
    End Property
    Public Property AnnuityRate() As Double
        Get
            Return dblAnnuityRate
        End Get
        Set(ByVal value As Double)
            dblAnnuityRate = value
        End Set
    End Property
    Public Property PayoutTerm() As Integer
        Get
            Return iPayoutTerm
        End Get
        Set(ByVal value As Integer)
            iPayoutTerm = value
        End Set
    End Property
    ''' <summary>
    ''' Defaults to False and is not tied to RGF5PCT, RGF10PCT or the second allocation set; turning
    ''' it on does not fill or clear any percentage.
    ''' </summary>
    Public Property RGF() As Boolean
        Get
            Return blRGF
        End Get
        Set(ByVal value As Boolean)
            blRGF = value
        End Set
    End Property
    Public Property ApplicableRefRate() As Double
        Get
            Return dblApplicableRefRate
        End Get
        Set(ByVal value As Double)
            dblApplicableRefRate = value
        End Set
    End Property
    ''' <summary>
    ''' Backed by strPPTOption, not by strPremiumPaymentOption, despite the similar property name
    ''' PremiumPaymentOption.
    ''' </summary>
    Public Property PremiumPayOption() As String
        Get
            Return strPPTOption
        End Get
        Set(ByVal value As String)
            strPPTOption = value
        End Set
    End Property
    Public Property SAOption() As String
        Get
            Return strSAOption
        End Get
        Set(ByVal value As String)
            strSAOption = value
        End Set
    End Property
    ''' <summary>
    ''' Separate from DeathBenefit and from the multiple in saMultiple; no sum assured is computed
    ''' from them here.
    ''' </summary>
    Public Property SumAssured() As Double
        Get
            Return dblSumAssured
        End Get
        Set(ByVal value As Double)
            dblSumAssured = value
        End Set
    End Property
    Public Property LoanTenure() As Integer
        Get
            Return iLoanTenure
        End Get
        Set(ByVal value As Integer)
            iLoanTenure = value
        End Set
    End Property
    ''' <summary>
    ''' Stored with LoanTenure but not checked against it; a zero tenure with a positive amount is
    ''' kept as given.
    ''' </summary>
    Public Property LoanAmountOS() As Double
        Get
            Return dblLoanAmountOS
        End Get
        Set(ByVal value As Double)
            dblLoanAmountOS = value
        End Set
    End Property

    ''' <summary>
    ''' Returns a second object with the same field values. Later changes to either object do not
    ''' affect the other, because no field refers to a shared mutable object.
    ''' </summary>
    Public Function Copy() As TradInputParameter
        Dim objCopiedObject As TradInputParameter
        ' MemberwiseClone returns Object, and the assignment converts it back to
        ' TradInputParameter; the copy never runs a constructor.
        objCopiedObject = Me.MemberwiseClone
        Return objCopiedObject
    End Function


    ''' <summary>
    ''' Integer code defaulting to 0 when never set; no range of codes is enforced.
    ''' </summary>
    Public Property Tobacco() As Integer
        Get
            Return intTobacco
        End Get
        Set(ByVal value As Integer)
            intTobacco = value
        End Set
    End Property

End Class
