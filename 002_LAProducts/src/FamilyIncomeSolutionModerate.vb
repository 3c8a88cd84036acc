' Declares the instance state of a Windows Forms product class that inherits Product and is split
' across partial class files. The state covers input controls held in Friend WithEvents fields,
' premium, tax, term and sum-assured figures for two products, age, term and sum-assured limits,
' rider premiums and limits, and a block of GSIP working values and EBI result arrays. Dim fields
' are Private, so they are reachable from every part of this partial class, while the Friend and
' Public fields are also reachable from outside it. Every field starts at its type default (0,
' False or Nothing) until some code assigns it.
Imports System.io
Imports Microsoft.VisualBasic
Imports iTextSharp.text
Imports iTextSharp.text.pdf
Imports System.Data.SqlClient
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared

Partial Public Class FamilyIncomeSolutionModerate
    Inherits Product
    'Decalre global variables.
    Dim PurchasePrice6 As Double
    ''' <summary>
    ''' Dim at class level makes these Private; each numeric field reads as 0 until assigned, so a
    ''' calculation that runs before assignment uses zero rather than failing.
    ''' </summary>
    Dim PurchasePrice10 As Double
    Dim Annualincome6 As Double
    Dim AnnualIncome10 As Double
    Dim GSIP_term As Integer
    ''' <summary>
    ''' A String field, so it is Nothing, not an empty string, until assigned.
    ''' </summary>
    Dim pdfFilePath As String
    Dim Prem_factor As Double

    ''' <summary>
    ''' The array is Nothing until it is assigned, so any indexing or Length check before that
    ''' raises a NullReferenceException.
    ''' </summary>
    Private EbiOutputGSIP As TraditionalOutputParameters()
    Private ppt As Integer
    Private intMinSa As Integer
    Private iTerm_WB As Integer

    Dim intMaxAgeAtMaturity As Integer
    ''' <summary>
    ''' Declared Long despite its int prefix, so assigning it to an Integer field needs a narrowing
    ''' conversion.
    ''' </summary>
    Dim intSpouseAge As Long
    ''' <summary>
    ''' In VB.NET a single As clause types every name in the list, so all thirteen Fund fields are
    ''' String and start as Nothing.
    ''' </summary>
    Dim Fund1, Fund2, Fund3, Fund4, Fund5, Fund6, Fund7, Fund8, Fund9, Fund10, Fund11, Fund12, Fund13 As String
    Dim Fund8_2, Fund1_2, Fund2_2, Fund3_2, Fund4_2, Fund5_2, Fund6_2, Fund7_2 As String
    Dim IncomeFundPer As Integer
    Dim MoneyMarketPer As Integer
    ''' <summary>
    ''' Friend WithEvents lets Handles clauses in any part of this partial class attach to the
    ''' control; assigning a new control to the field moves those handlers onto it.
    ''' </summary>
    Friend WithEvents ChkNRI As System.Windows.Forms.CheckBox
    Friend WithEvents cmbPPT As System.Windows.Forms.ComboBox
    Friend WithEvents lblPPT As System.Windows.Forms.Label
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
    Dim ebiInputUlip As TradInputParameter
    Dim strModeOfPayment As String
    Dim dblProduct1Premium, dblProduct2Premium As Double
    Dim dblProduct1AnnualPremium, dblProduct2AnnualPremium As Double
    Dim saMult As Integer
    Dim dblProduct1Term, dblProduct2Term As Double
    Dim dblProduct1PPT, dblProduct2PPT As Double
    Dim dblServiceTax1, dblServiceTax2, dblEduCess1, dblEduCess2 As Double
    Dim dblTotalTax1, dblTotalTax2 As Double
#Region "Variable Declartions"
    Dim dblProduct1TotalPremium, dblProduct2TotalPremium As Double
    Dim dblProduct1SumAssured, dblProduct2SumAssured As Double
    Dim Output() As EBIOutputParameters
    ''' <summary>
    ''' Typed as Object, so any member call on it is bound at run time, and a missing member only
    ''' fails when that call executes.
    ''' </summary>
    Public objFrmProduct As Object
    Dim blnShowDeleteButton As Boolean
    Dim objParameterToRead As EBIParameters
    ''' <summary>
    ''' Starts False until some code in the class sets it.
    ''' </summary>
    Dim LoadComplete As Boolean
    Dim dSNPPremDouble As Double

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
    ''' <summary>
    ''' This field has no As clause, so its type is Object. It starts as Nothing, and arithmetic
    ''' with it is resolved at run time rather than as Double.
    ''' </summary>
    Private dTotalFirstPremium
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
    ''' Int16 holds values from -32768 to 32767 only, so assigning a larger age value raises an
    ''' overflow.
    ''' </summary>
    Private intMinRiderEntryAge As Int16
    Private intMaxRiderEntryAge As Int16
    ''' <summary>
    ''' These are Double despite the int prefix, so fractional premium limits are kept without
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

#Region "GSIP VARIABLES"


 
    Dim sName_GSIP As String
    Dim sProductCode As String
    Dim iIterations_GSIP As Integer
    ''' <summary>
    ''' All seven names are Integer because they share one As clause; the Double list on the next
    ''' line works the same way.
    ''' </summary>
    Dim iage_GSIP, iGender_GSIP, iTerm_GSIP, iPPT_GSIP, iTermStart_GSIP, iTermEnd_GSIP, iStaffDiscount_GSIP As Integer
    Dim dFactor_GSIP, dFactorPre_GSIP, dCharges, dSpart, dAnnualpre_GSIP As Double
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
    Dim dADBRSA_GSIP, dCIRSA_GSIP, dABRSA_GSIP As Double
    Dim dWOPR_GSIP, dBasePre_GSIP, dADBRPre_GSIP, dCIRPre_GSIP, dABRPre_GSIP As Double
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
    ''' <summary>
    ''' The only Const in the class; it is fixed at compile time and cannot be reassigned, unlike
    ''' the page count and last-page line count declared just above it.
    ''' </summary>
    Const iRowsPerPage_GSIP As Integer = 30
    Dim strName As String
    Dim bWithDB_GSIP, bADBR_GSIP, bWOP_GSIP, bCIR_GSIP, bIsLifeTime_GSIP As Boolean
    ''' <summary>
    ''' Both two-dimensional arrays stay Nothing until they are sized, and no bounds are fixed by
    ''' this declaration.
    ''' </summary>
    Dim dEBIof10_GSIP(,) As Double
    ''' <summary>
    ''' Unlike dEBIof10_GSIP, this array holds String elements, so numbers stored in it must be
    ''' converted to text and converted back before any arithmetic.
    ''' </summary>
    Dim dEBIof6_GSIP(,) As String
    ''' <summary>
    ''' One-dimensional counterparts of the arrays above; they too are Nothing until sized.
    ''' </summary>
    Dim dIRR10_GSIP() As Double
    Dim dIRR6_GSIP() As Double
    Dim dTempEBI_GSIP(,) As Double
    Dim dAnnuEBI10_GSIP As Double
    Dim dAnnuEBI6_GSIP As Double
    Dim iRepricingYears_GSIP, iPensionMode_GSIP, iPensionType_GSIP, iSpouseAge_GSIP As Integer
    Dim sAnnuOpt1_GSIP, sFreqPen_GSIP, sResAnnu_GSIP, sPensionPer_GSIP, sAnnuOpt2_GSIP As String
    Dim dTotalPremiumAndTopup_GSIP As Double
    Dim dTotalChargesForSumm_GSIP As Double
    Dim sPolicyType_GSIP, sPensionMode_GSIP, sRepricing_GSIP, sGender_GSIP As String

    ''' <summary>
    ''' Public and typed Object, so code outside the class can replace it and member access on it is
    ''' late bound.
    ''' </summary>
    Public oParamForEBI_GSIP As Object
    Dim oSnPR_GSIP As Object
    Dim iPremFrequency_GSIP As Integer
#End Region
    Dim dGASurrenderValueOfPolicy_GSIP As Double
    Dim dAnnualPremium_GSIP As Double
    Dim dYield10 As Double
    Dim dYield6 As Double
    Dim strSalesChannel As String
    Dim dPremInstallment As Double
    Dim dTotFirstPrem As Double
    Dim EBIAnnualPremium As Double


    ''' <summary>
    ''' Short (Int16) like the rider entry ages, so values above 32767 overflow on assignment.
    ''' </summary>
    Dim iTerm_PINSUP As Short
    Dim iAutomaticCoverC2_PINSUP As Short
    ''' <summary>
    ''' One As clause makes all four income fields Double.
    ''' </summary>
    Dim WB_Max_Income, WB_Min_Income, WB_Max_Income_factor, WB_Min_Income_factor As Double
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

End Class
