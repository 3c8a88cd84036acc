' Holds the instance state for a product class that inherits LAProducts.Product, and that state
' persists between calls on the same instance. It covers premiums and their tax parts, terms and
' paying terms, sums assured and rider limits, and per-year projection values that come in pairs
' suffixed 6 and 10. It also declares the Windows Forms controls that capture and show these
' values. Because Option Strict is Off, the Object-typed fields bind their members at run time and
' numeric types convert implicitly on assignment. Class-level Dim makes a field Private, so
' numbers start at zero, Booleans at False, and strings and arrays at Nothing.
Option Strict Off
Option Explicit On
Imports Microsoft.VisualBasic
Imports System
Imports System.Math
Imports System.Data.SqlClient
#Region "Calculate New Formulas "
Partial Public Class GrandParentGiftingSolutionConservative
    Inherits LAProducts.Product

#Region "Variables Used"
#Region "Class level Variables"
    'for Annuity Option
    Dim PurchasePrice6 As Double
    ''' <summary>
    ''' PurchasePrice6 and PurchasePrice10 are kept as a pair, in step with the other fields that
    ''' carry the 6 and 10 suffixes.
    ''' </summary>
    Dim PurchasePrice10 As Double

    ''' <summary>
    ''' A single As clause types every name before it, so both names here are Double. VB identifiers
    ''' ignore case, so Annualincome6 is the same field however its casing is written elsewhere.
    ''' </summary>
    Dim Annualincome6, AnnualIncome10 As Double

    Dim GSIP_term As Integer
    Dim pdfFilePath As String
    Dim Prem_factor As Double
    ''' <summary>
    ''' Holds no array until one is assigned, so indexing it first throws a NullReferenceException.
    ''' </summary>
    Dim EbiOutputGSIP As TraditionalOutputParameters()


    'Class level Variables
    Dim ppt As Int32

    ''' <summary>
    ''' Declared Integer, so a fractional value assigned under Option Strict Off is rounded to the
    ''' nearest whole number, with halves going to the even neighbour. The same holds for the other
    ''' Integer, Int32 and Short fields here.
    ''' </summary>
    Dim intMinSa As Integer
    Dim backdationInterestM As Integer
    Dim backdationInterestA As Integer

    Dim iTerm_WB As Integer
    Dim intMaxAgeAtMaturity As Integer
    ''' <summary>
    ''' Declared Long while the spouse age limits are Int32, so comparisons between them widen the
    ''' limits to Long.
    ''' </summary>
    Dim intSpouseAge As Long
    ''' <summary>
    ''' The fund names, the _2 set included, stay Nothing until assigned, and string code that does
    ''' not expect Nothing may fail on them.
    ''' </summary>
    Dim Fund1 As String
    Dim Fund2 As String
    Dim Fund3 As String
    Dim Fund4 As String
    Dim Fund5 As String
    Dim Fund6 As String
    Dim Fund7 As String
    Dim Fund8 As String
    Dim Fund9 As String
    Dim Fund10 As String
    Dim Fund11 As String
    Dim Fund12 As String
    Dim Fund13 As String
    Dim Fund8_2 As String
    Dim Fund1_2 As String
    Dim Fund2_2 As String
    Dim Fund3_2 As String
    Dim Fund4_2 As String
    Dim Fund5_2 As String
    Dim Fund6_2 As String
    Dim Fund7_2 As String
    ''' <summary>
    ''' These percentage fields hold whole numbers only, by the rounding rule given for intMinSa.
    ''' </summary>
    Dim IncomeFundPer As Integer
    Dim MoneyMarketPer As Integer
    'Implemented variables

    Private ebiInputUlip As TradInputParameter

    ''' <summary>
    ''' Payment mode is held as text. Code that compares it must match the exact strings the payment
    ''' mode combo supplies.
    ''' </summary>
    Dim strModeOfPayment As String
    Dim dblProduct1Premium, dblProduct2Premium As Double
    Dim dblProduct1AnnualPremium, dblProduct2AnnualPremium As Double

    Dim saMult As Int32
    ''' <summary>
    ''' Like every array here without bounds, this is Nothing until it is created or assigned.
    ''' </summary>
    Dim ebiOutputArr() As TraditionalOutputParameters
    ''' <summary>
    ''' Two-dimensional, so every element access needs two indices.
    ''' </summary>
    Dim ebiOutputArrMBS(,) As TraditionalOutputParameters
    Dim ebiOutputArr1() As TraditionalOutputParameters
    Dim ebiOutputArr2() As TraditionalOutputParameters
    ''' <summary>
    ''' The terms and paying terms are Doubles, so they keep any fraction they are given. They
    ''' convert implicitly when used as Integer loop bounds.
    ''' </summary>
    Dim dblProduct1Term, dblProduct2Term, dblProduct1PPT, dblProduct2PPT As Double
    Dim dblServiceTax1, dblServiceTax2, dblEduCess1, dblEduCess2, dblTotalTax1, dblTotalTax2 As Double
    Dim dblProduct1TotalPremium, dblProduct2TotalPremium As Double
    Dim dblProduct1SumAssured, dblProduct2SumAssured As Double
    ''' <summary>
    ''' Unlike the other output arrays, this one uses EBIOutputParameters.
    ''' </summary>
    Private Output() As EBIOutputParameters

    ''' <summary>
    ''' Typed Object and Public, so any caller can set it, and member calls on it resolve at run
    ''' time. A missing member fails only when that call executes.
    ''' </summary>
    Public objFrmProduct As Object
    Private blnShowDeleteButton As Boolean

    'Class Level Variables
    Dim objParameterToRead As EBIParameters
    ''' <summary>
    ''' Starts False, so code that checks it treats the instance as not yet loaded until it is set
    ''' True.
    ''' </summary>
    Dim LoadComplete As Boolean
    Dim dSNPPremDouble, dADBRPremDouble As Double
    Dim dABRPremDouble, dCIRPremDouble As Double
    Dim dStaffDiscount As Double
    Dim iAge, iTerm, iPPT, iMinVestingAge As Int32
    Dim iMaxVestingAge, iMinTerm, iMaxTerm, iMinAge, iMaxAge As Int32
    Dim iMinSpouseAge, iMaxSpouseAge As Int32
    Dim dFinalPremium As Double
    Dim dServiceTax As Double
    Dim dEduCess As Double
    ''' <summary>
    ''' An Object rather than a Double. Arithmetic on it is late-bound, and the field stays Nothing
    ''' until it is first assigned.
    ''' </summary>
    Dim dTotalFirstPremium As Object
    Dim dPremiumArrear, dSTEduCessArrear, dInterestAmount As Double
    Dim dTotalPremiumWOXRT, dTotalPremiumWOXRT_GSIP, dTotalPremiumXRT, dTotalFirstPremWOXRT, dTotalFirstPremXRT As Double
    Dim dSNPMaxSA, dSNPMinSA As Double
    Dim PinSup_SumAssured, GSIP_SumAssured As Double
    Dim PinSup_Premium, GSIP_Premium As Double
    ''' <summary>
    ''' The rider entry ages are Short, so values above 32767 overflow on assignment.
    ''' </summary>
    Dim intMinRiderEntryAge As Short
    Dim intMaxRiderEntryAge As Short
    ''' <summary>
    ''' Named like integers but declared Double, so fractional premium limits are kept exactly as
    ''' given.
    ''' </summary>
    Dim intMinAP, intMaxAP As Double
    Dim dMinADBRSA, dMaxADBRSA, dMinABRSA, dMaxABRSA, dMinCIRSA, dMaxCIRSA As Double

    'variables for GSIP calculations
    Dim sName_GSIP As String
    Dim sProductCode As String
    Dim iIterations_GSIP As Integer 'Iterations of maximum term policies
    Dim iage_GSIP, iGender_GSIP As Integer
    Dim iTerm_GSIP, iPPT_GSIP As Integer
    Dim iTermStart_GSIP, iTermEnd_GSIP As Integer
    Dim iStaffDiscount_GSIP As Integer
    Dim dFactor_GSIP, dFactorPre_GSIP As Double
    Dim dCharges As Double
    Dim dSpart As Double
    Dim dAnnualpre_GSIP As Double 'Annual Premium
    Dim dGACalc_GSIP, dGACalc_GSIP6 As Double 'Guarnteed Addition Calculation
    Dim dGACalcPre_GSIP As Double 'Taking Premium After Deducting ADBR,CIR
    Dim dAccumGA_GSIP As Double 'Accummulated Guaranteed Additions
    Dim dAnnualGAEstimatedBonus_GSIP, dAnnualGAEstimatedBonus_GSIP6 As Double 'Annual Guaranteed Additions Estimated Bonus
    Dim dAccumGAEstimatedBonus_GSIP, dAccumGAEstimatedBonus_GSIP6 As Double 'Accumulated Guaranteed Additions Estimated Bonus
    Dim dEstimatedDeathBenefit_GSIP, dEstimatedDeathBenefit_GSIP6 As Double 'Estimated Death Benefit
    Dim dEstimatedMaturityBenefit_GSIP, dEstimatedMaturityBenefit_GSIP6 As Double 'Estimated Maturity Benefit
    Dim dSVFactor_GSIP As Double 'Surrender Value Factor
    Dim dPaidUpValueOfPolicy_GSIP As Double 'Paid up Value of the Policy
    Dim dSurrenderValueOfPolicy_GSIP, dSurrenderValueOfPolicy_GSIP6 As Double 'Surrender Value of the Policy
    Dim dEstimatedLoanAvailable_GSIP, dEstimatedLoanAvailable_GSIP6 As Double 'Estimated Loan Available
    Dim dGAFactor_GSIP, dLoanFactor_GSIP, dSpeSVFactor_GSIP As Double 'factors
    Dim dADBRSA_GSIP, dCIRSA_GSIP, dABRSA_GSIP, dWOPR_GSIP As Double
    Dim dBasePre_GSIP, dADBRPre_GSIP, dCIRPre_GSIP, dABRPre_GSIP As Double
    Dim dAccumGAEstimatedBonusPre_GSIP, dGuaranteedSA_GSIP As Double
    Dim dEstimatedAccumBonus_GSIP, dEstimatedAnnualAccumBonus_GSIP As Double
    Dim dEstimatedTotalVestingAmt_GSIP1, dEstimatedTotalVestingAmt_GSIP2 As Double
    Dim dAnnuity_GSIP1, dAnnuity_GSIP2 As Double
    Dim dDeathBenefit_GSIP, dPremiumAmount_GSIP As Double
    Dim dInitialDeathBenefit_GSIP, dInitialPremiumAmount_GSIP As Double
    Dim iNoOfpages_GSIP, iLinesOnLastPage_GSIP As Int32

    Dim strName As String
    Dim bWithDB_GSIP, bADBR_GSIP, bWOP_GSIP, bCIR_GSIP, bIsLifeTime_GSIP As Boolean
    Dim dEBIof10_GSIP(,) As Double                  'Two Dimensional Double Array with Mort & specific or equity
    ''' <summary>
    ''' A String matrix, unlike its Double partner dEBIof10_GSIP. Numbers stored here are converted
    ''' to text and must be parsed back before any arithmetic.
    ''' </summary>
    Dim dEBIof6_GSIP(,) As String
    Dim dIRR10_GSIP(), dIRR6_GSIP() As Double        'One Dimensional Double Array with only Mort
    Dim dTempEBI_GSIP(,) As Double                   'Temp Variable to store ebi values
    Dim dAnnuEBI10_GSIP, dAnnuEBI6_GSIP As Double    'Annuity Factors
    'Annuity variables
    Dim iRepricingYears_GSIP, iPensionMode_GSIP, iPensionType_GSIP As Integer
    Dim iSpouseAge_GSIP As Int32
    Dim sAnnuOpt1_GSIP, sFreqPen_GSIP, sResAnnu_GSIP, sPensionPer_GSIP, sAnnuOpt2_GSIP As String
    Dim dTotalPremiumAndTopup_GSIP, dTotalChargesForSumm_GSIP As Double
    Dim sPolicyType_GSIP, sPensionMode_GSIP, sRepricing_GSIP, sGender_GSIP As String
    ''' <summary>
    ''' Public and Object-typed, so its members are resolved only at run time.
    ''' </summary>
    Public oParamForEBI_GSIP As Object
    Dim oSnPR_GSIP As Object
    Dim iPremFrequency_GSIP As Integer 'Freqency 
    Dim dGASurrenderValueOfPolicy_GSIP As Double
    Dim dAnnualPremium_GSIP As Double
    ''' <summary>
    ''' One more 6 and 10 pair of Doubles, matching the naming of the other paired projection
    ''' fields.
    ''' </summary>
    Dim dYield10, dYield6 As Double
    Dim strSalesChannel As String
    Dim dPremInstallment As Double
    Dim dTotFirstPrem As Double
    Dim EBIAnnualPremium As Double
    ''' <summary>
    ''' Short, like the rider entry ages, and so under the same 32767 limit.
    ''' </summary>
    Dim iTerm_PINSUP As Short
    Dim iAutomaticCoverC2_PINSUP As Short

    ''' <summary>
    ''' The maximum and minimum income values are declared next to their factors. Each pair of value
    ''' and factor stays zero until assigned.
    ''' </summary>
    Dim WB_Max_Income As Double
    Dim WB_Min_Income As Double
    Dim WB_Max_Income_factor As Double
    Dim WB_Min_Income_factor As Double
#End Region
#End Region
    ''' <summary>
    ''' WithEvents lets methods attach to these controls through Handles clauses. Assigning a new
    ''' control to one of these fields moves those handlers from the old instance to the new one.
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
    ''' <summary>
    ''' The EBI generate button. Any Handles clause bound to its Click event reaches the calculation
    ''' through this field.
    ''' </summary>
    Friend WithEvents btnGenerateEBI As System.Windows.Forms.Button
    Friend WithEvents cmbSalesChannel As System.Windows.Forms.ComboBox
    Friend WithEvents cmbPolicyTerm As System.Windows.Forms.ComboBox
    Friend WithEvents txtModalPremium As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtAnnualPremium As System.Windows.Forms.TextBox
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
    ''' <summary>
    ''' The back-dation choice, used alongside backdationInterestM and backdationInterestA and the
    ''' day, month and year combos declared after it.
    ''' </summary>
    Friend WithEvents cmbBackDation As System.Windows.Forms.ComboBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents cmbPODPCYear As System.Windows.Forms.ComboBox
    Friend WithEvents cmbPODPCMonth As System.Windows.Forms.ComboBox
    Friend WithEvents cmbPODPCDay As System.Windows.Forms.ComboBox
    Friend WithEvents lblBackdationDate As System.Windows.Forms.Label
    ''' <summary>
    ''' A TextBox, so the amount to collect is text. It must be converted before any numeric
    ''' comparison, and empty text will not convert to a number.
    ''' </summary>
    Friend WithEvents txtPremToCollect As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents cmbCashBenefitMode As System.Windows.Forms.ComboBox
    Friend WithEvents Label4 As System.Windows.Forms.Label

End Class
#End Region
