' Builds the Windows Forms screen for the Future Secure product as a partial class derived from
' LAProducts.Product, declaring its controls, its disposal logic and a large set of per-form
' fields. Construction runs the base Product constructor first and then InitializeComponent, which
' creates the controls declared here. The fields hold age, term and sum-assured limits, premium
' and rider amounts, benefit illustration figures, SQL text arrays and parameter objects. Apart
' from the one constant, they are instance fields, so each new form starts with them at their type
' defaults (0, False or Nothing), and every method of the class, across all its partial files,
' reads and writes the same copies. Dispose releases the designer container before handing off to
' the base class.
Partial Public Class FutureSecure
    Inherits LAProducts.Product
    'Future Secure Product Code  E03
    Private strSalesChannel As String  ' Stores the Sales Channel value required by QRG
#Region " Windows Form Designer generated code "

    ''' <summary>
    ''' The base Product constructor must complete before InitializeComponent runs, so the designer
    ''' code builds its controls on a fully constructed base form.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Friend WithEvents lets any code in the same assembly reach these controls, and lets methods
    ''' in this class handle their events through Handles clauses.
    ''' </summary>
    Friend WithEvents GPSNP As System.Windows.Forms.GroupBox
    Friend WithEvents txtSnPPremInst As System.Windows.Forms.TextBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtTotFirstPrem As System.Windows.Forms.TextBox
    Friend WithEvents txtInterestAmt As System.Windows.Forms.TextBox
    Friend WithEvents txtSTAndEduCess As System.Windows.Forms.TextBox
    Friend WithEvents txtPremArrear As System.Windows.Forms.TextBox
    Friend WithEvents txtEduCess As System.Windows.Forms.TextBox
    Friend WithEvents txtServiceTax As System.Windows.Forms.TextBox
    Friend WithEvents txtPremInst As System.Windows.Forms.TextBox
    Friend WithEvents txtNSAP As System.Windows.Forms.TextBox
    Friend WithEvents txtCIR As System.Windows.Forms.TextBox
    Friend WithEvents txtABRRider As System.Windows.Forms.TextBox
    Friend WithEvents txtADBRRider As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents lblPODECSCity As System.Windows.Forms.Label
    Friend WithEvents cmbPODECSCity As System.Windows.Forms.ComboBox
    Friend WithEvents cmbLAPayModeFPD As System.Windows.Forms.ComboBox
    Friend WithEvents lblPayModefpd As System.Windows.Forms.Label
#Region " Dispose "
    ''' <summary>
    ''' Runs both for an explicit Dispose call (disposing True) and from finalization (disposing
    ''' False), so managed members are touched only in the first case.
    ''' </summary>
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            ' The container stays Nothing when no designer component needs it, and this check
            ' keeps that case from throwing a NullReferenceException.
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        ' The base call always runs, whatever the value of disposing, so the base form can release
        ' its own resources and window handle.
        MyBase.Dispose(disposing)
    End Sub
#End Region
#End Region
    Private blnShowDeleteButton As Boolean
    Private objParameterToRead As EBIParameters

    ''' <summary>
    ''' ReadOnly fields can be assigned only here or in a constructor, so every form of this class
    ''' keeps these two values for its lifetime.
    ''' </summary>
    Private ReadOnly strProductCode As String = "E03"
    Private ReadOnly StrProductName As String = "Future Secure"

    ''' <summary>
    ''' Declared As Object and Public, so it can hold any reference, and the compiler cannot check
    ''' which members are used on it.
    ''' </summary>
    Public objFrmProduct As Object

    ''' <summary>
    ''' Starts False for every new form, like every Boolean field here, until code sets it.
    ''' </summary>
    Private LoadComplete As Boolean

    ''' <summary>
    ''' These premium fields start at 0, so any sum of them made before they are set gives 0.
    ''' </summary>
    Private dFSPremDouble As Double
    Private dADBRPremDouble As Double
    Private dIBRPremDouble As Double
    Private dCIRPremDouble As Double

    Private iAge As Integer
    Private iTerm As Integer

    Private iMinVestingAge As Integer
    Private iMaxVestingAge As Integer
    Private iMinTerm As Integer
    Private iMaxTerm As Integer
    Private iMinAge As Integer
    Private iMaxAge As Integer
    Private dFinalPremium As Double
    Private dServiceTax As Double
    Private dEduCess As Double
    Private dNSAPCharges As Double
    Private dTotalFirstPremium As Object
    Private dPremiumArrear As Double
    Private dSTEduCessArrear As Double
    Private dInterestAmount As Double


    Private dTotalPremiumWOXRT As Double
    Private dTotalPremiumXRT As Double
    Private dTotalFirstPremWOXRT As Double
    Private dTotalFirstPremXRT As Double
    Private dMaxSA As Double
    Private dMinSA As Double

    ''' <summary>
    ''' Dim at class level declares Private instance fields. Int16 holds values from -32768 to
    ''' 32767, which limits the entry ages it can store.
    ''' </summary>
    Dim intMinADBRRiderEntryAge As Int16
    Dim intMaxADBRRiderEntryAge As Int16
    Dim intMinCIBRRiderEntryAge As Int16
    Dim intMaxCIBRRiderEntryAge As Int16
    Dim intMinIBRRiderEntryAge As Int16
    Dim intMaxIBRRiderEntryAge As Int16
    Dim dMinADBRSA As Double
    Dim dMaxADBRSA As Double

    Dim dMinIBRSA As Double
    Dim dMaxIBRSA As Double

    Dim dMinCIRSA As Double
    Dim dMaxCIRSA As Double



    ''' <summary>
    ''' Declared as Double, so it can hold fractional amounts despite its prefix.
    ''' </summary>
    Dim intMinAP As Double


    'Objects
    Private objDB As New DBSQL
    ''' <summary>
    ''' VB array bounds are upper indices, so strSQL(1) holds two strings (0 and 1),
    ''' strInsertDataSQL(4) holds five and strDeleteExitingData(3) holds four. Each element starts
    ''' as Nothing.
    ''' </summary>
    Private strSQL(1) As String

    Private strInsertDataSQL(4) As String
    Private strDeleteExitingData(3) As String

    Dim sName_FS As String
    Dim sProductCode As String
    Dim iIterations_FS As Integer
    Dim iage_FS As Integer
    Dim iGender_FS As Integer
    Dim iTerm_FS As Integer
    Dim iTermStart_FS As Integer
    Dim iTermEnd_FS As Integer
    Dim iStaffDiscount_FS As Integer
    Dim dFactor_FS As Double
    Dim dFactorPre_FS As Double
    Dim dCharges As Double
    Dim dSpart As Double
    Dim dAnnualpre_FS As Double
    Dim dGACalc_FS As Double
    Dim dGACalc_FS6 As Double
    Dim dGACalcPre_FS As Double
    Dim dAccumGA_FS As Double
    Dim dAnnualGAEstimatedBonus_FS As Double
    Dim dAnnualGAEstimatedBonus_FS6 As Double
    Dim dAccumGAEstimatedBonus_FS As Double
    Dim dAccumGAEstimatedBonus_FS6 As Double
    Dim dEstimatedDeathBenefit_FS As Double
    Dim dEstimatedDeathBenefit_FS6 As Double
    Dim dEstimatedMaturityBenefit_FS As Double
    Dim dEstimatedMaturityBenefit_FS6 As Double
    Dim dSVFactor_FS As Double
    Dim dPaidUpValueOfPolicy_FS As Double
    Dim dSurrenderValueOfPolicy_FS As Double
    Dim dSurrenderValueOfPolicy_FS6 As Double
    Dim dEstimatedLoanAvailable_FS As Double
    Dim dEstimatedLoanAvailable_FS6 As Double
    Dim dGAFactor_FS As Double
    Dim dLoanFactor_FS As Double
    Dim dSpeSVFactor_FS As Double
    Dim intModalDiscount As Integer
    Dim dModalFactor As Double

    Dim dADBRSA_FS As Double
    Dim dCIRSA_FS As Double
    Dim dIBRSA_FS As Double
    Dim dWOPR_FS As Double
    Dim dBasePre_FS As Double
    Dim dADBRPre_FS As Double
    Dim dCIRPre_FS As Double
    Dim dIBRPre_FS As Double

    Dim dAccumGAEstimatedBonusPre_FS As Double
    Dim dGuaranteedSA_FS As Double
    Dim dEstimatedAccumBonus_FS As Double
    Dim dEstimatedAnnualAccumBonus_FS As Double


    Dim dEstimatedTotalVestingAmt_FS1 As Double
    Dim dEstimatedTotalVestingAmt_FS2 As Double
    Dim dAnnuity_FS1 As Double
    Dim dAnnuity_FS2 As Double
    Dim dDeathBenefit_FS As Double
    Dim dPremiumAmount_FS As Double
    Dim dInitialDeathBenefit_FS As Double
    Dim dInitialPremiumAmount_FS As Double
    Dim iNoOfpages_FS As Integer
    Dim iLinesOnLastPage_FS As Integer
    ''' <summary>
    ''' A Const is fixed when the code is built and is implicitly Shared, so all forms use 30 rows
    ''' per page and it cannot be changed at run time.
    ''' </summary>
    Const iRowsPerPage_FS As Integer = 30
    Dim strName As String
    Dim bWithDB_FS As Boolean
    Dim bADBR_FS As Boolean
    Dim bWOP_FS As Boolean
    Dim bCIR_FS As Boolean
    Dim bIsLifeTime_FS As Boolean

    ''' <summary>
    ''' These arrays are declared without bounds, so they are Nothing until sized with ReDim or
    ''' assigned. dEBIof6_FS stores strings, unlike its Double counterpart above.
    ''' </summary>
    Dim dEBIof10_FS(,) As Double
    Dim dEBIof6_FS(,) As String
    Dim dIRR10_FS() As Double
    Dim dIRR6_FS() As Double

    Dim dTempEBI_FS(,) As Double

    Dim dAnnuEBI10_FS As Double
    Dim dAnnuEBI6_FS As Double

    Dim iRepricingYears_FS As Integer

    Dim iPensionMode_FS As Integer
    Dim iPensionType_FS As Integer
    Dim iSpouseAge_FS As Integer
    Dim sAnnuOpt1_FS As String
    Dim sFreqPen_FS As String
    Dim sResAnnu_FS As String
    Dim sPensionPer_FS As String
    Dim sAnnuOpt2_FS As String

    Dim dTotalPremiumAndTopup_FS As Double
    Dim dTotalChargesForSumm_FS As Double

    Dim sPolicyType_FS As String
    Dim sPensionMode_FS As String
    Dim sRepricing_FS As String
    Dim sGender_FS As String

    ''' <summary>
    ''' Public and typed As Object, so other code can assign any parameter object here, and a type
    ''' mismatch shows up only when the value is used.
    ''' </summary>
    Public oParamForEBI_FS As Object
    Private oFS_FS As Object

    Private iPremFrequency_FS As Integer
    ''' <summary>
    ''' Created with New at field initialization, so every form gets its own instance before its
    ''' constructor body runs.
    ''' </summary>
    Private EbiInput As New EBIInputParameters

    ''' <summary>
    ''' Unlike the Friend controls, these are Private, so only this class can reach them, though
    ''' Handles clauses in it can still bind their events.
    ''' </summary>
    Private WithEvents cmbPODPCYear As System.Windows.Forms.ComboBox
    Private WithEvents cmbPODPCMonth As System.Windows.Forms.ComboBox
    Private WithEvents cmbPODPCDay As System.Windows.Forms.ComboBox
    Private WithEvents txtPODSumAssured As System.Windows.Forms.TextBox
    Private WithEvents lblPODPolicyDate As System.Windows.Forms.Label
    Private WithEvents lblPODSumAssured As System.Windows.Forms.Label

    Private WithEvents cmbPODTermofIllustration As System.Windows.Forms.ComboBox
    Private WithEvents cmbPODPaymentMode As System.Windows.Forms.ComboBox
    Private WithEvents lblPODTermofIllustration As System.Windows.Forms.Label
    Private WithEvents lblPODPaymentMode As System.Windows.Forms.Label
    Friend WithEvents txtFRDRiderSumAssured3 As System.Windows.Forms.TextBox
    Friend WithEvents txtFRDRiderSumAssured2 As System.Windows.Forms.TextBox
    Friend WithEvents txtFRDRiderSumAssured1 As System.Windows.Forms.TextBox
    Friend WithEvents lblFRDinfo1 As System.Windows.Forms.Label
    Friend WithEvents btnGenerateEBI As System.Windows.Forms.Button
    Friend WithEvents btnGenerateQPE As System.Windows.Forms.Button
    Friend WithEvents lblPODInfoMain As System.Windows.Forms.Label
    Friend WithEvents lblInfo As System.Windows.Forms.Label
    Friend WithEvents cmbSalesChannel As System.Windows.Forms.ComboBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents ChkPan As System.Windows.Forms.CheckBox
    Friend WithEvents ChkNRI As System.Windows.Forms.CheckBox
    Friend WithEvents chkFrm60 As System.Windows.Forms.CheckBox  'To capture Form 60 related information
End Class
