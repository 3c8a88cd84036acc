' Holds the working state of the installment savings product, a class derived from Product: text
' builders for report and illustration output, premium, tax and sum-assured figures for two
' component products, age, term and amount limits, a large block of GSIP calculation variables,
' and the WinForms controls of its entry screen. Option Strict Off allows implicit narrowing
' conversions and late-bound calls on the fields typed As Object, so type mistakes there show up
' only at run time. Option Explicit On still requires every variable to be declared. Fields start
' at their type defaults (0, False or Nothing) unless declared As New or given an initializer.
Option Strict Off
Option Explicit On

Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports System.IO.StringWriter
Imports iTextSharp.text
Imports iTextSharp.text.pdf
Imports SELVAVAN.clsEBIOutPut
Partial Public Class InstallmentBasedSolution
    Inherits Product


#Region "Local Variables"

#Region "Link SC31A"
    ''' <summary>
    ''' None of these StringBuilder fields is created here, so each is Nothing until a New is
    ''' assigned, and calling Append on one before that throws a NullReferenceException.
    ''' </summary>
    Private EBIResponse As Text.StringBuilder
    Private ComboInvesmentReturn As Text.StringBuilder
    Private Illustration1 As Text.StringBuilder
    Private Illustration2 As Text.StringBuilder
    Private AnnutyGSIP As Text.StringBuilder
    Private AnnutyPinsup As Text.StringBuilder
    Private PremiumSummery As Text.StringBuilder
    ''' <summary>
    ''' These Doubles start at 0, so any reader that runs before they are assigned gets 0 rather
    ''' than an error.
    ''' </summary>
    Private PurchasePrice6 As Double
    Private PurchasePrice10 As Double
    Private Annualincome6 As Double
    Private AnnualIncome10 As Double
    Private GSIP_term As Integer
    Private pdfFilePath As String
#End Region
    Private Prem_factor As Double
   
    ''' <summary>
    ''' Array fields declared with () stay Nothing until ReDim or an array assignment; indexing them
    ''' earlier throws a NullReferenceException.
    ''' </summary>
    Private EbiOutputGSIP() As TraditionalOutputParameters
    Private EbiInput_PinSup As EBIInputParameters
    ''' <summary>
    ''' Declared As New, so this input object exists from construction, unlike EbiInput_PinSup
    ''' above, which is Nothing until assigned.
    ''' </summary>
    Private EbiInput As New TradInputParameter
    ''' <summary>
    ''' Public, so code outside the class can read and overwrite the sum assured directly.
    ''' </summary>
    Public dSumAssured As Double
    ''' <summary>
    ''' Starts at 0 with each new instance; nothing here resets it later.
    ''' </summary>
    Private loadCounter As Integer
    Private ppt As Integer
    Private intMinSa As Integer
    Private iPremMultiplyFactor As Integer
    Private intAPMultiplier As Integer
    ''' <summary>
    ''' Holds the term for the wealth builder plan as a whole number of years, separate from iTerm
    ''' and iTerm_GSIP.
    ''' </summary>
    Private iTerm_WB As Integer 'Term for Wealth builder plan.
    Private intMaxAgeAtMaturity As Integer
    ''' <summary>
    ''' Declared Long, whereas iSpouseAge_GSIP is Integer; assigning this to that field narrows
    ''' implicitly under Option Strict Off and overflows past Integer range.
    ''' </summary>
    Private intSpouseAge As Long

    ''' <summary>
    ''' Thirteen separate string fields rather than an array, so each fund has to be read or written
    ''' by its own name.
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
    ''' Eight second-set fund strings; Fund8_2 is declared first, which changes nothing, since
    ''' declaration order does not affect behaviour.
    ''' </summary>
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
    ''' Starts as "AT" but is not ReadOnly, so it can be reassigned, unlike StrProductName below.
    ''' </summary>
    Private strProductCode As String = "AT"
    Private strProduct1Code As String
    Private strProduct2Code As String
    ''' <summary>
    ''' ReadOnly with an initializer, so only a constructor can replace this name; elsewhere it is
    ''' fixed.
    ''' </summary>
    Private ReadOnly StrProductName As String = "Installment Based Savings Solution"
    ''' <summary>
    ''' ReadOnly without an initializer: only a constructor of this class can set these, and if none
    ''' does they stay Nothing for the object's lifetime.
    ''' </summary>
    Private ReadOnly strComboProductName1 As String
    Private ReadOnly strComboProductName2 As String

    ''' <summary>
    ''' Created at construction like EbiInput; ebiOutput next to it is Nothing until assigned.
    ''' </summary>
    Private ebiInput4 As New TradInputParameter
    Private ebiOutput As TraditionalOutputParameters

    ''' <summary>
    ''' Unlike ebiInputUlip below, this is not created with New, so it is Nothing until assigned.
    ''' </summary>
    Private ebiInputIA As TradInputParameter
    Private ebiInputUlip As New TradInputParameter

    Private strModeOfPayment As String
    Private dblProduct1Premium As Double
    Private dblProduct2Premium As Double

    Private dblProduct1AnnualPremium As Double
    Private dblProduct2AnnualPremium As Double

    Private saMult As Integer
    ''' <summary>
    ''' In VB.NET a single As clause types every name in the list, so both term fields and both PPT
    ''' fields below are Double.
    ''' </summary>
    Private dblProduct1Term, dblProduct2Term As Double
    Private dblProduct1PPT, dblProduct2PPT As Double

    ''' <summary>
    ''' Per-product tax pieces are held side by side: service tax, education cess, their total, then
    ''' the total premium, each with a 1 and a 2 variant.
    ''' </summary>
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
    ''' Nothing until an array is assigned.
    ''' </summary>
    Private Output() As EBIOutputParameters
    ''' <summary>
    ''' Public and typed As Object, so every member access on it is late-bound and fails only at run
    ''' time if the member is missing.
    ''' </summary>
    Public objFrmProduct As Object
    ''' <summary>
    ''' False by default.
    ''' </summary>
    Private blnShowDeleteButton As Boolean

    Private objParameterToRead As EBIParameters
    ''' <summary>
    ''' False until set.
    ''' </summary>
    Private LoadComplete As Boolean
    'Declarations for ADB rider threats
    Dim dSNPPremDouble, dADBRPremDouble, dABRPremDouble, dCIRPremDouble As Double

    Private dStaffDiscount As Double

    ''' <summary>
    ''' Age, term and premium-paying term as whole years.
    ''' </summary>
    Private iAge As Integer
    Private iTerm As Integer
    Private iPPT As Integer

    ''' <summary>
    ''' Limits come in min/max pairs for vesting age, term, entry age and spouse age, all Integer
    ''' and all 0 until set.
    ''' </summary>
    Private iMinVestingAge As Integer
    Private iMaxVestingAge As Integer

    Private iMinTerm As Integer
    Private iMaxTerm As Integer

    Private iMinAge As Integer
    Private iMaxAge As Integer

    Private iMinSpouseAge As Integer
    Private iMaxSpouseAge As Integer

    Private dFinalPremium As Double 'Premium to be used for calculation pupose and displayed on screen
    Private dServiceTax As Double 'first year service tax
    Private dEduCess As Double 'First year edu cess
    Private dNSAPCharges As Double

    ''' <summary>
    ''' Typed As Object while the neighbouring premium fields are Double, so arithmetic on it is
    ''' resolved at run time under Option Strict Off.
    ''' </summary>
    Private dTotalFirstPremium As Object
    'For holding the Service tax arrears and EduCess arrears
    Private dPremiumArrear As Double 'holds the Premium arrears
    ''' <summary>
    ''' Arrear tax and the interest amount sit beside dPremiumArrear as separate Doubles.
    ''' </summary>
    Private dSTEduCessArrear As Double
    Private dInterestAmount As Double
    Private dTotalPremiumWOXRT As Double 'Premium amount for WOP calculations w/o rider/arrear/edu cess applied
    Private dTotalPremiumWOXRT_GSIP As Double 'Premium amount for WOP calculations w/o rider/arrear/edu cess applied
    Private dTotalPremiumXRT As Double 'Total for first year premium = premium + rider premium +service tax+edu cess+arrear amount
    Private dTotalFirstPremWOXRT As Double 'Premium amount for WOP calculations w/o rider/arrear/edu cess applied
    Private dTotalFirstPremXRT As Double 'Total for first year premium = premium + rider premium +service tax+edu cess+arrear amount

    'This is not necessary only for premium worksheet prints this
    Private dSNPMaxSA As Double
    Private dSNPMinSA As Double
    Private PinSup_SumAssured As Double 'For Pinsup SA
    Private GSIP_SumAssured As Double
    Private PinSup_Premium As Double 'for Pinsup premium
    Private GSIP_Premium As Double

    ''' <summary>
    ''' Short limits hold values from -32768 to 32767; assigning a larger Integer overflows at run
    ''' time.
    ''' </summary>
    Private intMinRiderEntryAge As Short
    Private intMaxRiderEntryAge As Short

    ''' <summary>
    ''' Declared Double despite the int prefix, so fractional premium limits are kept.
    ''' </summary>
    Private intMinAP As Double
    Private intMaxAP As Double
    ''' <summary>
    ''' Min/max sum-assured bounds for the ADBR, ABR and CIR riders, each pair 0 until set.
    ''' </summary>
    Private dMinADBRSA As Double
    Private dMaxADBRSA As Double
    Private dMinABRSA As Double
    Private dMaxABRSA As Double
    Private dMinCIRSA As Double
    Private dMaxCIRSA As Double
    ''' <summary>
    ''' Dim at class level makes this Private; it is Nothing until a DBSQL instance is assigned.
    ''' </summary>
    Dim objDB As DBSQL
    ''' <summary>
    ''' All three names are String arrays because the trailing As String applies to the whole list;
    ''' each is Nothing until ReDim.
    ''' </summary>
    Private strSQL(), strInsertDataSQL(), strDeleteExitingData() As String

    'Weal builder variables
    'declarations for GSIP Changes
    Private sName_GSIP As String
    ''' <summary>
    ''' The fields from here through dYield6 share a _GSIP or GSIP-related naming scheme; several
    ''' come in pairs suffixed 6 and 10, or 1 and 2, holding parallel figures.
    ''' </summary>
    Private sProductCode As String
    Private iIterations_GSIP As Integer
    Private iage_GSIP As Integer
    Private iGender_GSIP As Integer
    Private iTerm_GSIP As Integer
    Private iPPT_GSIP As Integer
    Private iTermStart_GSIP As Integer
    Private iTermEnd_GSIP As Integer
    Private iStaffDiscount_GSIP As Integer
    ''' <summary>
    ''' Factor, charge and premium values for the GSIP calculation; all are Double and 0 until
    ''' assigned.
    ''' </summary>
    Private dFactor_GSIP As Double
    Private dFactorPre_GSIP As Double
    Private dCharges As Double
    Private dSpart As Double
    Private dAnnualpre_GSIP As Double
    Private dGACalc_GSIP As Double
    Private dGACalc_GSIP6 As Double
    Private dGACalcPre_GSIP As Double
    Private dAccumGA_GSIP As Double
    Private dAnnualGAEstimatedBonus_GSIP As Double
    Private dAnnualGAEstimatedBonus_GSIP6 As Double
    Private dAccumGAEstimatedBonus_GSIP As Double
    Private dAccumGAEstimatedBonus_GSIP6 As Double
    Private dEstimatedDeathBenefit_GSIP As Double
    Private dEstimatedDeathBenefit_GSIP6 As Double
    Private dEstimatedMaturityBenefit_GSIP As Double
    Private dEstimatedMaturityBenefit_GSIP6 As Double
    Private dSVFactor_GSIP As Double
    Private dPaidUpValueOfPolicy_GSIP As Double
    Private dSurrenderValueOfPolicy_GSIP As Double
    Private dSurrenderValueOfPolicy_GSIP6 As Double
    Private dEstimatedLoanAvailable_GSIP As Double
    Private dEstimatedLoanAvailable_GSIP6 As Double
    Private dGAFactor_GSIP As Double
    Private dLoanFactor_GSIP As Double
    Private dSpeSVFactor_GSIP As Double
    Private dADBRSA_GSIP As Double
    Private dCIRSA_GSIP As Double
    Private dABRSA_GSIP As Double
    Private dWOPR_GSIP As Double
    Private dBasePre_GSIP As Double
    Private dADBRPre_GSIP As Double
    Private dCIRPre_GSIP As Double
    Private dABRPre_GSIP As Double
    Private dAccumGAEstimatedBonusPre_GSIP As Double
    Private dGuaranteedSA_GSIP As Double
    Private dEstimatedAccumBonus_GSIP As Double
    Private dEstimatedAnnualAccumBonus_GSIP As Double
    Private dEstimatedTotalVestingAmt_GSIP1 As Double
    Private dEstimatedTotalVestingAmt_GSIP2 As Double
    Private dAnnuity_GSIP1 As Double
    Private dAnnuity_GSIP2 As Double
    Private dDeathBenefit_GSIP As Double
    Private dPremiumAmount_GSIP As Double
    Private dInitialDeathBenefit_GSIP As Double
    Private dInitialPremiumAmount_GSIP As Double
    Private iNoOfpages_GSIP As Integer
    Private iLinesOnLastPage_GSIP As Integer
    ''' <summary>
    ''' A compile-time constant of 30 rows; as a Const it cannot be changed at run time, unlike the
    ''' page and last-page counters declared beside it.
    ''' </summary>
    Private Const iRowsPerPage_GSIP As Integer = 30
    Private strName As String
    ''' <summary>
    ''' Flags for the GSIP options, all False until set.
    ''' </summary>
    Private bWithDB_GSIP As Boolean
    Private bADBR_GSIP As Boolean
    Private bWOP_GSIP As Boolean
    Private bCIR_GSIP As Boolean
    Private bIsLifeTime_GSIP As Boolean
    ''' <summary>
    ''' dEBIof10_GSIP is a two-dimensional Double array while dEBIof6_GSIP below is a
    ''' two-dimensional String array, so numbers stored in the latter are converted implicitly to
    ''' text under Option Strict Off.
    ''' </summary>
    Private dEBIof10_GSIP(,) As Double
    Private dEBIof6_GSIP(,) As String
    ''' <summary>
    ''' One-dimensional arrays that are Nothing until allocated.
    ''' </summary>
    Private dIRR10_GSIP() As Double
    Private dIRR6_GSIP() As Double
    ''' <summary>
    ''' A second two-dimensional Double array, also Nothing until allocated.
    ''' </summary>
    Private dTempEBI_GSIP(,) As Double
    Private dAnnuEBI10_GSIP As Double
    Private dAnnuEBI6_GSIP As Double
    Private iRepricingYears_GSIP As Integer
    Private iPensionMode_GSIP As Integer
    Private iPensionType_GSIP As Integer
    Private iSpouseAge_GSIP As Integer
    Private sAnnuOpt1_GSIP As String
    Private sFreqPen_GSIP As String
    Private sResAnnu_GSIP As String
    Private sPensionPer_GSIP As String
    Private sAnnuOpt2_GSIP As String
    Private dTotalPremiumAndTopup_GSIP As Double
    Private dTotalChargesForSumm_GSIP As Double
    Private sPolicyType_GSIP As String
    Private sPensionMode_GSIP As String
    Private sRepricing_GSIP As String
    Private sGender_GSIP As String
    ''' <summary>
    ''' Public and As Object, so outside code can replace it and calls on it are late-bound;
    ''' oSnPR_GSIP below is the same type but Private.
    ''' </summary>
    Public oParamForEBI_GSIP As Object
    Private oSnPR_GSIP As Object
    Private iPremFrequency_GSIP As Integer
    Private dGASurrenderValueOfPolicy_GSIP As Double
    Private dAnnualPremium_GSIP As Double
    ''' <summary>
    ''' Two yield figures as Doubles, in the same 10/6 pairing as the GSIP arrays.
    ''' </summary>
    Private dYield10 As Double
    Private dYield6 As Double

    'EBI Amount calculation
    Private strSalesChannel As String
    ''' <summary>
    ''' Installment premium and total first premium kept as Doubles alongside the sales channel
    ''' string.
    ''' </summary>
    Private dPremInstallment As Double
    Private dTotFirstPrem As Double
    'force sale add,EBI amt generated based on annual installment premium
    Private EBIAnnualPremium As Double
    ''' <summary>
    ''' Short, limited to -32768..32767, like the automatic cover field below.
    ''' </summary>
    Private iTerm_PINSUP As Short
    Private iAutomaticCoverC2_PINSUP As Short

    'for compalsary pdf generate in ebi amt
    Private strResponse As System.Text.StringBuilder
    ''' <summary>
    ''' A second pair of StringBuilders, Nothing until created, like the Link SC31A group.
    ''' </summary>
    Private strResponseIllustration As System.Text.StringBuilder
    Private Fund_allocation As System.Text.StringBuilder
    'Max income for WB
    Private WB_Max_Income As Double
    ''' <summary>
    ''' Income bounds and their factors, all Double and 0 until set.
    ''' </summary>
    Private WB_Min_Income As Double
    Private WB_Max_Income_factor As Double
    Private WB_Min_Income_factor As Double
#End Region

    ''' <summary>
    ''' Friend WithEvents controls can be reached from anywhere in this assembly, and any Handles
    ''' clause naming one of them follows the field: assigning a new control to it detaches handlers
    ''' from the old control and attaches them to the new one.
    ''' </summary>
    Friend WithEvents ChkNRI As System.Windows.Forms.CheckBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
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
    ''' Setting this field to Nothing would detach any handlers tied to it through Handles.
    ''' </summary>
    Friend WithEvents btnGenerateEBI As System.Windows.Forms.Button
    Friend WithEvents cmbSalesChannel As System.Windows.Forms.ComboBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtAnnualPremium As System.Windows.Forms.TextBox
    ''' <summary>
    ''' Panel and radio-button fields, declared WithEvents like the other controls.
    ''' </summary>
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
    ''' <summary>
    ''' Fund-allocation text boxes come in two sets, the second suffixed 2, each matched by a label
    ''' field.
    ''' </summary>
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
    ''' <summary>
    ''' Declared far from lblLAMICRCode; declaration order in the class does not affect behaviour.
    ''' </summary>
    Friend WithEvents txtLAMICRCode As System.Windows.Forms.TextBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    ''' <summary>
    ''' Spouse date-of-birth inputs are three separate combo boxes for year, day and month, plus a
    ''' text box for spouse age.
    ''' </summary>
    Friend WithEvents cmbPODSPYear As System.Windows.Forms.ComboBox
    Friend WithEvents lblPODSpouseDataofBirth As System.Windows.Forms.Label
    Friend WithEvents txtPODSpouseAge As System.Windows.Forms.TextBox
    Friend WithEvents lblSpouseAGe As System.Windows.Forms.Label
    Friend WithEvents cmbPODSPDay As System.Windows.Forms.ComboBox
    Friend WithEvents cmbPODSPMonth As System.Windows.Forms.ComboBox
    Friend WithEvents lblPODECSCity As System.Windows.Forms.Label
    Friend WithEvents cmbPODECSCity As System.Windows.Forms.ComboBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    ''' <summary>
    ''' Term is chosen from a combo box while the premium-paying term is a free text box, so any
    ''' text in txtPPT has to be parsed before use.
    ''' </summary>
    Friend WithEvents cmbPolicyTerm As System.Windows.Forms.ComboBox
    Friend WithEvents txtPPT As System.Windows.Forms.TextBox
    Friend WithEvents txtModalPremium As System.Windows.Forms.TextBox
    ''' <summary>
    ''' Both a modal premium text box and a premium amount combo box are declared.
    ''' </summary>
    Friend WithEvents cmbPremiumAmount As System.Windows.Forms.ComboBox
    Friend WithEvents Label4 As System.Windows.Forms.Label


End Class
