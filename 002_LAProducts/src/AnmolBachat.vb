' Form class for the Anmol Bachat product, built on LAProducts.Product. It holds the product's
' fields and the controls of its life-assured section, and moves what the user enters there into
' fields of the base class. Validate_LA checks the section's entries in a fixed order and stops at
' the first failure, showing a message titled with StrProductName. SetLADetails then copies the
' same entries into the inherited fields once, guarded by blnSetData. Key presses on four text
' boxes are filtered through onlynumber, and edits to the application number and clicks on the
' delete button call into ChangeInLASection and objFrmProduct.
#Region "Import NameSpace"
Imports System.Data.OleDb
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports System.Data.SqlClient
#End Region

Partial Public Class AnmolBachat
    Inherits LAProducts.Product


#Region "Global Declarations"
    ''' <summary>
    ''' StrProductName is the caption of every validation message box in Validate_LA.
    ''' </summary>
    Private strProductCode As String = "E16"
    Private StrProductName As String = "Anmol Bachat"
    Private minAnnualPremium As Double
    Private maxAnnualPremium As Double
    Private saMultFactor As Double
    Private iPremFrequency As Double
    Private dServiceTax As Double
    Private dEduCess As Double
    Private dNSAPCharges As Double
    ''' <summary>
    ''' Declared without As, so under Option Strict Off this field is typed Object rather than
    ''' Double.
    ''' </summary>
    Private dTotalFirstPremium
    Private dTotalPremiumWOXRT As Double
    Private dTotalPremiumXRT As Double
    Private dTotalFirstPremWOXRT As Double
    Private dTotalFirstPremXRT As Double

    Private dPremiumArrear As Double
    Private dSTEduCessArrear As Double
    Private dInterestAmount As Double
    Private dblMode As Double
    Private guaranteedMaturityBenefit As Double

    Private blnShowDeleteButton As Boolean
    Private objParameterToRead As EBIParameters
    Private frmtopup_PINSUP As frmTopUpNew


    Private intMaxAge As Integer
    Private intMinAge As Integer
    Private intMinAge5 As Integer
    Private intMinTerm As Integer
    Private intMaxTerm As Integer
    Private intMinAgeAtMaturity As Integer
    Private intMaxAgeAtMaturity As Integer
    Private minModalPremium As Integer
    Private maxModalPremium As Integer
    Private intMinSA As Double
    Private intMaxSA As Double
    Private intMaxAgeAtEntry As Integer
    ''EL Variables

    Private EL_PremiumAlocationCharge As Double
    Private El_PolicyAdminChargeOnePay As Double
    Private El_PolicyAdminChargeFivePay As Double
    Private EL_ReturnGaranteeCharge As Double
    Private EL_MonyMarketFundChages As Double
    ''' <summary>
    ''' A new DBSQL instance is created for each form instance when the form is constructed.
    ''' </summary>
    Private objDB As DBSQL = New DBSQL
    ''' <summary>
    ''' VB array bounds are upper indexes, so (1) gives two slots, and the arrays below with (4) and
    ''' (3) give five and four slots.
    ''' </summary>
    Private sarrdbsql(1) As String
    Private strInsertDataSQL(4) As String
    Private strDeleteExitingData(3) As String
    Private sName_P As String
    Private sProductCode As String

    Public str As String
    Public str1 As String
    Private iIterations_PINSUP As Short
    Private iage_PINSUP As Short
    Private iGender_PINSUP As Short
    Private iTerm_PINSUP As Short
    ''' <summary>
    ''' Declared without As, so this field is Object, unlike the Short fields around it.
    ''' </summary>
    Private iTermStart_PINSUP
    Private iTermEnd_PINSUP As Short
    Private sgender As String
    Private dDeathBenefit_PINSUP As Double
    Private dPremiumAmount_PINSUP As Double
    Private dInitialDeathBenefit_PINSUP As Double
    Private dInitialPremiumAmount_PINSUP As Double
    ''' <summary>
    ''' Declared without As, so this field is typed Object.
    ''' </summary>
    Private Ebi_LG
    ''' <summary>
    ''' Declared without bounds, so it stays Nothing until it is sized with ReDim or assigned an
    ''' array.
    ''' </summary>
    Private dIRR() As Double
    ''' <summary>
    ''' Has two elements, indexes 0 and 1, and so does dEstimatedFundValue_PINSUP below.
    ''' </summary>
    Private dYield(1) As Double
    Private iAutomaticCoverC1_PINSUP As Short
    Private iAutomaticCoverC2_PINSUP As Short
    Private bPINifeTime_PINSUP As Boolean
    ''' <summary>
    ''' These two-dimensional arrays have no bounds yet and are Nothing until they are sized with
    ''' ReDim.
    ''' </summary>
    Private dEBIof10_PINSUP(,) As Double
    Private dIRREBI10_PINSUP(,) As Double
    Private dIRREBI6_PINSUP(,) As Double
    Private dTempEBI_PINSUP(,) As Double
    Private dTotalAdditionCredits_PINSUP As Double
    Private dTotalPremiumAndTopup_PINSUP As Double
    Private dTotalChargesForSumm_PINSUP As Double
    Private dIRRForEBI10_PINSUP As Double
    Private dIRRForEBI6_PINSUP As Double
    Private dTotalTopup As Double
    Public bComplete As Boolean
    Public dYield10 As Double
    Public dYield6 As Double
    Public dEstimatedFundValue_PINSUP(1) As Double
    ''' <summary>
    ''' The EBI input object is created with the form, so it exists before any method uses it.
    ''' </summary>
    Private EbiInput As EBIInputParameters = New EBIInputParameters
    Private Output() As EBIOutputParameters
    Public dSumAssuredMultiple As Double = 0.0
    Public dblPolicyAdminFactor As Double
    Public dSumAssured As Double = 0.0
    Private LoadComplete As Boolean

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

    Private Fund1_2 As String
    Private Fund2_2 As String
    Private Fund3_2 As String
    Private Fund4_2 As String
    Private Fund5_2 As String
    Private Fund6_2 As String
    Private Fund7_2 As String
    Private Fund8_2 As String

    Private intMinRiderEntryAge As Double
    Private intMaxRiderEntryAge As Double
    Private intMinRiderSA As Double
    Private intMaxRiderSA As Double
    Private intRiderExitAge As Double

#End Region

#Region "W_Draws Controls"

    ''' <summary>
    ''' The SelectedIndex of each of these three combos is copied as a proof index in SetLADetails,
    ''' and Validate_LA rejects an index of -1.
    ''' </summary>
    Friend WithEvents cmbLAIncomeProof As System.Windows.Forms.ComboBox
    Friend WithEvents cmbLAIdentityProof As System.Windows.Forms.ComboBox
    Friend WithEvents cmbLAAddressProof As System.Windows.Forms.ComboBox

#End Region

    ''' <summary>
    ''' This property has no As clause, so it is typed Object, and the setter converts the assigned
    ''' value to Boolean when it stores it in blnShowDeleteButton.
    ''' </summary>
    Public Property ShowDeleteButton()
        Get
            Return blnShowDeleteButton
        End Get
        Set(ByVal value)
            blnShowDeleteButton = value
        End Set
    End Property

#Region "Common Functions"
    ''' <summary>
    ''' Copies the section's entries into inherited fields only while blnSetData is False, then sets
    ''' it, so later calls do nothing until something clears that flag.
    ''' </summary>
    Public Sub SetLADetails()
        If Not blnSetData Then
            strApplicationNumber = AppNo
            intAddressOrPhotoProof = cmbLAAddressProof.SelectedIndex
            intIdentityProof = cmbLAIdentityProof.SelectedIndex
            intIncomeProof = cmbLAIncomeProof.SelectedIndex
            blnEBIProof = IsSignedBI
            strMICRCode = MicrCode
            strPINCode = PinCode
            blnHTWT = IsHtWtSubmitted
            blnNominee = IsNomPropAppointee
            ' IIf evaluates both branches, and the Object it returns is parsed, so an empty
            ' TotalFPD gives 0 and "12500" gives 12500. Non-numeric text makes Double.Parse throw.
            dblTotalFPD = Double.Parse(IIf(Object.Equals(TotalFPD, String.Empty), 0, TotalFPD))
            blnSetData = True
        End If
    End Sub

    ''' <summary>
    ''' Passes this form's Name so objFrmProduct can find which product form is being deleted.
    ''' </summary>
    Private Sub btnDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDelete.Click
        objFrmProduct.SetControlsAfterDeleteButton(Me.Name)
    End Sub

    Private Sub txtLAApplicationNo_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtLAApplicationNo.TextChanged
        ' Every edit copies the current AppNo for the PQS report before ChangeInLASection reacts
        ' to the change.
        strApplicationNumber_ForPQSReport = AppNo
        ChangeInLASection()
    End Sub

    ''' <summary>
    ''' Checks run top to bottom and stop at the first failure. Exit Function leaves the Boolean
    ''' result at its default, False, so the caller gets False together with exactly one message.
    ''' </summary>
    Public Overrides Function Validate_LA() As Boolean
        Dim blnReturnValue As Boolean = True

        If AppNo = "" Then
            MessageBox.Show("Please Enter the Application Number", StrProductName)
            blnReturnValue = False
            Exit Function
        ElseIf AppNo.Length < 8 Or AppNo.Length > 15 Then
            MessageBox.Show("Application Form Number Should Not Be Less than 8 Digits or Greater than 15 Digits", StrProductName)
            blnReturnValue = False
            Exit Function
        ElseIf MicrCode.Trim <> "" And (MicrCode.StartsWith("0") Or MicrCode.Length <> 9) Then
            MessageBox.Show("MICR code should be of 9 characters and should not start with 0", StrProductName)
            blnReturnValue = False
            Exit Function
        ElseIf PinCode = "" Then
            MessageBox.Show("Please Enter the PinCode", StrProductName)
            blnReturnValue = False
            Exit Function
        ElseIf (PinCode.StartsWith("0") Or PinCode.Length <> 6) Then
            MessageBox.Show("Pincode should be of 6 characters and should not start with 0", StrProductName)
            blnReturnValue = False
            Exit Function
        ElseIf TotalFPD = "" Then
            MessageBox.Show("Please Enter the Collected First Premium Deposit", StrProductName)
            blnReturnValue = False
            Exit Function
        ElseIf cmbLAAddressProof.SelectedIndex = -1 Then
            MessageBox.Show("Please Select Address/Photo Proof ", StrProductName)
            blnReturnValue = False
            Exit Function
        ElseIf cmbLAIdentityProof.SelectedIndex = -1 Then
            MessageBox.Show("Please Select Identity Proof ", StrProductName)
            blnReturnValue = False
            Exit Function
        ElseIf cmbLAIncomeProof.SelectedIndex = -1 Then
            MessageBox.Show("Please Select Income Proof ", StrProductName)
            blnReturnValue = False
            Exit Function
        ElseIf cmbLAPayModeFPD.SelectedIndex = -1 Then
            MessageBox.Show("Please Select Mode of Payment FPD", StrProductName)
            blnReturnValue = False
            Exit Function
        End If
        Return blnReturnValue
    End Function

    ''' <summary>
    ''' One handler serves the first-premium, application number, MICR and PIN text boxes.
    ''' </summary>
    Private Sub txtLA_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtLACollectedFirstPremium.KeyPress, _
     txtLAApplicationNo.KeyPress, txtLAMICRCode.KeyPress, txtLAPinCode.KeyPress
        Dim intAscii As Integer
        intAscii = Asc(e.KeyChar)

        Dim blnStatus As Boolean
        blnStatus = onlynumber(intAscii)
        ' When onlynumber returns True, Handled is set and the keystroke is suppressed before it
        ' reaches the text box.
        e.Handled = blnStatus
    End Sub
#End Region

#Region "Dispose"
#Region " Windows Form Designer generated code "

    ''' <summary>
    ''' The base constructor runs first, and then InitializeComponent creates the controls.
    ''' Assigning them to the WithEvents fields attaches the Handles clauses in this class.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Owned components are released only on an explicit Dispose. The base class is always
        ' called afterwards so it can release its own resources.
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents CmbPPo As System.Windows.Forms.ComboBox
    Friend WithEvents cmbPODPaymentMode As System.Windows.Forms.ComboBox
    Friend WithEvents ChkNRI As System.Windows.Forms.CheckBox
    Friend WithEvents ChkPan As System.Windows.Forms.CheckBox
    Friend WithEvents chkFrm60 As System.Windows.Forms.CheckBox
    Friend WithEvents cmbTerm As System.Windows.Forms.ComboBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents cmbSalesChannel As System.Windows.Forms.ComboBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    ''' <summary>
    ''' Validate_LA requires a selection in this combo before the section is accepted.
    ''' </summary>
    Friend WithEvents cmbLAPayModeFPD As System.Windows.Forms.ComboBox
    Friend WithEvents lblPayModefpd As System.Windows.Forms.Label
    Friend WithEvents txtLACollectedFirstPremium As System.Windows.Forms.TextBox
    Friend WithEvents lblLACollectedFirstPremium As System.Windows.Forms.Label
    Friend WithEvents chkLAEBIProofProvided As System.Windows.Forms.CheckBox
    Friend WithEvents btnDelete As System.Windows.Forms.Button
    Friend WithEvents lblLAIncomeProof As System.Windows.Forms.Label
    Friend WithEvents txtLAMICRCode As System.Windows.Forms.TextBox
    Friend WithEvents txtLAPinCode As System.Windows.Forms.TextBox
    Friend WithEvents txtLAApplicationNo As System.Windows.Forms.TextBox
    Friend WithEvents chkLANomProposerAppointee As System.Windows.Forms.CheckBox
    Friend WithEvents chkLAHtWt As System.Windows.Forms.CheckBox
    Friend WithEvents lblLAMICRCode As System.Windows.Forms.Label
    Friend WithEvents lblLAPinCode As System.Windows.Forms.Label
    Friend WithEvents lblLAIdentityProof As System.Windows.Forms.Label
    Friend WithEvents lblLAAddressProof As System.Windows.Forms.Label
    Friend WithEvents lblLAApplicationNo As System.Windows.Forms.Label
    Friend WithEvents lblLAMain As System.Windows.Forms.Label
    Friend WithEvents btnGenerateEBI As System.Windows.Forms.Button
    Friend WithEvents btnGenerateQPE As System.Windows.Forms.Button
    Friend WithEvents txtPODTotalFirstpremium As System.Windows.Forms.TextBox
    Friend WithEvents lblPODTotalFirstPremium As System.Windows.Forms.Label
    Friend WithEvents lblPODECSCity As System.Windows.Forms.Label
    Friend WithEvents cmbPODECSCity As System.Windows.Forms.ComboBox
    Friend WithEvents txtPODSumAssured As System.Windows.Forms.TextBox
    Friend WithEvents txtPODAnnualPremium As System.Windows.Forms.TextBox
    Friend WithEvents txtPODModalPremium As System.Windows.Forms.TextBox
    Friend WithEvents lblPODSumAssured As System.Windows.Forms.Label
    Friend WithEvents lblPODAnnualPremium As System.Windows.Forms.Label
    Friend WithEvents lblPODTermofIllustration As System.Windows.Forms.Label
    Friend WithEvents lblPODModalPremium As System.Windows.Forms.Label
    Friend WithEvents lblPODPaymentMode As System.Windows.Forms.Label
    Friend WithEvents lblPODInfoMain As System.Windows.Forms.Label
    Friend WithEvents lblInfo As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents CheckBox1 As System.Windows.Forms.CheckBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents GPILN As System.Windows.Forms.GroupBox
    Friend WithEvents cmbPPT As System.Windows.Forms.ComboBox


#End Region

    ''' <summary>
    ''' Public delegate field that outside code can assign. It holds Nothing until it is assigned.
    ''' </summary>
    Public NotifyPropertyChange As UCPropertyChangeDelegate

#End Region

End Class
