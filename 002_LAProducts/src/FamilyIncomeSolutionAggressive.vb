' Declares the instance state of FamilyIncomeSolutionAggressive, a subclass of Product. The state
' covers text buffers for responses, illustrations and summaries, and premium, tax and sum assured
' figures for a pair of products. It also holds fund allocation strings, input and output
' parameter objects, the _GSIP calculation values and the Windows Forms controls the class uses.
' VB fields start at their defaults, so every numeric field begins at zero, every Boolean at
' False, and every reference, array and StringBuilder at Nothing, and each must be assigned before
' it is read. The Imports bring in the SQL client, iTextSharp PDF, DocumentFormat and Office
' interop namespaces.
Imports System.Data.SqlClient
Imports iTextSharp.text
Imports iTextSharp.text.pdf
Imports DocumentFormat
Imports Microsoft.Office.Interop

Partial Public Class FamilyIncomeSolutionAggressive
    Inherits Product

#Region "Const and Dim"

    ''' <summary>
    ''' Each StringBuilder field is Nothing until a New StringBuilder is assigned to it, so
    ''' appending to it before then raises a NullReferenceException.
    ''' </summary>
    Dim EBIResponse As System.Text.StringBuilder
    Dim ComboInvesmentReturn As System.Text.StringBuilder

    Dim Illustration1 As System.Text.StringBuilder
    Dim Illustration2 As System.Text.StringBuilder
    Dim AnnutyGSIP As System.Text.StringBuilder
    Dim AnnutyPinsup As System.Text.StringBuilder
    Dim PremiumSummery As System.Text.StringBuilder
    ''' <summary>
    ''' A single As clause types every name listed before it, so all four purchase price and income
    ''' fields are Double.
    ''' </summary>
    Dim PurchasePrice6, PurchasePrice10, Annualincome6, AnnualIncome10 As Double
    Dim GSIP_term As Integer

    Dim pdfFilePath As String

    Dim Prem_factor As Double


    ''' <summary>
    ''' An array declared without bounds stays Nothing until ReDim or an assignment sizes it; the
    ''' same holds for Output, strSQL, strInsertDataSQL, strDeleteExitingData and the _GSIP arrays
    ''' below.
    ''' </summary>
    Dim EbiOutputGSIP() As TraditionalOutputParameters
    Dim EbiInput_PinSup As EBIInputParameters
    Private EbiInput As TradInputParameter
    ''' <summary>
    ''' VB makes a class-level Dim Private, but dSumAssured is Public, so code outside the class can
    ''' read and overwrite it.
    ''' </summary>
    Public dSumAssured As Double

    Dim loadCounter As Integer

    Dim ppt As Integer

    Dim intMinSa As Integer
    Dim iPremMultiplyFactor As Integer
    Dim intAPMultiplier As Integer
    Dim iTerm_WB As Integer
    Dim intMaxAgeAtMaturity As Integer
    ''' <summary>
    ''' intSpouseAge is a Long while the other ages here are Integer, so copying it into an Integer
    ''' is a narrowing conversion.
    ''' </summary>
    Dim intSpouseAge As Long
    '****************************************************************************
    'Purpose    : Allocation Variable
    'Date       : 11/12/2007
    '****************************************************************************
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
    ''' <summary>
    ''' The _2 strings form a second allocation set matching Fund1 to Fund8; Fund9 to Fund13 have no
    ''' _2 counterpart.
    ''' </summary>
    Dim Fund8_2 As String
    Dim Fund1_2 As String
    Dim Fund2_2 As String
    Dim Fund3_2 As String
    Dim Fund4_2 As String
    Dim Fund5_2 As String
    Dim Fund6_2 As String
    Dim Fund7_2 As String
    ''' <summary>
    ''' These percentages are Integer, so they hold whole numbers only, and a fractional value is
    ''' rounded when converted into them.
    ''' </summary>
    Dim IncomeFundPer As Integer
    Dim MoneyMarketPer As Integer
    '****************************************************************************
    'Purpose    : For UAR Varible
    'Date       : 18/01/2008
    '****************************************************************************
    Dim strProductCode, strProduct1Code As String, strProduct2Code As String
    ''' <summary>
    ''' A ReadOnly field can be set only in its declaration or in a constructor; this declaration
    ''' gives no value, so the field reads Nothing unless a constructor assigns it.
    ''' </summary>
    Private ReadOnly StrProductName As String

    ''' <summary>
    ''' Both names share one ReadOnly String declaration and follow the same constructor-only
    ''' assignment rule.
    ''' </summary>
    Private ReadOnly strComboProductName1, strComboProductName2 As String
    Dim ebiInput4 As TradInputParameter
    Dim ebiIcareOutput As TraditionalOutputParameters
    Dim ebiInputIA As TradInputParameter
    Dim ebiInputUlip As TradInputParameter

    Dim strModeOfPayment As String

    ''' <summary>
    ''' The Product1 and Product2 fields keep premium, annual premium, term, PPT, tax, total and sum
    ''' assured figures side by side, one set for each of two products.
    ''' </summary>
    Dim dblProduct1Premium As Double, dblProduct2Premium As Double, dblProduct1AnnualPremium As Double, dblProduct2AnnualPremium As Double
    ''' <summary>
    ''' saMult is Integer, while dblProduct1Term takes Double from the As clause after
    ''' dblProduct2Term.
    ''' </summary>
    Dim saMult As Integer, dblProduct1Term, dblProduct2Term As Double
    Dim dblProduct1PPT, dblProduct2PPT As Double
    Dim dblServiceTax1, dblServiceTax2, dblEduCess1, dblEduCess2, dblTotalTax1, dblTotalTax2 As Double
    Dim dblProduct1TotalPremium, dblProduct2TotalPremium As Double
    Dim dblProduct1SumAssured As Double, dblProduct2SumAssured As Double

    Private Output() As EBIOutputParameters
    Public objFrmProduct As Object

    Private blnShowDeleteButton As Boolean

    Dim objParameterToRead As EBIParameters
    Dim LoadComplete As Boolean
    Dim dSNPPremDouble As Double
    Dim dADBRPremDouble As Double
    Dim dABRPremDouble As Double
    Dim dCIRPremDouble As Double
    Dim dStaffDiscount As Double
    Dim iAge, iTerm, iPPT, iMinVestingAge, iMaxVestingAge, iMinTerm, iMaxTerm, iMinAge, iMaxAge, iMinSpouseAge, iMaxSpouseAge As Integer

    ''' <summary>
    ''' The first four names are Double, but dTotalFirstPremium is Object, so it holds a boxed value
    ''' and starts as Nothing rather than zero.
    ''' </summary>
    Dim dFinalPremium, dServiceTax, dEduCess, dNSAPCharges As Double, dTotalFirstPremium As Object
    'Variable Decalred to calculate FPD disinvestment
    'Date:- 12 May 2008
    Dim dPremiumArrear, dSTEduCessArrear, dInterestAmount, dTotalPremiumWOXRT, dTotalPremiumWOXRT_GSIP, dTotalPremiumXRT As Double
    Dim dTotalFirstPremWOXRT, dTotalFirstPremXRT As Double

    ''' <summary>
    ''' dSNPMaxSA and dSNPMinSA are declared as a pair of bounds, and range checks that use them
    ''' must read them in max/min order as named.
    ''' </summary>
    Dim dSNPMaxSA, dSNPMinSA As Double
    Dim PinSup_SumAssured, GSIP_SumAssured, PinSup_Premium, GSIP_Premium As Double

    ''' <summary>
    ''' Int16 limits these rider entry ages to the range -32768 to 32767; iTerm_PINSUP and
    ''' iAutomaticCoverC2_PINSUP use the same type.
    ''' </summary>
    Dim intMinRiderEntryAge, intMaxRiderEntryAge As Int16
    ''' <summary>
    ''' Despite the int prefix, intMinAP and intMaxAP are Double, so they can hold fractional
    ''' amounts.
    ''' </summary>
    Dim intMinAP, intMaxAP As Double
    Dim dMinADBRSA, dMaxADBRSA, dMinABRSA, dMaxABRSA, dMinCIRSA, dMaxCIRSA As Double

    Dim objDB As DBSQL
    ''' <summary>
    ''' Each of the three SQL string arrays is Nothing until it is sized, so indexing one before
    ''' allocation fails.
    ''' </summary>
    Dim strSQL(), strInsertDataSQL(), strDeleteExitingData() As String
    Dim sName_GSIP As String

    Dim sProductCode As String
    Dim iIterations_GSIP, iage_GSIP, iGender_GSIP, iTerm_GSIP, iPPT_GSIP, iTermStart_GSIP, iTermEnd_GSIP, iStaffDiscount_GSIP As Integer
    Dim dFactor_GSIP, dFactorPre_GSIP, dCharges, dSpart, dAnnualpre_GSIP As Double
    Dim dGACalc_GSIP, dGACalc_GSIP6, dGACalcPre_GSIP, dAccumGA_GSIP, dAnnualGAEstimatedBonus_GSIP, dAnnualGAEstimatedBonus_GSIP6 As Double
    Dim dAccumGAEstimatedBonus_GSIP, dAccumGAEstimatedBonus_GSIP6, dEstimatedDeathBenefit_GSIP, dEstimatedDeathBenefit_GSIP6 As Double
    Dim dEstimatedMaturityBenefit_GSIP, dEstimatedMaturityBenefit_GSIP6, dSVFactor_GSIP, dPaidUpValueOfPolicy_GSIP, dSurrenderValueOfPolicy_GSIP, dSurrenderValueOfPolicy_GSIP6 As Double
    Dim dEstimatedLoanAvailable_GSIP, dEstimatedLoanAvailable_GSIP6, dGAFactor_GSIP, dLoanFactor_GSIP, dSpeSVFactor_GSIP As Double
    Dim dADBRSA_GSIP, dCIRSA_GSIP, dABRSA_GSIP As Double
    Dim dWOPR_GSIP As Double
    Dim dBasePre_GSIP, dADBRPre_GSIP, dCIRPre_GSIP, dABRPre_GSIP, dAccumGAEstimatedBonusPre_GSIP As Double
    Dim dGuaranteedSA_GSIP, dEstimatedAccumBonus_GSIP, dEstimatedAnnualAccumBonus_GSIP As Double
    Dim dEstimatedTotalVestingAmt_GSIP1, dEstimatedTotalVestingAmt_GSIP2, dAnnuity_GSIP1, dAnnuity_GSIP2 As Double
    Dim dDeathBenefit_GSIP, dPremiumAmount_GSIP, dInitialDeathBenefit_GSIP, dInitialPremiumAmount_GSIP As Double

    Dim iNoOfpages_GSIP, iLinesOnLastPage_GSIP As Integer
    Dim strName As String
    Dim bWithDB_GSIP, bADBR_GSIP, bWOP_GSIP, bCIR_GSIP As Boolean
    Dim bIsLifeTime_GSIP As Boolean
    ''' <summary>
    ''' dEBIof10_GSIP holds Double cells while dEBIof6_GSIP holds String cells, so values moved
    ''' between the two tables need conversion.
    ''' </summary>
    Dim dEBIof10_GSIP(,) As Double
    Dim dEBIof6_GSIP(,) As String
    Dim dIRR10_GSIP(), dIRR6_GSIP() As Double
    Dim dTempEBI_GSIP(,) As Double
    Dim dAnnuEBI10_GSIP, dAnnuEBI6_GSIP As Double
    Dim iRepricingYears_GSIP, iPensionMode_GSIP As Integer
    Dim iPensionType_GSIP, iSpouseAge_GSIP As Integer
    Dim sAnnuOpt1_GSIP, sFreqPen_GSIP, sResAnnu_GSIP, sPensionPer_GSIP, sAnnuOpt2_GSIP As String

    Dim dTotalPremiumAndTopup_GSIP As Double
    Dim dTotalChargesForSumm_GSIP As Double
    Dim sPolicyType_GSIP, sPensionMode_GSIP, sRepricing_GSIP, sGender_GSIP As String
    ''' <summary>
    ''' Because these fields are typed As Object, any member call on them is late-bound, which VB
    ''' permits only with Option Strict Off.
    ''' </summary>
    Public oParamForEBI_GSIP As Object
    Dim oSnPR_GSIP As Object 'for Sapna Rider
    Dim iPremFrequency_GSIP As Integer
    Dim dGASurrenderValueOfPolicy_GSIP As Double
    Dim dAnnualPremium_GSIP As Double
    Dim dYield10, dYield6 As Double
    Dim strSalesChannel As String                                   'Sales channel retrieved from UL
    Dim dPremInstallment, dTotFirstPrem As Double
    Dim EBIAnnualPremium As Double
    Dim iTerm_PINSUP, iAutomaticCoverC2_PINSUP As Int16
    ''' <summary>
    ''' strResponse, strResponseIllustration and Fund_allocation are Private, unlike the Dim buffers
    ''' above only in being explicitly marked; all start as Nothing.
    ''' </summary>
    Private strResponse As System.Text.StringBuilder
    Private strResponseIllustration As System.Text.StringBuilder
    Private Fund_allocation As System.Text.StringBuilder
    Dim WB_Max_Income, WB_Min_Income, WB_Max_Income_factor, WB_Min_Income_factor As Double

    ''' <summary>
    ''' WithEvents lets Handles clauses attach to these controls; assigning a different control to
    ''' one of these fields moves its handlers to the new instance.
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
    'Added for UAR for GSIP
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
    ''' <summary>
    ''' txtLAMICRCode, like the other WithEvents controls here, is Nothing until it is created and
    ''' assigned, so any handler or code touching it must run after that assignment.
    ''' </summary>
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
