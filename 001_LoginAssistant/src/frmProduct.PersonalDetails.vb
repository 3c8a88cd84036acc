' Pushes edits from the personal-details and LA sections of the product form into late-bound
' product objects. Most PD handlers walk the form's top-level controls, pass each control's name
' to getObject, and set one property on every non-Nothing result, so one edit reaches every object
' getObject matches. The LA checkbox handlers instead take a single object from
' assignObjectFromControl("") and then call ChangeInLASection. UpdateLASection fills the LA
' controls from form-level values and locks most of them. The date-of-birth handler does nothing
' until blnLoadDateFirstTime is True and CheckDOB succeeds, and it recomputes the age before
' storing it.
Partial Public Class frmProduct
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Typed Object, so members are bound at run time. btnCancel_Click writes BaseProdPaymentMode
    ''' on it, so it must refer to an object by then, or that call throws a NullReferenceException.
    ''' </summary>
    Private objFirstProduct As Object

#Region " LA Details "

    ''' <summary>
    ''' The three LA checkbox handlers share one pattern. If assignObjectFromControl("") returns
    ''' Nothing, the change is dropped without notice. Otherwise the flag is written and
    ''' ChangeInLASection runs.
    ''' </summary>
    Private Sub chkLAEBIProofProvided_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkLAEBIProofProvided.CheckedChanged
        Dim objTempProductObject As New Object
        objTempProductObject = assignObjectFromControl("")

        If objTempProductObject Is Nothing Then
            Exit Sub
        Else
            ' This is a late-bound property set. A missing IsSignedBI member fails here at run
            ' time, not at compile time.
            objTempProductObject.IsSignedBI = chkLAEBIProofProvided.Checked
            ChangeInLASection()
        End If
    End Sub
    Private Sub chkLAHtWt_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkLAHtWt.CheckedChanged
        Dim objTempProductObject As New Object
        objTempProductObject = assignObjectFromControl("")

        If objTempProductObject Is Nothing Then
            Exit Sub
        Else
            objTempProductObject.IsHtWtSubmitted = chkLAHtWt.Checked
            ChangeInLASection()
        End If
    End Sub
    Private Sub chkLANomProposerAppointee_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkLANomProposerAppointee.CheckedChanged
        Dim objTempProductObject As New Object
        objTempProductObject = assignObjectFromControl("")

        If objTempProductObject Is Nothing Then
            Exit Sub
        Else
            objTempProductObject.IsNomPropAppointee = chkLANomProposerAppointee.Checked
            ChangeInLASection()
        End If
    End Sub

    ''' <summary>
    ''' Copies stored values into the LA controls and disables them so they show read-only. Setting
    ''' Checked on a checkbox to a different value raises its CheckedChanged handler above, which
    ''' writes the value back into the product object.
    ''' </summary>
    Public Sub UpdateLASection()
        txtLAApplicationNo.Text = strApplicationNumber
        txtLAApplicationNo.Enabled = False

        ' SelectedIndex accepts -1, which clears the selection, or a valid item index. Any other
        ' value throws ArgumentOutOfRangeException.
        cmbLAAddressProof.SelectedIndex = intAddressOrPhotoProof
        cmbLAAddressProof.Enabled = False
        cmbLAIdentityProof.SelectedIndex = intIdentityProof
        cmbLAIdentityProof.Enabled = False
        cmbLAIncomeProof.SelectedIndex = intIncomeProof
        cmbLAIncomeProof.Enabled = False
        ' This is the only LA checkbox left enabled, so the user can still change the EBI proof
        ' flag after this call.
        chkLAEBIProofProvided.Checked = blnEBIProof
        txtLAMICRCode.Text = strMICRCode
        txtLAMICRCode.Enabled = False
        txtLAPinCode.Text = strPINCode
        txtLAPinCode.Enabled = False
        chkLAHtWt.Checked = blnHTWT
        chkLAHtWt.Enabled = False
        chkLANomProposerAppointee.Checked = blnNominee

        chkLANomProposerAppointee.Enabled = False
    End Sub
#End Region

#Region " PD Details "

    ''' <summary>
    ''' Each loop visits only controls directly in Me.Controls; controls nested inside containers
    ''' are never passed to getObject. Both branches increment Count, so the loop always ends after
    ''' Controls.Count steps. Only this handler catches exceptions and shows their message; the
    ''' similar handlers below let them propagate.
    ''' </summary>
    Private Sub txtPDFirstName_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtPDFirstName.TextChanged
        Dim Count As Integer
        Try
            Dim objTempProductObject As New Object
            Count = 0
            Do While Count < Me.Controls.Count
                objTempProductObject = getObject(Me.Controls(Count).Name, "", "")

                If objTempProductObject Is Nothing Then
                    Count = Count + 1
                Else
                    objTempProductObject.FirstName = txtPDFirstName.Text
                    Count = Count + 1
                End If
            Loop
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub
    Private Sub txtPDLastName_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtPDLastName.TextChanged
        Dim Count As Integer
        Dim objTempProductObject As New Object
        Count = 0
        Do While Count < Me.Controls.Count
            objTempProductObject = getObject(Me.Controls(Count).Name, "", "")

            If objTempProductObject Is Nothing Then
                Count = Count + 1
            Else
                objTempProductObject.LastName = txtPDLastName.Text
                Count = Count + 1
            End If
        Loop
    End Sub
    ''' <summary>
    ''' One handler serves four events: the age textbox and the day, month and year combos. Until
    ''' blnLoadDateFirstTime is True, all of them do nothing. This avoids parsing a half-filled date
    ''' while the combos are being populated.
    ''' </summary>
    Private Sub txtPDCurrentAge_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtPDCurrentAge.TextChanged, cmbPDDay.SelectedIndexChanged, cmbPDMonth.SelectedIndexChanged, cmbPDYear.SelectedIndexChanged
        Dim Count As Integer
        If blnLoadDateFirstTime = True Then
            Count = 0
            ' If CheckDOB fails, the handler exits before any object is touched, so objects keep
            ' their previous date and age.
            If CheckDOB() = False Then
                Exit Sub
            Else
                If checkACBeligibility() = True Then
                    ' The date string is built month first, for example "3/14/1980", which
                    ' InvariantCulture reads as 14 March 1980. Writing Text raises TextChanged and
                    ' re-enters this handler once. The nested pass produces the same text, so no
                    ' further event fires.
                    txtPDCurrentAge.Text = ageCalculation_IA(DateTime.Parse(cmbPDMonth.Text & "/" & cmbPDDay.Text & "/" & cmbPDYear.Text, System.Globalization.CultureInfo.InvariantCulture)).ToString
                Else
                    txtPDCurrentAge.Text = ageCalculation(DateTime.Parse(cmbPDMonth.Text & "/" & cmbPDDay.Text & "/" & cmbPDYear.Text, System.Globalization.CultureInfo.InvariantCulture)).ToString
                End If
            End If
            Dim objTempProductObject As New Object
            Do While Count < Me.Controls.Count
                objTempProductObject = getObject(Me.Controls(Count).Name, "", "")

                If objTempProductObject Is Nothing Then
                    Count = Count + 1
                Else
                    ' The date is parsed again for each matched object rather than reused from
                    ' above. A combo left empty makes DateTime.Parse throw a FormatException here.
                    objTempProductObject.DateOfBirth = DateTime.Parse(cmbPDMonth.Text & "/" & cmbPDDay.Text & "/" & cmbPDYear.Text, System.Globalization.CultureInfo.InvariantCulture)
                    ' IIf evaluates both branches. An empty age stores 0; otherwise the string is
                    ' converted at run time to the type of Age.
                    objTempProductObject.Age = IIf(txtPDCurrentAge.Text = "", 0, txtPDCurrentAge.Text)
                    Count = Count + 1
                End If
            Loop
        End If
    End Sub
    ''' <summary>
    ''' Gender, age proof and marital status store the combo's display text, not its index.
    ''' </summary>
    Private Sub cmbPDGender_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbPDGender.SelectedIndexChanged
        Dim Count As Integer
        Dim objTempProductObject As New Object
        Count = 0
        Do While Count < Me.Controls.Count
            objTempProductObject = getObject(Me.Controls(Count).Name, "", "")

            If objTempProductObject Is Nothing Then
                Count = Count + 1
            Else
                objTempProductObject.Gender = cmbPDGender.Text
                Count = Count + 1
            End If
        Loop
    End Sub
    Private Sub cmbPDAgeProof_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbPDAgeProof.SelectedIndexChanged
        Dim Count As Integer
        Dim objTempProductObject As New Object
        Count = 0
        Do While Count < Me.Controls.Count
            objTempProductObject = getObject(Me.Controls(Count).Name, "", "")

            If objTempProductObject Is Nothing Then
                Count = Count + 1
            Else
                objTempProductObject.AgeProof = cmbPDAgeProof.Text
                Count = Count + 1
            End If
        Loop
    End Sub
    Private Sub cmbPDMaritalStatus_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbPDMaritalStatus.SelectedIndexChanged
        Dim Count As Integer
        Dim objTempProductObject As New Object
        Count = 0
        Do While Count < Me.Controls.Count
            objTempProductObject = getObject(Me.Controls(Count).Name, "", "")

            If objTempProductObject Is Nothing Then
                Count = Count + 1
            Else
                objTempProductObject.MaritalStatus = cmbPDMaritalStatus.Text
                Count = Count + 1
            End If
        Loop
    End Sub
    Private Sub chkPDStaff_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkPDStaff.CheckedChanged
        Dim Count As Integer
        Dim objTempProductObject As New Object
        Count = 0
        Do While Count < Me.Controls.Count
            objTempProductObject = getObject(Me.Controls(Count).Name, "", "")

            If objTempProductObject Is Nothing Then
                Count = Count + 1
            Else
                ' Stores the Boolean Checked state directly.
                objTempProductObject.Staff = chkPDStaff.Checked
                Count = Count + 1
            End If
        Loop
    End Sub
    Private Sub chkPDServiceTax_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkPDServiceTax.CheckedChanged
        Dim Count As Integer
        Dim objTempProductObject As New Object
        Count = 0
        Do While Count < Me.Controls.Count
            objTempProductObject = getObject(Me.Controls(Count).Name, "", "")

            If objTempProductObject Is Nothing Then
                Count = Count + 1
            Else
                ' Both properties always receive the same value from the one checkbox.
                objTempProductObject.NoServiceTax = chkPDServiceTax.Checked
                objTempProductObject.ServiceTaxNotApplicable = chkPDServiceTax.Checked
                Count = Count + 1
            End If
        Loop
    End Sub
    Private Sub cmbPDNRI_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbPDNRI.SelectedIndexChanged
        Dim Count As Integer
        Dim objTempProductObject As New Object
        Count = 0
        Do While Count < Me.Controls.Count
            objTempProductObject = getObject(Me.Controls(Count).Name, "", "")

            If objTempProductObject Is Nothing Then
                Count = Count + 1
            Else
                ' IsNRI receives the combo's text, not a Boolean or index.
                objTempProductObject.IsNRI = cmbPDNRI.Text
                Count = Count + 1
            End If
        Loop
    End Sub
    Private Sub chkPDDistanceMarket_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkPDDistanceMarket.CheckedChanged
        Dim Count As Integer
        Dim objTempProductObject As New Object
        Count = 0
        Do While Count < Me.Controls.Count
            objTempProductObject = getObject(Me.Controls(Count).Name, "", "")

            If objTempProductObject Is Nothing Then
                Count = Count + 1
            Else
                objTempProductObject.DistanceMarket = chkPDDistanceMarket.Checked
                Count = Count + 1
            End If
        Loop
    End Sub
    ''' <summary>
    ''' The city list is refreshed from the state's index before State is written. A cleared
    ''' selection passes -1 to fillcity.
    ''' </summary>
    Private Sub cmbState_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbState.SelectedIndexChanged
        Call fillcity(cmbState.SelectedIndex)
        Dim Count As Integer
        Dim objTempProductObject As New Object
        Count = 0
        Do While Count < Me.Controls.Count
            objTempProductObject = getObject(Me.Controls(Count).Name, "", "")

            If objTempProductObject Is Nothing Then
                Count = Count + 1
            Else
                ' Only the state text is stored here. City is written separately when cmbCity's
                ' selection changes.
                objTempProductObject.State = cmbState.Text
                Count = Count + 1
            End If
        Loop
    End Sub
    Private Sub cmbCity_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbCity.SelectedIndexChanged
        Dim Count As Integer
        Dim objTempProductObject As New Object
        Count = 0
        Do While Count < Me.Controls.Count
            objTempProductObject = getObject(Me.Controls(Count).Name, "", "")

            If objTempProductObject Is Nothing Then
                Count = Count + 1
            Else
                objTempProductObject.City = cmbCity.Text
                Count = Count + 1
            End If
        Loop
    End Sub

#End Region

    ''' <summary>
    ''' Nothing happens when no product text is chosen. blnFirstTimeLADetails is set before
    ''' LoadProduct so that the load sees it. CallUpfront runs only after the product has been
    ''' loaded.
    ''' </summary>
    Private Sub btnAddProduct_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAddProduct.Click
        If cmbProduct.Text <> "" Then
            blnFirstTimeLADetails = True
            Call LoadProduct(cmbProduct.Text, intSequenceNumber, True, "")
            Call CallUpfront()
        End If
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        ' The payment mode is cleared before closing, so code that later reads objFirstProduct
        ' sees an empty mode after a cancel.
        objFirstProduct.BaseProdPaymentMode = ""
        Close()
    End Sub

End Class
