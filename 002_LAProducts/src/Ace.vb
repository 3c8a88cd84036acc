Partial Public Class Ace
    Inherits LAProducts.Product
    ''' <summary>
    ''' StrProductName is also the caption of every validation message box.
    ''' </summary>
    Private ReadOnly strProductCode As String = "U75"
    Private ReadOnly StrProductName As String = "ACE"
    ''' <summary>
    ''' Public field typed Object, so any host can be assigned without a type check. Whatever is
    ''' assigned receives the delete notification sent from btnDelete_Click.
    ''' </summary>
    Public objFrmProduct As Object
    ''' <summary>
    ''' Backing value for ShowDeleteButton. As a Boolean field it starts False until the property is
    ''' set.
    ''' </summary>
    Private blnShowDeleteButton As Boolean

    ''' <summary>
    ''' Typed Object on both sides but always stored as a Boolean. For example, setting "True" or 1
    ''' stores True, and setting 0 stores False.
    ''' </summary>
    Public Property ShowDeleteButton() As Object
        Get
            ' The Boolean comes back boxed as Object, so callers must convert it before using it
            ' as a condition under Option Strict.
            Return blnShowDeleteButton
        End Get
        Set(ByVal Value As Object)
            ' Any value is accepted at compile time. One that CBool cannot convert throws
            ' InvalidCastException.
            blnShowDeleteButton = CBool(Value)
        End Set
    End Property

#Region "Declaration of varibles "

    Private objParameterToRead As EBIParameters
    Private LoadComplete As Boolean
    ''' <summary>
    ''' The age and term limits are whole numbers. The rider, sum assured and premium limits below
    ''' are declared Double despite their int prefix, so they keep fractional amounts. All of them
    ''' start at zero until assigned.
    ''' </summary>
    Private intMaxAge As Integer
    Private intMinAge As Integer
    Private intVestingAge As Integer
    Private intMinTerm As Integer
    Private intMaxTerm As Integer
    Private intMinCoverContinuance As Integer
    Private intMinRiderEntryAge As Integer
    Private intMaxRiderEntryAge As Integer
    Private intRiderExitAge As Integer
    Private intMinADBRRiderSA As Double
    Private intMaxADBRRiderSA As Double
    Private intMinCIBRRiderSA As Double
    Private intMaxCIBRRiderSA As Double
    Private intMinSA As Double
    Private intMinAP As Double
    Private intMinMonthly As Double

    Private Fund1 As String
    Private Fund2 As String
    Private Fund3 As String
    Private Fund4 As String
    Private Fund5 As String
    Private Fund6 As String
    Private Fund7 As String
    Private frmtopup_PW As frmTopUpNew
    ''' <summary>
    ''' VB array bounds are upper indexes, so strSQL holds 2 strings, strInsertDataSQL holds 5 and
    ''' strDeleteExitingData holds 4. Each element starts as Nothing.
    ''' </summary>
    Private strSQL(1) As String
    Private strInsertDataSQL(4) As String
    Private strDeleteExitingData(3) As String
    ''' <summary>
    ''' A new DBSQL object is created with each instance of this control, before the constructor
    ''' body runs.
    ''' </summary>
    Private objDB As New DBSQL
    Private bADBR_LTM As Boolean
    Private bCIR_LTM As Boolean
    ''' <summary>
    ''' EbiInput is created with the control. Output stays Nothing until an array is assigned, so
    ''' indexing it earlier throws NullReferenceException.
    ''' </summary>
    Private EbiInput As New EBIInputParameters
    Private Output As EBIOutputParameters()

    ''' <summary>
    ''' Stays Nothing unless a component is added to it, which is why Dispose checks it before use.
    ''' </summary>
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets the Handles clauses below attach to these controls. Assigning a different
    ''' control to one of these fields moves its handlers to the new control.
    ''' </summary>
    Friend WithEvents GPLTG As System.Windows.Forms.GroupBox
    Friend WithEvents btnTopUp As System.Windows.Forms.Button
    Friend WithEvents pnlFundAllocation As System.Windows.Forms.Panel
    Friend WithEvents txtDynamic As System.Windows.Forms.TextBox
    Friend WithEvents txtOpportunity As System.Windows.Forms.TextBox
    Friend WithEvents txtbluechip As System.Windows.Forms.TextBox
    Friend WithEvents lblFRDFlexiBal As System.Windows.Forms.Label
    Friend WithEvents lblFRDRICH As System.Windows.Forms.Label
    Friend WithEvents lblFRDMultiplier As System.Windows.Forms.Label
    Friend WithEvents txtMoneyMarket As System.Windows.Forms.TextBox
    Friend WithEvents txtIncome As System.Windows.Forms.TextBox
    Friend WithEvents txtMultiBalaced As System.Windows.Forms.TextBox
    Friend WithEvents txtMultiCapGrowth As System.Windows.Forms.TextBox
    Friend WithEvents lblFRDPreserver As System.Windows.Forms.Label
    Friend WithEvents lblFRDProtecter As System.Windows.Forms.Label
    Friend WithEvents lblFRDBalanced As System.Windows.Forms.Label
    Friend WithEvents lblFRDGrowth As System.Windows.Forms.Label
    Friend WithEvents cmbPODPortfolioStratergy As System.Windows.Forms.ComboBox
    Friend WithEvents lblPODPortfolioStratergy As System.Windows.Forms.Label
    Friend WithEvents chkFRDRGF As System.Windows.Forms.CheckBox
    Friend WithEvents txtFRDRiderTerm2 As System.Windows.Forms.TextBox
    Friend WithEvents txtFRDRiderTerm1 As System.Windows.Forms.TextBox
    Friend WithEvents txtFRDRiderSA2 As System.Windows.Forms.TextBox
    Friend WithEvents txtFRDRiderSA1 As System.Windows.Forms.TextBox
    Friend WithEvents lblFRDinfo3 As System.Windows.Forms.Label
    Friend WithEvents lblFRDinfo2 As System.Windows.Forms.Label
    Friend WithEvents chkFRDRider2 As System.Windows.Forms.CheckBox
    Friend WithEvents chkFRDRider1 As System.Windows.Forms.CheckBox
    Friend WithEvents lblFRDinfo1 As System.Windows.Forms.Label
    Friend WithEvents lblFRDMain As System.Windows.Forms.Label
    Friend WithEvents txtPODTotalFirstPremium As System.Windows.Forms.TextBox
    Friend WithEvents lblPODTotalFirstPremium As System.Windows.Forms.Label
    Friend WithEvents lblPODECSCity As System.Windows.Forms.Label
    Friend WithEvents cmbPODECSCity As System.Windows.Forms.ComboBox
    Friend WithEvents txtPODSumAssured As System.Windows.Forms.TextBox
    Friend WithEvents txtPODAnnualPremium As System.Windows.Forms.TextBox
    Friend WithEvents cmbPODTermofIllustration As System.Windows.Forms.ComboBox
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
    Friend WithEvents btnGenerateQPE As System.Windows.Forms.Button
    Friend WithEvents lblPayModefpd As System.Windows.Forms.Label
    Friend WithEvents txtLACollectedFirstPremium As System.Windows.Forms.TextBox
    Friend WithEvents lblLACollectedFirstPremium As System.Windows.Forms.Label
    Friend WithEvents btnDelete As System.Windows.Forms.Button
    Friend WithEvents cmbLAPayModeFPD As System.Windows.Forms.ComboBox
    Friend WithEvents chkLANomProposerAppointee As System.Windows.Forms.CheckBox
    Friend WithEvents chkLAHtWt As System.Windows.Forms.CheckBox
    Friend WithEvents chkLAEBIProofProvided As System.Windows.Forms.CheckBox
    Friend WithEvents lblLAPinCode As System.Windows.Forms.Label
    Friend WithEvents txtLAPinCode As System.Windows.Forms.TextBox
    Friend WithEvents lblLAMICRCode As System.Windows.Forms.Label
    Friend WithEvents txtLAMICRCode As System.Windows.Forms.TextBox
    Friend WithEvents lblLAIncomeProof As System.Windows.Forms.Label
    Friend WithEvents lblLAApplicationNo As System.Windows.Forms.Label
    Friend WithEvents txtLAApplicationNo As System.Windows.Forms.TextBox
    Friend WithEvents lblLAAddressProof As System.Windows.Forms.Label
    Friend WithEvents cmbLAAddressProof As System.Windows.Forms.ComboBox
    Friend WithEvents lblLAIdentityProof As System.Windows.Forms.Label
    Friend WithEvents cmbLAIdentityProof As System.Windows.Forms.ComboBox
    Friend WithEvents lblLAMain As System.Windows.Forms.Label
    Friend WithEvents btnGenerateEBI As System.Windows.Forms.Button
    Friend WithEvents cmbLAIncomeProof As System.Windows.Forms.ComboBox
    Friend WithEvents cmbSalesChannel As System.Windows.Forms.ComboBox
    Friend WithEvents Label2 As System.Windows.Forms.Label

    Private Sub btnDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDelete.Click
        ' objFrmProduct is typed Object, so this call is resolved at run time. The host must be
        ' assigned first and must have SetControlsAfterDeleteButton taking this control's name.
        ' Otherwise the call fails only when the button is clicked.
        objFrmProduct.SetControlsAfterDeleteButton(Me.Name)
    End Sub
#End Region

    ''' <summary>
    ''' Field initializers such as objDB and EbiInput run before this body. InitializeComponent must
    ''' finish before any handler or property reads the controls.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Managed components are released only on an explicit Dispose, not from the finalizer
        ' path.
        If disposing Then
            ' The Nothing check avoids a NullReferenceException when no component was ever added.
            If components IsNot Nothing Then components.Dispose()
        End If
        ' The base call runs on both paths, so the base class always gets its own chance to
        ' release resources.
        MyBase.Dispose(disposing)
    End Sub

#Region "Setting Laproposer values to Common variables"
    ''' <summary>
    ''' Copies the LA section's current values into the shared Common fields. Nothing here checks
    ''' them, so an unselected combo is stored as -1 and a blank pin code is stored as it is.
    ''' Calling Validate_LA first is the only shown way to catch those cases.
    ''' </summary>
    Public Sub SetLADetails()

        ' The copy happens only once. After blnSetData is True, later calls leave the shared
        ' values as they are until the flag is cleared elsewhere.
        If Common.blnSetData = False Then
            Common.strApplicationNumber = AppNo

            ' These store selected indexes, not the item text, so reordering a combo's items
            ' changes what the saved value means.
            Common.intAddressOrPhotoProof = cmbLAAddressProof.SelectedIndex
            Common.intIdentityProof = cmbLAIdentityProof.SelectedIndex
            Common.intIncomeProof = cmbLAIncomeProof.SelectedIndex
            Common.blnEBIProof = IsSignedBI
            Common.strMICRCode = MicrCode
            Common.strPINCode = PinCode
            Common.blnHTWT = IsHtWtSubmitted
            Common.blnNominee = IsNomPropAppointee
            ' IIf evaluates both branches before choosing one. An empty total becomes 0; any other
            ' text is parsed with the current culture, so "25000" gives 25000.0 and non-numeric
            ' text throws FormatException.
            Common.dblTotalFPD = Double.Parse(IIf(Object.Equals(TotalFPD, String.Empty), 0, TotalFPD))
            ' The flag is set last. If the parse above throws, blnSetData stays False and the next
            ' call copies everything again, but the fields assigned before the failure already
            ' hold the new values.
            Common.blnSetData = True
        End If

    End Sub
#End Region

#Region "Validations"
    Private Sub txtLAApplicationNo_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtLAApplicationNo.TextChanged
        ' Every edit to the box refreshes the report's application number before the change
        ' handler runs.
        strApplicationNumber_ForPQSReport = AppNo
        ChangeInLASection()
    End Sub

    Public Overrides Function Validate_LA() As Boolean
        ' Checks run in order and stop at the first failure, so only one message shows at a time.
        ' The result stays True only when every check passes.
        Validate_LA = True
        ' VB string equality treats Nothing as equal to "", so an unset application number also
        ' takes this branch.
        If AppNo = "" Then
            MessageBox.Show("Please Enter the Application Number", StrProductName)
            Validate_LA = False
        ElseIf AppNo.Length < 8 Or AppNo.Length > 15 Then
            MessageBox.Show("Application Form Number Should Not Be Less than 8 Digits or Greater than 15 Digits", StrProductName)
            Validate_LA = False
        ElseIf MicrCode.Trim() <> "" And (MicrCode.StartsWith("0") Or MicrCode.Length <> 9) Then
            MessageBox.Show("MICR code should be of 9 characters and should not start with 0", StrProductName)
            Validate_LA = False
        ElseIf PinCode = "" Then
            MessageBox.Show("Please Enter the PinCode", StrProductName)
            Validate_LA = False
        ElseIf PinCode.StartsWith("0") Or PinCode.Length <> 6 Then
            MessageBox.Show("Pincode should be of 6 characters and should not start with 0", StrProductName)
            Validate_LA = False
        ElseIf TotalFPD = "" Then
            MessageBox.Show("Please Enter the Collected First Premium Deposit", StrProductName)
            Validate_LA = False

        ElseIf cmbLAAddressProof.SelectedIndex = -1 Then
            MessageBox.Show("Please Select Address/Photo Proof ", StrProductName)
            Validate_LA = False
        ElseIf cmbLAIdentityProof.SelectedIndex = -1 Then
            MessageBox.Show("Please Select Identity Proof ", StrProductName)
            Validate_LA = False
        ElseIf cmbLAIncomeProof.SelectedIndex = -1 Then
            MessageBox.Show("Please Select Income Proof ", StrProductName)
            Validate_LA = False
        ElseIf cmbLAPayModeFPD.SelectedIndex = -1 Then
            MessageBox.Show("Please Select Mode of Payment FPD", StrProductName)
            Validate_LA = False

        End If

    End Function

#End Region
#Region "KeyPress"
    ''' <summary>
    ''' One handler filters keystrokes for all four numeric text boxes, so a change to the filter
    ''' affects each of them.
    ''' </summary>
    Private Sub txtLA_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtLACollectedFirstPremium.KeyPress, txtLAPinCode.KeyPress, txtLAMICRCode.KeyPress, txtLAApplicationNo.KeyPress

        ' Asc turns the typed character into its code before it is passed to Common.onlynumber.
        ' For example, "5" gives 53 and Backspace gives 8.
        Dim intKeyAscii As Integer = Asc(e.KeyChar)
        ' Setting Handled to True drops the typed character. Pasted text does not raise KeyPress,
        ' so Validate_LA still has to check the values.
        e.Handled = Common.onlynumber(intKeyAscii)
    End Sub


#End Region
End Class
