' Defines a partial user control for the Wealth Builder II product, built on the shared product
' base. It holds the product's code, name, eligibility limits, calculation buffers and fund names,
' and it handles the life-assured section of the screen. SetLADetails copies the on-screen
' life-assured values into inherited fields only once, guarded by a flag. Validate_LA checks those
' values in a fixed order and reports only the first problem it finds. The delete button passes
' the control's name back to the late-bound calling form, and the shared key handler decides which
' keystrokes the numeric text boxes accept.
#Region "References"

Imports iTextSharp.text
Imports iTextSharp.text.pdf
Imports iTextSharp.text.html
Imports iTextSharp.text.xml
Imports Microsoft.VisualBasic
Imports System.Data.SqlClient
Imports System.IO.File
Imports System.String
Imports System.Math
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared

#End Region
Partial Public Class WealthBuilderII
    Inherits LAProducts.Product

#Region "Variables"

    Dim strProductCode As String = "UA5"
    Dim StrProductName As String = "Wealth Builder II"
    ''' <summary>
    ''' Field initialisers run in declaration order, so strProductCode is already set here and this
    ''' evaluates to "UA5FP1".
    ''' </summary>
    Dim strSubName As String = strProductCode & "FP1"
    Dim afterLoad As Short
    ''' <summary>
    ''' Typed as Object, so calls such as SetControlsAfterDeleteButton are late-bound and resolve
    ''' only at run time against whatever form is stored here.
    ''' </summary>
    Public objFrmProduct As Object   'Calling Form
    Dim blnShowDeleteButton As Boolean
    Dim objParameterToRead As EBIParameters
    'INDIVIDUAL TOP UP
    Dim frmtopup_WB As frmTopUpNew
    Private saMult As Integer
    Private intMaxAge As Integer
    Private intMinAge As Integer
    Private intMinTerm As Integer
    Private intMaxTerm As Integer
    Private intMaxTerm2 As Integer
    Private intMinAgeAtMaturity As Integer
    Private intMaxAgeAtMaturity As Integer
    Private intMinAnnualPremium As Integer
    Private intMinSumAssured As Double
    Private intMaxSumAssured As Double
    Private intMinAnnualPremium0To7 As Integer
    Private intMaxAnnualPremium As Integer
    Private intMaxSA As Double
    '''Database Saving
    Dim objDB As New DBSQL
    ''' <summary>
    ''' VB array bounds are upper indexes, so this array holds two strings, strInsertDataSQL below
    ''' holds five and strDeleteExitingData holds four.
    ''' </summary>
    Dim sarrdbsql(1) As String 'Array of strings to perform DB operations
    Dim strInsertDataSQL(4) As String
    Dim strDeleteExitingData(3) As String
    Dim sName_WB As String
    Dim sProductCode As String

    Public str As String
    Public str1 As String

    Private iIterations_WB As Short
    Private iage_WB As Short
    Private iGender_WB As Short
    Private iTerm_WB As Short
    ''' <summary>
    ''' Declared without a type, so this field and Ebi_LG below are Object and take any value
    ''' assigned to them.
    ''' </summary>
    Private iTermStart_WB
    Private iTermEnd_WB As Short
    Private sgender As String
    Private dDeathBenefit_WB As Double
    Private dPremiumAmount_WB As Double

    Private dInitialDeathBenefit_WB As Double
    Private dInitialPremiumAmount_WB As Double
    Private Ebi_LG
    Private dIRR() As Double
    ''' <summary>
    ''' Upper bound 1 gives two slots for yield values.
    ''' </summary>
    Private dYield(1) As Double
    Private iAutomaticCoverC1_WB As Short
    Private iAutomaticCoverC2_WB As Short
    Private bPINifeTime_WB As Boolean
    'Variable for Top-Up Case only
    Private dEBIof10_WB(,) As Double
    Private dIRREBI10_WB(,) As Double
    Private dIRREBI6_WB(,) As Double
    Private dTempEBI_WB(,) As Double
    Private dTotalAdditionCredits_WB As Double
    Private dTotalPremiumAndTopup_WB As Double
    Private dTotalChargesForSumm_WB As Double
    Private dIRRForEBI10_WB As Double
    Private dIRRForEBI6_WB As Double
    Private dTotalTopup As Double
    Public bComplete As Boolean
    Public dYield10 As Double
    Public dYield6 As Double
    ' * * * * * * * * * * * *
    ' Declaration for 'Default Partial Withdrawal'
    ' * * * * * * * * * * * *
    Public dEstimatedFundValue_WB(1) As Double
    Private EbiInput As New TradInputParameter
    Private Output() As EBIOutputParameters

    ''' <summary>
    ''' Starts at zero, so any reader sees 0 until the multiple is assigned.
    ''' </summary>
    Public dSumAssuredMultiple As Double = 0
    Public dblPolicyAdminFactor As Double
    Public dSumAssured As Double = 0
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

    ''' <summary>
    ''' Uses the delegate type declared on the base Product class, so subscribers get the base
    ''' class's property-change signature.
    ''' </summary>
    Public NotifyPropertyChange As Product.UCPropertyChangeDelegate
#End Region

#Region "Controls"
    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents gpilnIncomeRider As System.Windows.Forms.GroupBox
    Friend WithEvents chkIncomeRider As System.Windows.Forms.CheckBox
    Friend WithEvents chkAccidentrider As System.Windows.Forms.CheckBox
    Friend WithEvents txtIncomeriderTerm As System.Windows.Forms.TextBox
    Friend WithEvents txtIncomeSArider As System.Windows.Forms.TextBox
    Friend WithEvents txtMaximiserV As System.Windows.Forms.TextBox
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents CmbPPo As System.Windows.Forms.ComboBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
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
    Friend WithEvents lblPODInfo As System.Windows.Forms.Label
    Friend WithEvents lblPODSumAssured As System.Windows.Forms.Label
    Friend WithEvents lblPODAnnualPremium As System.Windows.Forms.Label
    Friend WithEvents lblPODPPT As System.Windows.Forms.Label
    Friend WithEvents lblPODModalPremium As System.Windows.Forms.Label
    Friend WithEvents lblPODInfoMain As System.Windows.Forms.Label
    Friend WithEvents lblInfo As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents CheckBox1 As System.Windows.Forms.CheckBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents lblFundAllocation As System.Windows.Forms.Label
    Friend WithEvents lblSAmultiple As System.Windows.Forms.Label
    Friend WithEvents cmbPODSAPerc As System.Windows.Forms.ComboBox
#End Region

#Region "Constructor and Dispose"
    Public Sub New()
        InitializeComponent()
    End Sub

    'UserControl overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Owned components are released only on an explicit Dispose (disposing True), not during
        ' finalisation; the base class is always told to dispose.
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub
#End Region

#Region "Show Delete Button"
    ''' <summary>
    ''' Exposed as Object so callers can pass strings or numbers; CBool converts values such as
    ''' "True" or 1, and throws on text it cannot convert.
    ''' </summary>
    Public Property ShowDeleteButton() As Object
        Get
            Return blnShowDeleteButton
        End Get
        Set(ByVal value As Object)
            blnShowDeleteButton = CBool(value)
        End Set
    End Property
#End Region

#Region "Sets The LA Details"
    Public Sub SetLADetails()
        ' Because blnSetData becomes True at the end, only the first call copies the controls;
        ' later edits are not picked up here while the flag stays True.
        If blnSetData = False Then
            strApplicationNumber = AppNo
            intAddressOrPhotoProof = cmbLAAddressProof.SelectedIndex
            intIdentityProof = cmbLAIdentityProof.SelectedIndex
            intIncomeProof = cmbLAIncomeProof.SelectedIndex
            blnEBIProof = IsSignedBI
            strMICRCode = MicrCode
            strPINCode = PinCode
            blnHTWT = IsHtWtSubmitted
            blnNominee = IsNomPropAppointee
            ' An empty TotalFPD becomes 0, then "0", then parses to 0.0. For "1500" the value
            ' parses to 1500.0, while non-numeric text makes Double.Parse throw a FormatException.
            dblTotalFPD = Double.Parse(CStr(IIf(Equals(TotalFPD, String.Empty), 0, TotalFPD)))
            blnSetData = True
        End If
    End Sub
#End Region

#Region "Delete Button"
    Private Sub btnDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDelete.Click
        ' Sends this control's Name so the calling form can tell which product control the delete
        ' applies to.
        objFrmProduct.SetControlsAfterDeleteButton(Name)
    End Sub
#End Region

#Region "Application Form Changed"
    Private Sub txtLAApplicationNo_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtLAApplicationNo.TextChanged
        ' Runs on every edit of the application number, so the report copy always matches the box
        ' before ChangeInLASection reacts.
        strApplicationNumber_ForPQSReport = AppNo
        ChangeInLASection()
    End Sub
#End Region

#Region "Validation of LA Details"
    ''' <summary>
    ''' The checks form one ElseIf chain, so only the first failing rule shows a message. For
    ''' example, an AppNo of "1234567" has seven characters and stops at the length check, and no
    ''' later field is examined.
    ''' </summary>
    Public Overrides Function Validate_LA() As Boolean
        Dim blnValidate As Boolean = True
        If AppNo = "" Then
            MessageBox.Show("Please Enter the Application Number", StrProductName)
            blnValidate = False
        ElseIf AppNo.Length < 8 Or AppNo.Length > 15 Then
            MessageBox.Show("Application Form Number Should Not Be Less than 8 Digits or Greater than 15 Digits", StrProductName)
            blnValidate = False
        ElseIf MicrCode.Trim <> "" And (MicrCode.StartsWith("0") Or MicrCode.Length <> 9) Then
            MessageBox.Show("MICR code should be of 9 characters and should not start with 0", StrProductName)
            blnValidate = False
        ElseIf PinCode = "" Then
            MessageBox.Show("Please Enter the PinCode", StrProductName)
            blnValidate = False
        ElseIf PinCode.StartsWith("0") Or PinCode.Length <> 6 Then
            MessageBox.Show("Pincode should be of 6 characters and should not start with 0", StrProductName)
            blnValidate = False
        ElseIf TotalFPD = "" Then
            MessageBox.Show("Please Enter the Collected First Premium Deposit", StrProductName)
            blnValidate = False
        ElseIf cmbLAAddressProof.SelectedIndex = -1 Then
            MessageBox.Show("Please Select Address/Photo Proof ", StrProductName)
            blnValidate = False
        ElseIf cmbLAIdentityProof.SelectedIndex = -1 Then
            MessageBox.Show("Please Select Identity Proof ", StrProductName)
            blnValidate = False

        ElseIf cmbRider.SelectedIndex = -1 Then
            MessageBox.Show("Please Select Rider ", StrProductName)
            blnValidate = False

        ElseIf cmbLAIncomeProof.SelectedIndex = -1 Then
            MessageBox.Show("Please Select Income Proof ", StrProductName)
            blnValidate = False
        ElseIf cmbLAPayModeFPD.SelectedIndex = -1 Then
            MessageBox.Show("Please Select Mode of Payment FPD", StrProductName)
            blnValidate = False
        End If

        Return blnValidate
    End Function
#End Region

#Region "LA KeyPressed"
    ''' <summary>
    ''' A single handler serves the pincode, MICR, application number and first-premium boxes, so
    ''' all four follow the same keystroke rule.
    ''' </summary>
    Private Sub txtLA_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtLAPinCode.KeyPress, txtLAMICRCode.KeyPress, txtLAApplicationNo.KeyPress, txtLACollectedFirstPremium.KeyPress
        Dim KeyAscii As Integer
        ' Asc turns the typed character into its character code, which is the form that onlynumber
        ' takes.
        KeyAscii = Asc(e.KeyChar)
        ' Setting Handled to True discards the keystroke, so whatever onlynumber returns decides
        ' whether the character reaches the text box.
        e.Handled = onlynumber(KeyAscii)
    End Sub
#End Region

End Class
