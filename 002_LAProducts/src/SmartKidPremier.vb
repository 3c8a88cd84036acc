' Declares the state of a product screen derived from Product: designer-managed controls for
' policy, payment, spouse, rider and customer-flag input; a fixed product code and name; age, term
' and sum limits; illustration working values; and database helpers. Option Strict Off lets
' members typed as Object be called late-bound, with calls resolved at run time. Field
' initializers run right after the base constructor and before InitializeComponent, so the
' database helper, the rider charge and the rider-validity flag already hold values when controls
' are created. Dispose releases the component container only on an explicit dispose, then hands
' off to Product.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Partial Public Class SmartKidPremier
    Inherits Product

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        ' disposing is False when the call comes from a finalizer, and managed objects such as the
        ' container must not be touched then, so only the explicit path releases them.
        If disposing Then
            ' components stays Nothing when no designer component was registered, and the check
            ' avoids calling Dispose on Nothing.
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        ' Runs on both paths so that Product and the form machinery release their own resources
        ' whether or not disposing is set.
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets handlers attach through Handles clauses, and assigning a different control
    ''' to one of these fields moves those handlers to the new control.
    ''' </summary>
    Friend WithEvents GPSKNULRP As System.Windows.Forms.GroupBox
    Friend WithEvents lblTranch As System.Windows.Forms.Label
    Friend WithEvents cmbRGFTranch As System.Windows.Forms.ComboBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents CmbPPo As System.Windows.Forms.ComboBox
    Friend WithEvents cmbSalesChannel As System.Windows.Forms.ComboBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents cmbPortfolio As System.Windows.Forms.ComboBox
    Friend WithEvents cmbTerm As System.Windows.Forms.ComboBox
    Friend WithEvents txtFRDFlexiBal As System.Windows.Forms.TextBox
    Friend WithEvents txtFRDRICH As System.Windows.Forms.TextBox
    Friend WithEvents txtFRDMultiplier As System.Windows.Forms.TextBox
    Friend WithEvents lblFRDFlexiBal As System.Windows.Forms.Label
    Friend WithEvents lblFRDRICH As System.Windows.Forms.Label
    Friend WithEvents cmbPODECSCity As System.Windows.Forms.ComboBox
    Friend WithEvents txtPODSumAssured As System.Windows.Forms.TextBox
    Friend WithEvents txtPODAnnualPremium As System.Windows.Forms.TextBox
    Friend WithEvents cmbPODPaymentMode As System.Windows.Forms.ComboBox
    Friend WithEvents txtPODModalPremium As System.Windows.Forms.TextBox
    Friend WithEvents lblPODInfo As System.Windows.Forms.Label
    Friend WithEvents lblPODSumAssured As System.Windows.Forms.Label
    Friend WithEvents lblPODAnnualPremium As System.Windows.Forms.Label
    Friend WithEvents lblPODTermofIllustration As System.Windows.Forms.Label
    Friend WithEvents lblPODModalPremium As System.Windows.Forms.Label
    Friend WithEvents lblPODPaymentMode As System.Windows.Forms.Label
    Friend WithEvents lblPODInfoMain As System.Windows.Forms.Label
    Friend WithEvents lblInfo As System.Windows.Forms.Label
    Friend WithEvents txtPODAgeofChildMaturity As System.Windows.Forms.TextBox
    Friend WithEvents lblPODAgeofChildMaturity As System.Windows.Forms.Label
    Friend WithEvents txtPODAgeofChildEntry As System.Windows.Forms.TextBox
    Friend WithEvents lblPODAgeofChildEntry As System.Windows.Forms.Label
    Friend WithEvents cmbPDAgeProof As System.Windows.Forms.ComboBox
    Friend WithEvents lblPDAgeProof As System.Windows.Forms.Label
    Friend WithEvents lblPDDOB As System.Windows.Forms.Label
    Friend WithEvents lblPDFirstName As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents ChkJointLife As System.Windows.Forms.CheckBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents txtSpousAge As System.Windows.Forms.TextBox
    Friend WithEvents txtSpouseName As System.Windows.Forms.TextBox
    Friend WithEvents cmbSpouseDay As System.Windows.Forms.ComboBox
    Friend WithEvents cmbSpouseYear As System.Windows.Forms.ComboBox
    Friend WithEvents cmbSpouseMonth As System.Windows.Forms.ComboBox
    Friend WithEvents cmbPDGender As System.Windows.Forms.ComboBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents txtFRDRiderTerm3 As System.Windows.Forms.TextBox
    Friend WithEvents txtFRDRiderSA3 As System.Windows.Forms.TextBox
    Friend WithEvents chkFRDRider3 As System.Windows.Forms.CheckBox
    Friend WithEvents txtFRDRiderPremium3 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox3 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox4 As System.Windows.Forms.TextBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents txtFRDRiderNSAGE As System.Windows.Forms.TextBox
    Friend WithEvents txtFRDRiderST As System.Windows.Forms.TextBox
    Friend WithEvents txtFRDRiderEC As System.Windows.Forms.TextBox
    Friend WithEvents txtFRDRiderTotalPremium As System.Windows.Forms.TextBox
    Friend WithEvents ChkPan As System.Windows.Forms.CheckBox
    Friend WithEvents chkFrm60 As System.Windows.Forms.CheckBox
    Friend WithEvents ChkNRI As System.Windows.Forms.CheckBox

    ''' <summary>
    ''' ReadOnly and set at declaration, so the code and the name stay fixed for the life of each
    ''' instance.
    ''' </summary>
    Private ReadOnly strProductCode As String = "U82" 'Any changes here should be reflected through out the project
    Private ReadOnly StrProductName As String = "SmartKid Premier" 'Change Class Name too - Login()

    ''' <summary>
    ''' Typed as Object, so member calls on it bind at run time under Option Strict Off and fail
    ''' only when they are executed.
    ''' </summary>
    Public objFrmProduct As Object

    Dim frmtopup_SKP As frmTopUpNew

    Dim blnShowDeleteButton As Boolean

    Private objParameterToRead As EBIParameters
    Private EbiInput As EBIInputParameters
    ''' <summary>
    ''' Boolean fields default to False, so this reads False until code sets it.
    ''' </summary>
    Private LoadComplete As Boolean

    Private intMaxAge As Integer 'Entry age of the Life Assured / Proposer
    Private intJointMaxAge As Integer
    Private intSingleMaxAge As Integer
    Private intMinAge As Integer 'Minimum entry age of the Life Assured
    Private intMinChildAge As Integer
    Private intMaxChildAge As Integer
    Private intMinMaturityAge As Integer
    Private intMaxMaturityAge As Integer
    Private intMinTerm As Integer
    Private intMaxTerm As Integer
    Private intMinRiderEntryAge As Integer
    Private intMaxRiderEntryAge As Integer
    Private intRiderExitAge As Integer
    ''' <summary>
    ''' These limits are Double despite their int prefix, so fractional values and values beyond the
    ''' Integer range fit.
    ''' </summary>
    Private intMinRiderSA As Double 'Minimum SA for a Rider
    Private intMaxRiderSA As Double 'Maximum SA for a Rider
    Private intMinSA As Double 'Minimum SA for Base product
    Private intMaxSA As Double 'Maximum SA for Base Product
    Private intMinAP As Double
    Private intMaxAP As Double
    Private intChildMinExitAge As Integer

    '============variables=====================
    Dim sName_SKP As String 'Name of the Life Assured / Proposer
    Dim sProductCode As String
    Dim sustainabilityval As Double
    ''' <summary>
    ''' Short holds -32768 to 32767, and with Option Strict Off a larger value assigned to these
    ''' fields is converted implicitly and throws OverflowException.
    ''' </summary>
    Dim iIterations_SKP As Short 'No. of Iterations
    Dim iAge_SKP As Short 'Entry Age of the Life Assured / Proposer
    Dim iTerm_SKP As Short 'Term of the Policy
    Dim iPPT_SKP As Short ' Premium Paying Term
    Dim iTermStart_SKP As Short 'Counter Variable
    Dim iTermEnd_SKP As Short 'Ending Value of the Counter Variable
    Dim dBonus_SKP As Double
    Dim dDeathBenefit_SKP As Double
    Dim dInitialDeathBenefit_SKP As Double
    Dim dPremiumAmount_SKP As Double
    Dim dInitialPremiumAmount_SKP As Double 'Annual/Lumpsum amount Selected by the user
    Dim dMaxPercent_SKP As Double 'Factor used in Implementing Max Withdrawal Option
    Dim dBalPercent_SKP As Double 'Factor used in Implementing Bal Withdrawal Option
    Dim dProPercent_SKP As Double 'Factor used in Implementing Pro Withdrawal Option
    Dim dPrePercent_SKP As Double 'Factor used in Implementing Prs Withdrawal Option
    Dim dMultPercent_SKP As Double 'Factor used in Implementing Mult request
    Dim dRichPercent_SKP As Double 'Factor used in Implementing Rich request
    Dim dFBalPercent_SKP As Double 'Factor used in Implementing Flexi Bal request
    Dim bSKULifeTime_SKP As Boolean
    'Accidental Death Benefit Rider
    Dim bADBR_SKP As Boolean
    Dim bMSAR_SKP As Boolean
    'Critical Illness Rider
    Dim bCIR_SKP As Boolean
    Dim bIBR_SKP As Boolean
    'Waiver of Premium Rider
    Dim bWOP_SKP As Boolean
    Dim dADBRSA_SKP As Double
    Dim dMSARSA_SKP As Double
    Dim dCIRSA_SKP As Double
    Dim dWOPSA_SKP As Double
    Dim dPP_SKP As Double
    Dim dIBR_SKP As Double
    Dim dWOPRTerm_SKP As Double

    ''' <summary>
    ''' Two-dimensional and unsized, so it has no storage until a ReDim gives both bounds.
    ''' </summary>
    Dim dEBIof10_SKP(,) As Double
    Dim dTempEBI_SKP(,) As Double

    ''' <summary>
    ''' Unsized until a ReDim, so reading an element before that throws.
    ''' </summary>
    Dim dIRR() As Double
    ''' <summary>
    ''' The number is an upper bound, so dYield(1) gives two elements with indices 0 and 1.
    ''' </summary>
    Dim dYield(1) As Double

    ''' <summary>
    ''' Late-bound like objFrmProduct, so a mistyped member on it is reported only at run time.
    ''' </summary>
    Dim oParamForEBI_SKP As Object

    ''' <summary>
    ''' Also Object, so its members bind at run time.
    ''' </summary>
    Dim oLFT As Object
    Dim bComplete As Boolean
    Dim dIncomeMortality As Double
    Dim dGrowthMortality As Double
    Dim dBalancedMortality As Double
    Dim dPreserverMortality As Double
    Dim dPreIncomeMortality As Double
    Dim dPreGrowthMortality As Double
    Dim dPreBalancedMortality As Double
    Dim dPrePreserverMortality As Double


    Dim dPro_withoutMortality As Double
    Dim dPre_withoutMortality As Double
    Dim dbal_withoutMortality As Double
    Dim dmax_withoutMortality As Double

    Dim dProPre_withoutMortality As Double
    Dim dPrePre_withoutMortality As Double
    Dim dbalPre_withoutMortality As Double
    Dim dmaxPre_withoutMortality As Double

    'DB Variables
    '-------------
    Dim objDB As New DBSQL

    ''' <summary>
    ''' Each number is an upper bound: sarrdbsql(1) holds two strings, strInsertDataSQL(4) holds
    ''' five and strDeleteExitingData(3) holds four. Each instance gets its own DBSQL helper from
    ''' the New clause above.
    ''' </summary>
    Dim sarrdbsql(1) As String
    Dim strInsertDataSQL(4) As String
    Dim strDeleteExitingData(3) As String

    Dim YeildFundAtEnd As Double
    Dim Fund1 As String
    Dim Fund2 As String
    Dim Fund3 As String
    Dim Fund4 As String
    Dim Fund5 As String
    Dim Fund6 As String
    Dim Fund7 As String

    'Deferred Annuity Variables
    Dim dAnnuityValue_SKP As Double
    'Yield variables
    Dim dAnnuEBI10_SKP As Double
    Dim dAnnuEBI6_SKP As Double
    Dim YieldForScene1 As Double
    Dim YieldForScene2 As Double

    ''' <summary>
    ''' An Integer, unlike the Short term and age fields, so it is not held to the Short range.
    ''' </summary>
    Dim iRepricingYears_SKP As Integer
    ''' <summary>
    ''' Two slots, indices 0 and 1.
    ''' </summary>
    Dim strSQL(1) As String
    Dim sAnnuOpt1_SKP As String

    'DB Variables Ends

    '----------------------------------------------------------
    Dim dblADBRCharge As Double = 0.9
    ''' <summary>
    ''' These ADBR and CIR sum limits are kept apart from intMinRiderSA and intMaxRiderSA, and all
    ''' of them stay 0 until code assigns them.
    ''' </summary>
    Dim dblMinRiderADBRSA As Double
    Dim dblMaxRiderADBRSA As Double

    Dim dblMinRiderCIRSA As Double
    Dim dblMaxRiderCIRSA As Double

    ''' <summary>
    ''' Starts True, so riders count as valid until code clears the flag.
    ''' </summary>
    Dim bValidRiders As Boolean = True

    ''' <summary>
    ''' A data reader reads forward only and keeps its connection busy until it is closed.
    ''' </summary>
    Dim drProduct As System.Data.OleDb.OleDbDataReader

    ''' <summary>
    ''' MyBase.New runs Product's constructor first, then the field initializers above run, and only
    ''' then does InitializeComponent build the controls.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        ' The WithEvents control fields are Nothing until this call returns, so no code may use
        ' them before it.
        Me.InitializeComponent()
    End Sub
End Class
