' Defines a Windows Forms product screen that gathers application details such as the application
' number, MICR code, pin code, collected first premium deposit and proof selections. The screen
' checks these details and copies them into inherited fields. Validate_LA is meant to pass before
' SetLADetails runs, because SetLADetails parses the deposit text without checking it.
' SetLADetails copies the values only once, guarded by blnSetData. Key presses on the numeric
' boxes are filtered through onlynumber. Editing the application number refreshes the report copy
' of that number and, when the screen sits at the LA tab position, calls ChangeInLASection.
Imports Microsoft.Office.Interop

Partial Public Class DiabetesCare
    Inherits LAProducts.Product

    Private strProductCode As String
    Private strProductName As String
    Private strFirstName As String
    Private strLastName As String
    Private dtDOB As Date
    Private intAge As Integer
    Private strGender As String
    Private strAgeProof As String
    Private strMaritalStatus As String
    Private blnIsStaff As Boolean
    Private blnShowDeleteButton As Boolean
    Private objParameterToRead As EBIParameters
    Private iMaxAge As Integer
    Private iMinAge As Integer
    Private iMinTerm As Integer
    Private iMaxTerm As Integer
    Private iMaxMaturity As Integer
    Private iTerm As Integer
    Private iAge As Integer
    Private dBasePremium1 As Double
    Private dBasePremium2 As Double
    Private dModal_Discount As Double
    Private iPremium_Frequency As Integer
    Private dBase_PremAmt As Double
    Private dServiceTax As Double
    Private dEduCess As Double
    Private dNSAPCharges As Double
    Private LoadComplete As Boolean
    Private dTotalPremiumWOXRT As Double
    Private dTotalPremiumXRT As Double
    Private dTotalFirstPremWOXRT As Double
    Private dTotalFirstPremXRT As Double
    Private dEBINSAPCharges As Double
    Private dEBITotalFirstPrem As Double
    Private iFPDFactor As Integer
    Private strHeader As String
    Private dReducedPrem1 As Double
    Private dReducedPrem2 As Double
    Private dReducedPrem3 As Double
    Private dHigherPrem As Double
    ''' <summary>
    ''' A new DBSQL instance is created with each screen instance, so screens do not share a
    ''' database helper.
    ''' </summary>
    Private objDB As New DBSQL
    ''' <summary>
    ''' VB array bounds are upper indices, so this array holds two elements (0 and 1),
    ''' strInsertDataSQL holds five (0 to 4) and strDeleteExitingData holds four (0 to 3).
    ''' </summary>
    Private sarrdbsql(1) As String
    Private strInsertDataSQL(4) As String
    Private strDeleteExitingData(3) As String

    ''' <summary>
    ''' The property is declared without a type, so it is Object. Under implicit conversion the
    ''' setter turns the value into Boolean: a string like "True" works, while a string like "abc"
    ''' throws InvalidCastException.
    ''' </summary>
    Public Property ShowDeleteButton()
        Get
            ShowDeleteButton = blnShowDeleteButton
        End Get
        Set(ByVal Value)
            blnShowDeleteButton = Value
        End Set
    End Property

    ''' <summary>
    ''' blnSetData makes the copy happen once. Later calls leave the stored values unchanged even
    ''' after the user edits the form, until something else clears blnSetData.
    ''' </summary>
    Public Sub SetLADetails()
        If Not blnSetData Then
            strApplicationNumber = AppNo
            ' The stored proofs are the combo boxes' SelectedIndex positions, not their texts, so
            ' reordering the combo items changes what these numbers mean.
            intAddressOrPhotoProof = cmbLAAddressProof.SelectedIndex
            intIdentityProof = cmbLAIdentityProof.SelectedIndex
            intIncomeProof = cmbLAIncomeProof.SelectedIndex
            blnEBIProof = IsSignedBI
            strMICRCode = MicrCode
            strPINCode = PinCode
            blnHTWT = IsHtWtSubmitted
            blnNominee = IsNomPropAppointee
            ' IIf evaluates both branches and returns Object. An empty TotalFPD gives 0, which is
            ' parsed as "0". "1500" gives 1500.0, and non-numeric text makes Double.Parse throw
            ' FormatException.
            dblTotalFPD = Double.Parse(IIf(Object.Equals(TotalFPD, String.Empty), 0, TotalFPD))
            ' The flag is set only after every assignment has succeeded, so a parse failure above
            ' leaves it False and the copy can run again.
            blnSetData = True
        End If

    End Sub

    Private Sub btnDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDelete.Click
        ' The parent product form decides how its controls change after a delete. Passing Me.Name
        ' tells it which screen asked.
        objFrmProduct.SetControlsAfterDeleteButton(Me.Name)
    End Sub

    ''' <summary>
    ''' The result starts as True. The ElseIf chain stops at the first failing check, so the user
    ''' sees exactly one message per call, in the order written here.
    ''' </summary>
    Public Overrides Function Validate_LA() As Boolean
        Validate_LA = True
        If AppNo = "" Then
            MessageBox.Show("Please Enter the Application Number", strProductName)
            Validate_LA = False
        ElseIf AppNo.Length < 8 Or _
        AppNo.Length > 15 Then
            MessageBox.Show("Application Form Number Should Not Be Less than 8 Digits or Greater than 15 Digits", strProductName)
            Validate_LA = False
        ElseIf MicrCode.Trim <> "" And _
        (MicrCode.StartsWith("0") Or MicrCode.Length <> 9) Then
            MessageBox.Show("MICR code should be of 9 characters and should not start with 0", strProductName)
            Validate_LA = False
        ElseIf PinCode = "" Then
            MessageBox.Show("Please Enter the PinCode", strProductName)
            Validate_LA = False
        ElseIf PinCode.StartsWith("0") Or PinCode.Length <> 6 Then
            MessageBox.Show("Pincode should be of 6 characters and should not start with 0", strProductName)
            Validate_LA = False
        ElseIf TotalFPD = "" Then
            MessageBox.Show("Please Enter the Collected First Premium Deposit", strProductName)
            Validate_LA = False
        ElseIf cmbLAAddressProof.SelectedIndex = -1 Then
            MessageBox.Show("Please Select Address/Photo Proof ", strProductName)
            Validate_LA = False
        ElseIf cmbLAIdentityProof.SelectedIndex = -1 Then
            MessageBox.Show("Please Select Identity Proof ", strProductName)
            Validate_LA = False
        ElseIf cmbLAIncomeProof.SelectedIndex = -1 Then
            MessageBox.Show("Please Select Income Proof ", strProductName)
            Validate_LA = False
        ElseIf cmbLAPayModeFPD.SelectedIndex = -1 Then
            MessageBox.Show("Please Select Mode of Payment FPD", strProductName)
            Validate_LA = False
        End If
    End Function

    ''' <summary>
    ''' A single handler covers four text boxes. Setting e.Handled to True discards the keystroke,
    ''' so a key is rejected whenever onlynumber returns True for its character code.
    ''' </summary>
    Private Sub txtLA_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtLACollectedFirstPremium.KeyPress, txtLAApplicationNo.KeyPress, txtLAPinCode.KeyPress, txtLAMICRCode.KeyPress
        Dim bytKeyascii As Integer = Asc(e.KeyChar)
        e.Handled = onlynumber(bytKeyascii)
    End Sub

    Private Sub txtLAApplicationNo_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtLAApplicationNo.TextChanged
        ' The report copy of the application number updates on every change, whatever tab the
        ' screen is on. Only the ChangeInLASection call below depends on the tab position.
        strApplicationNumber_ForPQSReport = AppNo
        ' This compares the screen's own TabIndex with the enum value 1. A screen placed at any
        ' other TabIndex never triggers ChangeInLASection from this event.
        If Me.TabIndex = tabSelectedIndex.LA Then
            ChangeInLASection()
        End If
    End Sub

    ''' <summary>TabIndex of this screen when it is the LA (login) tab; the LA handlers test it as 1.</summary>
    Private Enum tabSelectedIndex
        LA = 1
    End Enum

    Public Sub New()
        ' The base Product constructor runs before InitializeComponent, so the base setup is in
        ' place before this screen's controls are created and their Handles clauses become active.
        MyBase.New()
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    ' Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' The component container is released only when disposing is True, meaning an explicit
    ''' Dispose. The base Dispose is called in both cases so the form's own resources are freed.
    ''' </summary>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    ''' <summary>
    ''' Declaring the controls WithEvents is what lets the Handles clauses above attach to them.
    ''' Assigning a new control to one of these fields moves the handlers to that control.
    ''' </summary>
    Friend WithEvents cmbPODProductType As System.Windows.Forms.ComboBox
    Friend WithEvents lblPODProductType As System.Windows.Forms.Label
    Friend WithEvents btnGenerateEBI As System.Windows.Forms.Button
    Friend WithEvents btnGenerateQPE As System.Windows.Forms.Button
    Friend WithEvents lblPODSumAssured As System.Windows.Forms.Label
    Friend WithEvents cmbPODSumAssured As System.Windows.Forms.ComboBox
    Friend WithEvents cmbPODTermofIllustration As System.Windows.Forms.ComboBox
    Friend WithEvents cmbPODPaymentMode As System.Windows.Forms.ComboBox
    Friend WithEvents lblPODTermofIllustration As System.Windows.Forms.Label
    Friend WithEvents lblPODPaymentMode As System.Windows.Forms.Label
    Friend WithEvents lblPODInfoMain As System.Windows.Forms.Label
    Friend WithEvents lblInfo As System.Windows.Forms.Label
    Friend WithEvents GPDC As System.Windows.Forms.GroupBox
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
    Friend WithEvents chkRiderPremium As System.Windows.Forms.CheckBox
    Friend WithEvents lblPODECSCity As System.Windows.Forms.Label
    Friend WithEvents cmbPODECSCity As System.Windows.Forms.ComboBox
    Friend WithEvents cmbLAPayModeFPD As System.Windows.Forms.ComboBox
    Friend WithEvents lblPayModefpd As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents Label17 As System.Windows.Forms.Label
    ''' <summary>
    ''' These text boxes show the premium breakdown: base, rider, service tax and education cess,
    ''' NSAP, and total first premium. The RP-numbered boxes 1 to 3 and the HP-numbered box 4 hold
    ''' one set of figures each.
    ''' </summary>
    Friend WithEvents txtTotalFirstPrem As System.Windows.Forms.TextBox
    Friend WithEvents txtDiabetesEnhancedBenifitRiderPrem As System.Windows.Forms.TextBox
    Friend WithEvents txtBasePrem As System.Windows.Forms.TextBox
    Friend WithEvents txtRiderSumAssured As System.Windows.Forms.TextBox
    Friend WithEvents txtCritIllCover As System.Windows.Forms.TextBox
    Friend WithEvents txtRPDiabetesEnhanBenefitRider1 As System.Windows.Forms.TextBox
    Friend WithEvents txtRPDiabetesEnhanBenefitRider2 As System.Windows.Forms.TextBox
    Friend WithEvents txtRPDiabetesEnhanBenefitRider3 As System.Windows.Forms.TextBox
    Friend WithEvents txtRPServiceTax1 As System.Windows.Forms.TextBox
    Friend WithEvents txtRPNSAP1 As System.Windows.Forms.TextBox
    Friend WithEvents txtRPPremPayable1 As System.Windows.Forms.TextBox
    Friend WithEvents txtRPServiceTax2 As System.Windows.Forms.TextBox
    Friend WithEvents txtRPNSAP2 As System.Windows.Forms.TextBox
    Friend WithEvents txtRPPremPayable2 As System.Windows.Forms.TextBox
    Friend WithEvents txtRPServiceTax3 As System.Windows.Forms.TextBox
    Friend WithEvents txtRPNSAP3 As System.Windows.Forms.TextBox
    Friend WithEvents txtRPPremPayable3 As System.Windows.Forms.TextBox
    Friend WithEvents txtNSAP As System.Windows.Forms.TextBox
    Friend WithEvents txtSTAndEduCess As System.Windows.Forms.TextBox
    Friend WithEvents txtHPDiabetesEnhanBenefitRider4 As System.Windows.Forms.TextBox
    Friend WithEvents txtHPBasePrem4 As System.Windows.Forms.TextBox
    Friend WithEvents txtRPBasePrem3 As System.Windows.Forms.TextBox
    Friend WithEvents txtRPBasePrem2 As System.Windows.Forms.TextBox
    Friend WithEvents txtRPBasePrem1 As System.Windows.Forms.TextBox
    Friend WithEvents txtHPServiceTax4 As System.Windows.Forms.TextBox
    Friend WithEvents txtHPNSAP4 As System.Windows.Forms.TextBox
    Friend WithEvents txtHPPremPayable4 As System.Windows.Forms.TextBox
End Class
