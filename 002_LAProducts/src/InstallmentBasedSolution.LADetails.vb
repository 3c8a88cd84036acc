' Holds the validation and event handling for the LA section of the installment-based product
' form. Validate_LA checks the entered fields in a fixed order and stops at the first failure,
' showing one message. SetLADetails copies the section's values into shared Common fields only
' once, guarded by Common.blnSetData. Key presses in the numeric text boxes are filtered through
' onlynumber, and the delete button hands control to objFrmProduct.
Imports CrystalDecisions.CrystalReports.Engine

Partial Public Class InstallmentBasedSolution
    Inherits Product
#Region " Windows Form Designer generated code "

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

#End Region

    ''' <summary>
    ''' The property is untyped, so it reads and writes an Object held in blnShowDeleteButton.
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

        ' Once Common.blnSetData is True, later calls leave every Common value as it was first
        ' copied.
        If Common.blnSetData = False Then
            Common.strApplicationNumber = AppNo
            Common.intAddressOrPhotoProof = cmbLAAddressProof.SelectedIndex
            Common.intIdentityProof = cmbLAIdentityProof.SelectedIndex
            Common.intIncomeProof = cmbLAIncomeProof.SelectedIndex
            Common.blnEBIProof = IsSignedBI
            Common.strMICRCode = MicrCode
            Common.strPINCode = PinCode
            Common.blnHTWT = IsHtWtSubmitted
            Common.blnNominee = IsNomPropAppointee

            Common.blnSetData = True

        End If


    End Sub
    ''' <summary>
    ''' Returns True only when every check passes; each ElseIf runs only if all earlier checks
    ''' passed, so one call shows at most one message.
    ''' </summary>
    Public Overrides Function Validate_LA() As Boolean
        ''''''''''''''''''''''''''''''''''''''''''
        ' Purpose   : To Validate LA Details
        ' Parameters: 
        '   ByVal   : 
        '   ByRef   : 
        ''''''''''''''''''''''''''''''''''''''''''
        Dim bln_flag As Boolean = True
        ' Being an Integer, this takes a rounded whole number when given the Double remainder
        ' below.
        Dim intAmount As Integer

        If AppNo = "" Then
            MessageBox.Show("Please Enter the Application Number", StrProductName)
            bln_flag = False
        ElseIf AppNo.Length < 6 Or AppNo.Length > 15 Then
            MessageBox.Show("Application Form Number Should Not Be Less than 6 Digits or Greater than 15 Digits", StrProductName)
            bln_flag = False
        ElseIf MicrCode.Trim <> "" And (MicrCode.StartsWith("0") Or MicrCode.Length <> 9) Then

            MessageBox.Show("MICR code should be of 9 characters and should not start with 0", StrProductName)
            bln_flag = False
        ElseIf PinCode = "" Then
            MessageBox.Show("Please Enter the PinCode", StrProductName)
            bln_flag = False
        ElseIf PinCode.StartsWith("0") Or PinCode.Length <> 6 Then
            MessageBox.Show("Pincode should be of 6 characters and should not start with 0", StrProductName)
            bln_flag = False
        ElseIf TotalFPD = "" Then
            MessageBox.Show("Please Enter the Collected First Premium Deposit", StrProductName)
            bln_flag = False
        ElseIf cmbLAAddressProof.SelectedIndex = -1 Then
            MessageBox.Show("Please Select Address/Photo Proof ", StrProductName)
            bln_flag = False
        ElseIf cmbLAIdentityProof.SelectedIndex = -1 Then
            MessageBox.Show("Please Select Identity Proof ", StrProductName)
            bln_flag = False
        ElseIf cmbLAIncomeProof.SelectedIndex = -1 Then
            MessageBox.Show("Please Select Income Proof ", StrProductName)
            bln_flag = False
        ElseIf cmbLAPayModeFPD.SelectedIndex = -1 Then
            MessageBox.Show("Please Select Mode of Payment FPD", StrProductName)
            bln_flag = False
        ElseIf Double.Parse(txtModalPremium.Text) Mod 100 > 0 Then
            intAmount = Double.Parse(txtModalPremium.Text) Mod 100
            If intAmount > 0 Then
                If MessageBox.Show("Your Modal Premium has been rounded off to Rs. " & (Double.Parse(txtModalPremium.Text) - intAmount + 100) & " Click OK to accept or Cancel to modify.", _
                                StrProductName, MessageBoxButtons.OKCancel) = DialogResult.OK Then
                    ' Replaces the premium with the amount rounded up to the next multiple of 100.
                    txtModalPremium.Text = Double.Parse(txtModalPremium.Text) - intAmount + 100
                Else
                    txtModalPremium.Focus()
                End If
            End If
            ' Validation still fails even after the user accepts the rounded premium, so it must
            ' be run again to pass.
            bln_flag = False
        End If

        Return bln_flag


    End Function

    Private Sub txtLA_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtLAApplicationNo.KeyPress, txtLACollectedFirstPremium.KeyPress, txtLAPinCode.KeyPress, txtLAMICRCode.KeyPress
        'Purpose    :       "KEYPRESS handler to accept only numeric values "
        'Returns    : NULL

        Dim intKeyAscii As Integer
        intKeyAscii = Asc(e.KeyChar)
        ' Setting e.Handled to onlynumber's result stops the text box from taking the key when
        ' onlynumber returns True.
        e.Handled = onlynumber(intKeyAscii)

    End Sub

    Private Sub btnDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDelete.Click
        '       Purpose              : Triggered on Click Event of btndelete
        '       Parameter           : sender, evnt 
        '        Returns               : Nothing
        '       Added On            : 18 Sep 2005

        objFrmProduct.SetControlsAfterDeleteButton(Me.Name)
    End Sub

    Private Sub txtLAApplicationNo_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtLAApplicationNo.TextChanged

        ' Keeps strApplicationNumber_ForPQSReport equal to the current application number on every
        ' edit, before ChangeInLASection runs.
        strApplicationNumber_ForPQSReport = AppNo
        Call ChangeInLASection()

    End Sub

    ''' <summary>
    ''' Handles the same four text boxes' KeyPress events as txtLA_KeyPress, so both handlers run
    ''' for each key press.
    ''' </summary>
    Private Sub txtLAApplicationNo_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtLAApplicationNo.KeyPress, txtLACollectedFirstPremium.KeyPress, txtLAPinCode.KeyPress, txtLAMICRCode.KeyPress
        '        Purpose   : triggered on KeyPress event of txtAppNumber
        '        Parameters: Keypress eventarg
        '        Returns    : None
        '        Added On   : 06 mar 2005
        '        Comments  : validates on key press of txtAppNumber

        Dim intKeyAscii As Integer

        intKeyAscii = Asc(e.KeyChar)
        e.Handled = onlynumber(intKeyAscii)
    End Sub

End Class
