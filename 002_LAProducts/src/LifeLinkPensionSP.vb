' Holds the entry state and checks for one pension product's screen, which derives from Product.
' Life-assured details are checked by Validate_LA, which stops at the first failing rule and shows
' its message. SetLADetails then copies them into shared Common fields, and the Common.blnSetData
' flag means only the first successful call writes them. The four numeric LA text boxes share one
' KeyPress handler, where Common.onlynumber decides which keys are dropped. Deletion is passed
' back to the owning form held in objFrmProduct, so that field must be set before the Delete
' button is clicked.
Partial Public Class LifeLinkPensionSP
    Inherits Product

#Region "Variables Declaration"

    ''' <summary>
    ''' The product name is used as the caption of every message box that Validate_LA shows.
    ''' </summary>
    Private strProductCode As String = "U81"
    Private ReadOnly StrProductName As String = "LifeLink Pension SP"
    Private strProductSubName As String
    Public objFrmProduct As Object
    Private blnShowDeleteButton As Boolean


    Private objParameterToRead As EBIParameters


    ''' <summary>
    ''' The age limits are constants, so every instance shares them; entry ages run from 35 to 70
    ''' and vesting ages from 45 to 80.
    ''' </summary>
    Private Const intMaxAge As Integer = 70
    Private Const intMinAge As Integer = 35
    Private Const intMinVestingAge As Integer = 45
    Private Const intMaxVestingAge As Integer = 80


    ''' <summary>
    ''' intMaxSA has no initial value, so it stays 0 until something assigns it, unlike the minimum
    ''' sum assured and premium.
    ''' </summary>
    Private intMinSA As Integer = 10000
    Private intMaxSA As Integer
    Private intMinPremium As Integer = 200000

    Private frmtopup_LLPSP As frmTopUpNew

    ''' <summary>
    ''' Both fields are typed Object, so any member used on them is resolved by late binding at run
    ''' time.
    ''' </summary>
    Private oParamForEBI_PRLP As Object
    Private oPRLP As Object

    Dim bComplete As Boolean

#Region "Variable For DB connection"
    ''' <summary>
    ''' A new DBSQL is created with each instance of the control.
    ''' </summary>
    Dim objDB As New DBSQL
    ''' <summary>
    ''' VB array sizes give the upper index, so sarrdbsql holds 2 strings, strInsertDataSQL 5,
    ''' strDeleteExitingData 4 and strSQL 2.
    ''' </summary>
    Dim sarrdbsql(1) As String
    Dim strInsertDataSQL(4) As String
    Dim strDeleteExitingData(3) As String

    Dim iTerm_LTPM As Integer
    Dim dAnnuityValue_LTPM As Double
    Dim dAnnuEBI10_LTPM As Double
    Dim dAnnuEBI6_LTPM As Double
    Dim iRepricingYears_LTPM As Integer
    Dim iPensionMode_LTPM As Integer
    Dim iPensionType_LTPM As Integer
    Dim iSpouseAge_LTPM As Integer
    Dim sAnnuOpt1_LTPM As String
    Dim sFreqPen_LTPM As String
    Dim sPensionPer_LTPM As String
    Dim YieldForScene2 As Double
    Dim YieldForScene1 As Double
    ''' <summary>
    ''' Output is declared without a size, so it is Nothing until an array is assigned, and indexing
    ''' it earlier throws NullReferenceException.
    ''' </summary>
    Private EbiInput As New EBIInputParameters
    Private Output() As EBIOutputParameters
    Dim strSQL(1) As String
#End Region

    ''' <summary>
    ''' The fund strings start as empty strings rather than Nothing, so comparing or concatenating
    ''' them before assignment does not fail.
    ''' </summary>
    Dim Fund1 As String = ""
    Dim Fund2 As String = ""
    Dim Fund3 As String = ""
    Dim Fund4 As String = ""
    Dim Fund5 As String = ""
    Dim Fund6 As String = ""
    Dim Fund7 As String = ""
#End Region

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents GPPLP As System.Windows.Forms.GroupBox
    Friend WithEvents cmbSalesChannel As System.Windows.Forms.ComboBox
    Friend WithEvents txtVestingAge As System.Windows.Forms.TextBox
    Friend WithEvents txtPODSumAssured As System.Windows.Forms.TextBox
    Friend WithEvents lblPODSumAssured As System.Windows.Forms.Label
    Friend WithEvents cmbPODTermofIllustration As System.Windows.Forms.ComboBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents cmbPODPortfolioStratergy As System.Windows.Forms.ComboBox
    Friend WithEvents lblPODPortfolioStratergy As System.Windows.Forms.Label
    Friend WithEvents txtFRDFlexiBal As System.Windows.Forms.TextBox
    Friend WithEvents txtFRDOpportunity As System.Windows.Forms.TextBox
    Friend WithEvents txtFRDBlueChip As System.Windows.Forms.TextBox
    Friend WithEvents lblFRDFlexiBal As System.Windows.Forms.Label
    Friend WithEvents lblFRDOpportunity As System.Windows.Forms.Label
    Friend WithEvents lblFRDBlueChip As System.Windows.Forms.Label
    Friend WithEvents txtPODTermOfIllustration As System.Windows.Forms.TextBox
    Friend WithEvents cmbPODVestingAge As System.Windows.Forms.ComboBox
    Friend WithEvents lblPODVestingAge As System.Windows.Forms.Label
    Friend WithEvents cmbFRDSpouseAge As System.Windows.Forms.ComboBox
    Friend WithEvents cmbFRDFrequencyofPension As System.Windows.Forms.ComboBox
    Friend WithEvents lblFRDSpouseAge As System.Windows.Forms.Label
    Friend WithEvents lblFRDFrequencyofPension As System.Windows.Forms.Label
    Friend WithEvents cmbFRDAnnuityLifeGuarented As System.Windows.Forms.ComboBox
    Friend WithEvents optFRDAnnuityLifeGuarented As System.Windows.Forms.RadioButton
    Friend WithEvents optFRDAnnuityJointWoRPP As System.Windows.Forms.RadioButton
    Friend WithEvents optFRDAnnuityJointWRPP As System.Windows.Forms.RadioButton
    Friend WithEvents optFRDAnnuityLifeWRPP As System.Windows.Forms.RadioButton
    Friend WithEvents optFRDAnnuityLifeWoRPP As System.Windows.Forms.RadioButton
    Friend WithEvents lblFRDinfo2 As System.Windows.Forms.Label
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
    Friend WithEvents btnTopUp As System.Windows.Forms.Button
    Friend WithEvents txtFRDMoneyMarket As System.Windows.Forms.TextBox
    Friend WithEvents txtFRDIncome As System.Windows.Forms.TextBox
    Friend WithEvents txtFRDMulticapBal As System.Windows.Forms.TextBox
    Friend WithEvents txtFRDMulticapGrowth As System.Windows.Forms.TextBox
    Friend WithEvents lblFRDMoneyMarket As System.Windows.Forms.Label
    Friend WithEvents lblFRDIncome As System.Windows.Forms.Label
    Friend WithEvents lblFRDMulticapBal As System.Windows.Forms.Label
    Friend WithEvents lblFRDMulticapGrowth As System.Windows.Forms.Label
    Friend WithEvents lblFRDinfo1 As System.Windows.Forms.Label
    Friend WithEvents lblFRDMain As System.Windows.Forms.Label
    Friend WithEvents btnGenerateEBI As System.Windows.Forms.Button
    Friend WithEvents btnGenerateQPE As System.Windows.Forms.Button
    Friend WithEvents txtPODTotalFirstPremium As System.Windows.Forms.TextBox
    Friend WithEvents lblPODTotalFirstPremium As System.Windows.Forms.Label
    Friend WithEvents lblPODECSCity As System.Windows.Forms.Label
    Friend WithEvents cmbPODECSCity As System.Windows.Forms.ComboBox
    Friend WithEvents txtPODAnnualPremium As System.Windows.Forms.TextBox
    Friend WithEvents cmbPODPaymentMode As System.Windows.Forms.ComboBox
    Friend WithEvents txtPODModalPremium As System.Windows.Forms.TextBox
    Friend WithEvents lblPODInfo As System.Windows.Forms.Label
    Friend WithEvents lblPODAnnualPremium As System.Windows.Forms.Label
    Friend WithEvents lblPODTermofIllustration As System.Windows.Forms.Label
    Friend WithEvents lblPODModalPremium As System.Windows.Forms.Label
    Friend WithEvents lblPODPaymentMode As System.Windows.Forms.Label
    Friend WithEvents lblPODInfoMain As System.Windows.Forms.Label
    Friend WithEvents lblInfo As System.Windows.Forms.Label
    Friend WithEvents chkFRDRGF As System.Windows.Forms.CheckBox

    ''' <summary>
    ''' The property is typed Object, but the value is stored as a Boolean, so the getter always
    ''' returns a boxed Boolean.
    ''' </summary>
    Public Property ShowDeleteButton() As Object
        Get
            Return blnShowDeleteButton
        End Get
        Set(ByVal value As Object)
            ' CBool accepts True/False, numbers (any non-zero is True) and strings such as "True".
            ' A value it cannot convert throws InvalidCastException and leaves the flag unchanged.
            blnShowDeleteButton = CBool(value)
        End Set
    End Property

    Public Sub SetLADetails()

        ' The flag makes this a one-time copy: after the first successful call, later edits on the
        ' form no longer reach Common unless blnSetData is cleared again.
        If Common.blnSetData = False Then

            Common.strApplicationNumber = AppNo
            Common.intAddressOrPhotoProof = Me.cmbLAAddressProof.SelectedIndex
            Common.intIdentityProof = Me.cmbLAIdentityProof.SelectedIndex
            Common.intIncomeProof = Me.cmbLAIncomeProof.SelectedIndex
            Common.blnEBIProof = IsSignedBI
            Common.strMICRCode = MicrCode
            Common.strPINCode = PinCode
            Common.blnHTWT = IsHtWtSubmitted
            Common.blnNominee = IsNomPropAppointee

            ' IIf evaluates both branches and returns Object. An empty TotalFPD yields Integer 0,
            ' which is converted to "0" for Double.Parse, giving 0.0. "150000" gives 150000.0, and
            ' non-numeric text throws FormatException.
            Common.dblTotalFPD = Double.Parse(IIf(TotalFPD.Equals(String.Empty), 0, TotalFPD))

            ' The flag is set only after the parse, so if Parse throws the flag stays False and
            ' the next call repeats the copy, overwriting the fields already assigned.
            Common.blnSetData = True
        End If


    End Sub

    Public Overrides Function Validate_LA() As Boolean
        ' The result starts as True, and each failing branch sets it to False. Because the checks
        ' form one ElseIf chain, only the first failing rule is reported.
        Validate_LA = True
        If AppNo = "" Then
            MessageBox.Show("Please Enter the Application Number", StrProductName)
            Validate_LA = False
        ElseIf AppNo.Length < 8 Or AppNo.Length > 15 Then
            MessageBox.Show("Application Form Number Should Not Be Less than 8 Digits or Greater than 15 Digits", StrProductName)
            Validate_LA = False
        ElseIf MicrCode.Trim <> "" And (MicrCode.StartsWith("0") Or MicrCode.Length <> 9) Then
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
        ElseIf Me.cmbLAAddressProof.SelectedIndex = -1 Then
            MessageBox.Show("Please Select Address/Photo Proof ", StrProductName)
            Validate_LA = False
        ElseIf Me.cmbLAIdentityProof.SelectedIndex = -1 Then
            MessageBox.Show("Please Select Identity Proof ", StrProductName)
            Validate_LA = False
        ElseIf Me.cmbLAIncomeProof.SelectedIndex = -1 Then
            MessageBox.Show("Please Select Income Proof ", StrProductName)
            Validate_LA = False
        ElseIf Me.cmbLAPayModeFPD.SelectedIndex = -1 Then
            MessageBox.Show("Please Select Mode of Payment FPD", StrProductName)
            Validate_LA = False
        End If


    End Function


    Private Sub btnDelete_Click(sender As Object, e As EventArgs) Handles btnDelete.Click
        ' The call is late-bound on an Object field. If objFrmProduct is Nothing it throws
        ' NullReferenceException. The control's own Name is passed so the form can tell which
        ' product panel asked for deletion.
        objFrmProduct.SetControlsAfterDeleteButton(Me.Name)
    End Sub

    Private Sub txtLA_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txtLAApplicationNo.KeyPress, txtLAPinCode.KeyPress, txtLAMICRCode.KeyPress, txtLACollectedFirstPremium.KeyPress
        Dim iKeyChar As Integer
        ' Asc turns the typed character into its code for Common.onlynumber. Setting Handled to
        ' True stops the key from reaching the text box. The same rule covers the application
        ' number, PIN code, MICR code and collected first premium boxes.
        iKeyChar = Asc(e.KeyChar)
        e.Handled = Common.onlynumber(iKeyChar)

    End Sub

#Region "Initialize Form"

    Public Sub New()
        InitializeComponent()
    End Sub

    'UserControl overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Components are released only on an explicit Dispose (disposing True). On the finalizer
        ' path only the base class cleanup runs.
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

#End Region

End Class
