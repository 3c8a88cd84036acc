' Loads a saved application's product and LA details from PQS_LA_PRODUCT_DETAILS into the Ace
' form, and keeps the LA section in step with the other products. LoadDataonProduct fills combos,
' text boxes, rider checkboxes and properties from each matching row. Edits to the LA controls all
' go through ChangeInLASection, which pushes the section's values outward through SetLADetails and
' objFrmProduct. UpdateLASection works the other way: it copies the shared values into the section
' and locks its controls. The top-up dialog is kept in frmtopup_PW and reused across clicks until
' the dialog sets CloseMe.
Imports System.Data.OleDb
Partial Public Class Ace : Inherits Product

#Region "Common"

    Public Overrides Sub LoadDataonProduct(ByVal strAppNo As String)
        Dim SQLConnection As New OleDbConnection()
        Dim SQLCommand As New OleDbCommand()

        Dim objDataReader As OleDbDataReader
        SQLConnection.ConnectionString = ConnectionString
        SQLConnection.Open()
        Try
        SQLCommand.CommandText = "Select * from PQS_LA_PRODUCT_DETAILS where APPLICATION_NUMBER = ?"
        ' OleDb binds the "?" placeholder by position, not by name. A Nothing application number
        ' is sent as an empty string.
        SQLCommand.Parameters.AddWithValue("@APPLICATION_NUMBER", If(strAppNo, String.Empty))
        SQLCommand.Connection = SQLConnection
        objDataReader = SQLCommand.ExecuteReader()

        ' Each matching row overwrites the same controls, so the last row's values remain. If no
        ' row matches, the form keeps what it showed before.
        While objDataReader.Read()

            cmbPODPaymentMode.SelectedIndex = GetComboText(objDataReader.Item("MODEOFPAYMENT"), cmbPODPaymentMode)
            ' The ECS city controls are shown only for the exact text "Monthly-ECS". For any other
            ' mode they are hidden and the city selection is left unchanged.
            If objDataReader.Item("MODEOFPAYMENT") = "Monthly-ECS" Then
                cmbPODECSCity.Visible = True
                lblPODECSCity.Visible = True
                cmbPODECSCity.SelectedIndex = GetComboText(objDataReader.Item("ECSCITY_UI"), cmbPODECSCity)
            Else
                cmbPODECSCity.Visible = False
                lblPODECSCity.Visible = False
            End If

            txtPODModalPremium.Text = objDataReader.Item("MODALPREMIUM")
            cmbPODTermofIllustration.SelectedIndex = GetComboText(objDataReader.Item("PRODUCTTERM").ToString, cmbPODTermofIllustration)
            txtPODAnnualPremium.Text = objDataReader.Item("ANNUALPREMIUM")
            txtPODSumAssured.Text = objDataReader.Item("BASEPLANSUMASSURED")
            txtPODTotalFirstPremium.Text = objDataReader.Item("TOTAL_FIRST_PREMIUM")
            txtMultiCapGrowth.Text = objDataReader.Item("MAXIMISER")
            txtMultiBalaced.Text = objDataReader.Item("BALANCER")
            txtIncome.Text = objDataReader.Item("PROTECTOR")
            txtMoneyMarket.Text = objDataReader.Item("PRESERVER")
            ' Only these three fund columns fall back to 0 when DBNull. The other columns are
            ' assigned directly.
            txtbluechip.Text = IIf(IsDBNull(objDataReader.Item("MULTIPLIER")), 0, objDataReader.Item("MULTIPLIER"))
            txtOpportunity.Text = IIf(IsDBNull(objDataReader.Item("RICH")), 0, objDataReader.Item("RICH"))
            txtDynamic.Text = IIf(IsDBNull(objDataReader.Item("FLEXIBAL")), 0, objDataReader.Item("FLEXIBAL"))
            cmbSalesChannel.SelectedIndex = GetComboText(objDataReader.Item("SalesChannel"), cmbSalesChannel)

            chkFRDRider1.Checked = False
            chkFRDRider2.Checked = False
            ' A rider box is ticked only when its sum assured is positive. For example, ADBR_SA =
            ' 0 leaves chkFRDRider1 unchecked, while txtFRDRiderSA1 still shows 0.
            chkFRDRider1.Checked = IIf(objDataReader.Item("ADBR_SA") > 0, True, False)
            chkFRDRider2.Checked = IIf(objDataReader.Item("CIR_SA") > 0, True, False)
            txtFRDRiderSA1.Text = objDataReader.Item("ADBR_SA")
            txtFRDRiderSA2.Text = objDataReader.Item("CIR_SA")
            txtFRDRiderTerm1.Text = objDataReader.Item("ADBR_TERM")
            txtFRDRiderTerm2.Text = objDataReader.Item("CIR_TERM")
            ' PREMIUM_TYPE is trimmed and upper-cased before the comparison, so " yes " also ticks
            ' the box.
            chkFRDRGF.Checked = IIf(objDataReader.Item("PREMIUM_TYPE").ToString.Trim.ToUpper = "YES", True, False)
            cmbPODPortfolioStratergy.SelectedIndex = GetComboText(objDataReader.Item("LSRP_PORTFOLIO").ToString, cmbPODPortfolioStratergy)

            AppNo = objDataReader.Item("APPLICATION_FORM_NO")

            cmbLAAddressProof.SelectedIndex = GetComboText(objDataReader.Item("ADDRESS_PROOF").ToString, cmbLAAddressProof)
            cmbLAIdentityProof.SelectedIndex = GetComboText(objDataReader.Item("IDENTITY_PROOF").ToString, cmbLAIdentityProof)
            cmbLAIncomeProof.SelectedIndex = GetComboText(objDataReader.Item("INCOME_PROOF").ToString, cmbLAIncomeProof)

            MicrCode = objDataReader.Item("MICR_CODE")
            PinCode = objDataReader.Item("PIN_CODE")
            TotalFPD = objDataReader.Item("COLLECTEDPRODUCTFPD")

            cmbLAPayModeFPD.SelectedIndex = GetComboText(objDataReader.Item("MODEOFPAYMENTFPD"), cmbLAPayModeFPD)
            ' Each of these three flags is True only for the exact, case-sensitive text
            ' "Submitted"; "submitted" gives False.
            IsSignedBI = IIf(objDataReader.Item("EBI_PROOF").ToString = "Submitted", True, False)
            IsHtWtSubmitted = IIf(objDataReader.Item("HT_WT").ToString = "Submitted", True, False)
            IsNomPropAppointee = IIf(objDataReader.Item("NOM_AP").ToString = "Submitted", True, False)

        End While
        Finally
            ' The reader is still Nothing if ExecuteReader threw, so it is closed only when it was
            ' created.
            If objDataReader IsNot Nothing Then objDataReader.Close()
            SQLCommand.Dispose()
            SQLConnection.Close()
        End Try
    End Sub

#End Region

#Region "LA Form"

    ''' <summary>
    ''' All eight LA change handlers below call this. It clears Common.blnSetData, then runs
    ''' SetLADetails, then asks objFrmProduct to update the LA data in every product, in that order.
    ''' </summary>
    Private Sub ChangeInLASection()
        Common.blnSetData = False
        SetLADetails()
        objFrmProduct.UpdateLADataINALLPRODUCT()
    End Sub

    ''' <summary>
    ''' Setting SelectedIndex in code also raises this event when the index changes, as
    ''' LoadDataonProduct and UpdateLASection do. So loading a proof type also runs
    ''' ChangeInLASection.
    ''' </summary>
    Private Sub cmbLAAddressProof_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbLAAddressProof.SelectedIndexChanged
        ChangeInLASection()
    End Sub

    Private Sub cmbLAIdentityProof_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbLAIdentityProof.SelectedIndexChanged
        ChangeInLASection()
    End Sub

    Private Sub cmbLAIncomeProof_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbLAIncomeProof.SelectedIndexChanged
        ChangeInLASection()
    End Sub

    Private Sub txtLAMICRCode_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtLAMICRCode.TextChanged
        ChangeInLASection()
    End Sub

    Private Sub txtLAPinCode_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtLAPinCode.TextChanged
        ChangeInLASection()
    End Sub

    Private Sub chkLAEBIProofProvided_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkLAEBIProofProvided.CheckedChanged
        ChangeInLASection()
    End Sub

    Private Sub chkLAHtWt_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkLAHtWt.CheckedChanged
        ChangeInLASection()
    End Sub

    Private Sub chkLANomProposerAppointee_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkLANomProposerAppointee.CheckedChanged
        ChangeInLASection()
    End Sub

    ''' <summary>
    ''' Takes the application number, the proof indexes, the MICR and PIN codes and the three
    ''' submission flags from the shared fields. Each matching control is disabled, so the LA
    ''' section here is read-only.
    ''' </summary>
    Public Sub UpdateLASection()
        AppNo = strApplicationNumber
        txtLAApplicationNo.Enabled = False
        cmbLAAddressProof.SelectedIndex = intAddressOrPhotoProof
        cmbLAAddressProof.Enabled = False
        cmbLAIdentityProof.SelectedIndex = intIdentityProof
        cmbLAIdentityProof.Enabled = False
        cmbLAIncomeProof.SelectedIndex = intIncomeProof
        cmbLAIncomeProof.Enabled = False
        IsSignedBI = blnEBIProof
        chkLAEBIProofProvided.Enabled = False
        MicrCode = strMICRCode
        txtLAMICRCode.Enabled = False
        PinCode = strPINCode
        txtLAPinCode.Enabled = False
        IsHtWtSubmitted = blnHTWT
        chkLAHtWt.Enabled = False
        IsNomPropAppointee = blnNominee
        chkLANomProposerAppointee.Enabled = False
    End Sub

#End Region

    ''' <summary>
    ''' The dialog is built only when frmtopup_PW is Nothing. Later clicks reopen the same instance,
    ''' so its entries are kept.
    ''' </summary>
    Private Sub btnTopUp_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnTopUp.Click
        Dim intCurrentIndexSelected, intTop, intTerm As Integer
        If IsNothing(frmtopup_PW) Then
            frmtopup_PW = New frmTopUpNew
            frmtopup_PW.CloseMe = False
            frmtopup_PW.ProductTerm = cmbPODTermofIllustration.Text
            frmtopup_PW.AnnualPremium = txtPODAnnualPremium.Text
            frmtopup_PW.PensionProduct = False
            ' Each of the ten top-up year combos is refilled with years 1 to the illustration
            ' term. For example, a term of "15" gives items 1 through 15. Integer.Parse throws if
            ' the term text is not a whole number.
            For intTop = 1 To 10
                If frmtopup_PW.GetRequiredTopUp_YearCombo(intTop).Items.Count > 0 Then
                    intCurrentIndexSelected = frmtopup_PW.GetRequiredTopUp_YearCombo(intTop).SelectedIndex
                End If
                frmtopup_PW.GetRequiredTopUp_YearCombo(intTop).Items.Clear()
                For intTerm = 1 To Integer.Parse(cmbPODTermofIllustration.Text)
                    frmtopup_PW.GetRequiredTopUp_YearCombo(intTop).Items.Add(intTerm)
                Next intTerm
                ' The index read before clearing is put back, so a chosen year survives the
                ' refill.
                frmtopup_PW.GetRequiredTopUp_YearCombo(intTop).SelectedIndex = intCurrentIndexSelected
            Next intTop
        End If
        ' The dialog is modal, so the checks below run only after it closes.
        frmtopup_PW.ShowDialog()
        ' A white button marks top-ups saved in this dialog.
        If frmtopup_PW.SavedSuccessfully Then
            btnTopUp.BackColor = Color.White
        End If
        ' When the dialog reports CloseMe, the cached form is dropped and the button turns grey,
        ' so the next click builds a new dialog with empty entries.
        If frmtopup_PW.CloseMe Then
            frmtopup_PW = Nothing
            btnTopUp.BackColor = Color.Gray
        End If
    End Sub


    Private Sub lblLAMain_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblLAMain.Click

    End Sub

    Private Sub GPLTG_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles GPLTG.Enter

    End Sub

    Private Sub lblFRDPreserver_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblFRDPreserver.Click

    End Sub

End Class
