' Holds the field state and Windows Forms controls of a class derived from Product, and defines no
' methods of its own. Because the class is Partial, these fields merge at compile time with every
' other Partial declaration of the same class, and all of its code can use them. Inputs, limits,
' premium and tax amounts, fund labels and illustration results each sit in separate fields, so
' setting one group leaves the others unchanged. The Imports apply only to this source file, so
' any other file of the class needs its own Imports to use Math members or iTextSharp PDF types by
' their simple names.
Imports System.Math
Imports iTextSharp.text.pdf
Imports iTextSharp.text
Partial Public Class FamilyIncomeSolutionConservative
    Inherits Product

#Region "Variable Declaration"

    ''' <summary>
    ''' At class level, Dim declares a Private field, the same as the Private fields further down.
    ''' Several values here come in pairs suffixed 6 and 10, and the same pattern runs through
    ''' dGACalc_GSIP6, dYield6/dYield10 and dEBIof6_GSIP/dEBIof10_GSIP. Each case keeps its own
    ''' field, so storing one case's result never overwrites the other's.
    ''' </summary>
    Dim PurchasePrice6 As Double
    Dim PurchasePrice10 As Double
    Dim Annualincome6 As Double
    Dim AnnualIncome10 As Double
    Dim GSIP_term As Integer
    ''' <summary>
    ''' Starts as Nothing, so code that uses it as a path before assigning it has no file to refer
    ''' to.
    ''' </summary>
    Dim pdfFilePath As String

#Region "Illustration Variables"
    Dim Prem_factor As Double
    ''' <summary>
    ''' Declared without bounds, so the array is Nothing until it is ReDim'd or assigned, and
    ''' indexing it earlier throws a NullReferenceException.
    ''' </summary>
    Dim EbiOutputGSIP() As TraditionalOutputParameters

    'Added to keep sum assured persist
    Dim ppt As Integer
    ''' <summary>
    ''' Integer tops out at 2,147,483,647, while the other sum assured and premium amounts in this
    ''' class are Double.
    ''' </summary>
    Dim intMinSa As Integer
    Dim iTerm_WB As Integer
    Dim intMaxAgeAtMaturity As Integer
    ''' <summary>
    ''' Declared as Long, while iSpouseAge_GSIP is Integer. Converting a Long outside Integer range
    ''' into Integer throws an OverflowException.
    ''' </summary>
    Dim intSpouseAge As Long
    ''' <summary>
    ''' Every fund label starts as Nothing and stays so until it is assigned.
    ''' </summary>
    Private Fund1 As String
    Private Fund2 As String
    Private Fund3 As String
    Private Fund4 As String
    Private Fund5 As String
    Private Fund6 As String
    Private Fund7 As String
    Private Fund8 As String
    Private Fund9 As String
    Private Fund10 As String
    Private Fund11 As String
    Private Fund12 As String
    Private Fund13 As String
    ''' <summary>
    ''' The second set has only Fund1_2 through Fund8_2, so Fund9 to Fund13 have no counterpart in
    ''' it.
    ''' </summary>
    Private Fund8_2 As String 'defect:1175
    Private Fund1_2 As String 'defect:1175
    Private Fund2_2 As String 'defect:1175
    Private Fund3_2 As String 'defect:1175
    Private Fund4_2 As String 'defect:1175
    Private Fund5_2 As String 'defect:1175
    Private Fund6_2 As String 'defect:1175
    Private Fund7_2 As String 'defect:1175

    ''' <summary>
    ''' These are Integers, so a fractional percentage assigned through implicit conversion is
    ''' rounded to a whole number. Ties go to the even value, so 12.5 becomes 12.
    ''' </summary>
    Private IncomeFundPer As Integer 'defect:1218
    Private MoneyMarketPer As Integer 'defect:1218

#End Region

    ''Added for defect 1133

    Dim Output() As EBIOutputParameters
    ''' <summary>
    ''' Typed as Object, so member calls on it are resolved at run time, and a misspelt member fails
    ''' only when that line runs. Being Public, it can be set from outside the class.
    ''' </summary>
    Public objFrmProduct As Object
    Private strModeOfPayment As String
    Private dblProduct1Premium As Double
    Private dblProduct2Premium As Double
    Private dblProduct1AnnualPremium As Double
    Private dblProduct2AnnualPremium As Double
    Dim saMult As Integer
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
    ''' Booleans start as False, so both flags read False until code sets them.
    ''' </summary>
    Private blnShowDeleteButton As Boolean
    Private objParameterToRead As EBIParameters
    Private LoadComplete As Boolean
    Private dSNPPremDouble As Double
    Private dADBRPremDouble As Double
    Private dABRPremDouble As Double
    Private dCIRPremDouble As Double


    Private dStaffDiscount As Double
    Private iAge As Integer
    Private iTerm As Integer
    Private iPPT As Integer
    Private iMinVestingAge As Integer
    Private iMaxVestingAge As Integer
    Private iMinTerm As Integer
    Private iMaxTerm As Integer
    Private iMinAge As Integer
    Private iMaxAge As Integer
    Private iMinSpouseAge As Integer
    Private iMaxSpouseAge As Integer
    Private dFinalPremium As Double
    Private dServiceTax As Double
    Private dEduCess As Double
    Private dTotalFirstPremium As Double
    Private dPremiumArrear As Double
    Private dSTEduCessArrear As Double
    Private dInterestAmount As Double
    Private dTotalPremiumWOXRT As Double
    Private dTotalPremiumWOXRT_GSIP As Double
    Private dTotalPremiumXRT As Double
    Private dTotalFirstPremWOXRT As Double
    Private dTotalFirstPremXRT As Double
    Private dSNPMaxSA As Double
    Private dSNPMinSA As Double

    ''' <summary>
    ''' The four pairs keep sum assured and premium separately for PinSup and GSIP, so a value
    ''' computed for one product does not replace the other's.
    ''' </summary>
    Private PinSup_SumAssured As Double 'defect:1191
    Private GSIP_SumAssured As Double 'defect:1191
    Private PinSup_Premium As Double 'defect:1191
    Private GSIP_Premium As Double 'defect:1191

    ''' <summary>
    ''' Short holds -32,768 to 32,767, which is wide enough for ages. Assigning a larger number
    ''' throws an OverflowException.
    ''' </summary>
    Private intMinRiderEntryAge As Short
    Private intMaxRiderEntryAge As Short
    ''' <summary>
    ''' Despite the int prefix, these are Double, so fractional premium limits are kept without
    ''' truncation.
    ''' </summary>
    Private intMinAP As Double
    Private intMaxAP As Double
    Private dMinADBRSA As Double
    Private dMaxADBRSA As Double
    Private dMinABRSA As Double
    Private dMaxABRSA As Double
    Private dMinCIRSA As Double
    Private dMaxCIRSA As Double

#Region "GS Income Plan Variables"

    ' Variables & objects related to GS Income Plan calculation [Start]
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
    Dim dCharges As Double  ' Added for the defect id: 547,732
    Dim dSpart As Double    ' Added for the defect id: 547,732

    Dim dAnnualpre_GSIP As Double
    Dim dGACalc_GSIP As Double
    Dim dGACalc_GSIP6 As Double
    Dim dGACalcPre_GSIP As Double
    Dim dAccumGA_GSIP As Double
    Dim dAnnualGAEstimatedBonus_GSIP As Double
    Dim dAnnualGAEstimatedBonus_GSIP6 As Double

    Dim dAccumGAEstimatedBonus_GSIP As Double
    Dim dAccumGAEstimatedBonus_GSIP6 As Double
    Dim dEstimatedDeathBenefit_GSIP As Double
    Dim dEstimatedDeathBenefit_GSIP6 As Double
    Dim dEstimatedMaturityBenefit_GSIP As Double
    Dim dEstimatedMaturityBenefit_GSIP6 As Double
    Dim dSVFactor_GSIP As Double
    Dim dPaidUpValueOfPolicy_GSIP As Double
    Dim dSurrenderValueOfPolicy_GSIP As Double
    Dim dSurrenderValueOfPolicy_GSIP6 As Double
    Dim dEstimatedLoanAvailable_GSIP As Double
    Dim dEstimatedLoanAvailable_GSIP6 As Double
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
    Dim dGuaranteedSA_GSIP As Double
    Dim dEstimatedAccumBonus_GSIP As Double
    Dim dEstimatedAnnualAccumBonus_GSIP As Double
    Dim dEstimatedTotalVestingAmt_GSIP1 As Double
    Dim dEstimatedTotalVestingAmt_GSIP2 As Double
    Dim dAnnuity_GSIP1 As Double
    Dim dAnnuity_GSIP2 As Double
    Dim dDeathBenefit_GSIP As Double
    Dim dPremiumAmount_GSIP As Double
    Dim dInitialDeathBenefit_GSIP As Double
    Dim dInitialPremiumAmount_GSIP As Double

    Dim iNoOfpages_GSIP As Integer
    Dim iLinesOnLastPage_GSIP As Integer

    Dim strName As String
    Dim bWithDB_GSIP As Boolean
    Dim bADBR_GSIP As Boolean
    Dim bWOP_GSIP As Boolean
    Dim bCIR_GSIP As Boolean
    Dim bIsLifeTime_GSIP As Boolean
    ''' <summary>
    ''' The element types differ: the 10-suffixed table holds Double, but the 6-suffixed table holds
    ''' String. Values moved between them, or used in arithmetic, need a conversion, and text that
    ''' is not numeric fails there.
    ''' </summary>
    Dim dEBIof10_GSIP(,) As Double
    Dim dEBIof6_GSIP(,) As String
    ''' <summary>
    ''' Like the two tables above, these arrays have no bounds until they are ReDim'd, so their
    ''' length must be set before any year is written.
    ''' </summary>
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
    ''' Public and typed as Object, so outside code can replace it, and every member access on it is
    ''' late bound.
    ''' </summary>
    Public oParamForEBI_GSIP As Object
    ''' <summary>
    ''' Also typed as Object, so calls on it are late bound, but it is private to the class.
    ''' </summary>
    Dim oSnPR_GSIP As Object

    Dim iPremFrequency_GSIP As Integer
    Dim dGASurrenderValueOfPolicy_GSIP As Double
    Dim dAnnualPremium_GSIP As Double

    ' Variables & objects related to GS Income Plan calculation [Ends]

    Dim dYield10 As Double 'defect=1388
    Dim dYield6 As Double 'defect=1388

    Dim strSalesChannel As String
    Dim dPremInstallment As Double
    Dim dTotFirstPrem As Double
    Dim EBIAnnualPremium As Double
    ''' <summary>
    ''' Short, like iAutomaticCoverC2_PINSUP below, so term values have to stay within 32,767.
    ''' </summary>
    Dim iTerm_PINSUP As Short

#End Region
    Dim iAutomaticCoverC2_PINSUP As Short 'Pessstart-7648

#Region "Illustration Variables"

    ''' <summary>
    ''' The income limits and their factors default to 0 until assigned. Until then, any arithmetic
    ''' based on them sees 0.
    ''' </summary>
    Private WB_Max_Income As Double

    Private WB_Min_Income As Double

    Private WB_Max_Income_factor As Double

    Private WB_Min_Income_factor As Double

#End Region
#End Region

#Region " Windows Form Designer generated code "

    ''' <summary>
    ''' A WithEvents field lets methods attach to this control's events with Handles clauses.
    ''' Assigning a new control to the field unhooks those handlers from the old instance and hooks
    ''' them to the new one, and setting it to Nothing detaches them.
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
