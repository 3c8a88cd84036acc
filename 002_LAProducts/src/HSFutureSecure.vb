' Partial WinForms panel for the "Health Saver Future Secure" product, built on
' LAProducts.Product, holding the controls and working state for the LA section, member details,
' limits and fund allocation. Validate_LA checks the LA fields in a fixed order and stops at the
' first failure. SetLADetails copies the same fields once into the shared Common module, where
' Common.blnSetData guards against later overwrites. Keystrokes in the numeric LA text boxes pass
' through Common.onlynumber, and edits to the application number feed the report field and
' ChangeInLASection. The delete button hands control back to the owning form through
' objFrmProduct.
Partial Public Class HSFutureSecure
    Inherits LAProducts.Product

    ''' <summary>
    ''' Every control field below stays Nothing until InitializeComponent creates it, so any setup
    ''' that touches controls has to come after that call.
    ''' </summary>
    Public Sub New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call.

    End Sub

    ''' <summary>
    ''' When disposing is True (an explicit Dispose call), the designer container and the components
    ''' it tracks are released. When it is False (finalizer path), managed objects are left alone.
    ''' The base call runs in both cases.
    ''' </summary>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            ' components stays Nothing when no component was ever registered with the container,
            ' so the check avoids a NullReferenceException.
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    ''' <summary>
    ''' Container that Dispose releases; it may remain Nothing.
    ''' </summary>
    Private components As System.ComponentModel.IContainer

    Private ReadOnly strProductCode As String = "U61"
    ''' <summary>
    ''' Used as the caption of every validation message box shown by Validate_LA.
    ''' </summary>
    Private StrProductName As String = "Health Saver Future Secure"
    ''' <summary>
    ''' Late-bound reference to the owning form. btnDelete_Click calls SetControlsAfterDeleteButton
    ''' on it at run time, so it must be assigned before the delete button can be clicked.
    ''' </summary>
    Public objFrmProduct As Object
    Private blnShowDeleteButton As Boolean
    Private objParameterToRead As EBIParameters
    Private LoadComplete As Boolean

    ''' <summary>
    ''' Exposed as Object but stored as Boolean. The setter converts the incoming value, so "True"
    ''' or 1 become True, and a value with no Boolean conversion throws InvalidCastException.
    ''' </summary>
    Public Property ShowDeleteButton() As Object
        Get
            ShowDeleteButton = blnShowDeleteButton
        End Get
        Set(ByVal Value As Object)
            blnShowDeleteButton = Value
        End Set
    End Property

    ''' <summary>
    ''' Runs at most once per Common.blnSetData cycle. After the first call sets the flag, later
    ''' calls change nothing until other code resets it to False.
    ''' </summary>
    Public Sub SetLADetails()
        If Common.blnSetData = False Then
            Common.strApplicationNumber = Me.AppNo
            ' SelectedIndex is stored as it is, so an unselected box gives -1. Validate_LA rejects
            ' -1 for all three proof boxes, so values copied after a passing validation are
            ' non-negative.
            Common.intAddressOrPhotoProof = Me.cmbLAAddressProof.SelectedIndex
            Common.intIdentityProof = Me.cmbLAIdentityProof.SelectedIndex
            Common.intIncomeProof = Me.cmbLAIncomeProof.SelectedIndex
            Common.blnEBIProof = Me.IsSignedBI
            Common.strMICRCode = Me.MicrCode
            Common.strPINCode = Me.PinCode
            Common.blnHTWT = Me.IsHtWtSubmitted
            Common.blnNominee = Me.IsNomPropAppointee
            ' An empty TotalFPD becomes 0, which converts to "0" and parses as 0.0. "2500" parses
            ' as 2500.0. Text that is not a number makes Double.Parse throw FormatException. IIf
            ' evaluates both branches before choosing one.
            Common.dblTotalFPD = Double.Parse(IIf(Equals(Me.TotalFPD, String.Empty), 0, Me.TotalFPD))
            Common.blnSetData = True
        End If
    End Sub

    ''' <summary>
    ''' A new DBSQL instance is created for each panel at construction.
    ''' </summary>
    Dim objDB As New DBSQL
    ''' <summary>
    ''' VB array bounds are upper indexes, so this holds 2 elements (0–1), strInsertDataSQL holds 5
    ''' (0–4) and strDeleteExitingData holds 4 (0–3).
    ''' </summary>
    Private sarrdbsql(1) As String
    Private strInsertDataSQL(4) As String
    Private strDeleteExitingData(3) As String

    ''' <summary>
    ''' WithEvents is required for the Handles clauses in this class to bind these controls to their
    ''' event procedures.
    ''' </summary>
    Friend WithEvents btnGenerateEBI As System.Windows.Forms.Button
    Friend WithEvents btnGenerateQPE As System.Windows.Forms.Button
    Friend WithEvents cmbPODPaymentMode As System.Windows.Forms.ComboBox
    Friend WithEvents lblPODTermofIllustration As System.Windows.Forms.Label
    Friend WithEvents lblPODPaymentMode As System.Windows.Forms.Label
    Friend WithEvents lblPODInfoMain As System.Windows.Forms.Label
    Friend WithEvents lblInfo As System.Windows.Forms.Label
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
    Friend WithEvents lblPODECSCity As System.Windows.Forms.Label
    Friend WithEvents cmbPODECSCity As System.Windows.Forms.ComboBox
    Friend WithEvents cmbLAPayModeFPD As System.Windows.Forms.ComboBox
    Friend WithEvents lblPayModefpd As System.Windows.Forms.Label
    Friend WithEvents lblSpouse As System.Windows.Forms.Label
    Friend WithEvents chkSpouse As System.Windows.Forms.CheckBox
    Friend WithEvents cmbSpouseGender As System.Windows.Forms.ComboBox
    Friend WithEvents cmbSpouseYear As System.Windows.Forms.ComboBox
    Friend WithEvents cmbSpouseMonth As System.Windows.Forms.ComboBox
    Friend WithEvents cmbSpouseDay As System.Windows.Forms.ComboBox
    Friend WithEvents txtSpouseCurrentAge As System.Windows.Forms.TextBox
    Friend WithEvents cmbChild1Year As System.Windows.Forms.ComboBox
    Friend WithEvents cmbChild1Month As System.Windows.Forms.ComboBox
    Friend WithEvents cmbChild1Day As System.Windows.Forms.ComboBox
    Friend WithEvents txtChild1CurrentAge As System.Windows.Forms.TextBox
    Friend WithEvents lblChild1 As System.Windows.Forms.Label
    Friend WithEvents chkChild1 As System.Windows.Forms.CheckBox
    Friend WithEvents cmbChild2Year As System.Windows.Forms.ComboBox
    Friend WithEvents cmbChild2Month As System.Windows.Forms.ComboBox
    Friend WithEvents cmbChild2Day As System.Windows.Forms.ComboBox
    Friend WithEvents txtChild2CurrentAge As System.Windows.Forms.TextBox
    Friend WithEvents cmbChild2Gender As System.Windows.Forms.ComboBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents chkChild2 As System.Windows.Forms.CheckBox
    Friend WithEvents cmbChild3Year As System.Windows.Forms.ComboBox
    Friend WithEvents cmbChild3Month As System.Windows.Forms.ComboBox
    Friend WithEvents cmbChild3Day As System.Windows.Forms.ComboBox
    Friend WithEvents txtChild3CurrentAge As System.Windows.Forms.TextBox
    Friend WithEvents cmbChild3Gender As System.Windows.Forms.ComboBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents chkChild3 As System.Windows.Forms.CheckBox
    Friend WithEvents lblSelf As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtSpouse As System.Windows.Forms.TextBox
    Friend WithEvents txtChild1 As System.Windows.Forms.TextBox
    Friend WithEvents txtChild2 As System.Windows.Forms.TextBox
    Friend WithEvents txtChild3 As System.Windows.Forms.TextBox
    Friend WithEvents txtSelf As System.Windows.Forms.TextBox
    Friend WithEvents cmbSelfGender As System.Windows.Forms.ComboBox
    Friend WithEvents cmbSelfYear As System.Windows.Forms.ComboBox
    Friend WithEvents cmbSelfMonth As System.Windows.Forms.ComboBox
    Friend WithEvents cmbSelfDay As System.Windows.Forms.ComboBox
    Friend WithEvents txtSelfCurrentAge As System.Windows.Forms.TextBox
    Friend WithEvents lblChild1Month As System.Windows.Forms.Label
    Friend WithEvents lblChild2Month As System.Windows.Forms.Label
    Friend WithEvents lblChild3Month As System.Windows.Forms.Label
    Friend WithEvents cmbChild1Gender As System.Windows.Forms.ComboBox
    Friend WithEvents GPHS As System.Windows.Forms.GroupBox
    Friend WithEvents lblPODCurrentAge As System.Windows.Forms.Label
    Friend WithEvents lblPODGender As System.Windows.Forms.Label
    Friend WithEvents lblPODDOB As System.Windows.Forms.Label
    Friend WithEvents lblPODName As System.Windows.Forms.Label
    Friend WithEvents lblPODAnnualLimit As System.Windows.Forms.Label
    Friend WithEvents cmbPODAnnualLimit As System.Windows.Forms.ComboBox
    Friend WithEvents pnlFundAllocation As System.Windows.Forms.Panel
    Friend WithEvents txtFRDPreserver As System.Windows.Forms.TextBox
    Friend WithEvents txtFRDProtecter As System.Windows.Forms.TextBox
    Friend WithEvents txtFRDBalance As System.Windows.Forms.TextBox
    Friend WithEvents txtFRDGrowth As System.Windows.Forms.TextBox
    Friend WithEvents lblFRDPreserver As System.Windows.Forms.Label
    Friend WithEvents lblFRDProtecter As System.Windows.Forms.Label
    Friend WithEvents lblFRDBalanced As System.Windows.Forms.Label
    Friend WithEvents lblFRDGrowth As System.Windows.Forms.Label
    Friend WithEvents lblFRDinfo1 As System.Windows.Forms.Label
    Friend WithEvents cmbPODPortfolioStratergy As System.Windows.Forms.ComboBox
    Friend WithEvents lblPODPortfolioStratergy As System.Windows.Forms.Label
    Friend WithEvents txtPODAnnualPremium As System.Windows.Forms.TextBox
    Friend WithEvents txtPODTerm As System.Windows.Forms.TextBox
    Friend WithEvents chkRGF As System.Windows.Forms.CheckBox
    Friend WithEvents lblFixedBHospitalisationCover As System.Windows.Forms.Label
    Friend WithEvents lblOptionSelected As System.Windows.Forms.Label
    Friend WithEvents lblTerm As System.Windows.Forms.Label
    Friend WithEvents lblLifetimeLimit As System.Windows.Forms.Label
    Friend WithEvents lblAnnualLimit As System.Windows.Forms.Label
    Friend WithEvents cmbOption As System.Windows.Forms.ComboBox
    Friend WithEvents txtAnnualLimit As System.Windows.Forms.TextBox
    Friend WithEvents txtLifetimeLimit As System.Windows.Forms.TextBox
    Friend WithEvents txtTerm As System.Windows.Forms.TextBox
    Friend WithEvents lblVestingAge As System.Windows.Forms.Label
    Friend WithEvents cmbVestingAge As System.Windows.Forms.ComboBox
    Friend WithEvents lblAnnualLimitAtVesting As System.Windows.Forms.Label
    Friend WithEvents txtAnnualLimitatVesting As System.Windows.Forms.TextBox
    Friend WithEvents lblModalPremium As System.Windows.Forms.Label
    Friend WithEvents txttotalfirstpremium As System.Windows.Forms.TextBox
    Friend WithEvents lblTotalFirstPremium As System.Windows.Forms.Label


    ''' <summary>
    ''' Passes this panel's Name so the owning form can tell which product panel asked to be
    ''' deleted.
    ''' </summary>
    Private Sub btnDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDelete.Click
        objFrmProduct.SetControlsAfterDeleteButton(Me.Name)
    End Sub

    ''' <summary>
    ''' The ElseIf chain reports only the first failing check, so the order of checks sets which
    ''' message the user sees. Any failure returns False; when nothing fails, True is returned.
    ''' </summary>
    Public Overrides Function Validate_LA() As Boolean

        Dim blnValid As Boolean
        blnValid = True

        If Me.AppNo = "" Then
            MessageBox.Show("Please Enter the Application Number", StrProductName)
            blnValid = False
        ElseIf (Me.AppNo.Length < 8) Or (Me.AppNo.Length > 15) Then
            MessageBox.Show("Application Form Number Should Not Be Less than 8 Digits or Greater than 15 Digits", StrProductName)
            blnValid = False
        ElseIf (Me.MicrCode.Trim <> "") And (Me.MicrCode.StartsWith("0") Or Me.MicrCode.Length <> 9) Then
            MessageBox.Show("MICR code should be of 9 characters and should not start with 0", StrProductName)
            blnValid = False
        ElseIf Me.PinCode = "" Then
            MessageBox.Show("Please Enter the PinCode", StrProductName)
            blnValid = False
        ElseIf (Me.PinCode.StartsWith("0") Or Me.PinCode.Length <> 6) Then
            MessageBox.Show("Pincode should be of 6 characters and should not start with 0", StrProductName)
            blnValid = False
        ElseIf Me.TotalFPD = "" Then
            MessageBox.Show("Please Enter the Collected First Premium Deposit", StrProductName)
            blnValid = False
        ElseIf cmbLAAddressProof.SelectedIndex = -1 Then
            MessageBox.Show("Please Select Address/Photo Proof ", StrProductName)
            blnValid = False
        ElseIf cmbLAIdentityProof.SelectedIndex = -1 Then
            MessageBox.Show("Please Select Identity Proof ", StrProductName)
            blnValid = False
        ElseIf cmbLAIncomeProof.SelectedIndex = -1 Then
            MessageBox.Show("Please Select Income Proof ", StrProductName)
            blnValid = False
        ElseIf cmbLAPayModeFPD.SelectedIndex = -1 Then
            MessageBox.Show("Please Select Mode of Payment FPD", StrProductName)
            blnValid = False
        End If

        ' Assigning to the function name sets the return value.
        Validate_LA = blnValid
    End Function

    ''' <summary>
    ''' One handler serves four text boxes. The typed character becomes its character code, and when
    ''' Common.onlynumber returns True, setting e.Handled drops the keystroke so it never reaches
    ''' the box.
    ''' </summary>
    Private Sub txtLA_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtLACollectedFirstPremium.KeyPress, txtLAMICRCode.KeyPress, txtLAPinCode.KeyPress, txtLAApplicationNo.KeyPress
        Dim KeyAscii As Integer = Asc(e.KeyChar)
        e.Handled = Common.onlynumber(KeyAscii)
    End Sub

    Private Sub txtLAApplicationNo_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtLAApplicationNo.TextChanged
        ' Runs on every text change, so the report application number always matches the current
        ' text, including partial or empty entries.
        strApplicationNumber_ForPQSReport = Me.AppNo
        ' ChangeInLASection is triggered only while this panel's TabIndex is 1; at any other
        ' TabIndex, edits update the report field alone.
        If Me.TabIndex = 1 Then
            ChangeInLASection()
        End If
    End Sub



    ''' <summary>
    ''' Per-panel working state for premiums, factors and member counts. It persists between calls
    ''' for the life of the panel instance.
    ''' </summary>
    Private dPrimaryLifeBasePremium As Double
    Private dSpouseBasePremium As Double
    Private dChildBasePremium As Double
    Private dNSAPCharges As Double
    Private iFPDFactor As Integer
    Private strSpouseSelected As String
    Private iChildCount As Integer
    Private strSpouseName As String
    Private strChild1Name As String
    Private strChild2Name As String
    Private strChild3Name As String
    Private strSpouseGender As String
    Private strChild1Gender As String
    Private strChild2Gender As String
    Private strChild3Gender As String
    Private dtSpouseDOB As Date
    Private dtChild1DOB As Date
    Private dtChild2DOB As Date
    Private dtChild3DOB As Date
    Private intSpouseAge As Integer
    Private intChild1Age As Integer
    Private intChild2Age As Integer
    Private intChild3Age As Integer
    ''' <summary>
    ''' Selection flags for spouse and each of the three children, kept alongside the names,
    ''' genders, birth dates and ages held in the fields above.
    ''' </summary>
    Private bchkSpouse As Boolean
    Private bchkChild1 As Boolean
    Private bchkChild2 As Boolean
    Private bchkChild3 As Boolean
    ''' <summary>
    ''' Applicant ages run from 18 to 60 inclusive by these bounds, and vesting ages from 45 to 65.
    ''' </summary>
    Private Const intMinApplicantAge As Integer = 18
    Private Const intMaxApplicantAge As Integer = 60
    Private Const intMinVestingAge As Integer = 45
    Private Const intMaxVestingAge As Integer = 65
    ''' <summary>
    ''' Flag for the first date load, kept on the instance so it survives between calls.
    ''' </summary>
    Private blnLoadDateFirstTime As Boolean
    ''' <summary>
    ''' Two-dimensional Double arrays that stay Nothing until code allocates them, so indexing them
    ''' first would throw NullReferenceException.
    ''' </summary>
    Private dTempEBI_HSFS5(,) As Double
    Private dTempEBI_HSFS10(,) As Double
    Private intSustainableYears6 As Integer
    Private intSustainableYears10 As Integer

End Class
