' Declares the state of a class derived from Product: the inputs, limits, intermediate values and
' per-year result arrays of a premium and benefit calculation, plus the form controls it reads
' from. Every field is instance-level and keeps its value until reassigned, so values carry over
' between calls on the same object. Numeric fields start at zero, Booleans at False, and strings,
' arrays and object references at Nothing. Many values come in pairs, such as Product1/Product2,
' minimum/maximum, and names suffixed 6 and 10.
Imports System.Data.SqlClient
Imports System.Text
Imports Microsoft.Office.Interop
Imports System.Data.OleDb
Imports System.Drawing.Printing

Partial Public Class FamilyIncomeSolution2Conservative
    Inherits Product


    ''' <summary>
    ''' All four share the single As Double clause, so each is a Double; the 6 and 10 suffixes
    ''' follow the same pairing as dYield6/dYield10 and the _GSIP6 fields.
    ''' </summary>
    Private PurchasePrice6, PurchasePrice10, Annualincome6, AnnualIncome10 As Double
    Private GSIP_term As Integer
    ''' <summary>
    ''' A class-level Dim is Private by default, so this and the other Dim fields are visible only
    ''' inside the class.
    ''' </summary>
    Dim pdfFilePath As String
    Private Prem_factor As Double

    ''' <summary>
    ''' Declared without bounds, this array is Nothing until it is assigned or sized with ReDim, so
    ''' indexing it before then throws.
    ''' </summary>
    Dim EbiOutputGSIP() As TraditionalOutputParameters
    Private ppt As Integer
    Private intMinSa As Integer
    Private iTerm_WB As Integer
    Private intMaxAgeAtMaturity As Integer
    ''' <summary>
    ''' Typed Long, while iSpouseAge_GSIP and the spouse age limits are Integer, so copying between
    ''' them converts the value and may need an explicit cast.
    ''' </summary>
    Private intSpouseAge As Long

    ''' <summary>
    ''' One As String clause applies to every name in the list, so all twenty-one Fund fields are
    ''' strings that default to Nothing, not empty text.
    ''' </summary>
    Private Fund1, Fund2, Fund3, Fund4, Fund5, Fund6, Fund7, Fund8, Fund9, Fund10, Fund11, Fund12, Fund13, Fund8_2, Fund1_2, Fund2_2, Fund3_2, Fund4_2, Fund5_2, Fund6_2, Fund7_2 As String
    Private IncomeFundPer As Integer
    Private MoneyMarketPer As Integer

#Region "Class Property declaration"

    Private strModeOfPayment As String
    Private ebiInputUlip As TradInputParameter
    Private dblProduct1Premium As Double ' stores Product 1 Prem
    Private dblProduct2Premium As Double ' stores Product 2 Prem
    Private dblProduct1AnnualPremium As Double
    Private dblProduct2AnnualPremium As Double
    Private saMult As Integer ' stores SAMul , used in EBI
    Private dblProduct1Term As Double ' stores Product 1 Term
    Private dblProduct2Term As Double ' stores Product 2 Term
    Private dblProduct1PPT As Double ' stores Product 1 PPT
    Private dblProduct2PPT As Double ' stores Product 2 PPT
    Private dblServiceTax1 As Double
    Private dblServiceTax2 As Double
    Private dblEduCess1 As Double
    Private dblEduCess2 As Double
    Private dblTotalTax1 As Double
    Private dblTotalTax2 As Double
    Private dblProduct1TotalPremium As Double
    Private dblProduct2TotalPremium As Double
    Private dblProduct1SumAssured As Double ' stores Product 1 Sum Assured (used in EBI)
    Private dblProduct2SumAssured As Double
    Private EBIAnnualPremium As Double

    ''' <summary>
    ''' Stays Nothing until assigned, like EbiOutputGSIP, so any loop over it must check for Nothing
    ''' first.
    ''' </summary>
    Private Output() As EBIOutputParameters

    ''' <summary>
    ''' Typed Object, so calls through it bind at run time and a wrong member name fails only when
    ''' executed.
    ''' </summary>
    Public objFrmProduct As Object 'Object to store the parent object
    Private blnShowDeleteButton As Boolean

    Dim objParameterToRead As EBIParameters
    Dim LoadComplete As Boolean ' Used to Identify whether Form has been Laoded completely or not
    Dim dSNPPremDouble As Double
    Dim dADBRPremDouble As Double
    Dim dABRPremDouble As Double
    Dim dCIRPremDouble As Double
    Dim dStaffDiscount As Double
    Dim iAge As Integer
    Dim iTerm As Integer
    Dim iPPT As Integer
    Dim iMinVestingAge As Integer
    Dim iMaxVestingAge As Integer
    Dim iMinTerm As Integer
    Dim iMaxTerm As Integer
    Dim iMinAge As Integer
    Dim iMaxAge As Integer
    Dim iMinSpouseAge As Integer
    Dim iMaxSpouseAge As Integer
    Dim dFinalPremium As Double
    Dim dServiceTax As Double
    Dim dEduCess As Double
    ''' <summary>
    ''' Declared with no As clause, so this field is typed Object and any arithmetic on it is late
    ''' bound.
    ''' </summary>
    Dim dTotalFirstPremium
    Dim dPremiumArrear As Double
    Dim dSTEduCessArrear As Double
    Dim dInterestAmount As Double
    Dim dTotalPremiumWOXRT As Double
    Dim dTotalPremiumWOXRT_GSIP As Double
    Dim dTotalPremiumXRT As Double
    Dim dTotalFirstPremWOXRT As Double
    Dim dTotalFirstPremXRT As Double
    ''' <summary>
    ''' Upper and lower sum assured limits, with Max declared before Min; the rider limits below use
    ''' the opposite order.
    ''' </summary>
    Dim dSNPMaxSA As Double
    Dim dSNPMinSA As Double
    Private PinSup_SumAssured As Double
    Private GSIP_SumAssured As Double
    Private PinSup_Premium As Double
    Private GSIP_Premium As Double

    Private intMinRiderEntryAge As Short
    Private intMaxRiderEntryAge As Short
    ''' <summary>
    ''' Both names share As Double, so despite the int prefix these minimum and maximum premium
    ''' limits hold fractional values.
    ''' </summary>
    Private intMinAP, intMaxAP As Double
    Private dMinADBRSA As Double
    Private dMaxADBRSA As Double
    Private dMinABRSA As Double
    Private dMaxABRSA As Double
    Private dMinCIRSA As Double
    ''' <summary>
    ''' Min/max pairs for each rider sum assured; a limit left unset stays at zero.
    ''' </summary>
    Private dMaxCIRSA As Double
    'GSIP Variable declaration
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
    Dim dEstimatedTotalVestingAmt_GSIP1 As Double
    Dim dEstimatedTotalVestingAmt_GSIP2 As Double
    Dim dAnnuity_GSIP1 As Double
    Dim dAnnuity_GSIP2 As Double
    Dim dDeathBenefit_GSIP As Double
    Dim dPremiumAmount_GSIP As Double
    Dim dInitialDeathBenefit_GSIP As Double
    Dim dInitialPremiumAmount_GSIP As Double
    ''' <summary>
    ''' Page count of the generated output, paired with the number of lines on its final page.
    ''' </summary>
    Dim iNoOfpages_GSIP As Integer
    Dim iLinesOnLastPage_GSIP As Integer
    Dim strName As String

    Dim bWithDB_GSIP As Boolean
    Dim bADBR_GSIP As Boolean
    Dim bWOP_GSIP As Boolean
    Dim bCIR_GSIP As Boolean
    Dim bIsLifeTime_GSIP As Boolean
    ''' <summary>
    ''' Two-dimensional tables for the 10 and 6 sets; the 6 table holds Strings while the 10 table
    ''' holds Doubles, so numbers read from the 6 table must be parsed before use.
    ''' </summary>
    Dim dEBIof10_GSIP(,) As Double
    Dim dEBIof6_GSIP(,) As String
    ''' <summary>
    ''' One-dimensional counterparts for the same two sets, also Nothing until sized.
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
    ''' Public and declared without a type, so it is an Object that code outside the class can read
    ''' or replace.
    ''' </summary>
    Public oParamForEBI_GSIP
    Dim oSnPR_GSIP As Object

    Dim iPremFrequency_GSIP As Integer
    Dim dGASurrenderValueOfPolicy_GSIP As Double
    Dim dAnnualPremium_GSIP As Double
    ''' <summary>
    ''' Both names take the single As Double clause.
    ''' </summary>
    Dim dYield10, dYield6 As Double
    Dim strSalesChannel As String
    Dim dPremInstallment As Double
    Dim dTotFirstPrem As Double

    ''' <summary>
    ''' Both names share As Short, so each holds at most 32767.
    ''' </summary>
    Dim iTerm_PINSUP, iAutomaticCoverC2_PINSUP As Short

    ''' <summary>
    ''' Income bounds stored next to the factors declared after them; all four stay zero until
    ''' assigned.
    ''' </summary>
    Private WB_Max_Income As Double
    Private WB_Min_Income As Double
    Private WB_Max_Income_factor As Double
    Private WB_Min_Income_factor As Double

#End Region
    ''' <summary>
    ''' WithEvents lets methods attach to these controls with Handles clauses, and assigning a
    ''' different control to the field moves those handlers to the new control; Friend keeps access
    ''' within the assembly.
    ''' </summary>
    Friend WithEvents ChkNRI As CheckBox
    Friend WithEvents cmbPPT As ComboBox
    Friend WithEvents Label1 As Label
    Friend WithEvents Label3 As Label
    Friend WithEvents ChkPan As CheckBox
    Friend WithEvents chkFrm60 As CheckBox
    Friend WithEvents cmbLAPayModeFPD As ComboBox
    Friend WithEvents lblPayModefpd As Label
    Friend WithEvents txtLACollectedFirstPremium As TextBox
    Friend WithEvents lblLACollectedFirstPremium As Label
    Friend WithEvents chkLAEBIProofProvided As CheckBox
    Friend WithEvents btnDelete As Button
    Friend WithEvents cmbLAIncomeProof As ComboBox
    Friend WithEvents lblLAIncomeProof As Label
    Friend WithEvents txtLAPinCode As TextBox
    Friend WithEvents cmbLAIdentityProof As ComboBox
    Friend WithEvents cmbLAAddressProof As ComboBox
    Friend WithEvents txtLAApplicationNo As TextBox
    Friend WithEvents chkLANomProposerAppointee As CheckBox
    Friend WithEvents chkLAHtWt As CheckBox
    Friend WithEvents lblLAMICRCode As Label
    Friend WithEvents lblLAPinCode As Label
    Friend WithEvents lblLAIdentityProof As Label
    Friend WithEvents lblLAAddressProof As Label
    Friend WithEvents lblLAApplicationNo As Label
    Friend WithEvents lblLAMain As Label
    Friend WithEvents lblPODInfoMain As Label
    Friend WithEvents lblInfo As Label
    Friend WithEvents lblPODPaymentMode As Label
    Friend WithEvents cmbPaymentMode As ComboBox
    Friend WithEvents btnGenerateEBI As Button
    Friend WithEvents cmbSalesChannel As ComboBox
    Friend WithEvents cmbPolicyTerm As ComboBox
    Friend WithEvents txtModalPremium As TextBox
    Friend WithEvents Label2 As Label
    Friend WithEvents txtAnnualPremium As TextBox
    Friend WithEvents txtLAMICRCode As TextBox
    Friend WithEvents Label9 As Label
    ''' <summary>
    ''' The day, month and year combos and txtPODSpouseAge hold the spouse's birth date and age,
    ''' alongside the iMinSpouseAge and iMaxSpouseAge limits.
    ''' </summary>
    Friend WithEvents cmbPODSPYear As ComboBox
    Friend WithEvents lblPODSpouseDataofBirth As Label
    Friend WithEvents txtPODSpouseAge As TextBox
    Friend WithEvents lblSpouseAGe As Label
    Friend WithEvents cmbPODSPDay As ComboBox
    Friend WithEvents cmbPODSPMonth As ComboBox
    Friend WithEvents lblPODECSCity As Label
    Friend WithEvents cmbPODECSCity As ComboBox
    Friend WithEvents Label4 As Label
End Class
