' Runs the LA section of the product form. Typing an application number of at least eight
' characters enables the section's fields. Each later field change is written late-bound onto the
' object that assignObjectFromControl returns, and the values are mirrored into form-level
' variables through SetLADetails. Validate_LA checks the fields in a fixed order and reports only
' the first failure. Enable_PAn ties the PAN, Form 60 and NRI checkboxes to the first premium
' amount and the payment mode, and those three boxes clear one another when checked. On closing,
' product flags are reset in the database, the connection is closed and the main form is restored,
' while fillcity loads the city choices for a state index.
Imports System.Data.OleDb
Imports System.Math
Imports System.Convert


Imports System.ComponentModel
Imports System.Drawing.Printing
Imports Microsoft.Office.Interop
Imports System.Management

Partial Public Class frmProduct
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs as the form closes. Both updates go through the shared connection cn before it is
    ''' closed, so they must run while cn is still open.
    ''' </summary>
    Private Sub frmProduct_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        'connect to database
        Dim cmd As OleDbCommand = New OleDbCommand
        ' The WHERE limits this update to rows already flagged. The second update has no WHERE, so
        ' it zeroes ProductSequence on every row of Product.
        cmd.CommandText = "UPDATE Product SET ProductAlreadyLoaded = False WHERE ProductAlreadyLoaded = True"
        cmd.CommandType = CommandType.Text
        cmd.Connection = cn
        cmd.ExecuteNonQuery()
        cmd.CommandText = "UPDATE Product SET ProductSequence = 0"
        cmd.ExecuteNonQuery()
        cmd.Dispose()
        cn.Close()

        'Reset the selections in the main form and show it.
        objFirstProduct.ClearLADetails()
        ' Setting index 0 on both main-form combos and blanking the application number puts the
        ' main form back to its starting choices before Show makes it visible again.
        objfMain.cmbProduct.SelectedIndex = 0

        objfMain.cmbCombo.SelectedIndex = 0

        objfMain.txtApplicationNumber.Text = ""
        objfMain.Show()
    End Sub

    ''' <summary>
    ''' Copies the LA fields into form-level variables only while blnSetData is False, then sets it
    ''' True. Repeated calls do nothing until ChangeInLASection clears the flag again. The proof
    ''' combos are stored as SelectedIndex, so -1 means nothing is chosen.
    ''' </summary>
    Public Sub SetLADetails()
        If blnSetData = False Then

            strApplicationNumber = txtLAApplicationNo.Text
            intAddressOrPhotoProof = cmbLAAddressProof.SelectedIndex
            intIdentityProof = cmbLAIdentityProof.SelectedIndex
            intIncomeProof = cmbLAIncomeProof.SelectedIndex
            blnEBIProof = chkLAEBIProofProvided.Checked
            strMICRCode = txtLAMICRCode.Text
            strPINCode = txtLAPinCode.Text
            blnHTWT = chkLAHtWt.Checked
            blnNominee = chkLANomProposerAppointee.Checked
            ' An empty premium box becomes 0; otherwise the text is parsed as a Double, so "45000"
            ' gives 45000.
            dblTotalFPD = Double.Parse(IIf(String.Equals(txtLACollectedFirstPremium.Text, String.Empty), 0, txtLACollectedFirstPremium.Text))

            blnSetData = True
        End If

    End Sub


    Private Sub btnDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    ''' <summary>
    ''' Handles text changes in both the LA and iCareII application number boxes, but tests only the
    ''' LA box. At 8 or more characters the dependent controls are enabled, the number is stored as
    ''' AppNo and the details are copied again. Below 8 the controls are disabled but keep their
    ''' values. For example, typing the eighth digit of "12345678" enables them.
    ''' </summary>
    Private Sub txtLAApplicationNo_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtLAApplicationNo.TextChanged, txtIcareIIAppNo.TextChanged
        If txtLAApplicationNo.Text.Length >= 8 Then
            cmbLAAddressProof.Enabled = True
            cmbLAIdentityProof.Enabled = True
            cmbLAIncomeProof.Enabled = True
            chkLAEBIProofProvided.Enabled = True
            txtLAMICRCode.Enabled = True
            txtLAPinCode.Enabled = True
            chkLAHtWt.Enabled = True
            chkLANomProposerAppointee.Enabled = True
            cmbLAPayModeFPD.Enabled = True
            ' The PAN, Form 60 and NRI boxes are enabled here whatever the premium is; a later
            ' call to Enable_PAn can disable them again.
            ChkPan.Enabled = True
            chkFrm60.Enabled = True
            ChkNRI.Enabled = True
            txtLACollectedFirstPremium.Enabled = True
            ' The new Object is replaced at once by the result of assignObjectFromControl. Members
            ' are set late-bound, so AppNo and the other property names must exist on the returned
            ' object at run time.
            Dim objProduct As New Object
            objProduct = assignObjectFromControl("")
            objProduct.AppNo = txtLAApplicationNo.Text

            ChangeInLASection()
        Else
            cmbLAAddressProof.Enabled = False
            cmbLAIdentityProof.Enabled = False
            cmbLAIncomeProof.Enabled = False
            chkLAEBIProofProvided.Enabled = False
            txtLAMICRCode.Enabled = False
            txtLAPinCode.Enabled = False
            chkLAHtWt.Enabled = False
            chkLANomProposerAppointee.Enabled = False
            cmbLAPayModeFPD.Enabled = False
            ChkPan.Enabled = False
            chkFrm60.Enabled = False
            ChkNRI.Enabled = False
            txtLACollectedFirstPremium.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' The checks run in order and ElseIf stops at the first failure, so each call shows at most
    ''' one message box. The function returns True only when no check fails.
    ''' </summary>
    Public Function Validate_LA() As Boolean
        Dim blnIsValid As Boolean = True
        If txtLAApplicationNo.Text = "" Then
            MessageBox.Show("Please Enter the Application Number", StrProductName)
            blnIsValid = False
        ElseIf txtLAApplicationNo.Text.Length < 8 Or txtLAApplicationNo.Text.Length > 15 Then
            MessageBox.Show("Application Form Number Should Not Be Less than 8 Digits or Greater than 15 Digits", StrProductName)
            blnIsValid = False
        ElseIf txtIcareIIAppNo.Text = "" And cmbIsIcareii.Text.ToUpper.Contains("YES") Then
            MessageBox.Show("Please Enter the iCareII Application Number", StrProductName)
            blnIsValid = False
        ElseIf (txtIcareIIAppNo.Text.Length < 8 Or txtIcareIIAppNo.Text.Length > 15) And cmbIsIcareii.Text.ToUpper.Contains("YES") Then
            MessageBox.Show("Application Form Number Should Not Be Less than 8 Digits or Greater than 15 Digits", StrProductName)
            blnIsValid = False
        ElseIf Not txtLAMICRCode.Text.Trim = "" And (txtLAMICRCode.Text.StartsWith("0") Or Not txtLAMICRCode.Text.Length = 9) Then
            MessageBox.Show("MICR code should be of 9 characters and should not start with 0", StrProductName)
            blnIsValid = False
        ElseIf txtLAPinCode.Text = "" Then
            MessageBox.Show("Please Enter the PinCode", StrProductName)
            blnIsValid = False
        ElseIf txtLAPinCode.Text.StartsWith("0") Or Not txtLAPinCode.Text.Length = 6 Then
            MessageBox.Show("Pincode should be of 6 characters and should not start with 0", StrProductName)
            blnIsValid = False
        ElseIf txtLACollectedFirstPremium.Text = "" Then
            MessageBox.Show("Please Enter the Collected First Premium Deposit", StrProductName)
            blnIsValid = False
        ElseIf cmbLAAddressProof.SelectedIndex = -1 Then
            MessageBox.Show("Please Select Address/Photo Proof ", StrProductName)
            blnIsValid = False
        ElseIf cmbLAIdentityProof.SelectedIndex = -1 Then
            MessageBox.Show("Please Select Identity Proof ", StrProductName)
            blnIsValid = False
        ElseIf cmbLAIncomeProof.SelectedIndex = -1 Then
            MessageBox.Show("Please Select Income Proof ", StrProductName)
            blnIsValid = False
        ElseIf cmbLAPayModeFPD.SelectedIndex = -1 Then
            MessageBox.Show("Please Select Mode of Payment FPD", StrProductName)
            blnIsValid = False
        End If
        Return blnIsValid
    End Function

    ''' <summary>
    ''' One KeyPress handler serves the premium, MICR and PIN boxes. The character code goes to
    ''' onlynumber, and its result becomes e.Handled; when that is True, Windows Forms drops the
    ''' keystroke.
    ''' </summary>
    Private Sub txtLA_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtLACollectedFirstPremium.KeyPress, txtLAMICRCode.KeyPress, txtLAPinCode.KeyPress
        Dim keyval As Integer
        keyval = Asc(e.KeyChar)
        e.Handled = onlynumber(keyval)
    End Sub

    ''' <summary>
    ''' Writes the premium to TotalFPD as a 64-bit integer, with empty text giving 0, then
    ''' re-evaluates the PAN options.
    ''' </summary>
    Private Sub txtLACollectedFirstPremium_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtLACollectedFirstPremium.TextChanged
        Dim objProduct As New Object
        objProduct = assignObjectFromControl("")
        ' When no product object comes back, the handler stops before touching it or the PAN
        ' checkboxes.
        If objProduct Is Nothing Then Exit Sub
        objProduct.TotalFPD = Convert.ToInt64(IIf(txtLACollectedFirstPremium.Text = "", 0, txtLACollectedFirstPremium.Text))
        Enable_PAn()
    End Sub

    ''' <summary>
    ''' Records the chosen payment mode text, then re-runs Enable_PAn because the PAN rule depends
    ''' on the mode as well as the amount.
    ''' </summary>
    Private Sub cmbLAPayModeFPD_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbLAPayModeFPD.SelectedIndexChanged
        Dim objProduct As New Object
        objProduct = assignObjectFromControl("")
        If objProduct Is Nothing Then Exit Sub
        objProduct.PayModeFPD = cmbLAPayModeFPD.Text
        Enable_PAn()
    End Sub
    ''' <summary>
    ''' Does nothing while the premium box is empty. It enables the three boxes only when the first
    ''' payment mode item (index 0) is selected and the premium is at least 45000. Otherwise it
    ''' disables and unchecks all three. For example, index 0 with 45000 enables them, while 44999,
    ''' or index 1 with any amount, disables and clears them.
    ''' </summary>
    Public Sub Enable_PAn()
        If Not txtLACollectedFirstPremium.Text = "" Then
            If cmbLAPayModeFPD.SelectedIndex = 0 And Double.Parse(txtLACollectedFirstPremium.Text) >= 45000 Then
                ChkPan.Enabled = True
                chkFrm60.Enabled = True
                ChkNRI.Enabled = True
            Else
                ChkPan.Enabled = False
                chkFrm60.Enabled = False
                ' Unchecking raises the CheckedChanged handlers below, so IsPan, IsForm60 and
                ' IsPanDeclarationNRI are written back as False on the product object when one is
                ' returned.
                ChkPan.Checked = False
                chkFrm60.Checked = False
                ChkNRI.Checked = False
                ChkNRI.Enabled = False
            End If
        End If
    End Sub

    ''' <summary>
    ''' The PAN, Form 60 and NRI boxes behave as mutually exclusive. Checking one unchecks the other
    ''' two, and each of those raises its own handler, which records False. Only the True branch
    ''' clears the others, so an uncheck does not cascade further.
    ''' </summary>
    Private Sub ChkPan_CheckedChanged(sender As Object, e As EventArgs) Handles ChkPan.CheckedChanged
        Dim objProduct As New Object
        objProduct = assignObjectFromControl("")
        If objProduct Is Nothing Then Exit Sub
        objProduct.IsPan = ChkPan.Checked
        If ChkPan.Checked = True Then
            chkFrm60.Checked = False
            ChkNRI.Checked = False
        End If
    End Sub

    ''' <summary>
    ''' Same rule as ChkPan_CheckedChanged: the IsForm60 value is recorded, and checking this box
    ''' clears PAN and NRI.
    ''' </summary>
    Private Sub chkFrm60_CheckedChanged(sender As Object, e As EventArgs) Handles chkFrm60.CheckedChanged
        Dim objProduct As New Object
        objProduct = assignObjectFromControl("")
        If objProduct Is Nothing Then Exit Sub
        objProduct.IsForm60 = chkFrm60.Checked
        If chkFrm60.Checked = True Then
            ChkPan.Checked = False
            ChkNRI.Checked = False
        End If
    End Sub

    ''' <summary>
    ''' Same rule again: IsPanDeclarationNRI is recorded, and checking this box clears PAN and Form
    ''' 60.
    ''' </summary>
    Private Sub chkNRI_CheckedChanged(sender As Object, e As EventArgs) Handles ChkNRI.CheckedChanged
        Dim objProduct As New Object
        objProduct = assignObjectFromControl("")
        If objProduct Is Nothing Then Exit Sub
        objProduct.IsPanDeclarationNRI = ChkNRI.Checked
        If ChkNRI.Checked = True Then
            ChkPan.Checked = False
            chkFrm60.Checked = False
        End If
    End Sub
    ''' <summary>
    ''' Clears blnSetData first so that SetLADetails really copies the fields. Without the reset,
    ''' every call after the first would return without doing anything.
    ''' </summary>
    Private Sub ChangeInLASection()
        blnSetData = False
        SetLADetails()
    End Sub

    ''' <summary>
    ''' Each of these handlers writes the combo's displayed text to the product object, while
    ''' SetLADetails stores the SelectedIndex, so the two hold different forms of the same choice.
    ''' </summary>
    Private Sub cmbLAAddressProof_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbLAAddressProof.SelectedIndexChanged
        Dim objProduct As New Object
        objProduct = assignObjectFromControl("")
        If objProduct Is Nothing Then Exit Sub
        objProduct.AddressPhotoProof = cmbLAAddressProof.Text
        ChangeInLASection()
    End Sub

    Private Sub cmbLAIdentityProof_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbLAIdentityProof.SelectedIndexChanged
        Dim objProduct As New Object
        objProduct = assignObjectFromControl("")
        If objProduct Is Nothing Then Exit Sub
        objProduct.IdentityProof = cmbLAIdentityProof.Text
        ChangeInLASection()
    End Sub

    Private Sub cmbLAIncomeProof_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbLAIncomeProof.SelectedIndexChanged
        Dim objProduct As New Object
        objProduct = assignObjectFromControl("")
        If objProduct Is Nothing Then Exit Sub
        objProduct.IncomeProof = cmbLAIncomeProof.Text
        ChangeInLASection()
    End Sub

    ''' <summary>
    ''' Stores the raw MICR text on every change; its length and leading-zero rules are enforced
    ''' only in Validate_LA.
    ''' </summary>
    Private Sub txtLAMICRCode_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtLAMICRCode.TextChanged
        Dim objProduct As New Object
        objProduct = assignObjectFromControl("")
        If objProduct Is Nothing Then Exit Sub
        objProduct.MicrCode = txtLAMICRCode.Text
        ChangeInLASection()
    End Sub

    ''' <summary>
    ''' Stores the raw PIN text on every change; the 6-character rule is checked only in
    ''' Validate_LA.
    ''' </summary>
    Private Sub txtLAPinCode_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtLAPinCode.TextChanged
        Dim objProduct As New Object
        objProduct = assignObjectFromControl("")
        If objProduct Is Nothing Then Exit Sub
        objProduct.PinCode = txtLAPinCode.Text
        ChangeInLASection()
    End Sub

#Region "Fill City"

    ''' <summary>
    ''' Rebuilds cmbCity for a state index. The list is cleared, a list headed by "Select" is added,
    ''' the combo is disabled for index 0 and the first item is selected. An index outside 0 to 37
    ''' matches no Case and leaves the list empty. Setting SelectedIndex to 0 on an empty list then
    ''' throws, the empty Catch swallows it, and an empty, enabled combo is left.
    ''' </summary>
    Private Sub fillcity(ByVal stateIndex As Integer)
        Try
            Me.cmbCity.Items.Clear()

            ' Cases are matched by value, so their even-then-odd order does not matter. The
            ' trailing comments name the state meant by each index.
            Select Case stateIndex
                Case 0
                    Me.cmbCity.Items.AddRange(New Object() {"Select"})

                Case 2 'Andhra Pradesh
                    ' Names that appear more than once in an array, such as Visakhapatnam here,
                    ' are each added as a separate item.
                    Me.cmbCity.Items.AddRange(New Object() {"Select", "Cuddapah", "Anakapalle", "Amalapuram", "Chittoor", "Mancherial",
                                                            "Nandyal", "Mahbubnagar", "Machilipatnam", "Kothagudem", "Ongole", "Visakhapatnam",
                                                            "Eluru", "Vizianagaram", "Khammam", "Tirupati", "Srikakulam", "Hyderabad", "Nizamabad",
                                                            "Kurnool", "Kakinada", "Anantapur", "Karimnagar", "Bhimavarm", "Warangal", "Nellore",
                                                            "Rajahmundry", "Visakhapatnam", "Rajampet", "Tanuku", "Miryalaguda", "Suryapet", "Jagtial",
                                                            "Madanapalle", "Visakhapatnam", "Yemmiganur", "Palasa", "Pendurthi", "Macherla", "Ramagundam",
                                                            "Vijayawada", "Guntur", "Nirmal", "Rest of Andhra Pradesh"})

                Case 4 'Assam
                    Me.cmbCity.Items.AddRange(New Object() {"Select", "Guhawati", "Rest of Assam"})

                Case 6 'Chandigarh
                    Me.cmbCity.Items.AddRange(New Object() {"Select", "Rest of Chandigarh"})

                Case 8 'Daman And Diu
                    Me.cmbCity.Items.AddRange(New Object() {"Select", "Rest of Daman and Diu"})

                Case 10 'Goa
                    Me.cmbCity.Items.AddRange(New Object() {"Select", "Margao", "Panaji", "Rest of Goa"})

                Case 12 'Harayana
                    Me.cmbCity.Items.AddRange(New Object() {"Select", "Rest of Harayana"})

                Case 14 'Jammu & Kashmir
                    Me.cmbCity.Items.AddRange(New Object() {"Select", "Rest of Jammu and Kashmir"})

                Case 16 'Kerala
                    Me.cmbCity.Items.AddRange(New Object() {"Select", "Rest of Kerala"})

                Case 18 'Madhya Pradesh
                    Me.cmbCity.Items.AddRange(New Object() {"Select", "Rest of Madhya Pradesh"})

                Case 20 'Manipur
                    Me.cmbCity.Items.AddRange(New Object() {"Select", "Imphal", "Kakching", "Rest of Manipur"})

                Case 22 'Mizoram
                    Me.cmbCity.Items.AddRange(New Object() {"Select", "Aizwal", "Rest of Mizoram"})

                Case 24 'Orissa
                    Me.cmbCity.Items.AddRange(New Object() {"Select", "Rest of Orissa"})

                Case 26 'Punjab
                    Me.cmbCity.Items.AddRange(New Object() {"Select", "Rest of Punjab"})

                Case 28 'Sikkim
                    Me.cmbCity.Items.AddRange(New Object() {"Select", "Rest of Sikkim"})

                Case 30 'Tripura
                    Me.cmbCity.Items.AddRange(New Object() {"Select", "Dharmanagar", "Agartala", "Rest of Tripura"})

                Case 32 'West Bengal
                    Me.cmbCity.Items.AddRange(New Object() {"Select", "Rest of West Bengal"})

                Case 34 'Uttaranchal
                    Me.cmbCity.Items.AddRange(New Object() {"Select", "Almora", "Dehradun", "Haldwani", "Haridwar", "Kashipur", "Roorkee", "Rest of Uttarakhand"})

                Case 36 'Chhattisgarh
                    Me.cmbCity.Items.AddRange(New Object() {"Select", "Rest of Chhattisgarh"})

                Case 1 'Andaman and Nicobar
                    Me.cmbCity.Items.AddRange(New Object() {"Select", "Rest of Andaman & Nicobar Island"})

                Case 3 'Arunachal Pradesh
                    Me.cmbCity.Items.AddRange(New Object() {"Select", "Itanagar", "Pasighat", "Rest of Arunachal Pradesh"})

                Case 5 'Bihar
                    Me.cmbCity.Items.AddRange(New Object() {"Select", "Rest of Bihar"})

                Case 7 'Dadra and Nagar
                    Me.cmbCity.Items.AddRange(New Object() {"Select", "Rest of Dadra and Nagar"})

                Case 9 'Delhi
                    Me.cmbCity.Items.AddRange(New Object() {"Select", "Delhi", "Rest of Delhi"})

                Case 11 'Gujarat
                    Me.cmbCity.Items.AddRange(New Object() {"Select", "Rest of Gujarat"})

                Case 13 'Himachal Pradesh
                    Me.cmbCity.Items.AddRange(New Object() {"Select", "Rest of Himachal Pradesh"})

                Case 15 'Karnataka
                    Me.cmbCity.Items.AddRange(New Object() {"Select", "Rest of Karnataka"})

                Case 17 'Lakshadweep
                    Me.cmbCity.Items.AddRange(New Object() {"Select", "Rest of Lakshadweep"})

                Case 19 'Maharashtra
                    Me.cmbCity.Items.AddRange(New Object() {"Select", "Ahmadnagar", "Akola", "Amravati", "Aurangabad", "Bid", "Boisar", "Chandrapur", "Chiplun", "Dhule", "Gadinglaj", "Gondiya", "Ichalkaranji", "Jalgaon", "Jalna", "Karad", "Kolhapur", "Kopargaon", "Kudal", "Latur", "Mahad", "Malegaon", "Manmad", "Nagpur", "Nanded", "Nashik", "Pandharpur", "Panvel", "Parbhani", "Phaltan", "Ponda", "Pune", "Ratnagiri", "Sangamner", "Sangli", "Satara", "Solapur", "Uran Islampur", "Mumbai", "Rest of Maharashtra"})

                Case 21 'Meghalaya
                    Me.cmbCity.Items.AddRange(New Object() {"Select", "Shillong", "Tura", "Rest of Meghalaya"})

                Case 23 'Nagaland
                    Me.cmbCity.Items.AddRange(New Object() {"Select", "Dimapur", "Kohima", "Rest of Nagaland"})

                Case 25 'Pondicherry
                    Me.cmbCity.Items.AddRange(New Object() {"Select", "Rest of Pondicherry"})

                Case 27 'Rajasthan
                    Me.cmbCity.Items.AddRange(New Object() {"Select", "Rest of Rajasthan"})

                Case 29 'Tamil Nadu
                    Me.cmbCity.Items.AddRange(New Object() {"Select", "Rest of Tamil Nadu"})

                Case 31 'Uttar Pradesh
                    Me.cmbCity.Items.AddRange(New Object() {"Select", "Agra", "Aligarh", "Allahabad", "Azamgarh", "Bahraich", "Ballia", "Banda", "Bareilly", "Basti", "Bhadohi", "Budaun", "Deoria", "Fatehpur", "Ghaziabad", "Gonda", "Gorakhpur", "Hardoi", "Hathras", "Jaunpur", "Jhansi", "Kanpur", "Kaushambhi", "Lucknow", "Mathura", "Meerut", "Mirzapur", "Moradabad", "Muzaffarnagar", "Noida", "Orai", "Padrauna", "Pilibhit", "Pratapgarh", "Rae Bareli", "Renukoot", "Saharanpur", "Shahjahanpur", "Shamli", "Sitapur", "Sultanpur", "Varanasi", "Rest of Uttar Pradesh"})

                Case 33 'New Delhi
                    Me.cmbCity.Items.AddRange(New Object() {"Select", "Rest of NewDelhi"})

                Case 35 'Uttaranchal
                    Me.cmbCity.Items.AddRange(New Object() {"Select", "Rest of Uttaranchal"})

                Case 37 'Telangana
                    Me.cmbCity.Items.AddRange(New Object() {"Select", "Adilabad", "Karimnagar", "Nizamabad", "Warangal", "Khammam", "Rest of Telangana"})

            End Select

            ' Index 0 has only "Select", so the city combo stays disabled until a real state is
            ' chosen.
            If stateIndex = 0 Then
                Me.cmbCity.Enabled = False
            Else
                Me.cmbCity.Enabled = True
            End If

            ' Selecting item 0 puts "Select" back, so no city is chosen after a state change.
            Me.cmbCity.SelectedIndex = 0
        Catch ex As Exception

        End Try

    End Sub
#End Region

End Class
