' Holds the per-instance state of a class derived from Product: Double and integer fields for
' premiums, taxes, sums assured, age and term limits and benefit projections, string fields for
' fund names, result arrays of TraditionalOutputParameters and EBIOutputParameters, and Windows
' Forms control references. No statements run here; every field starts at its type's default
' (zero, False or Nothing) when an instance is created. Most values are declared in parallel
' groups told apart by a suffix (6 and 10, 1 and 2, _GSIP, _PINSUP), mostly with matching types.
' The Crystal Reports imports bring the report engine and shared report types into scope.
Imports CrystalDecisions.Shared
Imports CrystalDecisions.CrystalReports.Engine
Imports System
Imports System.Text
Imports VB = Microsoft.VisualBasic
Imports System.Math
Partial Public Class GrandParentGiftingSolutionAggressive
    Inherits Product

    ''' <summary>
    ''' When one Dim lists several names with a single trailing As clause, every listed name gets
    ''' that type, so all four here are Double, and the same holds for each multi-name declaration
    ''' below; a class-level Dim is Private.
    ''' </summary>
    Dim PurchasePrice6, PurchasePrice10, Annualincome6, AnnualIncome10 As Double
    Dim GSIP_term As Integer

    Dim pdfFilePath As String
    Dim Prem_factor As Double

    ''' <summary>
    ''' An array declared with empty parentheses is Nothing until it is assigned or ReDim'd, so
    ''' indexing it before then raises NullReferenceException; this applies to every array field in
    ''' the class.
    ''' </summary>
    Dim EbiOutputGSIP() As TraditionalOutputParameters
    Dim ppt As Int32
    'Start - To calculate Max & Min Widthdrawal Benefit 
    Dim intMinSa As Integer
    Dim iTerm_WB As Integer
    Dim intMaxAgeAtMaturity As Integer

    ''' <summary>
    ''' This age is Int64 while the other age and term fields are Int32 or Integer, so copying it
    ''' into one of them is a narrowing conversion that raises OverflowException outside the Int32
    ''' range.
    ''' </summary>
    Dim intSpouseAge As Int64

    ''' <summary>
    ''' These thirteen fund names and the eight _2 names below are Strings and stay Nothing until
    ''' assigned, so code that reads them first must allow for Nothing.
    ''' </summary>
    Dim Fund1, Fund2, Fund3, Fund4, Fund5, Fund6, Fund7, Fund8, Fund9, Fund10, Fund11, Fund12, Fund13 As String
    Dim Fund8_2, Fund1_2, Fund2_2, Fund3_2, Fund4_2, Fund5_2, Fund6_2, Fund7_2 As String
    ''' <summary>
    ''' Being Integer, these round any Double assigned to them to a whole number using banker's
    ''' rounding, so fractional values are not kept.
    ''' </summary>
    Dim IncomeFundPer, MoneyMarketPer As Integer


    ''' <summary>
    ''' Visual Basic names are case-insensitive, so no new field can reuse one of these names, such
    ''' as ebiOutputArr, by changing only its letter case.
    ''' </summary>
    Dim ebiInputUlip As TradInputParameter
    Dim strModeOfPayment As String
    ''' <summary>
    ''' The Product1 and Product2 fields mirror each other through the premium, term, tax, total and
    ''' sum-assured lines that follow, so a value added for one product has an obvious counterpart
    ''' slot for the other.
    ''' </summary>
    Dim dblProduct1Premium, dblProduct2Premium, dblProduct1AnnualPremium, dblProduct2AnnualPremium As Double
    Dim saMult As Integer
    Dim dblProduct1Term, dblProduct2Term, dblProduct1PPT, dblProduct2PPT As Double
    Dim dblServiceTax1, dblServiceTax2, dblEduCess1, dblEduCess2, dblTotalTax1, dblTotalTax2 As Double
    Dim dblProduct1TotalPremium, dblProduct2TotalPremium As Double
    Dim dblProduct1SumAssured, dblProduct2SumAssured As Double

    Dim ebiOutputArr1() As TraditionalOutputParameters
    Dim ebiOutputUlip() As TraditionalOutputParameters
    Dim ebiOutputArr() As TraditionalOutputParameters
    Dim Output() As EBIOutputParameters 'Output array for output parameters


    ''' <summary>
    ''' A Public field typed As Object is reachable from outside the class, and members called on it
    ''' are late-bound, so a misspelled member name fails at run time with MissingMemberException
    ''' rather than at compile time.
    ''' </summary>
    Public objFrmProduct As Object
    Dim blnShowDeleteButton As Boolean
    Private objParameterToRead As EBIParameters
    ''' <summary>
    ''' Starts False for every new instance until it is set.
    ''' </summary>
    Dim LoadComplete As Boolean

    Private dSNPPremDouble As Double

    Private dADBRPremDouble As Double
    Private dABRPremDouble As Double
    Private dCIRPremDouble As Double
    Private dStaffDiscount As Double
    ''' <summary>
    ''' The age, term and vesting limits come as Min and Max pairs; nothing here sets them, so each
    ''' pair reads zero and zero until assigned.
    ''' </summary>
    Private iAge As Int32
    Private iTerm As Int32
    Private iPPT As Int32
    Private iMinVestingAge As Int32
    Private iMaxVestingAge As Int32
    Private iMinTerm As Int32
    Private iMaxTerm As Int32
    Private iMinAge As Int32
    Private iMaxAge As Int32
    Private iMinSpouseAge As Int32
    Private iMaxSpouseAge As Int32
    Private dFinalPremium As Double
    Private dServiceTax As Double
    Private dEduCess As Double
    ''' <summary>
    ''' Typed As Object, so it can hold any value, and arithmetic on it is resolved at run time
    ''' rather than checked by the compiler.
    ''' </summary>
    Private dTotalFirstPremium As Object
    Private dPremiumArrear As Double
    Private dSTEduCessArrear As Double
    Private dInterestAmount As Double
    Private dTotalPremiumWOXRT As Double
    Private dTotalPremiumWOXRT_GSIP As Double
    Private dTotalPremiumXRT As Double
    Private dTotalFirstPremWOXRT As Double
    Private dTotalFirstPremXRT As Double
    Dim dSNPMaxSA, dSNPMinSA As Double
    Dim PinSup_SumAssured As Double
    Dim GSIP_SumAssured As Double
    Dim PinSup_Premium As Double
    Dim GSIP_Premium As Double




    ''' <summary>
    ''' Short holds only -32,768 through 32,767; assigning a value outside that range raises
    ''' OverflowException.
    ''' </summary>
    Dim intMinRiderEntryAge, intMaxRiderEntryAge As Short
    ''' <summary>
    ''' Despite the int prefix these limits are Double and keep fractional amounts.
    ''' </summary>
    Dim intMinAP, intMaxAP As Double
    Dim dMinADBRSA, dMaxADBRSA As Double
    Dim dMinABRSA, dMaxABRSA As Double
    Dim dMinCIRSA, dMaxCIRSA As Double
    'DATA DECLARATION

    Dim sName_GSIP As String

    Dim sProductCode As String

    ''' <summary>
    ''' All eight names on this line are Integer because they share the one As clause.
    ''' </summary>
    Dim iIterations_GSIP, iage_GSIP, iGender_GSIP, iTerm_GSIP, iPPT_GSIP, iTermStart_GSIP, iTermEnd_GSIP, iStaffDiscount_GSIP As Integer
    Dim dFactor_GSIP, dFactorPre_GSIP As Double
    Dim dCharges, dSpart, dAnnualpre_GSIP As Double

    ''' <summary>
    ''' Many projection fields come in pairs, one with a 6 suffix and one without or with 10, and
    ''' later lines keep that pattern for bonus, death benefit, maturity, surrender, loan, IRR and
    ''' yield values.
    ''' </summary>
    Dim dGACalc_GSIP, dGACalc_GSIP6, dGACalcPre_GSIP, dAccumGA_GSIP As Double
    Dim dAnnualGAEstimatedBonus_GSIP, dAnnualGAEstimatedBonus_GSIP6, dAccumGAEstimatedBonus_GSIP, dAccumGAEstimatedBonus_GSIP6 As Double
    Dim dEstimatedDeathBenefit_GSIP, dEstimatedDeathBenefit_GSIP6 As Double
    Dim dEstimatedMaturityBenefit_GSIP, dEstimatedMaturityBenefit_GSIP6 As Double
    Dim dSVFactor_GSIP As Double
    Dim dPaidUpValueOfPolicy_GSIP As Double
    Dim dSurrenderValueOfPolicy_GSIP, dSurrenderValueOfPolicy_GSIP6 As Double
    Dim dEstimatedLoanAvailable_GSIP, dEstimatedLoanAvailable_GSIP6 As Double


    Dim dGAFactor_GSIP, dLoanFactor_GSIP, dSpeSVFactor_GSIP, dADBRSA_GSIP, dCIRSA_GSIP As Double
    Dim dABRSA_GSIP, dWOPR_GSIP, dBasePre_GSIP, dADBRPre_GSIP, dCIRPre_GSIP, dABRPre_GSIP As Double
    Dim dAccumGAEstimatedBonusPre_GSIP, dGuaranteedSA_GSIP As Double

    Dim dEstimatedAccumBonus_GSIP, dEstimatedAnnualAccumBonus_GSIP As Double
    Dim dEstimatedTotalVestingAmt_GSIP1, dEstimatedTotalVestingAmt_GSIP2 As Double
    Dim dAnnuity_GSIP1, dAnnuity_GSIP2 As Double
    Dim dDeathBenefit_GSIP As Double
    Dim dPremiumAmount_GSIP, dInitialDeathBenefit_GSIP, dInitialPremiumAmount_GSIP As Double

    Dim iNoOfpages_GSIP, iLinesOnLastPage_GSIP As Integer
    Dim strName As String


    ''' <summary>
    ''' All five flags start False until assigned.
    ''' </summary>
    Dim bWithDB_GSIP, bADBR_GSIP, bWOP_GSIP, bCIR_GSIP, bIsLifeTime_GSIP As Boolean

    ''' <summary>
    ''' Both tables are two-dimensional, but this one holds Double while dEBIof6_GSIP holds String,
    ''' so numbers read from the second need conversion and the two arrays cannot be copied into
    ''' each other as they stand.
    ''' </summary>
    Dim dEBIof10_GSIP(,) As Double
    Dim dEBIof6_GSIP(,) As String
    ''' <summary>
    ''' One-dimensional Double arrays, one for each of the 10 and 6 series.
    ''' </summary>
    Dim dIRR10_GSIP() As Double
    Dim dIRR6_GSIP() As Double

    Dim dTempEBI_GSIP(,) As Double
    Dim dAnnuEBI10_GSIP, dAnnuEBI6_GSIP As Double
    Dim iRepricingYears_GSIP, iPensionMode_GSIP, iPensionType_GSIP, iSpouseAge_GSIP As Integer
    Dim sAnnuOpt1_GSIP, sFreqPen_GSIP, sResAnnu_GSIP, sPensionPer_GSIP, sAnnuOpt2_GSIP As String
    Dim dTotalPremiumAndTopup_GSIP, dTotalChargesForSumm_GSIP As Double
    Dim sPolicyType_GSIP, sPensionMode_GSIP, sRepricing_GSIP, sGender_GSIP As String

    ''' <summary>
    ''' Public, so code outside the class can set or read it directly, and like the other Object
    ''' fields its members bind at run time.
    ''' </summary>
    Public oParamForEBI_GSIP As Object
    Dim oSnPR_GSIP As Object
    Dim iPremFrequency_GSIP As Integer
    Dim dGASurrenderValueOfPolicy_GSIP As Double
    Dim dAnnualPremium_GSIP As Double

    Dim dYield10 As Double
    Dim dYield6 As Double
    Dim strSalesChannel As String
    'Premium summary related
    Dim dPremInstallment, dTotFirstPrem As Double
    Dim EBIAnnualPremium As Double
    ''' <summary>
    ''' Int16 is the same type as Short, with the same -32,768 through 32,767 range.
    ''' </summary>
    Dim iTerm_PINSUP As Int16
    Dim iAutomaticCoverC2_PINSUP As Int16
    'Start - To calculate Max & Min Widthdrawal Benefit 
    Dim WB_Max_Income, WB_Min_Income, WB_Max_Income_factor, WB_Min_Income_factor As Double
#Region " Windows Form Designer generated code "

    ''' <summary>
    ''' Friend makes each control field visible across the assembly, and WithEvents lets methods
    ''' handle its events through Handles clauses; assigning a different control to the field moves
    ''' those handlers to the new control.
    ''' </summary>
    Friend WithEvents ChkNRI As System.Windows.Forms.CheckBox
    Friend WithEvents cmbPPT As System.Windows.Forms.ComboBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents ChkPan As System.Windows.Forms.CheckBox
    Friend WithEvents chkFrm60 As System.Windows.Forms.CheckBox
    Friend WithEvents cmbLAPayModeFPD As System.Windows.Forms.ComboBox
    Friend WithEvents lblPayModefpd As System.Windows.Forms.Label
    Friend WithEvents txtLACollectedFirstPremium As System.Windows.Forms.TextBox
    Friend WithEvents lblLACollectedFirstPremium As System.Windows.Forms.Label
    Friend WithEvents chkLAEBIProofProvided As System.Windows.Forms.CheckBox
    Friend WithEvents btnDelete As System.Windows.Forms.Button
    Friend WithEvents cmbLAIncomeProof As System.Windows.Forms.ComboBox
    Friend WithEvents lblLAIncomeProof As System.Windows.Forms.Label
    Friend WithEvents txtLAPinCode As System.Windows.Forms.TextBox
    Friend WithEvents cmbLAIdentityProof As System.Windows.Forms.ComboBox
    Friend WithEvents cmbLAAddressProof As System.Windows.Forms.ComboBox
    Friend WithEvents txtLAApplicationNo As System.Windows.Forms.TextBox
    Friend WithEvents chkLANomProposerAppointee As System.Windows.Forms.CheckBox
    Friend WithEvents chkLAHtWt As System.Windows.Forms.CheckBox
    Friend WithEvents lblLAMICRCode As System.Windows.Forms.Label
    Friend WithEvents lblLAPinCode As System.Windows.Forms.Label
    Friend WithEvents lblLAIdentityProof As System.Windows.Forms.Label
    Friend WithEvents lblLAAddressProof As System.Windows.Forms.Label
    Friend WithEvents lblLAApplicationNo As System.Windows.Forms.Label
    Friend WithEvents lblLAMain As System.Windows.Forms.Label
    Friend WithEvents lblPODInfoMain As System.Windows.Forms.Label
    Friend WithEvents lblInfo As System.Windows.Forms.Label
    Friend WithEvents lblPODPaymentMode As System.Windows.Forms.Label
    Friend WithEvents cmbPaymentMode As System.Windows.Forms.ComboBox
    Friend WithEvents btnGenerateEBI As System.Windows.Forms.Button
    Friend WithEvents cmbSalesChannel As System.Windows.Forms.ComboBox
    Friend WithEvents cmbPolicyTerm As System.Windows.Forms.ComboBox
    Friend WithEvents txtModalPremium As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtAnnualPremium As System.Windows.Forms.TextBox
    Friend WithEvents PnlATPATS As System.Windows.Forms.Panel
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents txtFundName As System.Windows.Forms.TextBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents cmbFunds As System.Windows.Forms.ComboBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents CmbTransferMonth As System.Windows.Forms.ComboBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents CmbAtpFund As System.Windows.Forms.ComboBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents RdbATPATS As System.Windows.Forms.RadioButton
    Friend WithEvents RdbFundAllc As System.Windows.Forms.RadioButton
    Friend WithEvents PnlFundAllc As System.Windows.Forms.Panel
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents txtFRDProtecter As System.Windows.Forms.TextBox
    Friend WithEvents txtFRDBalance As System.Windows.Forms.TextBox
    Friend WithEvents lblFRDPreserver As System.Windows.Forms.Label
    Friend WithEvents txtFRDGrowth As System.Windows.Forms.TextBox
    Friend WithEvents lblFRDBalanced As System.Windows.Forms.Label
    Friend WithEvents lblFRDProtecter As System.Windows.Forms.Label
    Friend WithEvents lblFRDGrowth As System.Windows.Forms.Label
    Friend WithEvents SecondPanel As System.Windows.Forms.Panel
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents txtFRDPreserver2 As System.Windows.Forms.TextBox
    Friend WithEvents lblFRDPreserver2 As System.Windows.Forms.Label
    Friend WithEvents txtFRDFlexiBal2 As System.Windows.Forms.TextBox
    Friend WithEvents txtFRDRICH2 As System.Windows.Forms.TextBox
    Friend WithEvents txtFRDMultiplier2 As System.Windows.Forms.TextBox
    Friend WithEvents lblFRDFlexiBal2 As System.Windows.Forms.Label
    Friend WithEvents lblFRDRICH2 As System.Windows.Forms.Label
    Friend WithEvents lblFRDMultiplier2 As System.Windows.Forms.Label
    Friend WithEvents txtFRDProtecter2 As System.Windows.Forms.TextBox
    Friend WithEvents txtFRDBalance2 As System.Windows.Forms.TextBox
    Friend WithEvents txtFRDGrowth2 As System.Windows.Forms.TextBox
    Friend WithEvents lblFRDProtecter2 As System.Windows.Forms.Label
    Friend WithEvents lblFRDBalanced2 As System.Windows.Forms.Label
    Friend WithEvents lblFRDGrowth2 As System.Windows.Forms.Label
    Friend WithEvents txtFRDMaxV2 As System.Windows.Forms.TextBox
    Friend WithEvents lblFRDRGFFund5 As System.Windows.Forms.Label
    Friend WithEvents txtFRDRGFFund5 As System.Windows.Forms.TextBox
    Friend WithEvents lblFRDRGFFund10 As System.Windows.Forms.Label
    Friend WithEvents txtFRDRGFFund10 As System.Windows.Forms.TextBox
    Friend WithEvents txtFRDFlexiBal As System.Windows.Forms.TextBox
    Friend WithEvents txtFRDRICH As System.Windows.Forms.TextBox
    Friend WithEvents txtFRDMultiplier As System.Windows.Forms.TextBox
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents lblFRDFlexiBal As System.Windows.Forms.Label
    Friend WithEvents lblFRDRICH As System.Windows.Forms.Label
    Friend WithEvents lblFRDMultiplier As System.Windows.Forms.Label
    Friend WithEvents txtFRDMaxV As System.Windows.Forms.TextBox
    Friend WithEvents txtFRDPreserver As System.Windows.Forms.TextBox
    Friend WithEvents txtLAMICRCode As System.Windows.Forms.TextBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents cmbPODSPYear As System.Windows.Forms.ComboBox
    Friend WithEvents lblPODSpouseDataofBirth As System.Windows.Forms.Label
    Friend WithEvents txtPODSpouseAge As System.Windows.Forms.TextBox
    Friend WithEvents lblSpouseAGe As System.Windows.Forms.Label
    Friend WithEvents cmbPODSPDay As System.Windows.Forms.ComboBox
    Friend WithEvents cmbPODSPMonth As System.Windows.Forms.ComboBox
    Friend WithEvents lblPODECSCity As System.Windows.Forms.Label
    Friend WithEvents cmbPODECSCity As System.Windows.Forms.ComboBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents cmbCashBenefitMode As System.Windows.Forms.ComboBox
    Friend WithEvents LabelNew As System.Windows.Forms.Label
#End Region

End Class
