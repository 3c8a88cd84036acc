' Holds the state of a Product subclass: premium, tax and sum-assured figures, age and term
' limits, benefit, surrender and loan amounts, PDF paging counts, and the Windows Forms controls
' it exposes. Only fields are declared, each starting at its type default (0, False or Nothing)
' until something assigns it. Many fields come in parallel pairs, such as the 6 and 10 suffixed
' figures and the Product1 and Product2 amounts. Option Strict Off lets the Object-typed fields
' use late binding and lets implicit narrowing conversions between these numeric types compile.
Option Strict Off
Option Explicit On

Imports LAProducts.EBIOutput
Imports LAProducts.CommonFunctions
Imports LAProducts.EBIOutputParameters
Imports LAProducts.EBIInput
Imports LAProducts.EBICommonFunctions
Imports LAProducts.EBIParameters
Imports LAProducts.EBIInputParameters
Imports iTextSharp.text
Imports iTextSharp.text.pdf
Imports LAProducts.LA_CD_Gen
Imports LAProducts.CompositeProductDetails
Partial Public Class GrandParentSolutionConservative
    Inherits Product
#Region "General Variables"

    ''' <summary>
    ''' A class-level Dim makes a field Private. The 6 and 10 suffixes pair values that sit side by
    ''' side across the class, for example PurchasePrice6 with PurchasePrice10.
    ''' </summary>
    Dim PurchasePrice6 As Double
    Dim PurchasePrice10 As Double

    Dim Annualincome6 As Double
    Dim AnnualIncome10 As Double

    Dim GSIP_term As Integer

    Dim pdfFilePath As String
    Dim Prem_factor As Double
    ''' <summary>
    ''' Declared without bounds, so it stays Nothing until an array is assigned or ReDim sizes it,
    ''' and indexing it before then throws NullReferenceException.
    ''' </summary>
    Dim EbiOutputGSIP() As TraditionalOutputParameters
    Dim counterValidation As Integer
    Dim ppt As Integer

    Dim intMinSa As Integer
    Dim iTerm_WB As Integer
    Dim intMaxAgeAtMaturity As Integer


    ''' <summary>
    ''' Long, while iSpouseAge_GSIP is Integer, so copying this value there is a narrowing
    ''' conversion that compiles only with Option Strict Off and throws OverflowException beyond
    ''' Integer range.
    ''' </summary>
    Dim intSpouseAge As Long

    ''' <summary>
    ''' Twenty-one string fields: Fund1 to Fund13, plus _2 variants for Fund1 to Fund8 only. Each
    ''' starts as Nothing, so calling an instance member such as Length on one that was never
    ''' assigned throws.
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
    ''' Integers, so a fractional value assigned here is rounded to the nearest whole number with
    ''' ties going to even, e.g. 12.5 becomes 12 and 13.5 becomes 14.
    ''' </summary>
    Dim IncomeFundPer As Integer
    Dim MoneyMarketPer As Integer

    'Product Dynamic Card Assignment 



    Private Output() As EBIOutputParameters

    ''' <summary>
    ''' Public and typed Object, so callers outside the class can set it, and member calls on it are
    ''' resolved at run time; a missing member fails only when the call runs.
    ''' </summary>
    Public objFrmProduct As Object

    Private strModeOfPayment As String
    ''' <summary>
    ''' Product1 and Product2 figures are declared in matching pairs for premium, annual premium,
    ''' term, premium paying term, service tax, cess, total tax, total premium and sum assured. Term
    ''' and PPT are Double here, not Integer.
    ''' </summary>
    Private dblProduct1Premium As Double
    Private dblProduct2Premium As Double
    Private dblProduct1AnnualPremium As Double
    Private dblProduct2AnnualPremium As Double
    Private saMult As Integer
    Private dblProduct1Term As Double
    Private dblProduct2Term As Double
    Private dblProduct1PPT As Double
    Private dblProduct2PPT As Double
    Private dblServiceTax1 As Double
    Private dblServiceTax2 As Double
    Private dblEduCess1 As Double
    Private dblEduCess2 As Double
    Private dblTotalTax1 As Double
    Private dblTotalTax2 As Double
    Private dblProduct1TotalPremium As Double
    Private dblProduct2TotalPremium As Double
    Private dblProduct1SumAssured As Double
    Private dblProduct2SumAssured As Double
    ''' <summary>
    ''' Defaults to False until set.
    ''' </summary>
    Private blnShowDeleteButton As Boolean
#End Region
#Region "EBI General Variables"
    Dim objParameterToRead As EBIParameters
    Dim LoadComplete As Boolean
    ''' <summary>
    ''' In VB.NET the single As clause applies to every name in the list, so all four are Double.
    ''' The same holds for the grouped declarations below.
    ''' </summary>
    Dim dSNPPremDouble, dADBRPremDouble, dABRPremDouble, dCIRPremDouble As Double
    Dim dStaffDiscount As Double
    'Variables to store the user selection
    Dim iAge, iTerm, iPPT, iMinVestingAge, iMaxVestingAge, iMinTerm, iMaxTerm, iMinAge, iMaxAge, iMinSpouseAge, iMaxSpouseAge As Integer
    Dim dFinalPremium As Double
    Dim dServiceTax As Double
    Dim dEduCess As Double
    Dim dTotalFirstPremium As Double
    ''' <summary>
    ''' Six Doubles covering arrears, interest and totals with and without the XRT part, each
    ''' starting at 0.
    ''' </summary>
    Dim dPremiumArrear, dSTEduCessArrear, dInterestAmount, dTotalPremiumWOXRT, dTotalPremiumWOXRT_GSIP, dTotalPremiumXRT As Double
    Dim dTotalFirstPremWOXRT, dTotalFirstPremXRT As Double
    Dim dSNPMaxSA, dSNPMinSA, PinSup_SumAssured, GSIP_SumAssured, PinSup_Premium, GSIP_Premium As Double
    ''' <summary>
    ''' Short ranges from -32768 to 32767, and a larger value converted into these fields throws
    ''' OverflowException.
    ''' </summary>
    Dim intMinRiderEntryAge, intMaxRiderEntryAge As Short
    ''' <summary>
    ''' Double despite the int prefix, so fractional premium limits are kept exactly as assigned.
    ''' </summary>
    Dim intMinAP As Double
    Dim intMaxAP As Double
    Dim dMinADBRSA, dMaxADBRSA, dMinABRSA, dMaxABRSA, dMinCIRSA, dMaxCIRSA As Double
#End Region
#Region "Declarations of EBI Variables.. "

    'Variables required for Calculation functions...
    Dim sName_GSIP As String
    Dim sProductCode As String
    Dim iIterations_GSIP As Integer
    Dim iage_GSIP As Integer
    Dim iGender_GSIP As Integer
    Dim iTerm_GSIP As Integer
    Dim iPPT_GSIP As Integer
    Dim iTermStart_GSIP As Integer
    Dim iTermEnd_GSIP As Integer
    Dim iStaffDiscount_GSIP As Integer
    Dim dFactor_GSIP As Double
    Dim dFactorPre_GSIP As Double
    Dim dCharges As Double
    Dim dSpart As Double
    Dim dAnnualpre_GSIP As Double
    Dim dGACalc_GSIP As Double
    Dim dGACalc_GSIP6 As Double
    Dim dGACalcPre_GSIP As Double
    Dim dAccumGA_GSIP As Double
    Dim dAnnualGAEstimatedBonus_GSIP, dAnnualGAEstimatedBonus_GSIP6 As Double
    Dim dAccumGAEstimatedBonus_GSIP, dAccumGAEstimatedBonus_GSIP6 As Double
    Dim dEstimatedDeathBenefit_GSIP, dEstimatedDeathBenefit_GSIP6 As Double
    Dim dEstimatedMaturityBenefit_GSIP, dEstimatedMaturityBenefit_GSIP6 As Double
    Dim dSVFactor_GSIP As Double

    Dim dPaidUpValueOfPolicy_GSIP As Double
    Dim dSurrenderValueOfPolicy_GSIP, dSurrenderValueOfPolicy_GSIP6 As Double
    Dim dEstimatedLoanAvailable_GSIP, dEstimatedLoanAvailable_GSIP6 As Double
    Dim dGAFactor_GSIP As Double
    Dim dLoanFactor_GSIP As Double
    Dim dSpeSVFactor_GSIP As Double
    Dim dADBRSA_GSIP As Double
    Dim dCIRSA_GSIP As Double
    Dim dABRSA_GSIP As Double
    Dim dWOPR_GSIP As Double
    Dim dBasePre_GSIP As Double
    Dim dADBRPre_GSIP As Double
    Dim dCIRPre_GSIP As Double
    Dim dABRPre_GSIP As Double
    Dim dAccumGAEstimatedBonusPre_GSIP As Double

    'Variables required for Premium Summary...
    Dim dGuaranteedSA_GSIP As Double
    Dim dEstimatedAccumBonus_GSIP As Double

    Dim dEstimatedAnnualAccumBonus_GSIP As Double
    Dim dEstimatedTotalVestingAmt_GSIP1 As Double
    Dim dEstimatedTotalVestingAmt_GSIP2 As Double
    Dim dAnnuity_GSIP1 As Double
    Dim dAnnuity_GSIP2 As Double

    Dim dDeathBenefit_GSIP As Double
    Dim dPremiumAmount_GSIP As Double

    'Variables required for Income summary...
    Dim dInitialDeathBenefit_GSIP As Double
    Dim dInitialPremiumAmount_GSIP As Double

    'Variables required for PDF...    
    Dim iNoOfpages_GSIP As Integer
    Dim iLinesOnLastPage_GSIP As Integer

    Dim strName As String
    Dim bWithDB_GSIP, bADBR_GSIP, bWOP_GSIP, bCIR_GSIP, bIsLifeTime_GSIP As Boolean

    ''' <summary>
    ''' Two-dimensional arrays stay Nothing until sized. dEBIof6_GSIP holds String elements while
    ''' dEBIof10_GSIP holds Double, so a number stored in dEBIof6_GSIP becomes text, e.g. 1234.5 is
    ''' kept as a string and must be converted back for arithmetic.
    ''' </summary>
    Dim dEBIof10_GSIP(,) As Double
    Dim dEBIof6_GSIP(,) As String
    Dim dIRR10_GSIP() As Double
    Dim dIRR6_GSIP() As Double

    Dim dTempEBI_GSIP(,) As Double
    Dim dAnnuEBI10_GSIP As Double
    Dim dAnnuEBI6_GSIP As Double
    Dim iRepricingYears_GSIP As Integer
    Dim iPensionMode_GSIP As Integer
    Dim iPensionType_GSIP As Integer
    Dim iSpouseAge_GSIP As Integer
    Dim sAnnuOpt1_GSIP As String
    Dim sFreqPen_GSIP As String
    Dim sResAnnu_GSIP As String
    Dim sPensionPer_GSIP As String
    Dim sAnnuOpt2_GSIP As String
    Dim dTotalPremiumAndTopup_GSIP As Double
    Dim dTotalChargesForSumm_GSIP As Double
    Dim sPolicyType_GSIP As String
    Dim sPensionMode_GSIP As String
    Dim sRepricing_GSIP As String
    Dim sGender_GSIP As String
    ''' <summary>
    ''' Public Object, so code outside the class can read or replace it, and with Option Strict Off
    ''' its members are bound late.
    ''' </summary>
    Public oParamForEBI_GSIP As Object
    Dim oSnPR_GSIP As Object
    Dim iPremFrequency_GSIP As Integer
    Dim dGASurrenderValueOfPolicy_GSIP As Double
    Dim dAnnualPremium_GSIP As Double
    Dim dYield10 As Double
    Dim dYield6 As Double
    Dim strSalesChannel As String
    Dim dPremInstallment As Double
    Dim dTotFirstPrem As Double
    Dim EBIAnnualPremium As Double


    ''' <summary>
    ''' Short fields with the same -32768 to 32767 limit as the rider entry ages above.
    ''' </summary>
    Dim iTerm_PINSUP As Short
    Dim iAutomaticCoverC2_PINSUP As Short


    '2) Private variables for the output

    '3) Private variables for the Management Expenses and Comission details

    Dim WB_Max_Income, WB_Min_Income, WB_Max_Income_factor, WB_Min_Income_factor As Double


#End Region


#Region "Controls"


    ''' <summary>
    ''' WithEvents lets Handles clauses attach to these controls, and assigning a new control to a
    ''' field moves those handlers to it automatically. Friend exposes the controls to the whole
    ''' assembly, and each one is Nothing until created.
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
#End Region

End Class
