' A partial user control for a single-premium product that derives from Product; this part handles
' the life-assured entry section. Validate_LA checks the application number, MICR code, pin code,
' collected first premium deposit and four proof/pay-mode selections in a fixed order, and stops
' at the first failure. SetLADetails then copies the entered values into shared fields once,
' guarded by the blnSetData flag, which it sets only when the premium deposit parses. A common
' key-press handler filters keys in the numeric boxes, and two text-change handlers refresh
' dependent state as the user types.
Imports System.io
Imports System.Data.OleDb
Imports System.Windows.Forms
Imports System.Runtime.Serialization.formatters.Binary
Imports LAProducts.BL_Indexing
Imports System.Math

Partial Public Class iAssure
    Inherits LAProducts.Product
    'This is a product specific variable Product Code for iAssure
    Private ReadOnly strProductCode As String = "E06"
    ''' <summary>
    ''' Caption for every message box raised in this part.
    ''' </summary>
    Private ReadOnly StrProductName As String = "iAssure Single Premium"

    ''' <summary>
    ''' Late-bound, so the SetControlsAfterDeleteButton call in btnDelete_Click is resolved at run
    ''' time; it must hold an object exposing that method before the delete button is clicked.
    ''' </summary>
    Public objFrmProduct As Object
    ''' <summary>
    ''' Backing field for ShowDeleteButton.
    ''' </summary>
    Dim blnShowDeleteButton As Boolean
    Dim EbiInput As EBIInputParameters = New EBIInputParameters
    Private objParameterToRead As EBIParameters
    Private iMaxAge As Integer
    Private iMinAge As Integer
    Private iMaxAge5 As Integer
    Private iMinAge5 As Integer
    Private iMaxAge10 As Integer
    Private iMinAge10 As Integer
    Private LoadComplete As Boolean
    Private iMaxAgeWithDB As Integer
    Private iMaxAgeWithoutDB As Integer
    Private iMaxVestingAge As Integer
    Private iMinVestingAge As Integer
    Private iMinTerm As Integer
    Private iMaxTerm As Integer
    Private iMinAP As Integer
    Private iMaxAP As Integer
    Private iMinMaturityAge As Integer
    Private iMaxMaturityAge As Integer
    Private iMaxMaturityAge10 As Integer
    Private frmtopup_LLW As frmTopUpNew
    Private sName_LLSP As String
    Private sProductCode As String
    Private iIterations_LLSP As Integer
    Private iage_LLSP As Integer
    Private iGender_LLSP As Integer
    Private iTerm_LLSP As Integer
    Private iTermStart_LLSP As Integer
    Private iTermEnd_LLSP As Integer
    Private dDeathBenefit_LLSP As Double
    Private dPremiumAmount_LLSP As Double
    Private dADBRSA_LLSP As Double
    Private dIRR() As Double
    ''' <summary>
    ''' VB array bounds are upper indices, so dYield(1) holds two elements, indices 0 and 1.
    ''' </summary>
    Private dYield(1) As Double
    Private dMaxPercent_LLSP As Double
    Private dBalPercent_LLSP As Double
    Private dProPercent_LLSP As Double
    Private dPrePercent_LLSP As Double
    Private dMultPercent_LFTS As Double
    Private dRichPercent_LFTS As Double
    Private dFBalPercent_LFTS As Double
    Private iNoOfpages_LLSP As Integer
    Private iLinesOnLastPage_LLSP As Integer
    Private strName As String
    Private bWithDB_LLSP As Boolean
    Private bADBR_LLSP As Boolean
    Private bWOP_LLSP As Boolean
    Private bIsLifeTime_LLSP As Boolean
    Private dEBIof10_LLSP(,) As Double
    Private dEBIof6_LLSP(,) As Double
    Private dTempEBI_LLSP(,) As Double
    Private dAnnuEBI10_LLSP As Double
    Private dAnnuEBI6_LLSP As Double
    Private iRepricingYears_LLSP As Integer
    Private iPensionMode_LLSP As Integer
    Private iPensionType_LLSP As Integer
    Private iSpouseAge_LLSP As Integer
    Private sAnnuOpt1_LLSP As String
    Private sFreqPen_LLSP As String
    Private sResAnnu_LLSP As String
    Private sPensionPer_LLSP As String
    Private sAnnuOpt2_LLSP As String
    Public oParamForEBI_LLSP As Object
    Private oLLSP_LLSP As Object
    Public bComplete As Boolean
    Private objDB As DBSQL = New DBSQL
    ''' <summary>
    ''' By the same rule these arrays hold two, five, four and two strings respectively.
    ''' </summary>
    Private sarrdbsql(1) As String
    Private strInsertDataSQL(4) As String
    Private strDeleteExitingData(3) As String
    Private strSQL(1) As String
    ''' <summary>
    ''' Initialized to 0.03 and not reassigned in this part.
    ''' </summary>
    Private dServiceTax As Double = 0.03

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents is required for the Handles clauses below to attach; New calls
    ''' InitializeComponent before any of these handlers can fire.
    ''' </summary>
    Friend WithEvents btnGenerateEBI As System.Windows.Forms.Button
    Friend WithEvents btnGenerateQPE As System.Windows.Forms.Button
    Friend WithEvents GPLLSP As System.Windows.Forms.GroupBox
    Friend WithEvents txtPODTotalFirstPremium As System.Windows.Forms.TextBox
    Friend WithEvents lblPODTotalFirstPremium As System.Windows.Forms.Label
    Friend WithEvents txtPODSinglePremium As System.Windows.Forms.TextBox
    Friend WithEvents lblPODSinglePremium As System.Windows.Forms.Label
    Friend WithEvents lblPODTermofpolicy As System.Windows.Forms.Label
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
    Friend WithEvents cmbLAPayModeFPD As System.Windows.Forms.ComboBox
    Friend WithEvents lblPayModefpd As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtPODSA As System.Windows.Forms.TextBox
    Friend WithEvents cmbPODSAPerc As System.Windows.Forms.ComboBox
    Friend WithEvents cmbPODTerm As System.Windows.Forms.ComboBox
    Friend WithEvents txtTotFirstPrem As System.Windows.Forms.TextBox
    Friend WithEvents txtServiceTax As System.Windows.Forms.TextBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txtEduTax As System.Windows.Forms.TextBox
    Friend WithEvents ChkPan As System.Windows.Forms.CheckBox
    Friend WithEvents chkFrm60 As System.Windows.Forms.CheckBox
    Friend WithEvents ChkNRI As System.Windows.Forms.CheckBox

    ''' <summary>
    ''' Declared without a type, so the property is Object; the setter converts Value implicitly to
    ''' Boolean, and a value that cannot convert throws at assignment.
    ''' </summary>
    Public Property ShowDeleteButton()
        Get
            Return blnShowDeleteButton
        End Get
        Set(ByVal Value)
            blnShowDeleteButton = Value
        End Set
    End Property

    ''' <summary>
    ''' Runs only while blnSetData is False; after a successful pass, later calls do nothing until
    ''' blnSetData is reset elsewhere.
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
            Try
                ' IIf evaluates both branches and returns Object, so an empty TotalFPD yields 0
                ' and parses as 0, while text such as "12a" throws. On that throw the fields above
                ' have already been updated, TotalFPD is reset to 0 and blnSetData stays False, so
                ' the next call retries the whole copy.
                dblTotalFPD = Double.Parse(IIf(Object.Equals(TotalFPD, String.Empty), 0, TotalFPD))
                blnSetData = True
            Catch ex As Exception
                MessageBox.Show("Please Enter numeric value in Collected First Premium Deposit", StrProductName)
                TotalFPD = 0
                blnSetData = False

            End Try
        End If

    End Sub

    ''' <summary>
    ''' Passes this control's Name so the owning form can tell which product control asked to be
    ''' deleted.
    ''' </summary>
    Private Sub btnDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDelete.Click
        'Call the Delete function
        objFrmProduct.SetControlsAfterDeleteButton(Me.Name)
    End Sub
    ''' <summary>
    ''' The ElseIf chain reports only the first failing check, so the user fixes one problem per
    ''' attempt. The function returns True only when no branch fires.
    ''' </summary>
    Public Overrides Function Validate_LA() As Boolean

        Dim valid As Boolean = True

        If AppNo = "" Then
            MessageBox.Show("Please Enter the Application Number", StrProductName)
            valid = False
        ElseIf AppNo.Length < 8 Or AppNo.Length > 15 Then
            MessageBox.Show("Application Form Number Should Not Be Less than 8 Digits or Greater than 15 Digits", StrProductName)
            valid = False
        ElseIf MicrCode.Trim() <> "" And (MicrCode.StartsWith("0") Or MicrCode.Length <> 9) Then ' Removing The Compulsion for MICR code Entering
            MessageBox.Show("MICR code should be of 9 characters and should not start with 0", StrProductName)
            valid = False
        ElseIf PinCode = "" Then
            MessageBox.Show("Please Enter the PinCode", StrProductName)
            valid = False
        ElseIf PinCode.StartsWith("0") Or PinCode.Length <> 6 Then
            MessageBox.Show("Pincode should be of 6 characters and should not start with 0", StrProductName)
            valid = False
        ElseIf TotalFPD = "" Then
            MessageBox.Show("Please Enter the Collected First Premium Deposit", StrProductName)
            valid = False
        ElseIf Not (IsNumeric(TotalFPD)) Then
            MessageBox.Show("Please Enter numeric value in Collected First Premium Deposit", StrProductName)
            valid = False
        ElseIf (TotalFPD.Replace("-", "") <> TotalFPD) Then
            MessageBox.Show("Please Enter numeric value in Collected First Premium Deposit", StrProductName)
            TotalFPD = 0
            valid = False
        ElseIf Double.Parse(TotalFPD) <= 0 Then
            MessageBox.Show("Please Enter value in Collected First Premium Deposit", StrProductName)
            valid = False
        ElseIf cmbLAAddressProof.SelectedIndex = -1 Then
            MessageBox.Show("Please Select Address/Photo Proof ", StrProductName)
            valid = False
        ElseIf cmbLAIdentityProof.SelectedIndex = -1 Then
            MessageBox.Show("Please Select Identity Proof ", StrProductName)
            valid = False
        ElseIf cmbLAIncomeProof.SelectedIndex = -1 Then
            MessageBox.Show("Please Select Income Proof ", StrProductName)
            valid = False
        ElseIf cmbLAPayModeFPD.SelectedIndex = -1 Then
            MessageBox.Show("Please Select Mode of Payment FPD", strProductName)
            valid = False
        End If
        Return valid
    End Function
    ''' <summary>
    ''' One handler serves all four numeric boxes. Asc gives the character code, and the key is
    ''' discarded whenever onlynumber returns True.
    ''' </summary>
    Private Sub txtLA_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtLAApplicationNo.KeyPress, txtLAPinCode.KeyPress, txtLAMICRCode.KeyPress, txtLACollectedFirstPremium.KeyPress

        Dim intKeyChar As Integer
        intKeyChar = Asc(e.KeyChar)
        e.Handled = onlynumber(intKeyChar)

    End Sub

    Private Sub txtLACollectedFirstPremium_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtLACollectedFirstPremium.TextChanged
        ' Enable_PAn runs on every change before the numeric check, so it also sees the
        ' intermediate, non-numeric text.
        Enable_PAn()
        ' IsNumeric("") is False, so clearing the box, for example by deleting the last digit,
        ' also raises this message. The message can appear on each keystroke that leaves the text
        ' non-numeric.
        If Not IsNumeric(TotalFPD) Then
            MessageBox.Show("Please Enter numeric value in Collected First Premium Deposit", StrProductName)
        End If
    End Sub

    Private Sub txtLAApplicationNo_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtLAApplicationNo.TextChanged
        ' Keeps strApplicationNumber_ForPQSReport in step with AppNo on every edit, before
        ' ChangeInLASection reacts to the change.
        strApplicationNumber_ForPQSReport = AppNo
        ChangeInLASection()
    End Sub

    ''' <summary>
    ''' InitializeComponent must run here so the WithEvents controls exist before any handler or
    ''' validation touches them.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'UserControl overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The component container is disposed only on an explicit Dispose call (disposing True),
        ' not during finalization; the base class is disposed in both cases.
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

End Class
