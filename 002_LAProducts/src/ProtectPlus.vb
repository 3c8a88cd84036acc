' Declares the instance state of ProtectPlus, a partial class derived from Product, with no logic
' of its own. It holds private fields for premiums, taxes, sum assured, age and term bounds, fund
' names and GSIP benefit figures, plus Friend WithEvents Windows Forms controls. Every field
' starts at its type default (0, False or Nothing), so code that reads one before it is assigned
' sees zero or Nothing. The Imports below bring SqlClient, Crystal Reports and the LAProducts
' shared enums, functions and calculation members into scope for this file only, because Visual
' Basic Imports apply per file.
Imports System.Data.SqlClient
Imports LAProductsGUI.frmProduct
Imports LAProducts.CommonEnum
Imports LAProducts.CommonFunctions
Imports LAProducts.clsPRCCalculations
Imports CrystalDecisions.Shared
Imports CrystalDecisions.CrystalReports.Engine


Partial Public Class ProtectPlus

    Inherits Product
#Region "Variable Declartaion"

    Private PurchasePrice6 As Double
    Private PurchasePrice10 As Double
    Private Annualincome6 As Double
    Private AnnualIncome10 As Double
    Private GSIP_term As Integer
    Private pdfFilePath As String
    Private Prem_factor As Double
    ''' <summary>
    ''' The array is declared without a size, so it is Nothing until it is assigned or given a size
    ''' with ReDim, and indexing it before then throws a NullReferenceException.
    ''' </summary>
    Private EbiOutputGSIP As TraditionalOutputParameters()

    Private ppt As Integer
    Private intMinSa As Integer
    Private iTerm_WB As Integer
    Private intMaxAgeAtMaturity As Integer
    ''' <summary>
    ''' Typed Int64, unlike the Integer age and term fields around it, so moving values between them
    ''' needs a narrowing conversion that can overflow.
    ''' </summary>
    Private intSpouseAge As Int64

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
    Private Fund8_2 As String
    Private Fund1_2 As String
    Private Fund2_2 As String
    Private Fund3_2 As String
    Private Fund4_2 As String
    Private Fund5_2 As String
    Private Fund6_2 As String
    Private Fund7_2 As String
    Private IncomeFundPer As Integer
    Private MoneyMarketPer As Integer

    ''' <summary>
    ''' Like EbiOutputGSIP, this array has no bounds until it is assigned or resized with ReDim.
    ''' </summary>
    Private Output() As EBIOutputParameters
    ''' <summary>
    ''' Typed Object and Public, so member calls made through it are resolved at run time, and a
    ''' wrong member name fails only when the call runs, not at compile time.
    ''' </summary>
    Public objFrmProduct As Object
    Private strModeOfPayment As String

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
    ''' Defaults to False, so the delete option stays off unless some code sets it to True.
    ''' </summary>
    Private blnShowDeleteButton As Boolean

    Private objParameterToRead As EBIParameters

    ''' <summary>
    ''' Starts as False when the instance is created and keeps that value until code explicitly sets
    ''' it.
    ''' </summary>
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
    Private PinSup_SumAssured As Double
    Private GSIP_SumAssured As Double
    Private PinSup_Premium As Double
    Private GSIP_Premium As Double
    ''' <summary>
    ''' Short fields hold only values from -32768 to 32767, so assigning a larger Integer to them
    ''' throws an OverflowException.
    ''' </summary>
    Private intMinRiderEntryAge As Short
    Private intMaxRiderEntryAge As Short
    ''' <summary>
    ''' Despite the int prefix these limits are Double, so fractional bounds are kept without
    ''' rounding.
    ''' </summary>
    Private intMinAP As Double
    Private intMaxAP As Double
    Private dMinADBRSA As Double
    Private dMaxADBRSA As Double
    Private dMinABRSA As Double
    Private dMaxABRSA As Double
    Private dMinCIRSA As Double
    Private dMaxCIRSA As Double
#End Region

    'Miscellaneous

#Region "GSIP Related Variables"
    ''' <summary>
    ''' Dim at class level makes each field in this region Private, the same as the Private
    ''' declarations above.
    ''' </summary>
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
    ''' <summary>
    ''' In Visual Basic the As clause applies to every name in the list, so both vesting amount
    ''' fields are Double.
    ''' </summary>
    Dim dEstimatedTotalVestingAmt_GSIP1, dEstimatedTotalVestingAmt_GSIP2 As Double
    ''' <summary>
    ''' Both annuity fields are Double for the same reason, because the single As clause covers each
    ''' listed name.
    ''' </summary>
    Dim dAnnuity_GSIP1, dAnnuity_GSIP2 As Double
    Dim dDeathBenefit_GSIP As Double
    Dim dPremiumAmount_GSIP As Double
    Dim dInitialDeathBenefit_GSIP As Double
    Dim dInitialPremiumAmount_GSIP As Double

    Dim iNoOfpages_GSIP As Integer
    Dim iLinesOnLastPage_GSIP As Integer
    ''' <summary>
    ''' A Const member is implicitly Shared and fixed at compile time, so this value of 30 cannot
    ''' change at run time and is the same for every instance.
    ''' </summary>
    Const iRowsPerPage_GSIP As Integer = 30
    Dim strName As String
    Dim bWithDB_GSIP As Boolean
    Dim bADBR_GSIP As Boolean
    Dim bWOP_GSIP As Boolean
    Dim bCIR_GSIP As Boolean
    Dim bIsLifeTime_GSIP As Boolean
    ''' <summary>
    ''' These multi-dimensional arrays start as Nothing, and ReDim Preserve can resize only their
    ''' last dimension, so the first dimension must be set correctly when they are first sized.
    ''' </summary>
    Dim dEBIof10_GSIP(,) As Double
    ''' <summary>
    ''' Its elements are String while dEBIof10_GSIP holds Double, so code that fills or compares the
    ''' two tables has to convert values between text and numbers.
    ''' </summary>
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
    ''' Public and typed Object like objFrmProduct, so any member access through it is late-bound
    ''' and its real type is known only at run time.
    ''' </summary>
    Public oParamForEBI_GSIP As Object
    Dim oSnPR_GSIP As Object
    Dim iPremFrequency_GSIP As Integer
    Dim dGASurrenderValueOfPolicy_GSIP As Double
    Dim dAnnualPremium_GSIP As Double

    ''' <summary>
    ''' Both yield fields are Double, because the single As clause covers each name in the list.
    ''' </summary>
    Private dYield10, dYield6 As Double


#End Region


#Region "Variable Declaration for Return of Premium"
    'Riders
    Private strSalesChannel As String
    Private dPremInstallment As Double
    Private dTotFirstPrem As Double
    Private EBIAnnualPremium As Double
    ''' <summary>
    ''' Short, so a term outside the range -32768 to 32767 cannot be stored here without an
    ''' overflow.
    ''' </summary>
    Private iTerm_PINSUP As Short
    Private iAutomaticCoverC2_PINSUP As Short '2 for Automatic Cover C2

    '//Wealth Builder
    Private WB_Max_Income As Double
    Private WB_Min_Income As Double
    Private WB_Max_Income_factor As Double
    Private WB_Min_Income_factor As Double

#End Region

    ''' <summary>
    ''' Each control field is Friend WithEvents, so Handles clauses can bind event handlers to it,
    ''' and assigning a different control to the field detaches those handlers from the old control
    ''' and attaches them to the new one.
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
    ''' <summary>
    ''' Like the other control fields, this one is reachable from anywhere in the same assembly
    ''' because it is declared Friend.
    ''' </summary>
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
    ''' <summary>
    ''' A WithEvents field is Nothing until a control is assigned to it, so its handlers receive no
    ''' events before that assignment.
    ''' </summary>
    Friend WithEvents cmbPODSPYear As System.Windows.Forms.ComboBox
    Friend WithEvents lblPODSpouseDataofBirth As System.Windows.Forms.Label
    Friend WithEvents txtPODSpouseAge As System.Windows.Forms.TextBox
    Friend WithEvents lblSpouseAGe As System.Windows.Forms.Label
    Friend WithEvents cmbPODSPDay As System.Windows.Forms.ComboBox
    Friend WithEvents cmbPODSPMonth As System.Windows.Forms.ComboBox
    Friend WithEvents lblPODECSCity As System.Windows.Forms.Label
    Friend WithEvents cmbPODECSCity As System.Windows.Forms.ComboBox
    ''' <summary>
    ''' Friend WithEvents like the rest of the controls, so replacing this label at run time carries
    ''' any Handles-bound handlers over to the new instance.
    ''' </summary>
    Friend WithEvents Label4 As System.Windows.Forms.Label
End Class
