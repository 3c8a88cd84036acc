' A data-entry form for one insurance product, built on Product, that checks the life-assured
' section, copies its values into inherited fields and limits four text boxes to keyed digits.
' Validate_LA stops at the first missing or malformed entry and shows one message. SetLADetails
' copies the entries into the shared fields only once, while blnSetData is False. Delete and
' application-number changes are passed on to the owning product form and to ChangeInLASection.
' Late-bound calls and the loose conversions in SetLADetails need Option Strict Off.
Option Strict Off
Option Explicit On

Partial Public Class PinnacleSuper : Inherits Product
    Dim strProductCode As String = "U92"
    ''' <summary>
    ''' Serves as the caption of every validation message box.
    ''' </summary>
    Dim StrProductName As String = "Pinnacle Super"
    ''' <summary>
    ''' Typed as Object, so the call in btnDelete_Click is late-bound; it must be assigned before
    ''' Delete is clicked or that call throws.
    ''' </summary>
    Public objFrmProduct As Object
    Private blnShowDeleteButton As Boolean
    Dim objParameterToRead As EBIParameters
    Dim frmtopup_PINSUP As frmTopUpNew
    Private intMaxAge As Integer
    Private intMinAge As Integer
    Private intMinTerm As Integer
    Private intMaxTerm As Integer
    Private intMinAgeAtMaturity As Integer
    Private intMaxAgeAtMaturity As Integer
    Private intMinAnnualPremium As Integer
    Private intMaxAnnualPremium As Integer
    Private intMaxSA As Double

    ''' <summary>
    ''' The property has no declared type, so it is Object and the assigned value is converted to
    ''' Boolean at run time.
    ''' </summary>
    Public Property ShowDeleteButton()
        Get
            Return blnShowDeleteButton
        End Get
        Set(ByVal Value)
            'This property allows access to a protected global variable 'blnShowDeleteButton'
            blnShowDeleteButton = Value
        End Set
    End Property

    ''' <summary>
    ''' Runs its copy only while blnSetData is False and then sets it, so later calls change nothing
    ''' until the flag is cleared. Combo boxes with no selection store -1.
    ''' </summary>
    Public Sub SetLADetails()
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
            ' An empty TotalFPD yields 0, converted to "0" and parsed as 0; "1500" gives 1500. Any
            ' non-numeric text throws a FormatException here.
            dblTotalFPD = Double.Parse(IIf(Object.Equals(TotalFPD, String.Empty), 0, TotalFPD))
            blnSetData = True
        End If
    End Sub

    ''' <summary>
    ''' Passes this form's Name so the product form can tell which section's delete was requested.
    ''' </summary>
    Private Sub btnDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDelete.Click
        'Call the control
        objFrmProduct.SetControlsAfterDeleteButton(Me.Name)

    End Sub

    Private Sub txtLAApplicationNo_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtLAApplicationNo.TextChanged
        ' Keeps the report copy of the application number in step with each edit before the
        ' section is told of the change.
        strApplicationNumber_ForPQSReport = AppNo
        Call ChangeInLASection()
    End Sub

    ''' <summary>
    ''' Checks run in a fixed order and the first failure shows its message and returns False. If
    ''' every check passes, it returns True.
    ''' </summary>
    Public Overrides Function Validate_LA() As Boolean
        Validate_LA = True
        If AppNo = "" Then
            MessageBox.Show("Please Enter the Application Number", StrProductName)
            Validate_LA = False
        ElseIf AppNo.Length < 8 Or AppNo.Length > 15 Then
            MessageBox.Show("Application Form Number Should Not Be Less than 8 Digits or Greater than 15 Digits", StrProductName)
            Validate_LA = False
        ElseIf MicrCode.Trim <> "" And (MicrCode.StartsWith("0") Or (MicrCode.Length <> 9)) Then
            MessageBox.Show("MICR code should be of 9 characters and should not start with 0", StrProductName)
            Validate_LA = False
        ElseIf PinCode = "" Then
            MessageBox.Show("Please Enter the PinCode", StrProductName)
            Validate_LA = False
        ElseIf PinCode.StartsWith("0") Or (PinCode.Length <> 6) Then
            MessageBox.Show("Pincode should be of 6 characters and should not start with 0", StrProductName)
            Validate_LA = False
        ElseIf TotalFPD = "" Then
            MessageBox.Show("Please Enter the Collected First Premium Deposit", StrProductName)
            Validate_LA = False
        ElseIf Not cmbLAAddressProof.SelectedIndex > -1 Then
            MessageBox.Show("Please Select Address/Photo Proof ", StrProductName)
            Validate_LA = False
        ElseIf Not cmbLAIdentityProof.SelectedIndex > -1 Then
            MessageBox.Show("Please Select Identity Proof ", StrProductName)
            Validate_LA = False
        ElseIf Not cmbLAIncomeProof.SelectedIndex > -1 Then
            MessageBox.Show("Please Select Income Proof ", StrProductName)
            Validate_LA = False
        ElseIf cmbLAPayModeFPD.SelectedIndex = -1 Then
            MessageBox.Show("Please Select Mode of Payment FPD", StrProductName)
            Validate_LA = False
        End If
    End Function

    ''' <summary>
    ''' One handler serves all four numeric boxes. When onlynumber returns True, Handled discards
    ''' the key, so digit-only content comes from here and not from Validate_LA.
    ''' </summary>
    Private Sub txtLA_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtLAApplicationNo.KeyPress, txtLAPinCode.KeyPress, txtLAMICRCode.KeyPress, txtLACollectedFirstPremium.KeyPress
        Dim KeyAscii As Integer = Asc(e.KeyChar)
        e.Handled = onlynumber(KeyAscii)
    End Sub

    'Flexi Rich Db Variable Listing

    Dim objDB As New DBSQL
    Dim sarrdbsql(1) As String
    Dim strInsertDataSQL(4) As String
    Dim strDeleteExitingData(3) As String
    Dim sName_PINASUP As String
    Dim sProductCode As String
    ''' <summary>
    ''' In VB.NET the As clause applies to both names, so str and str1 are both String.
    ''' </summary>
    Public str, str1 As String

    'Variable for Input 
    Dim iIterations_PINSUP As Int16         'D14-D15
    Dim iage_PINSUP As Int16                'D18
    Dim iGender_PINSUP As Int16            'D19
    Dim iTerm_PINSUP As Int16               'D20
    ''' <summary>
    ''' With no As clause, this variable and Ebi_LG are Object.
    ''' </summary>
    Dim iTermStart_PINSUP                   'D22-D290 & F22-F290
    Dim iTermEnd_PINSUP As Int16            'D23
    Dim sgender As String                  'I like to see Gender in Word & not in Number
    Dim dDeathBenefit_PINSUP As Double      'C22-C290
    Dim dPremiumAmount_PINSUP As Double     'E22-E290
    Dim dInitialDeathBenefit_PINSUP As Double       'D70
    Dim dInitialPremiumAmount_PINSUP As Double      'F70
    Dim Ebi_LG

    ''' <summary>
    ''' dIRR starts as Nothing until it is sized. dYield holds two elements, indexes 0 and 1.
    ''' </summary>
    Dim dIRR(), dYield(1) As Double

    'Variable for option to choose within input
    Dim iAutomaticCoverC1_PINSUP As Int16      'L22 & D31
    Dim iAutomaticCoverC2_PINSUP As Int16      'M23 & D34
    Dim bPINifeTime_PINSUP As Boolean          'P22,D32

    'Variable for output
    Dim dEBIof10_PINSUP(,) As Double           't),S(13 TO 130)
    Dim dIRREBI10_PINSUP(,) As Double         'V(11 to 130)
    Dim dIRREBI6_PINSUP(,) As Double          'AA(11 TO 130)
    Dim dTempEBI_PINSUP(,) As Double         'I(6 to 123)

    'Variable for other summary Calculation output(Ignorable since maily to check calculation)
    Dim dTotalAdditionCredits_PINSUP As Double     'SUM(D/H6:D/H13)
    Dim dTotalPremiumAndTopup_PINSUP As Double     'SUM(E/F/G14:E/F/G127)
    Dim dTotalChargesForSumm_PINSUP As Double      '(F30-F50-F70)
    Dim dIRRForEBI10_PINSUP As Double               'F10 IRR(V10:V130,0.10)
    Dim dIRRForEBI6_PINSUP As Double               'F11 IRR(AA10:AA130,0.06)
    Dim dTotalTopup As Double

    'Inputs to pass to findout IRR
    '10% IRR
    Public bComplete As Boolean
    Public dYield10 As Double          '=0.1
    Public dYield6 As Double           '=0.06
    ''' <summary>
    ''' Two elements, indexes 0 and 1.
    ''' </summary>
    Public dEstimatedFundValue_PINSUP(1) As Double
    Dim EbiInput As New EBIInputParameters

    Dim Output() As EBIOutputParameters

    Public dSumAssuredMultiple As Double = 0
    Public dblPolicyAdminFactor As Double
    Public dSumAssured As Double = 0

    Dim LoadComplete As Boolean
    ''' <summary>
    ''' The single As String types every name in the list, not only the last one.
    ''' </summary>
    Dim Fund1, Fund2, Fund3, Fund4, Fund5, Fund6, Fund7, Fund8, Fund9, Fund10, Fund11, Fund12, Fund13 As String
    Dim Fund1_2, Fund2_2, Fund3_2, Fund4_2, Fund5_2, Fund6_2, Fund7_2, Fund8_2 As String
    Dim intMinRiderEntryAge As Double
    Dim intMaxRiderEntryAge As Double
    Dim intMinRiderSA As Double
    Dim intMaxRiderSA As Double
    Dim intRiderExitAge As Double

#Region " Windows Form Designer generated code "
    ''' <summary>
    ''' InitializeComponent must run before any control is touched, because the handlers and
    ''' validation read those controls.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' The designer container is released only on explicit disposal, while the base form is always
    ''' disposed.
    ''' </summary>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents GPILN As System.Windows.Forms.GroupBox
    Friend WithEvents cmbSalesChannel As System.Windows.Forms.ComboBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents txtPODTerm As System.Windows.Forms.TextBox
    Friend WithEvents chkFrm60 As System.Windows.Forms.CheckBox
    Friend WithEvents chkNRI As System.Windows.Forms.CheckBox
#End Region

End Class
