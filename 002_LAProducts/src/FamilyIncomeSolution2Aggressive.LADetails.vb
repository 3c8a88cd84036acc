' Holds the life-assured details part of a product form built on the shared Product base, with two
' component codes and two combo product names. SetLADetails copies the entered proofs, codes and
' flags into shared fields once. Validate_LA checks the same inputs in a fixed order and stops at
' the first problem with a message. Key-press handlers limit the numeric boxes to digits, and
' editing the application number updates the report number and signals the section change.
Imports System.Data.OleDb
Partial Public Class FamilyIncomeSolution2Aggressive
    Inherits Product

#Region "Declarations"
    Dim EBIResponse As New Text.StringBuilder
    Dim ComboInvesmentReturn As New Text.StringBuilder
    Dim Illustration1 As New Text.StringBuilder
    Dim Illustration2 As New Text.StringBuilder
    Dim AnnutyGSIP As New Text.StringBuilder
    Dim AnnutyPinsup As New Text.StringBuilder
    Dim PremiumSummery As New Text.StringBuilder
    Dim EbiInput_PinSup As New EBIInputParameters
    Dim EbiInput As New TradInputParameter
    Public dSumAssured As Double = 0
    Dim loadCounter As Integer = 0
    Dim iPremMultiplyFactor As Integer = 1
    Dim intAPMultiplier As Integer = 1
    ''' <summary>
    ''' The base code and the two component codes are kept separately so each component can be
    ''' referred to on its own.
    ''' </summary>
    Dim strProductCode As String = "BT"
    Dim strProduct1Code As String = "BT01"
    Dim strProduct2Code As String = "BT02"
    Private ReadOnly StrProductName As String = "Family Income Solution II – Aggressive"
    Private ReadOnly strComboProductName1 As String = "IcareII"
    Private ReadOnly strComboProductName2 As String = "Wealth Builder II"

    Dim ebiInput4 As New TradInputParameter
    Dim ebiOutput As New TraditionalOutputParameters
    Dim ebiInputIA As New TradInputParameter

    Dim strResponse As New System.Text.StringBuilder
    Dim strResponseIllustration As New System.Text.StringBuilder
    Dim Fund_allocation As New System.Text.StringBuilder
    Dim dNSAPCharges As Double = 0
    Dim objDB As DBSQL = New DBSQL
    ''' <summary>
    ''' These are VB array declarations, so the number is the upper bound: strSQL holds 2 entries,
    ''' strInsertDataSQL 5 and strDeleteExitingData 4.
    ''' </summary>
    Private strSQL(1) As String
    Private strInsertDataSQL(4) As String
    Private strDeleteExitingData(3) As String


#End Region

    Public Sub New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' The property has no declared type, so it is Object. It reads and writes the base-class flag
    ''' blnShowDeleteButton directly.
    ''' </summary>
    Public Property ShowDeleteButton()
        Get
            Return blnShowDeleteButton
        End Get
        Set(ByVal Value)
            blnShowDeleteButton = Value
        End Set

    End Property
    Public Sub SetLADetails()
        ' The blnSetData guard makes the copy happen only once. Later edits are not copied again
        ' until something outside this method clears the flag.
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
            blnSetData = True
        End If

    End Sub
    ''' <summary>
    ''' The checks run in order and only the first failing one is reported, so the user fixes one
    ''' problem per attempt.
    ''' </summary>
    Public Overrides Function Validate_LA() As Boolean
        Dim Result As Boolean = True
        If AppNo = "" Then
            MessageBox.Show("Please Enter the Application Number", StrProductName)
            Result = False

        ElseIf (AppNo.Length < 6) Or (AppNo.Length > 15) Then
            MessageBox.Show("Application Form Number Should Not Be Less than 6 Digits or Greater than 15 Digits", StrProductName)
            Result = False

        ElseIf (MicrCode.Trim <> "") And (MicrCode.StartsWith("0") Or MicrCode.Length <> 9) Then
            MessageBox.Show("MICR code should be of 9 characters and should not start with 0", StrProductName)
            Result = False

        ElseIf PinCode = "" Then
            MessageBox.Show("Please Enter the PinCode", StrProductName)
            Result = False

        ElseIf (PinCode.StartsWith("0") Or PinCode.Length <> 6) Then
            MessageBox.Show("Pincode should be of 6 characters and should not start with 0", StrProductName)
            Result = False

        ElseIf TotalFPD = "" Then
            MessageBox.Show("Please Enter the Collected First Premium Deposit", StrProductName)
            Result = False

        ElseIf cmbLAAddressProof.SelectedIndex = -1 Then
            MessageBox.Show("Please Select Address/Photo Proof ", StrProductName)
            Result = False

        ElseIf cmbLAIdentityProof.SelectedIndex = -1 Then
            MessageBox.Show("Please Select Identity Proof ", StrProductName)
            Result = False

        ElseIf cmbLAIncomeProof.SelectedIndex = -1 Then
            MessageBox.Show("Please Select Income Proof ", StrProductName)
            Result = False

        ElseIf cmbLAPayModeFPD.SelectedIndex = -1 Then
            MessageBox.Show("Please Select Mode of Payment FPD", StrProductName)
            Result = False
        ElseIf (Double.Parse(txtModalPremium.Text) Mod 100) > 0 Then
            Dim intRemainder As Integer = CInt(Double.Parse(txtModalPremium.Text) Mod 100)
            If intRemainder > 0 Then
                If MessageBox.Show("Your Modal Premium has been rounded off to Rs. " & _
                              Double.Parse(txtModalPremium.Text) - intRemainder + 100 & " Click OK to accept or Cancel to modify.", StrProductName, MessageBoxButtons.OKCancel) = DialogResult.OK Then
                    txtModalPremium.Text = Double.Parse(txtModalPremium.Text) - intRemainder + 100
                Else
                    txtModalPremium.Focus()
                End If
                ' Result is False whether the user accepts or cancels the rounding, so the rounded
                ' premium has to pass a fresh validation.
                Result = False
            End If
        End If

        Return Result
    End Function
    ''' <summary>
    ''' Common.onlynumber decides from the key code whether to swallow the key, and the form uses
    ''' its return value as e.Handled.
    ''' </summary>
    Private Sub txtLA_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtLAMICRCode.KeyPress, txtLAPinCode.KeyPress, txtLACollectedFirstPremium.KeyPress, txtLAApplicationNo.KeyPress
        Dim KeyAscii As Integer = Asc(e.KeyChar)
        e.Handled = Common.onlynumber(KeyAscii)
    End Sub

    Private Sub btnDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDelete.Click
        objFrmProduct.SetControlsAfterDeleteButton(Me.Name)
    End Sub

    Private Sub txtLAApplicationNo_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtLAApplicationNo.TextChanged
        ' Every change to the application number is copied to the report number and marks the
        ' section as changed.
        strApplicationNumber_ForPQSReport = AppNo
        ChangeInLASection()
    End Sub

    ''' <summary>
    ''' This handler is attached to the same four text boxes as txtLA_KeyPress and sets e.Handled
    ''' from the same check.
    ''' </summary>
    Private Sub txtLAApplicationNo_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtLAApplicationNo.KeyPress, txtLAMICRCode.KeyPress, txtLAPinCode.KeyPress, txtLACollectedFirstPremium.KeyPress
        Dim KeyAscii As Integer = Asc(e.KeyChar)
        e.Handled = Common.onlynumber(KeyAscii)
    End Sub
End Class
