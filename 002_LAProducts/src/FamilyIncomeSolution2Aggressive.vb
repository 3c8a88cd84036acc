' Holds the state of a class derived from Product as class-level fields. These cover purchase
' prices and incomes, terms and ages with their limits, fund names and percentages, premium, tax
' and sum-assured figures for two products, rider limits, GSIP calculation and EBI table values,
' and Windows Forms controls. Each Dim field here is private to the class and starts at its type's
' default (0, False or Nothing), so a method reading one before it is assigned sees that default.
' Option Strict Off allows the late-bound Object fields and implicit narrowing conversions between
' these Double, Integer, Long, Short and String values.
Option Strict Off
Option Explicit On


Imports iTextSharp.text
Imports iTextSharp.text.pdf
Imports System.sql
Imports System.Data.SqlClient
Imports System.xml
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports System.Text

Partial Public Class FamilyIncomeSolution2Aggressive
    Inherits Product
    Dim PurchasePrice6 As Double
    Dim PurchasePrice10 As Double
    Dim Annualincome6 As Double
    Dim AnnualIncome10 As Double
    Dim GSIP_term As Integer
    Dim pdfFilePath As String
    Dim Prem_factor As Double

    ''' <summary>
    ''' Declared without bounds, so the array is Nothing until it is assigned or ReDim'd; indexing
    ''' it before that throws NullReferenceException.
    ''' </summary>
    Dim EbiOutputGSIP() As TraditionalOutputParameters
    Dim ppt As Integer
    Dim intMinSa As Integer
    Dim iTerm_WB As Integer
    Private intMaxAgeAtMaturity As Integer
    ''' <summary>
    ''' intSpouseAge is a 64-bit Long while the other age fields are Integer; under Option Strict
    ''' Off, assigning it to an Integer narrows implicitly and throws OverflowException if the value
    ''' exceeds Integer range.
    ''' </summary>
    Dim intSpouseAge As Long
    ''' <summary>
    ''' Thirteen fund strings, plus eight more with the _2 suffix below. Each is Nothing until set,
    ''' so the &amp; operator treats it as an empty string, but calling a member on it throws
    ''' NullReferenceException.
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
    ''' Whole-number percentages; assigning a fractional Double under Option Strict Off rounds to
    ''' even, so 12.5 becomes 12 and 13.5 becomes 14.
    ''' </summary>
    Dim IncomeFundPer As Integer
    Dim MoneyMarketPer As Integer

    ' Declaring the Variables

    Dim ebiInputUlip As TradInputParameter

    Dim strModeOfPayment As String
    Dim dblProduct1Premium As Double
    Dim dblProduct2Premium As Double

    Dim dblProduct1AnnualPremium As Double
    Dim dblProduct2AnnualPremium As Double
    Dim saMult As Integer

    Dim dblProduct1Term As Double
    Dim dblProduct2Term As Double
    Dim dblProduct1PPT As Double
    Dim dblProduct2PPT As Double

    Dim dblServiceTax1 As Double
    Dim dblServiceTax2 As Double

    Dim dblEduCess1 As Double
    Dim dblEduCess2 As Double

    Dim dblTotalTax1 As Double
    Dim dblTotalTax2 As Double

    Dim dblProduct1TotalPremium As Double
    Dim dblProduct2TotalPremium As Double

    Dim dblProduct1SumAssured As Double
    Dim dblProduct2SumAssured As Double
    ''' <summary>
    ''' Like EbiOutputGSIP, this array of EBIOutputParameters is Nothing until allocated.
    ''' </summary>
    Dim Output() As EBIOutputParameters
    '*****Public declarations*******
    Public objFrmProduct As Object
    Private blnShowDeleteButton As Boolean
    Dim objParameterToRead As EBIParameters

    Dim LoadComplete As Boolean

    'SnP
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
    ''' Has no As clause, so under Option Strict Off it is an Object. A number assigned to it is
    ''' boxed, and arithmetic on it is late-bound.
    ''' </summary>
    Dim dTotalFirstPremium
    Dim dPremiumArrear As Double
    Dim dSTEduCessArrear As Double
    Dim dInterestAmount As Double

    Dim dTotalPremiumWOXRT As Double
    Dim dTotalPremiumWOXRT_GSIP As Double  'For IA and FIS
    Dim dTotalPremiumXRT As Double
    Dim dTotalFirstPremWOXRT As Double
    Dim dTotalFirstPremXRT As Double

    Dim dSNPMaxSA As Double
    Dim dSNPMinSA As Double
    Dim PinSup_SumAssured As Double
    Dim GSIP_SumAssured As Double
    'Checking with Pinsup
    Dim PinSup_Premium As Double
    Dim GSIP_Premium As Double

    'Rider Declarations
    Dim intMinRiderEntryAge As Short
    Dim intMaxRiderEntryAge As Short

    ''' <summary>
    ''' Despite the int prefix, intMinAP and intMaxAP are Double, so they keep fractional amounts.
    ''' </summary>
    Dim intMinAP As Double
    Dim intMaxAP As Double

    '8.Changes for ADB Rider
    Dim dMinADBRSA As Double
    Dim dMaxADBRSA As Double
    '9.Changes for ABR Rider
    Dim dMinABRSA As Double
    Dim dMaxABRSA As Double
    '10.Changes for CI Rider
    Dim dMinCIRSA As Double
    Dim dMaxCIRSA As Double
    'Declare DBSQLClass Object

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
    ''' In VB.NET the As Double applies to every name in the list, so
    ''' dEstimatedTotalVestingAmt_GSIP1 is a Double and not an Object; the same holds for both
    ''' annuity fields on the next line.
    ''' </summary>
    Dim dEstimatedTotalVestingAmt_GSIP1, dEstimatedTotalVestingAmt_GSIP2 As Double
    Dim dAnnuity_GSIP1, dAnnuity_GSIP2 As Double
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
    ''' dEBIof6_GSIP has String elements while dEBIof10_GSIP has Double elements. A value read from
    ''' the String table goes through implicit string-to-number conversion, which throws
    ''' InvalidCastException for non-numeric text.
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
    ''' Public and typed Object, so it is late-bound in the same way as objFrmProduct.
    ''' </summary>
    Public oParamForEBI_GSIP As Object
    Dim oSnPR_GSIP As Object
    Dim iPremFrequency_GSIP As Integer
    Dim dGASurrenderValueOfPolicy_GSIP As Double
    '31Mar2010
    Dim dAnnualPremium_GSIP As Double
    Dim dYield10 As Double
    Dim dYield6 As Double
    Dim strSalesChannel As String
    Dim dPremInstallment As Double
    Dim dTotFirstPrem As Double
    '9Aug2010
    Dim EBIAnnualPremium As Double
    ''' <summary>
    ''' Int16 and Short are the same type, so both PINSUP fields share the -32768 to 32767 range.
    ''' </summary>
    Dim iTerm_PINSUP As Int16
    Dim iAutomaticCoverC2_PINSUP As Short
    Dim WB_Max_Income As Double
    Dim WB_Min_Income As Double
    Dim WB_Max_Income_factor As Double
    Dim WB_Min_Income_factor As Double
    ''' <summary>
    ''' WithEvents lets methods attach to these controls' events through Handles clauses, and Friend
    ''' makes the controls visible across the assembly. Each is Nothing until a control is assigned,
    ''' and assigning a new instance moves the Handles-bound handlers to it.
    ''' </summary>
    Friend WithEvents ChkNRI As System.Windows.Forms.CheckBox
    Friend WithEvents cmbPPT As System.Windows.Forms.ComboBox
    Friend WithEvents ChkPan As System.Windows.Forms.CheckBox
    Friend WithEvents chkFrm60 As System.Windows.Forms.CheckBox
    Friend WithEvents cmbLAPayModeFPD As System.Windows.Forms.ComboBox
    Friend WithEvents txtLACollectedFirstPremium As System.Windows.Forms.TextBox
    Friend WithEvents chkLAEBIProofProvided As System.Windows.Forms.CheckBox
    Friend WithEvents txtFRDGrowth2 As System.Windows.Forms.TextBox
    Friend WithEvents txtFRDMaxV2 As System.Windows.Forms.TextBox
    Friend WithEvents txtFRDRGFFund5 As System.Windows.Forms.TextBox
    Friend WithEvents txtFRDRGFFund10 As System.Windows.Forms.TextBox
    Friend WithEvents txtFRDFlexiBal As System.Windows.Forms.TextBox
    Friend WithEvents txtFRDRICH As System.Windows.Forms.TextBox
    Friend WithEvents txtFRDMultiplier As System.Windows.Forms.TextBox
    Friend WithEvents txtFRDMaxV As System.Windows.Forms.TextBox
    Friend WithEvents txtFRDPreserver As System.Windows.Forms.TextBox
    Friend WithEvents cmbPODSPYear As System.Windows.Forms.ComboBox
End Class
