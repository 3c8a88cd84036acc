' Provides the proposal screen control for an immediate annuity product. It builds on the shared
' LAProducts.Product base. Validate_LA checks the life-assured entries in a fixed order and shows
' one message box for the first rule broken. SetLADetails copies the current control values into
' inherited fields only once, guarded by blnSetData. Typing in the numeric boxes is filtered
' through onlynumber. Editing the application number refreshes the PQS report number and signals
' ChangeInLASection, while the delete button hands control to the late-bound parent form in
' objFrmProduct.
Option Strict Off
Option Explicit On 
#If LDDEBUG = "0" Then
Imports CrystalDecisions.Reportsource
#End If
Imports System.data.oleDB
Partial Public Class ImmediateAnnuity
    Inherits LAProducts.Product
    Private periodicityCheck As Boolean
#Region "Declaration"

    Private mFactor As Integer
    Private ReadOnly strProductCode As String = "I05"
    ''' <summary>
    ''' Used as the caption of every message box raised by Validate_LA, so all validation prompts
    ''' share one title.
    ''' </summary>
    Private ReadOnly StrProductName As String = "Immediate Annuity"
    ''' <summary>
    ''' Held as Object and called late-bound, which Option Strict Off permits;
    ''' SetControlsAfterDeleteButton is resolved only at run time, and the click fails if this is
    ''' still Nothing.
    ''' </summary>
    Public objFrmProduct As Object
    Private counter As Integer = 0
    Private blnShowDeleteButton As Boolean
    Dim objParameterToRead As EBIParameters

    Dim iMaxAge As Integer
    Dim iMinAge As Integer
    Dim iMinSpouseAge As Integer
    Dim iMaxSpouseAge As Integer
    Dim dAnnuityAmount As Integer
    Dim dPurchaseAmount As Integer
    Dim iMinVestingAge As Integer
    Dim iMaxVestingAge As Integer
    Dim iDOBDiff As Integer
    Dim appdob As Date
    Dim spousedob As Date

    Dim LoadComplete As Boolean
    Private objDB As New DBSQL
    ''' <summary>
    ''' VB array bounds are upper indices, so strSQL holds two strings (0 and 1), strInsertDataSQL
    ''' five and strDeleteExitingData four.
    ''' </summary>
    Private strSQL(1) As String
    Private strInsertDataSQL(4) As String
    Private strDeleteExitingData(3) As String
    Friend WithEvents Label1 As System.Windows.Forms.Label
#End Region

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents btnGenerateEBI As System.Windows.Forms.Button
    Friend WithEvents btnGenerateQPE As System.Windows.Forms.Button
    Friend WithEvents lblPODInfoMain As System.Windows.Forms.Label
    Friend WithEvents lblInfo As System.Windows.Forms.Label
    Friend WithEvents GPIA As System.Windows.Forms.GroupBox
    Friend WithEvents txtPODPurchasePrice As System.Windows.Forms.TextBox
    Friend WithEvents lblPODPeriodicity As System.Windows.Forms.Label
    Friend WithEvents lblPODPurchasePrice As System.Windows.Forms.Label
    Friend WithEvents cmbPODPeriodicity As System.Windows.Forms.ComboBox
    Friend WithEvents lblPODSpouseDataofBirth As System.Windows.Forms.Label
    Friend WithEvents lblFRDSpouseAge As System.Windows.Forms.Label
    Friend WithEvents cmbFRDAnnuityLifeGuarented As System.Windows.Forms.ComboBox
    Friend WithEvents optFRDAnnuityLifeGuarented As System.Windows.Forms.RadioButton
    Friend WithEvents optFRDAnnuityJointWoRPP As System.Windows.Forms.RadioButton
    Friend WithEvents optFRDAnnuityJointWRPP As System.Windows.Forms.RadioButton
    Friend WithEvents optFRDAnnuityLifeWRPP As System.Windows.Forms.RadioButton
    Friend WithEvents optFRDAnnuityLifeWoRPP As System.Windows.Forms.RadioButton
    Friend WithEvents lblFRDinfo5 As System.Windows.Forms.Label
    Friend WithEvents lblFRDCurrentAge As System.Windows.Forms.Label
    Friend WithEvents lblFRDAnnuityAmount As System.Windows.Forms.Label
    Friend WithEvents cmbPODSPDay As System.Windows.Forms.ComboBox
    Friend WithEvents cmbPODSPMonth As System.Windows.Forms.ComboBox
    Friend WithEvents cmbPODSPYear As System.Windows.Forms.ComboBox
    Friend WithEvents txtPODSpouseAge As System.Windows.Forms.TextBox
    Friend WithEvents txtPODCurrentAge As System.Windows.Forms.TextBox
    Friend WithEvents cmbLAPayModeFPD As System.Windows.Forms.ComboBox
    Friend WithEvents lblPayModefpd As System.Windows.Forms.Label
    Friend WithEvents txtLACollectedFirstPremium As System.Windows.Forms.TextBox
    Friend WithEvents lblLACollectedFirstPremium As System.Windows.Forms.Label
    Friend WithEvents chkLAEBIProofProvided As System.Windows.Forms.CheckBox
    Friend WithEvents btnDelete As System.Windows.Forms.Button
    Friend WithEvents cmbLAIncomeProof As System.Windows.Forms.ComboBox
    Friend WithEvents lblLAIncomeProof As System.Windows.Forms.Label
    Friend WithEvents txtLAMICRCode As System.Windows.Forms.TextBox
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
    Friend WithEvents txtPODAnnuityAmount As System.Windows.Forms.TextBox
    Friend WithEvents lblServiceTax As System.Windows.Forms.Label
    Friend WithEvents lblEduCess As System.Windows.Forms.Label
    Friend WithEvents lblTotalAmount As System.Windows.Forms.Label
    Friend WithEvents txtServiceTax As System.Windows.Forms.TextBox
    Friend WithEvents txtEduCess As System.Windows.Forms.TextBox
    Friend WithEvents txtTotalAmount As System.Windows.Forms.TextBox
    Friend WithEvents ChkPan As System.Windows.Forms.CheckBox
    Friend WithEvents chkFrm60 As System.Windows.Forms.CheckBox
    Friend WithEvents ChkNRI As System.Windows.Forms.CheckBox
    Friend WithEvents GrpOption As System.Windows.Forms.GroupBox
    Friend WithEvents RdAnnuity As System.Windows.Forms.RadioButton
    Friend WithEvents rdoPurchase As System.Windows.Forms.RadioButton

    Public NotifyPropertyChange As UCPropertyChangeDelegate

#Region "IProduct Methods"

    ''' <summary>
    ''' Typed as Object so callers can pass any value CBool accepts, such as True, 1 or "True"; the
    ''' getter always hands back the stored Boolean, and a value CBool cannot convert throws on set.
    ''' </summary>
    Public Property ShowDeleteButton() As Object
        Get
            Return blnShowDeleteButton
        End Get
        Set(ByVal Value As Object)
            blnShowDeleteButton = CBool(Value)

        End Set

    End Property

#End Region
#Region "Set LA Details"
    ''' <summary>
    ''' Runs its body only while blnSetData is False and then sets it, so later calls keep the first
    ''' captured values until something outside this method clears the flag; combo boxes with no
    ''' choice are stored as -1.
    ''' </summary>
    Public Sub SetLADetails()
        If blnSetData = False Then
            strApplicationNumber = Me.AppNo
            intAddressOrPhotoProof = cmbLAAddressProof.SelectedIndex
            intIdentityProof = cmbLAIdentityProof.SelectedIndex
            intIncomeProof = cmbLAIncomeProof.SelectedIndex
            blnEBIProof = IsSignedBI
            strMICRCode = MicrCode
            strPINCode = PinCode
            blnHTWT = Me.IsHtWtSubmitted
            blnNominee = Me.IsNomPropAppointee
            blnSetData = True
        End If
    End Sub
#End Region

    Private Sub btnDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDelete.Click
        ' Passes this control's Name so the parent form can tell which product control the delete
        ' applies to.
        objFrmProduct.SetControlsAfterDeleteButton(Name)
    End Sub

#Region "Overriden Validate_LA function"
    ''' <summary>
    ''' Checks run top to bottom and stop at the first failure, so the user sees one message per
    ''' call; for example an AppNo of "1234567" (7 characters) passes the empty check and fails on
    ''' length.
    ''' </summary>
    Public Overrides Function Validate_LA() As Boolean
        Dim blnReturnvalue As Boolean = True
        If AppNo = "" Then
            MessageBox.Show("Please Enter the Application Number", StrProductName)
            blnReturnvalue = False
        ElseIf (AppNo.Length < 8) Or (AppNo.Length > 15) Then
            MessageBox.Show("Application Form Number Should Not Be Less than 8 Digits or Greater than 15 Digits", StrProductName)
            blnReturnvalue = False
        ElseIf ((MicrCode.Trim <> "") And (MicrCode.StartsWith("0") Or (MicrCode.Length <> 9))) Then
            MessageBox.Show("MICR code should be of 9 characters and should not start with 0", StrProductName)
            blnReturnvalue = False
        ElseIf PinCode = "" Then
            MessageBox.Show("Please Enter the PinCode", StrProductName)
            blnReturnvalue = False
        ElseIf (PinCode.StartsWith("0") Or (PinCode.Length <> 6)) Then
            MessageBox.Show("Pincode should be of 6 characters and should not start with 0", StrProductName)
            blnReturnvalue = False
        ElseIf TotalFPD = "" Then
            MessageBox.Show("Please Enter the Collected First Premium Deposit", StrProductName)
            blnReturnvalue = False
        ElseIf cmbLAAddressProof.SelectedIndex = -1 Then
            MessageBox.Show("Please Select Address/Photo Proof ", StrProductName)
            blnReturnvalue = False
        ElseIf cmbLAIdentityProof.SelectedIndex = -1 Then
            MessageBox.Show("Please Select Identity Proof ", StrProductName)
            blnReturnvalue = False
        ElseIf cmbLAIncomeProof.SelectedIndex = -1 Then
            MessageBox.Show("Please Select Income Proof ", StrProductName)
            blnReturnvalue = False
        ElseIf cmbLAPayModeFPD.SelectedIndex = -1 Then
            MessageBox.Show("Please Select Mode of Payment FPD", StrProductName)
            blnReturnvalue = False
        End If
        ' True only when every branch above was skipped.
        Return blnReturnvalue
    End Function
#End Region

#Region "LA Events which effect PQS"
    ''' <summary>
    ''' One handler serves four text boxes; the key's character code from Asc goes to onlynumber,
    ''' and a True result sets Handled, which discards the keystroke before it reaches the box.
    ''' </summary>
    Private Sub txtLAApplicationNo_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) _
     Handles txtLACollectedFirstPremium.KeyPress, txtLAPinCode.KeyPress, txtLAApplicationNo.KeyPress, txtLAMICRCode.KeyPress

        Dim CharKey As Integer

        CharKey = Asc(e.KeyChar)
        e.Handled = onlynumber(CharKey)
    End Sub

#End Region

    ''' <summary>
    ''' Every edit, including ones made from code, copies the number for the PQS report before
    ''' ChangeInLASection is told the LA section changed.
    ''' </summary>
    Private Sub txtLAApplicationNo_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtLAApplicationNo.TextChanged
        'This is for PQS report
        strApplicationNumber_ForPQSReport = AppNo
        ChangeInLASection()
    End Sub

    ''' <summary>
    ''' The base constructor runs first, then InitializeComponent creates the controls, which must
    ''' exist before any handler or property above reads them.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

    'Form overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The component container is released only on an explicit Dispose (disposing True), not
        ' from finalization, and the base class is disposed in both cases.
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

End Class
