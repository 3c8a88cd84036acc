' Holds the class-level state of GrandParentGiftingSolutionModerate, a partial class derived from
' Product, and declares no methods of its own. The fields fall into groups: applicant and premium
' inputs, per-product premium, tax and sum-assured figures, rider limits, GSIP results with
' parallel 6 and 10 variants, PinSup values, EBI output arrays, and Windows Forms controls. Every
' declaration is an instance field, so all parts of the partial class read and write one shared
' set of values per object. Numeric fields start at 0, Booleans at False, and strings, arrays and
' object references at Nothing until something assigns them.
Imports System.Data.SqlClient
Imports System.Text
Imports LAProducts.VBCommonFunctions

Partial Public Class GrandParentGiftingSolutionModerate

    Inherits Product

#Region "Cls Level Variable Declaration"

#Region "Dim Strings For Applicant Info, Baseuser inputs, premium payment details, Annuity/annuity Inputs"

    ''' <summary>
    ''' A class-level Dim makes these Private fields. Each value carries the suffix 6 or 10,
    ''' matching the 6 and 10 variants of the GSIP result fields further down.
    ''' </summary>
    Dim PurchasePrice6 As Double
    Dim PurchasePrice10 As Double
    Dim Annualincome6 As Double
    Dim AnnualIncome10 As Double

#End Region

#Region "Common Declaration"

    ''' <summary>
    ''' GSIP_term, iTerm_GSIP, iTerm_WB and iTerm are separate fields, so a value written to one is
    ''' not seen through the others.
    ''' </summary>
    Private GSIP_term As Integer ' GSIP term
    Private pdfFilePath As String
    Private Prem_factor As Double
    ''' <summary>
    ''' Declared without bounds, so the array is Nothing until it is assigned or ReDim'd, and
    ''' reading its Length before then throws NullReferenceException.
    ''' </summary>
    Private EbiOutputGSIP() As TraditionalOutputParameters
    Private ppt As Integer
    Private intMinSa As Integer
    Private iTerm_WB As Integer
    Private intMaxAgeAtMaturity As Integer
    ''' <summary>
    ''' This is a Long, while iSpouseAge_GSIP, iMinSpouseAge and iMaxSpouseAge are Integer.
    ''' Comparisons widen the Integer side, but copying this value into one of those fields is a
    ''' narrowing conversion.
    ''' </summary>
    Private intSpouseAge As Long
    ''' <summary>
    ''' There are thirteen Fund fields plus eight Fund*_2 fields, and the second set is declared
    ''' with Fund8_2 first, which does not affect behavior. All start as Nothing: concatenating with
    ''' &amp; treats Nothing as an empty string, but calling a member such as Length on it throws.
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
    Private Fund8_2 As String
    Private Fund1_2 As String
    Private Fund2_2 As String
    Private Fund3_2 As String
    Private Fund4_2 As String
    Private Fund5_2 As String
    Private Fund6_2 As String
    Private Fund7_2 As String
    ''' <summary>
    ''' These percentages are whole numbers, so assigning 12.5 from a Double stores 12 because VB
    ''' rounds half to even.
    ''' </summary>
    Private IncomeFundPer As Integer
    Private MoneyMarketPer As Integer
#End Region

#Region "Product Specific Declaration"
    ''' <summary>
    ''' The input is a single TradInputParameter, while the matching ebiOutputUlip result is an
    ''' array of TraditionalOutputParameters.
    ''' </summary>
    Private ebiInputUlip As TradInputParameter
    Private strModeOfPayment As String
    ''' <summary>
    ''' These fields form two parallel sets, Product1 and Product2, each with premium, annual
    ''' premium, term, PPT, service tax, education cess, total tax, total premium and sum assured.
    ''' Term and PPT are Double here, but Integer in iTerm and iPPT.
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
    ''' The element type is EBIOutputParameters, unlike the TraditionalOutputParameters arrays, so
    ''' the two kinds of array cannot be assigned to each other.
    ''' </summary>
    Private Output() As EBIOutputParameters
    ''' <summary>
    ''' Public and typed Object, so calling members on it needs either late binding or a cast to a
    ''' concrete type.
    ''' </summary>
    Public objFrmProduct As Object
    Private blnShowDeleteButton As Boolean
    Private objParameterToRead As EBIParameters
    ''' <summary>
    ''' Starts as False on every new instance.
    ''' </summary>
    Private LoadComplete As Boolean


    ''' <summary>
    ''' These rider premium fields sit next to their Min/Max sum-assured limits further down, and
    ''' all of them start at 0.
    ''' </summary>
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
    ''' <summary>
    ''' Unlike its Double neighbours, this is an Object, so a stored number is boxed and needs a
    ''' conversion such as CDbl before Double arithmetic.
    ''' </summary>
    Private dTotalFirstPremium As Object
    Private dPremiumArrear As Double
    Private dSTEduCessArrear As Double
    Private dInterestAmount As Double
    Private dTotalPremiumWOXRT As Double 'Premum amount without Extra rating. Includes Major product with riders
    Private dTotalPremiumWOXRT_GSIP As Double
    Private dTotalPremiumXRT As Double 'Total premium including extra rating
    Private dTotalFirstPremWOXRT As Double 'Total first premum amount without Extra rating. Includes Major product with riders
    Private dTotalFirstPremXRT As Double 'Total first premium amount including extra rating
    ''' <summary>
    ''' Each Min/Max pair starts at 0 and 0, so a check of the form Min &lt;= x &lt;= Max made
    ''' before assignment passes 0 and fails any positive amount, for example 50000.
    ''' </summary>
    Private dSNPMaxSA As Double
    Private dSNPMinSA As Double
    Private PinSup_SumAssured As Double
    Private GSIP_SumAssured As Double
    Private PinSup_Premium As Double
    Private GSIP_Premium As Double
    ''' <summary>
    ''' Despite the int prefix, the entry ages are Short (range -32768 to 32767) and intMinAP and
    ''' intMaxAP are Double.
    ''' </summary>
    Private intMinRiderEntryAge As Short
    Private intMaxRiderEntryAge As Short
    Private intMinAP As Double
    Private intMaxAP As Double
    Private dMinADBRSA As Double
    Private dMaxADBRSA As Double
    Private dMinABRSA As Double
    Private dMaxABRSA As Double
    Private dMinCIRSA As Double
    Private dMaxCIRSA As Double



    'PinSup Variables
    Private ebiOutputArr1() As TraditionalOutputParameters
    ''' <summary>
    ''' ebiOutputArr1, ebiOutputUlip and ebiOutputArr share one element type but are independent
    ''' arrays, and each is Nothing until assigned.
    ''' </summary>
    Private ebiOutputUlip() As TraditionalOutputParameters
    Private ebiOutputArr() As TraditionalOutputParameters

#End Region

#Region "GSIP Variable Declaration"
    ''' <summary>
    ''' These are inputs to the GSIP calculation: name, product code, iteration count, age, gender,
    ''' term, PPT, term range and staff discount.
    ''' </summary>
    Private sName_GSIP As String
    Private sProductCode As String
    'Input parameters
    Private iIterations_GSIP As Integer
    Private iage_GSIP As Integer
    Private iGender_GSIP As Integer
    Private iTerm_GSIP As Integer
    Private iPPT_GSIP As Integer
    Private iTermStart_GSIP As Integer
    Private iTermEnd_GSIP As Integer
    Private iStaffDiscount_GSIP As Integer
    'Output parameters
    Private dFactor_GSIP As Double
    ''' <summary>
    ''' Each *_GSIP6 field below pairs with a base field of the same name, for bonus, death benefit,
    ''' maturity benefit, surrender value and loan, so the two result sets can be held side by side.
    ''' </summary>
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
    ''' With 30 rows per page, 65 rows fill 2 full pages and leave 5 lines on a third, which matches
    ''' the meaning of iNoOfpages_GSIP and iLinesOnLastPage_GSIP.
    ''' </summary>
    Private Const iRowsPerPage_GSIP As Integer = 30
    Private strName As String
    'Flags
    Private bWithDB_GSIP As Boolean
    Private bADBR_GSIP As Boolean
    Private bWOP_GSIP As Boolean
    Private bCIR_GSIP As Boolean
    Private bIsLifeTime_GSIP As Boolean

    ''' <summary>
    ''' These are rank-2 arrays declared without bounds, so they stay Nothing until ReDim'd.
    ''' dEBIof6_GSIP holds String elements while dEBIof10_GSIP holds Double, so numbers read from
    ''' the 6 table need a conversion such as CDbl("1234.5").
    ''' </summary>
    Private dEBIof10_GSIP(,) As Double
    Private dEBIof6_GSIP(,) As String
    ''' <summary>
    ''' One-dimensional counterparts of the 6 and 10 tables, also Nothing until sized.
    ''' </summary>
    Private dIRR10_GSIP() As Double
    Private dIRR6_GSIP() As Double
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
    ''' oParamForEBI_GSIP is Public and oSnPR_GSIP is Private. Both are typed Object, so access to
    ''' their members is late-bound or needs a cast.
    ''' </summary>
    Public oParamForEBI_GSIP As Object
    Private oSnPR_GSIP As Object
    Private iPremFrequency_GSIP As Integer
    Private dGASurrenderValueOfPolicy_GSIP As Double
    Private dAnnualPremium_GSIP As Double
#End Region

#Region " PinSup Variable Declaration"
    ''' <summary>
    ''' Yields for the 10 and 6 variants sit here beside PinSup premium values. iTerm_PINSUP and
    ''' iAutomaticCoverC2_PINSUP are Short, unlike the Integer term fields above.
    ''' </summary>
    Private dYield10 As Double
    Private dYield6 As Double
    Private strSalesChannel As String
    Private dPremInstallment As Double
    Private dTotFirstPrem As Double
    Private EBIAnnualPremium As Double
    Private iTerm_PINSUP As Short
    Private iAutomaticCoverC2_PINSUP As Short

#End Region

#Region "Variables for Export EBI"

#End Region

#Region "Variables for Export Combo EBI"

    ''' <summary>
    ''' A class-level Dim makes these Private Double fields that start at 0.
    ''' </summary>
    Dim WB_Max_Income As Double
    Dim WB_Min_Income As Double
    Dim WB_Max_Income_factor As Double
    Dim WB_Min_Income_factor As Double

#End Region

#End Region

#Region "Windows Form Designer generated code "
    ''' <summary>
    ''' Friend makes the controls visible across the assembly. WithEvents lets Handles clauses in
    ''' any part of the partial class attach to them, and assigning a new control to one of these
    ''' fields moves those handlers from the old control to the new one.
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
    ''' <summary>
    ''' cmbPaymentMode and cmbLAPayModeFPD are separate combo boxes, so their selections are not
    ''' linked.
    ''' </summary>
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
    ''' <summary>
    ''' RdbATPATS and RdbFundAllc pair with the panels PnlATPATS and PnlFundAllc declared around
    ''' them.
    ''' </summary>
    Friend WithEvents RdbATPATS As System.Windows.Forms.RadioButton
    Friend WithEvents RdbFundAllc As System.Windows.Forms.RadioButton
    Friend WithEvents PnlFundAllc As System.Windows.Forms.Panel
    Friend WithEvents Label14 As System.Windows.Forms.Label
    ''' <summary>
    ''' The FRD text boxes hold allocation entries as text, so their Text must be parsed before any
    ''' arithmetic, and an empty box yields an empty string.
    ''' </summary>
    Friend WithEvents txtFRDProtecter As System.Windows.Forms.TextBox
    Friend WithEvents txtFRDBalance As System.Windows.Forms.TextBox
    Friend WithEvents lblFRDPreserver As System.Windows.Forms.Label
    Friend WithEvents txtFRDGrowth As System.Windows.Forms.TextBox
    Friend WithEvents lblFRDBalanced As System.Windows.Forms.Label
    Friend WithEvents lblFRDProtecter As System.Windows.Forms.Label
    Friend WithEvents lblFRDGrowth As System.Windows.Forms.Label
    ''' <summary>
    ''' SecondPanel's controls repeat the first allocation set with a 2 suffix, such as
    ''' txtFRDGrowth2 for txtFRDGrowth.
    ''' </summary>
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
    ''' <summary>
    ''' Spouse age has a text box and also day, month and year combo boxes, declared as separate
    ''' controls.
    ''' </summary>
    Friend WithEvents txtPODSpouseAge As System.Windows.Forms.TextBox
    Friend WithEvents lblSpouseAGe As System.Windows.Forms.Label
    Friend WithEvents cmbPODSPDay As System.Windows.Forms.ComboBox
    Friend WithEvents cmbPODSPMonth As System.Windows.Forms.ComboBox
    Friend WithEvents lblPODECSCity As System.Windows.Forms.Label
    Friend WithEvents cmbPODECSCity As System.Windows.Forms.ComboBox
    ''' <summary>
    ''' cmbCashBenefitMode is the last control declared, and LabelNew follows it.
    ''' </summary>
    Friend WithEvents cmbCashBenefitMode As System.Windows.Forms.ComboBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents LabelNew As System.Windows.Forms.Label
#End Region

End Class
