' Loads one application's saved product row into these controls and keeps the LA proof section in
' step with the other products. Each LA control's change handler goes through ChangeInLASection,
' which clears Common.blnSetData, calls SetLADetails and then
' objFrmProduct.UpdateLADataINALLPRODUCT. UpdateLASection works the other way: it copies the
' shared Common values in and locks those controls. The top-up button reuses one dialog, rebuilds
' its year lists from the current term each time it opens, and throws the dialog away once it sets
' CloseMe.
Imports System.Data.OleDb

Partial Public Class SmartkidNewULRP

    Inherits Product

    ''' <summary>
    ''' Every matching row overwrites the same controls, so if there are duplicates the last row
    ''' wins. With no rows, the controls keep whatever they showed before.
    ''' </summary>
    Public Overrides Sub LoadDataonProduct(ByVal strAppNo As String)
        Dim objdr As OleDbDataReader = Nothing
        Dim objConn As New OleDbConnection
        Dim objCmd As New OleDbCommand
        objConn.ConnectionString = ConnectionString
        objConn.Open()
        Try
        objCmd.CommandText = "Select * from PQS_LA_PRODUCT_DETAILS where APPLICATION_NUMBER = ?"
        ' A Nothing application number is sent as an empty string so the parameter always has a
        ' value. OleDb binds "?" by position, so the parameter name is only a label.
        objCmd.Parameters.AddWithValue("@APPLICATION_NUMBER", If(strAppNo, ""))
        objCmd.Connection = objConn
        objdr = objCmd.ExecuteReader
        While objdr.Read
            cmbPODPaymentMode.SelectedIndex = Common.GetComboText(CStr(objdr.Item("MODEOFPAYMENT")), cmbPODPaymentMode)
            ' Only the exact text "Monthly-ECS" shows the ECS city picker and its label. Any other
            ' mode hides both but leaves the earlier city selection in place.
            If objdr.Item("MODEOFPAYMENT") = "Monthly-ECS" Then
                cmbPODECSCity.Visible = True
                lblPODECSCity.Visible = True
                cmbPODECSCity.SelectedIndex = Common.GetComboText(CStr(objdr.Item("ECSCITY_UI")), cmbPODECSCity)
            Else
                cmbPODECSCity.Visible = False
                lblPODECSCity.Visible = False
            End If
            ' CStr throws on DBNull, so these columns must hold values.
            cmbPODTermOfIllustration.Text = CStr(objdr.Item("PRODUCTTERM"))
            txtPODModalPremium.Text = CStr(objdr.Item("MODALPREMIUM"))
            txtPODSumAssured.Text = CStr(objdr.Item("BASEPLANSUMASSURED"))
            txtPODTotalFirstPremium.Text = CStr(objdr.Item("TOTAL_FIRST_PREMIUM"))
            txtPODAgeofChildEntry.Text = CStr(objdr.Item("CHILDAGEATENTRY"))
            txtPODAgeofChildMaturity.Text = CStr(objdr.Item("CHILDAGEATMATURITY"))
            txtPODAnnualPremium.Text = CStr(objdr.Item("ANNUALPREMIUM"))

            txtFRDGrowth.Text = CStr(objdr.Item("MAXIMISER"))
            txtFRDBalance.Text = CStr(objdr.Item("BALANCER"))
            txtFRDProtecter.Text = CStr(objdr.Item("PROTECTOR"))
            txtFRDPreserver.Text = CStr(objdr.Item("PRESERVER"))
            ' Unlike the fund columns above, a DBNull in these three columns is shown as 0 instead
            ' of causing an error.
            txtFRDMultiplier.Text = IIf(IsDBNull(objdr.Item("MULTIPLIER")), 0, objdr.Item("MULTIPLIER"))
            txtFRDRICH.Text = IIf(IsDBNull(objdr.Item("RICH")), 0, objdr.Item("RICH"))
            txtFRDFlexiBal.Text = IIf(IsDBNull(objdr.Item("FLEXIBAL")), 0, objdr.Item("FLEXIBAL"))

            ' A rider is ticked only when its sum assured is above zero. For example, an ADBR_SA
            ' of 0 leaves rider 1 unticked while its SA box below still shows "0".
            chkFRDRider1.Checked = False
            chkFRDRider2.Checked = False
            chkFRDRider3.Checked = False
            chkFRDRider1.Checked = IIf(objdr.Item("ADBR_SA") > 0, True, False)
            chkFRDRider2.Checked = IIf(objdr.Item("CIR_SA") > 0, True, False)
            chkFRDRider3.Checked = IIf(objdr.Item("WOPR_SA") > 0, True, False)

            txtFRDRiderSA1.Text = CStr(objdr.Item("ADBR_SA"))
            txtFRDRiderSA2.Text = CStr(objdr.Item("CIR_SA"))
            txtFRDRiderSA3.Text = CStr(objdr.Item("WOPR_SA"))
            txtFRDRiderTerm1.Text = CStr(objdr.Item("ADBR_TERM"))
            txtFRDRiderTerm2.Text = CStr(objdr.Item("CIR_TERM"))
            txtFRDRiderTerm3.Text = CStr(objdr.Item("WOPR_TERM"))

            AppNo = objdr.Item("APPLICATION_FORM_NO")
            cmbLAAddressProof.SelectedIndex = Common.GetComboText(objdr.Item("ADDRESS_PROOF").ToString, cmbLAAddressProof)
            cmbLAIdentityProof.SelectedIndex = Common.GetComboText(objdr.Item("IDENTITY_PROOF").ToString, cmbLAIdentityProof)
            cmbLAIncomeProof.SelectedIndex = Common.GetComboText(objdr.Item("INCOME_PROOF").ToString, cmbLAIncomeProof)
            MicrCode = objdr.Item("MICR_CODE")
            PinCode = objdr.Item("PIN_CODE")
            TotalFPD = objdr.Item("COLLECTEDPRODUCTFPD")
            cmbLAPayModeFPD.SelectedIndex = Common.GetComboText(CStr(objdr.Item("MODEOFPAYMENTFPD")), cmbLAPayModeFPD)
            ' Only the exact text "Submitted" gives True. Any other text, and DBNull (whose
            ' ToString is empty), gives False.
            IsSignedBI = IIf(objdr.Item("EBI_PROOF").ToString = "Submitted", True, False)
            IsHtWtSubmitted = IIf(objdr.Item("HT_WT").ToString = "Submitted", True, False)
            IsNomPropAppointee = IIf(objdr.Item("NOM_AP").ToString = "Submitted", True, False)
        End While
        Finally
            ' Runs even if reading a column throws. The reader is closed before its connection.
            If objdr IsNot Nothing Then objdr.Close()
            objCmd.Dispose()
            objConn.Close()
        End Try
    End Sub
    ''' <summary>
    ''' The proof, MICR, PIN and checkbox handlers below all call this. They fire on changes made
    ''' from code as well, so LoadDataonProduct and UpdateLASection trigger it when they change
    ''' those values.
    ''' </summary>
    Private Sub ChangeInLASection()
        Common.blnSetData = False
        Me.SetLADetails()
        objFrmProduct.UpdateLADataINALLPRODUCT()
    End Sub

    Private Sub cmbLAAddressProof_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbLAAddressProof.SelectedIndexChanged
        ChangeInLASection()
    End Sub
    Private Sub cmbLAIdentityProof_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbLAIdentityProof.SelectedIndexChanged
        ChangeInLASection()
    End Sub
    Private Sub cmbLAIncomeProof_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbLAIncomeProof.SelectedIndexChanged
        ChangeInLASection()
    End Sub
    Private Sub txtLAMICRCode_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtLAMICRCode.TextChanged
        ChangeInLASection()
    End Sub
    Private Sub txtLAPinCode_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtLAPinCode.TextChanged
        ChangeInLASection()
    End Sub
    Private Sub chkLAEBIProofProvided_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkLAEBIProofProvided.CheckedChanged
        ChangeInLASection()
    End Sub

    Private Sub chkLAHtWt_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkLAHtWt.CheckedChanged
        ChangeInLASection()
    End Sub

    Private Sub chkLANomProposerAppointee_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkLANomProposerAppointee.CheckedChanged
        ChangeInLASection()
    End Sub
    ''' <summary>
    ''' Takes the LA values from the shared Common fields and disables each control so it can't be
    ''' edited here. Each value is set before its control is disabled, so a changed value still goes
    ''' through ChangeInLASection.
    ''' </summary>
    Public Sub UpdateLASection()
        Me.AppNo = Common.strApplicationNumber
        Me.txtLAApplicationNo.Enabled = False
        Me.cmbLAAddressProof.SelectedIndex = Common.intAddressOrPhotoProof
        Me.cmbLAAddressProof.Enabled = False
        Me.cmbLAIdentityProof.SelectedIndex = Common.intIdentityProof
        Me.cmbLAIdentityProof.Enabled = False
        Me.cmbLAIncomeProof.SelectedIndex = Common.intIncomeProof
        Me.cmbLAIncomeProof.Enabled = False
        Me.IsSignedBI = Common.blnEBIProof
        Me.chkLAEBIProofProvided.Enabled = False
        Me.MicrCode = Common.strMICRCode
        Me.txtLAMICRCode.Enabled = False
        Me.PinCode = Common.strPINCode
        Me.txtLAPinCode.Enabled = False
        Me.IsHtWtSubmitted = Common.blnHTWT
        Me.chkLAHtWt.Enabled = False
        Me.IsNomPropAppointee = Common.blnNominee
        Me.chkLANomProposerAppointee.Enabled = False
    End Sub

    Private Sub btntopup_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btntopup.Click
        Dim selYear As Integer
        ' The dialog is built once, then reused. Term, premium and year lists are set again on
        ' every opening, so later edits to them reach a dialog that still exists.
        If IsNothing(frmtopup_SKNULRP) Then
            frmtopup_SKNULRP = New frmTopUpNew
            frmtopup_SKNULRP.CloseMe = False
        End If
            ' CDbl here and Integer.Parse below throw if the premium or term text isn't numeric.
            frmtopup_SKNULRP.ProductTerm = Me.cmbPODTermOfIllustration.Text
            frmtopup_SKNULRP.AnnualPremium = CDbl(Me.txtPODAnnualPremium.Text)
            frmtopup_SKNULRP.PensionProduct = False
            Dim Rider, termYear As Integer
            For Rider = 1 To 10
                ' Remembers the old selection so it can be restored after the list is rebuilt. If
                ' a list is empty, selYear keeps the previous rider's value, or 0 for the first
                ' rider.
                If Me.frmtopup_SKNULRP.GetRequiredTopUp_YearCombo(Rider).Items.Count > 0 Then
                    selYear = Me.frmtopup_SKNULRP.GetRequiredTopUp_YearCombo(Rider).SelectedIndex
                End If
                Me.frmtopup_SKNULRP.GetRequiredTopUp_YearCombo(Rider).Items.Clear()
                For termYear = 1 To Integer.Parse(Me.cmbPODTermOfIllustration.Text)
                    Me.frmtopup_SKNULRP.GetRequiredTopUp_YearCombo(Rider).Items.Add(termYear)
                Next
                ' Keeps the old year where it still fits the new term. For example, an index of 12
                ' with a term cut to 10 gives Math.Min(12, 9) = 9, which is year 10. A term of 0,
                ' or no prior selection (-1), leaves nothing selected.
                Me.frmtopup_SKNULRP.GetRequiredTopUp_YearCombo(Rider).SelectedIndex = Math.Min(selYear, Me.frmtopup_SKNULRP.GetRequiredTopUp_YearCombo(Rider).Items.Count - 1)
            Next
        ' Shown modally, so the two checks below read the dialog's state only after it closes.
        frmtopup_SKNULRP.ShowDialog()
        If (CBool(Me.frmtopup_SKNULRP.SavedSuccessfully)) Then
            btntopup.BackColor = Color.White
        End If
        ' Once the dialog is disposed and cleared, the next click builds a fresh one, and the
        ' button goes grey even if this session saved.
        If Me.frmtopup_SKNULRP.CloseMe Then
            Me.frmtopup_SKNULRP.Dispose()
            Me.frmtopup_SKNULRP = Nothing
            btntopup.BackColor = Color.Gray
        End If
    End Sub

End Class
