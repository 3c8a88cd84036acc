''' <summary>
''' Holds the inputs and computed figures for one illustration as a plain property bag. Each
''' property reads and writes a single field, with no validation and no cross-field logic, so
''' callers can fill it in any order and read it back later. Most members are scalars. Four
''' Hashtable properties hand out the stored table itself, and five indexed properties address fixed
''' four-slot arrays for children. A few properties convert between their declared type and a
''' differently typed field, and there a read can differ from the write or a set can throw; two
''' nested enums supply fixed codes.
''' </summary>
Public Class EBIInputParameters
    ''' <summary>
    ''' Public backing field of TopupSumAssured. Writing this field directly and writing the
    ''' property change the same value, so either route is seen by the other.
    ''' </summary>
    Public dblTopupSumAssured As Double
    ''' <summary>
    ''' Public backing field of SumAssured. As with the top-up field, direct writes and property
    ''' writes share one value, with no check between them.
    ''' </summary>
    Public dblSumAssured As Double
    Dim strFirstName As String
    Dim strProductCode As String
    Dim strProductName As String
    Dim strLastName As String
    Dim intAge As Integer
    Dim intTerm As Integer
    Dim strGender As String
    Dim intGenderID As Short
    Dim dblDeathBenefit As Double
    Dim dblPremiumAmount As Double

    ''' <summary>
    ''' Fund shares for the first group of funds. Each has its own property, and nothing in this
    ''' class checks that they, or any other group, add up to a total.
    ''' </summary>
    Dim dblMultiplierPCT As Double
    Dim dblMaximizerPCT As Double
    Dim dblRICHPCT As Double
    Dim dblFlexiBalancerPCT As Double
    Dim dblProtectorPCT As Double
    Dim dblBalancerPCT As Double
    Dim dblPreserverPCT As Double
    '------------------------  ULIP 2008  ----------------------------
    Dim dblOpportunityPCT As Double
    ''' <summary>
    ''' This 2008 group of seven fields backs the unsuffixed properties such as OpportunityPCT. It
    ''' is separate storage from the dbl2 fields below, so setting one group never changes the
    ''' other.
    ''' </summary>
    Dim dblMultiCapGrowthPCT As Double
    Dim dblBlueChipPCT As Double
    Dim dblMultiCapBalPCT As Double
    Dim dblIncomePCT As Double
    Dim dblMoneyMarketPCT As Double
    Dim dblDynamicPEPCT As Double
    '------------------------  Ends  ----------------------------------------------------
    '---------------------------- ULIP 2009 -------------------------------------
    Dim dbl2OpportunityPCT As Double
    ''' <summary>
    ''' The 2009 group is reached only through the properties ending in 2. For example, setting
    ''' OpportunityPCT2 to 30 leaves OpportunityPCT at whatever it held before.
    ''' </summary>
    Dim dbl2MultiCapGrowthPCT As Double
    Dim dbl2BlueChipPCT As Double
    Dim dbl2MultiCapBalPCT As Double
    Dim dbl2IncomePCT As Double
    Dim dbl2MoneyMarketPCT As Double
    Dim dbl2DynamicPEPCT As Double
    Dim dblSaOption As Double

    Dim intPensionMode As Short
    Dim intPensionType As Short
    Dim intSpouseAge As Integer
    Dim dblADBRSumAssured As Double
    Dim dblCIRSumAssured As Double
    Dim dblWOPSumAssured As Double
    Dim intPremiumPaymentTerm As Short
    Dim intPremiumPaymentFrequency As Short
    Dim strPremiumPaymentFrequencyDesc As String
    Dim blnRequiredYield As Boolean
    ''' <summary>
    ''' Two independent fields with near-identical names. PortfolioStratery stores an Integer here,
    ''' and PortfolioStrategy stores a String in the next field despite its int prefix; setting one
    ''' never updates the other.
    ''' </summary>
    Dim intPortfolioStratery As Integer
    Dim intPortfolioStrategy As String
    Dim strMaritalStatus As String
    Dim blnIsStaff As Boolean
    Dim blnServiceTaxNotApplicable As Boolean
    ''' <summary>
    ''' Backs the parameterless ChildAge. The indexed ChildAge(i) reads and writes intHSChildAge
    ''' instead, so the two never share a value.
    ''' </summary>
    Dim intChildAge As Integer
    Dim intADBRTerm As Integer
    Dim intCIRTerm As Integer
    Dim intWOPTerm As Integer
    ''' <summary>
    ''' The four Hashtable fields start as Nothing. Reading Topup, DecreaseDetails, IncreaseDB or
    ''' Withdrawl before it is set gives Nothing, not an empty table, so callers must test for
    ''' Nothing before enumerating.
    ''' </summary>
    Dim tblTopup As Hashtable
    Dim tblDecreaseDetails As Hashtable
    Dim tblIncreaseDB As Hashtable
    Dim tblWithdrawl As Hashtable
    Dim dblModalPremium As Double
    Dim dblIBRSumAssured As Double
    Dim intIBRTerm As Integer
    Dim dblULIPTaxPercent As Double
    Dim blnRGF As Boolean
    Dim dblAnnualLimit As Double
    Dim HTChild As Hashtable
    Dim blnSpouse As Boolean
    Dim strSpouseName As String
    ''' <summary>
    ''' Text field behind SpouseDateOfBirth. It only ever receives what Convert.ToDateTime produced,
    ''' turned back into a String. It is unrelated to dateSpouseDateofBirth, which backs
    ''' SpouseBirthDate.
    ''' </summary>
    Dim SpouseDOB As String
    ''' <summary>
    ''' Each child array has four slots, indices 0 to 3, because a VB array declared with (3) has
    ''' upper bound 3. Child, ChildName, ChildGender, ChildAge(i) and ChildDOB index these arrays in
    ''' parallel, so one index addresses the matching entry in each.
    ''' </summary>
    Dim blnHSChild(3) As Boolean
    Dim strHSChildName(3) As String
    Dim strHSChildGender(3) As String
    ''' <summary>
    ''' Child dates are kept as text. ChildDOB converts a Date to this text on set and parses it
    ''' back on get.
    ''' </summary>
    Dim dtHSChildDOB(3) As String
    Dim intHSChildAge(3) As Int16
    Dim intRGFTerm As Short
    Dim intChildMaturityAge As Integer
    Dim dblWOPPremium As Double
    Dim dblHighNAVAPCT As Double
    Dim dblHighNAVBPCT As Double
    Dim dblHighNAVCPCT As Double
    Dim dblRGF5PCT As Double
    Dim dblRGF10PCT As Double
    Dim strSalesChannel As String
    Dim dblFER As Double
    Dim dblPremColStrtPoint As Double
    Dim dblFERColNumber As Double
    Dim dbl5Term5Cover As Double
    Dim dbl5Term125Cover As Double
    Dim dbl10Term5Cover As Double
    Dim dbl10Term125Cover As Double
    Dim dblFinalGMBFactor As Double
    Dim dblAnnualPremium As Double
    Dim dblpremiumFirstYear As Double
    Dim dblpremiumSecondYear As Double
    Dim dblServiceTaxFirstYear As Double
    Dim dblServiceTaxSecondYear As Double
    ''' <summary>
    ''' Both Date fields start at the default Date value (midnight, 1 January of year 1) until a
    ''' caller sets them. A reader should not treat that value as a real birth date.
    ''' </summary>
    Dim dob As Date
    Dim dateSpouseDateofBirth As Date
    Dim dblEstSurrenderValue As Double
    Dim dblEstSurrenderValue6 As Double
    Dim dblEstSurrenderValue10 As Double
    Dim dblMaximizerPCT2 As Double
    Dim strPremiumOption As String
    Dim isLoginAssistant As Boolean
    Dim strModeOfIncome As String

    ''' <summary>
    ''' Returns a Date field that is separate from the string-based SpouseDateOfBirth. The two can
    ''' hold different dates for the same spouse unless callers set both.
    ''' </summary>
    Property SpouseBirthDate() As Date
        Get
            Return dateSpouseDateofBirth
        End Get
        Set(ByVal Value As Date)
            dateSpouseDateofBirth = Value
        End Set
    End Property
    Property DateOfBirth() As Date
        Get
            Return dob
        End Get
        Set(ByVal Value As Date)
            dob = Value
        End Set
    End Property
    ''' <summary>
    ''' The first-year and second-year tax and premium properties are plain stores. Nothing here
    ''' derives one from another or from AnnualPremium, so whoever computes them must write each
    ''' one.
    ''' </summary>
    Property ServiceTaxFirstYear() As Double
        Get
            Return dblServiceTaxFirstYear
        End Get
        Set(ByVal Value As Double)
            dblServiceTaxFirstYear = Value
        End Set
    End Property
    Property ServiceTaxSecondYear() As Double
        Get
            Return dblServiceTaxSecondYear
        End Get
        Set(ByVal Value As Double)
            dblServiceTaxSecondYear = Value
        End Set
    End Property

    Property premiumFirstYear() As Double
        Get
            Return dblpremiumFirstYear
        End Get
        Set(ByVal Value As Double)
            dblpremiumFirstYear = Value
        End Set
    End Property
    Property premiumSecondYear() As Double
        Get
            Return dblpremiumSecondYear
        End Get
        Set(ByVal Value As Double)
            dblpremiumSecondYear = Value
        End Set
    End Property
    Property SumAssured() As Double
        Get
            Return dblSumAssured
        End Get
        Set(ByVal Value As Double)
            dblSumAssured = Value
        End Set
    End Property
    Property AnnualPremium() As Double
        Get
            Return dblAnnualPremium
        End Get
        Set(ByVal Value As Double)
            dblAnnualPremium = Value
        End Set
    End Property
    ''' <summary>
    ''' Three independent surrender figures. Nothing here ties them to Term or to each other, and
    ''' each reads 0 until set.
    ''' </summary>
    Property EstSurrenderValue() As Double
        Get
            Return dblEstSurrenderValue
        End Get
        Set(ByVal Value As Double)
            dblEstSurrenderValue = Value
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
    Property FER() As Double
        Get
            Return dblFER
        End Get
        Set(ByVal Value As Double)
            dblFER = Value
        End Set
    End Property
    Property PremColStrtPoint() As Double
        Get
            Return dblPremColStrtPoint
        End Get
        Set(ByVal Value As Double)
            dblPremColStrtPoint = Value
        End Set
    End Property
    ''' <summary>
    ''' FiveTerm5Cover backs dbl5Term5Cover, and TenTerm125Cover backs dbl10Term125Cover. The
    ''' property names spell out the leading digit because a VB identifier cannot begin with a
    ''' digit.
    ''' </summary>
    Property FiveTerm5Cover() As Double
        Get
            Return dbl5Term5Cover
        End Get
        Set(ByVal Value As Double)
            dbl5Term5Cover = Value
        End Set
    End Property
    Property FiveTerm125Cover() As Double
        Get
            Return dbl5Term125Cover
        End Get
        Set(ByVal Value As Double)
            dbl5Term125Cover = Value
        End Set
    End Property
    Property TenTerm5Cover() As Double
        Get
            Return dbl10Term5Cover
        End Get
        Set(ByVal Value As Double)
            dbl10Term5Cover = Value
        End Set
    End Property
    Property TenTerm125Cover() As Double
        Get
            Return dbl10Term125Cover
        End Get
        Set(ByVal Value As Double)
            dbl10Term125Cover = Value
        End Set
    End Property
    Property FinalGMBFactor() As Double
        Get
            Return dblFinalGMBFactor
        End Get
        Set(ByVal Value As Double)
            dblFinalGMBFactor = Value
        End Set
    End Property
    ''' <summary>
    ''' Defaults to False until a caller sets it.
    ''' </summary>
    Public Property ServiceTaxNotApplicable() As Boolean
        Get
            Return blnServiceTaxNotApplicable
        End Get

        Set(ByVal Value As Boolean)
            blnServiceTaxNotApplicable = Value
        End Set
    End Property

    Public Property SAOption() As Double
        Get
            Return dblSaOption
        End Get

        Set(ByVal Value As Double)
            dblSaOption = Value
        End Set
    End Property

    Public Property TopupSumAssured() As Double
        Get
            Return dblTopupSumAssured
        End Get

        Set(ByVal Value As Double)
            dblTopupSumAssured = Value
        End Set
    End Property
    Public Property AnnualLimit() As Double
        Get
            Return dblAnnualLimit
        End Get

        Set(ByVal Value As Double)
            dblAnnualLimit = Value
        End Set
    End Property


    ''' <summary>
    ''' Default property, so an instance can be indexed directly: p(1) = True is the same as
    ''' p.Child(1) = True. Because i is a Byte, negative indices cannot be passed, and 4 through 255
    ''' throw IndexOutOfRangeException.
    ''' </summary>
    Default Public Property Child(ByVal i As Byte) As Boolean
        Get
            Child = blnHSChild(i)
        End Get
        Set(ByVal Value As Boolean)
            blnHSChild(i) = Value
        End Set
    End Property

    ''' <summary>
    ''' A slot that was never set returns Nothing, because String array elements start as Nothing.
    ''' </summary>
    Public Property ChildName(ByVal i As Byte) As String
        Get
            ChildName = strHSChildName(i)
        End Get
        Set(ByVal Value As String)
            strHSChildName(i) = Value
        End Set
    End Property

    Public Property ChildGender(ByVal i As Byte) As String
        Get
            ChildGender = strHSChildGender(i)
        End Get
        Set(ByVal Value As String)
            strHSChildGender(i) = Value
        End Set
    End Property

    ''' <summary>
    ''' Indexed overload of ChildAge that returns Int16; an unset slot reads 0. Calling ChildAge(0)
    ''' resolves here, while ChildAge with no argument resolves to the Integer overload further
    ''' down.
    ''' </summary>
    Public Property ChildAge(ByVal i As Byte) As Int16
        Get
            ChildAge = intHSChildAge(i)
        End Get
        Set(ByVal Value As Int16)
            intHSChildAge(i) = Value
        End Set
    End Property

    ''' <summary>
    ''' The getter converts the stored text back to a Date. A slot set through this property
    ''' round-trips, but a slot never set holds Nothing and reads as the default Date value.
    ''' </summary>
    Public Property ChildDOB(ByVal i As Byte) As Date
        Get
            If dtHSChildDOB(i) Is Nothing Then Return Nothing
            ChildDOB = dtHSChildDOB(i)
        End Get
        Set(ByVal Value As Date)
            dtHSChildDOB(i) = Value
        End Set
    End Property

    ''' <summary>
    ''' A flag only. SpouseName, SpouseAge and both spouse date properties keep their values whether
    ''' this is True or False.
    ''' </summary>
    Public Property Spouse() As Boolean
        Get
            Spouse = blnSpouse
        End Get
        Set(ByVal Value As Boolean)
            blnSpouse = Value
        End Set
    End Property

    Public Property SpouseName() As String
        Get
            SpouseName = strSpouseName
        End Get
        Set(ByVal Value As String)
            strSpouseName = Value
        End Set
    End Property

    ''' <summary>
    ''' Returns the stored text, which is the parsed date re-rendered as a String, not the text
    ''' originally passed in.
    ''' </summary>
    Public Property SpouseDateOfBirth() As String
        Get
            SpouseDateOfBirth = SpouseDOB
        End Get
        Set(ByVal value As String)
            ' Convert.ToDateTime parses the incoming text, so unparseable text throws
            ' FormatException and leaves the old value in place. Nothing becomes the minimum
            ' DateTime before being stored as text.
            SpouseDOB = Convert.ToDateTime(value)
        End Set
    End Property

    Public Property FirstName() As String
        Get
            Return strFirstName
        End Get
        Set(ByVal Value As String)
            strFirstName = Value
        End Set
    End Property

    Public Property ProductCode() As String
        Get
            Return strProductCode
        End Get
        Set(ByVal Value As String)
            strProductCode = Value
        End Set
    End Property

    Public Property ProductName() As String
        Get
            Return strProductName
        End Get
        Set(ByVal Value As String)
            strProductName = Value
        End Set
    End Property

    Public Property LastName() As String
        Get
            Return strLastName
        End Get
        Set(ByVal Value As String)
            strLastName = Value
        End Set
    End Property

    ''' <summary>
    ''' Age and DateOfBirth are stored separately; Age is never computed from DateOfBirth here. A
    ''' caller that changes one must update the other to keep them consistent.
    ''' </summary>
    Public Property Age() As Integer
        Get
            Return intAge
        End Get
        Set(ByVal Value As Integer)
            intAge = Value
        End Set
    End Property
    
    ''' <summary>
    ''' Term and PremiumPaymentTerm are independent values, and the latter is held as Short.
    ''' </summary>
    Public Property Term() As Integer
        Get
            Return intTerm
        End Get
        Set(ByVal Value As Integer)
            intTerm = Value
        End Set
    End Property

    Public Property Gender() As String
        Get
            Return strGender
        End Get
        Set(ByVal Value As String)
            strGender = Value
        End Set
    End Property

    ''' <summary>
    ''' Integer view of a Short field. Reads widen without loss, but a write outside -32768 to 32767
    ''' throws OverflowException instead of being stored.
    ''' </summary>
    Public Property GenderID() As Integer
        Get
            Return intGenderID
        End Get
        Set(ByVal Value As Integer)
            intGenderID = Value
        End Set
    End Property


    Public Property DeathBenefit() As Double
        Get
            Return dblDeathBenefit
        End Get
        Set(ByVal Value As Double)
            dblDeathBenefit = Value
        End Set
    End Property

    Public Property PremiumAmount() As Double
        Get
            Return dblPremiumAmount
        End Get
        Set(ByVal Value As Double)
            dblPremiumAmount = Value
        End Set
    End Property

    ''' <summary>
    ''' Each fund-share property is a direct pass-through, with no range check, so negative or
    ''' over-100 values are stored as given.
    ''' </summary>
    Public Property MultiplierPCT() As Double
        Get
            Return dblMultiplierPCT
        End Get
        Set(ByVal Value As Double)
            dblMultiplierPCT = Value
        End Set
    End Property
    '------------------------  ULIP 2008  ---------------------------------------
    Public Property OpportunityPCT() As Double
        Get
            Return dblOpportunityPCT
        End Get
        Set(ByVal Value As Double)
            dblOpportunityPCT = Value
        End Set
    End Property

    Public Property MultiCapGrowthPCT() As Double
        Get
            Return dblMultiCapGrowthPCT
        End Get
        Set(ByVal Value As Double)
            dblMultiCapGrowthPCT = Value
        End Set
    End Property

    Public Property BluechipPCT() As Double
        Get
            Return dblBlueChipPCT
        End Get
        Set(ByVal Value As Double)
            dblBlueChipPCT = Value
        End Set
    End Property
    Public Property MultiCapBalPCT() As Double
        Get
            Return dblMultiCapBalPCT
        End Get
        Set(ByVal Value As Double)
            dblMultiCapBalPCT = Value
        End Set
    End Property

    Public Property IncomePCT() As Double
        Get
            Return dblIncomePCT
        End Get
        Set(ByVal Value As Double)
            dblIncomePCT = Value
        End Set
    End Property

    Public Property MoneyMarketPCT() As Double
        Get
            Return dblMoneyMarketPCT
        End Get
        Set(ByVal Value As Double)
            dblMoneyMarketPCT = Value
        End Set
    End Property
    Public Property DynamicPEPCT() As Double
        Get
            Return dblDynamicPEPCT
        End Get
        Set(ByVal Value As Double)
            dblDynamicPEPCT = Value
        End Set
    End Property
    '=================== Ends - Modification for ULIP 2008 ================================


    Public Property FlexiBalancerPCT() As Double
        Get
            Return dblFlexiBalancerPCT
        End Get
        Set(ByVal Value As Double)
            dblFlexiBalancerPCT = Value
        End Set
    End Property

    ''' <summary>
    ''' Separate from MaximizerPCT2 further down; the two values live in different fields.
    ''' </summary>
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
    ''' Short codes passed through unchanged; no range or allowed set is checked here.
    ''' </summary>
    Public Property PensionMode() As Short
        Get
            Return intPensionMode
        End Get
        Set(ByVal Value As Short)
            intPensionMode = Value
        End Set
    End Property
    Public Property PensionType() As Short
        Get
            Return intPensionType
        End Get
        Set(ByVal Value As Short)
            intPensionType = Value
        End Set
    End Property
    Public Property SpouseAge() As Integer
        Get
            Return intSpouseAge
        End Get
        Set(ByVal Value As Integer)
            intSpouseAge = Value
        End Set
    End Property
    ''' <summary>
    ''' Each rider sum assured pairs by name with a term property further down (ADBRTerm, CIRTerm,
    ''' WOPTerm, IBRTerm). The pairs are stored independently, and nothing checks one against the
    ''' other.
    ''' </summary>
    Public Property ADBRSumAssured() As Double
        Get
            Return dblADBRSumAssured
        End Get
        Set(ByVal Value As Double)
            dblADBRSumAssured = Value
        End Set
    End Property
    Public Property CIRSumAssured() As Double
        Get
            Return dblCIRSumAssured
        End Get
        Set(ByVal Value As Double)
            dblCIRSumAssured = Value
        End Set
    End Property

    Public Property WOPSumAssured() As Double
        Get
            Return dblWOPSumAssured
        End Get
        Set(ByVal Value As Double)
            dblWOPSumAssured = Value
        End Set
    End Property

    Public Property PremiumPaymentTerm() As Short
        Get
            Return intPremiumPaymentTerm
        End Get
        Set(ByVal Value As Short)
            intPremiumPaymentTerm = Value
        End Set
    End Property
    ''' <summary>
    ''' The numeric frequency and its text in PremiumPaymentFrequencyDesc are stored separately.
    ''' Setting one does not update the other, so both must be set to stay consistent.
    ''' </summary>
    Public Property PremiumPaymentFrequency() As Short
        Get
            Return intPremiumPaymentFrequency
        End Get
        Set(ByVal Value As Short)
            intPremiumPaymentFrequency = Value
        End Set
    End Property

    Public Property PremiumPaymentFrequencyDesc() As String
        Get
            Return strPremiumPaymentFrequencyDesc
        End Get
        Set(ByVal Value As String)
            strPremiumPaymentFrequencyDesc = Value
        End Set
    End Property
    Public Property RequiredYield() As Boolean
        Get
            Return blnRequiredYield
        End Get
        Set(ByVal Value As Boolean)
            blnRequiredYield = Value
        End Set
    End Property
    ''' <summary>
    ''' Despite the int prefix of its field, this stores any String, including Nothing. It is
    ''' unrelated to PortfolioStratery just below.
    ''' </summary>
    Public Property PortfolioStrategy() As String
        Get
            Return intPortfolioStrategy
        End Get
        Set(ByVal Value As String)
            intPortfolioStrategy = Value
        End Set
    End Property
    Public Property PortfolioStratery() As Integer
        Get
            Return intPortfolioStratery
        End Get
        Set(ByVal Value As Integer)
            intPortfolioStratery = Value
        End Set
    End Property
    Public Property IsStaff() As Boolean
        Get
            Return blnIsStaff
        End Get
        Set(ByVal Value As Boolean)
            blnIsStaff = Value
        End Set
    End Property
    ''' <summary>
    ''' Calls without an argument resolve to this Integer overload, which reads intChildAge, not any
    ''' slot of the child arrays.
    ''' </summary>
    Public Property ChildAge() As Integer
        Get
            Return intChildAge
        End Get
        Set(ByVal Value As Integer)
            intChildAge = Value
        End Set
    End Property
    Public Property ADBRTerm() As Integer
        Get
            Return intADBRTerm
        End Get
        Set(ByVal Value As Integer)
            intADBRTerm = Value
        End Set
    End Property
    Public Property CIRTerm() As Integer
        Get
            Return intCIRTerm
        End Get
        Set(ByVal Value As Integer)
            intCIRTerm = Value
        End Set
    End Property

    Public Property WOPTerm() As Integer
        Get
            Return intWOPTerm
        End Get
        Set(ByVal Value As Integer)
            intWOPTerm = Value
        End Set
    End Property
    Public Property MaritalStatus() As String
        Get
            Return strMaritalStatus
        End Get
        Set(ByVal Value As String)
            strMaritalStatus = Value
        End Set
    End Property
    Public Property ModeOfIncome() As String
        Get
            Return strModeOfIncome
        End Get
        Set(ByVal Value As String)
            strModeOfIncome = Value
        End Set
    End Property
    ''' <summary>
    ''' Returns the stored Hashtable itself, not a copy. Entries a caller adds or removes are seen
    ''' by every later reader of this instance, and the same holds for DecreaseDetails, Withdrawl
    ''' and IncreaseDB.
    ''' </summary>
    Public Property Topup() As Hashtable
        Get
            Return tblTopup
        End Get
        Set(ByVal Value As Hashtable)
            tblTopup = Value
        End Set
    End Property

    Public Property DecreaseDetails() As Hashtable
        Get
            Return tblDecreaseDetails
        End Get
        Set(ByVal Value As Hashtable)
            tblDecreaseDetails = Value
        End Set
    End Property
    Public Property Withdrawl() As Hashtable
        Get
            Return tblWithdrawl
        End Get
        Set(ByVal Value As Hashtable)
            tblWithdrawl = Value
        End Set
    End Property
    ''' <summary>
    ''' ModalPremium, AnnualPremium and PremiumAmount are three independent fields. Nothing here
    ''' converts between them using PremiumPaymentFrequency.
    ''' </summary>
    Public Property ModalPremium() As Double
        Get
            Return dblModalPremium
        End Get
        Set(ByVal Value As Double)
            dblModalPremium = Value
        End Set
    End Property
    Public Property IBRSumAssured() As Double
        Get
            Return dblIBRSumAssured
        End Get
        Set(ByVal Value As Double)
            dblIBRSumAssured = Value
        End Set
    End Property
    Public Property IBRTerm() As Integer
        Get
            Return intIBRTerm
        End Get
        Set(ByVal Value As Integer)
            intIBRTerm = Value
        End Set
    End Property

    Public Property IncreaseDB() As Hashtable
        Get
            Return tblIncreaseDB
        End Get
        Set(ByVal Value As Hashtable)
            tblIncreaseDB = Value
        End Set
    End Property
    Public Property ULIPTaxPercent() As Double
        Get
            Return dblULIPTaxPercent
        End Get
        Set(ByVal Value As Double)
            dblULIPTaxPercent = Value
        End Set
    End Property
    Public Property RGF() As Boolean
        Get
            Return blnRGF
        End Get
        Set(ByVal Value As Boolean)
            blnRGF = Value
        End Set
    End Property
    ''' <summary>
    ''' Integer view of a Short field. A write above 32767 or below -32768 throws OverflowException.
    ''' </summary>
    Public Property RGFTerm() As Integer
        Get
            Return intRGFTerm
        End Get
        Set(ByVal Value As Integer)
            intRGFTerm = Value
        End Set
    End Property
    Public Property ChildMaturityAge() As Integer
        Get
            Return intChildMaturityAge
        End Get
        Set(ByVal Value As Integer)
            intChildMaturityAge = Value
        End Set
    End Property
    Public Property WOPPremium() As Double
        Get
            Return dblWOPPremium
        End Get
        Set(ByVal Value As Double)
            dblWOPPremium = Value
        End Set
    End Property
    ''' <summary>
    ''' Three separate fields, each stored as given. Nothing here requires them to sum with the
    ''' other fund shares.
    ''' </summary>
    Public Property HighNAVAPCT() As Double
        Get
            Return dblHighNAVAPCT
        End Get
        Set(ByVal Value As Double)
            dblHighNAVAPCT = Value
        End Set
    End Property
    Public Property HighNAVBPCT() As Double
        Get
            Return dblHighNAVBPCT
        End Get
        Set(ByVal Value As Double)
            dblHighNAVBPCT = Value
        End Set
    End Property
    Public Property HighNAVCPCT() As Double
        Get
            Return dblHighNAVCPCT
        End Get
        Set(ByVal Value As Double)
            dblHighNAVCPCT = Value
        End Set
    End Property
    Public Property RGF5PCT() As Double
        Get
            Return dblRGF5PCT
        End Get
        Set(ByVal Value As Double)
            dblRGF5PCT = Value
        End Set
    End Property
    Public Property RGF10PCT() As Double
        Get
            Return dblRGF10PCT
        End Get
        Set(ByVal Value As Double)
            dblRGF10PCT = Value
        End Set
    End Property
    Public Property SalesChannel() As String
        Get
            Return strSalesChannel
        End Get
        Set(ByVal Value As String)
            strSalesChannel = Value
        End Set
    End Property
    ''' <summary>
    ''' The properties ending in 2 read and write the dbl2 fields, but in a different order from the
    ''' field declarations; BluechipPCT2 backs dbl2BlueChipPCT.
    ''' </summary>
    Public Property BluechipPCT2() As Double
        Get
            Return dbl2BlueChipPCT
        End Get
        Set(ByVal Value As Double)
            dbl2BlueChipPCT = Value
        End Set
    End Property

    Public Property OpportunityPCT2() As Double
        Get
            Return dbl2OpportunityPCT
        End Get
        Set(ByVal Value As Double)
            dbl2OpportunityPCT = Value
        End Set
    End Property
    Public Property DynamicPEPCT2() As Double
        Get
            Return dbl2DynamicPEPCT
        End Get
        Set(ByVal Value As Double)
            dbl2DynamicPEPCT = Value
        End Set
    End Property
    Public Property MultiCapBalPCT2() As Double
        Get
            Return dbl2MultiCapBalPCT
        End Get
        Set(ByVal Value As Double)
            dbl2MultiCapBalPCT = Value
        End Set
    End Property

    Public Property IncomePCT2() As Double
        Get
            Return dbl2IncomePCT
        End Get
        Set(ByVal Value As Double)
            dbl2IncomePCT = Value
        End Set
    End Property

    Public Property MoneyMarketPCT2() As Double
        Get
            Return dbl2MoneyMarketPCT
        End Get
        Set(ByVal Value As Double)
            dbl2MoneyMarketPCT = Value
        End Set
    End Property

    Public Property MultiCapGrowthPCT2() As Double
        Get
            Return dbl2MultiCapGrowthPCT
        End Get
        Set(ByVal Value As Double)
            dbl2MultiCapGrowthPCT = Value
        End Set
    End Property
    Public Property LoginAssistant() As Boolean
        Get
            Return isLoginAssistant
        End Get
        Set(ByVal Value As Boolean)
            isLoginAssistant = Value
        End Set
    End Property
    Public Property MaximizerPCT2() As Double
        Get
            Return dblMaximizerPCT2
        End Get
        Set(ByVal Value As Double)
            dblMaximizerPCT2 = Value
        End Set
    End Property
    ''' <summary>
    ''' Free text, with no allowed values enforced here.
    ''' </summary>
    Public Property PremiumOption() As String
        Get
            Return strPremiumOption
        End Get
        Set(ByVal Value As String)
            strPremiumOption = Value
        End Set
    End Property
    ' Codes written to the SRSP illustration rows: the growth rate of the scenario and
    ' whether its return is guaranteed.
    Public Enum IllustrationOption
        ''' <summary>
        ''' Each member's value equals the number it names, so converting a member to Integer gives
        ''' 4 or 8 directly.
        ''' </summary>
        Four = 4
        Eight = 8
    End Enum
    Public Enum ProductType
        ''' <summary>
        ''' NonGuarenteeReturn is 0, so an uninitialised ProductType variable reads as
        ''' NonGuarenteeReturn until it is assigned.
        ''' </summary>
        NonGuarenteeReturn = 0
        Guarenteed = 1
    End Enum
End Class
