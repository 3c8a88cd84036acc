' Collects and checks the life-assured details for one pension product as a Windows Forms control
' derived from Product. Validate_LA tests the application number, MICR code, pin code, first
' premium deposit and four selection lists in a fixed order, stopping at the first failure.
' SetLADetails copies the same values into the shared Common settings, but only while
' Common.blnSetData is false. The delete button hands the decision to the parent form held in
' objFrmProduct. The four numeric text boxes share one key filter.
#Region "Imports"
Imports System.IntPtr
#End Region
Partial Public Class EllitePension2
    Inherits Product

#Region "Variables"
    Private strProductCode As String = "U65"
    Private ReadOnly StrProductName As String = "Elite Pension II"
    Private strProductSubName As String
    Public objFrmProduct As Object
    Private blnShowDeleteButton As Boolean
    Private objParameterToRead As EBIParameters

    Private iRepricingYears_EP2 As Integer
    Private iPensionMode_EP2 As Integer
    Private iPensionType_EP2 As Integer
    Private iSpouseAge_EP2 As Integer
    Private sAnnuOpt1_EP2 As String
    Private dAnnuityValue_EP2 As Double
    Private dAnnuEBI10_EP2 As Double
    Private dAnnuEBI6_EP2 As Double
    Private sFreqPen_EP2 As String
    Private sPensionPer_EP2 As String

    Dim strSQL(1) As String
    Dim Fund1, Fund2, Fund3, Fund4, Fund5, Fund6, Fund7 As String
    Dim intMaxAge As Integer
    Dim intMinAge As Integer
    Dim intMinTerm As Integer
    Dim intMaxTerm As Integer
    Dim intMinVestingAge As Integer = 50

    Dim intMaxVestingAge As Integer
    Dim intMinAP As Double
    Dim dOpportunityPercent_EP2 As Double
    Dim dMultCapGrowthPercent_EP2 As Double
    Dim dBlueChipPercent_EP2 As Double
    Dim dMultiCapBalPercent_EP2 As Double
    Dim dIncomePercent_EP2 As Double
    Dim dMoneyMarketPercent_EP2 As Double
    Dim dDynamicPE_EP2 As Double

    Private frmtopup_EP As frmTopUpNew
    Private oParamForEBI_PRLP As Object
    Private oPRLP As Object
    Private bComplete As Boolean
    Dim objDB As New DBSQL
    Dim sarrdbsql(1) As String
    Dim strInsertDataSQL(4) As String
    Dim strDeleteExitingData(3) As String
    Dim EbiInput As New EBIInputParameters
    Dim Output() As EBIOutputParameters
#End Region

#Region "Public Properties"
    ''' <summary>
    ''' The flag is exposed as Object but stored as Boolean, so any assigned value is converted to
    ''' Boolean on set.
    ''' </summary>
    Public Property ShowDeleteButton() As Object
        Get
            Return blnShowDeleteButton
        End Get
        Set(ByVal Value As Object)
            blnShowDeleteButton = Value
        End Set
    End Property
#End Region

#Region "Supporting Methods"

    Public Overloads Sub SetLADetails()
        ' Common.blnSetData acts as a one-time latch: the first call copies the fields and sets
        ' it, and later calls leave Common unchanged.
        If Not Common.blnSetData Then
            Common.strApplicationNumber = AppNo
            Common.intAddressOrPhotoProof = cmbLAAddressProof.SelectedIndex
            Common.intIdentityProof = cmbLAIdentityProof.SelectedIndex
            Common.intIncomeProof = cmbLAIncomeProof.SelectedIndex
            Common.blnEBIProof = IsSignedBI
            Common.strMICRCode = MicrCode
            Common.strPINCode = PinCode
            Common.blnHTWT = IsHtWtSubmitted
            Common.blnNominee = IsNomPropAppointee
            ' IIf picks 0 when TotalFPD equals String.Empty; otherwise the text itself is parsed.
            ' For example, "" gives 0 and "2500" gives 2500. Text that is not numeric makes
            ' Double.Parse throw.
            Common.dblTotalFPD = Double.Parse(IIf(Object.Equals(TotalFPD, String.Empty), 0, TotalFPD))
            Common.blnSetData = True
        End If
    End Sub

    Public Overrides Function Validate_LA() As Boolean
        ' Starts true, and each failing branch shows one message and sets it false. Because of the
        ' ElseIf chain, only the first failing check is reported.
        Validate_LA = True
        If AppNo = "" Then
            MessageBox.Show("Please Enter the Application Number", StrProductName)
            Validate_LA = False
        ElseIf AppNo.Length < 8 Or AppNo.Length > 15 Then
            MessageBox.Show("Application Form Number Should Not Be Less than 8 Digits or Greater than 15 Digits", StrProductName)
            Validate_LA = False
        ElseIf Not MicrCode.Trim = "" And (MicrCode.StartsWith("0") Or (MicrCode.Length <> 9)) Then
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

#Region "Common Control Events"
    Private Sub btnDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDelete.Click
        ' This is a late-bound call on an Object field. objFrmProduct must already refer to a form
        ' that has SetControlsAfterDeleteButton, which receives this control's Name.
        objFrmProduct.SetControlsAfterDeleteButton(Me.Name)
    End Sub

    Private Sub txtLA_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtLAApplicationNo.KeyPress, txtLACollectedFirstPremium.KeyPress, txtLAPinCode.KeyPress, txtLAMICRCode.KeyPress
        ' Setting e.Handled to true discards the key. Common.onlynumber's result for the key code
        ' decides that for all four text boxes.
        Dim KeyAscii As Integer = Asc(e.KeyChar)
        e.Handled = Common.onlynumber(KeyAscii)
    End Sub

#End Region

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call.
    End Sub

    ''' <summary>
    ''' Designer-owned components are released only on explicit disposal, not during finalization.
    ''' The base class is then always disposed.
    ''' </summary>
    <DebuggerStepThrough()> Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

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

End Class
