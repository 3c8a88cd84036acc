' Backs the life-assured section and the top-up dialog of this product form. The two checkbox
' handlers both route changes to ChangeInLASection. UpdateLASection copies values held in fields
' into the section's properties and disables each matching control. The top-up button keeps one
' dialog instance across clicks and rebuilds its year lists from the illustration term before
' showing it modally. It disposes that dialog only when the dialog sets CloseMe.
Partial Public Class SmartkidNewULSP
    Inherits Product
#Region "Topup"
#End Region

    Private Sub chkLAHtWt_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkLAHtWt.CheckedChanged
        ChangeInLASection()
    End Sub

    Private Sub chkLANomProposerAppointee_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkLANomProposerAppointee.CheckedChanged
        ChangeInLASection()
    End Sub

    Public Sub UpdateLASection()
        Me.AppNo = strApplicationNumber

        Me.txtLAApplicationNo.Enabled = False

        Me.cmbLAAddressProof.SelectedIndex = intAddressOrPhotoProof
        Me.cmbLAAddressProof.Enabled = False

        Me.cmbLAIdentityProof.SelectedIndex = intIdentityProof
        Me.cmbLAIdentityProof.Enabled = False

        Me.cmbLAIncomeProof.SelectedIndex = intIncomeProof
        Me.cmbLAIncomeProof.Enabled = False

        Me.IsSignedBI = blnEBIProof
        Me.chkLAEBIProofProvided.Enabled = False

        Me.MicrCode = strMICRCode
        Me.txtLAMICRCode.Enabled = False

        Me.PinCode = strPINCode
        Me.txtLAPinCode.Enabled = False

        Me.IsHtWtSubmitted = blnHTWT
        Me.chkLAHtWt.Enabled = False

        Me.IsNomPropAppointee = blnNominee
        Me.chkLANomProposerAppointee.Enabled = False
    End Sub

    Private Sub btntopup_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btntopup.Click
        ' The dialog is created once with CloseMe False, so later clicks reuse it and keep its
        ' entries.
        If IsNothing(frmtopup_SKNULSP) Then
            frmtopup_SKNULSP = New frmTopUpNew
            frmtopup_SKNULSP.CloseMe = False
        End If
            frmtopup_SKNULSP.ProductTerm = Me.txtPODTermOfIllustration.Text
            frmtopup_SKNULSP.AnnualPremium = Me.txtPODSinglePremium.Text
            frmtopup_SKNULSP.PensionProduct = False
            ' Declared outside the loop, so an empty combo keeps the index from the previous
            ' combo, or 0 for the first one.
            Dim iSelectIndex As Integer
            For JJ As Integer = 1 To 10
                If Me.frmtopup_SKNULSP.GetRequiredTopUp_YearCombo(JJ).Items.Count > 0 Then
                    iSelectIndex = frmtopup_SKNULSP.GetRequiredTopUp_YearCombo(JJ).SelectedIndex
                End If
                Me.frmtopup_SKNULSP.GetRequiredTopUp_YearCombo(JJ).Items.Clear()
                ' Integer.Parse throws if the term text is not a whole number.
                For i As Integer = 1 To Integer.Parse(Me.txtPODTermOfIllustration.Text)
                    Me.frmtopup_SKNULSP.GetRequiredTopUp_YearCombo(JJ).Items.Add(i)
                Next
                ' Clamps the old selection to the new list: with index 14 and a term of 10, the
                ' selection becomes 9. A term of 0 leaves the list empty and sets -1.
                Me.frmtopup_SKNULSP.GetRequiredTopUp_YearCombo(JJ).SelectedIndex = Math.Min(iSelectIndex, Me.frmtopup_SKNULSP.GetRequiredTopUp_YearCombo(JJ).Items.Count - 1)
            Next
        frmtopup_SKNULSP.ShowDialog()
        If frmtopup_SKNULSP.SavedSuccessfully Then
            btntopup.BackColor = Color.White
        End If
        ' Disposing and clearing the field makes the next click build a fresh dialog.
        If frmtopup_SKNULSP.CloseMe = True Then
            Me.frmtopup_SKNULSP.Dispose()
            Me.frmtopup_SKNULSP = Nothing
            btntopup.BackColor = Color.Gray
        End If

    End Sub

End Class
