' Loads a saved application's product details into this product form and keeps its life-assured
' (LA) section and top-up dialog in step with the rest of the program. LoadDataonProduct copies
' one details row into the controls and into members such as AppNo, MicrCode and PinCode. Every
' change to an LA control goes through ChangeInLASection, which pushes the details to all products
' through objFrmProduct. UpdateLASection copies the values back and locks those controls. The
' top-up button reuses one dialog across clicks until that dialog sets CloseMe.
Imports System.Data.OleDb
Partial Public Class PremierWealth
    Inherits Product

#Region " Windows Form Designer generated code "


#End Region

    ''' <summary>
    ''' Reads each row matching strAppNo and writes it into the form, so with several matches the
    ''' last row wins and with none nothing changes. The open happens before the Try, so a failed
    ''' open throws with nothing to clean up.
    ''' </summary>
    Public Overrides Sub LoadDataonProduct(ByVal strAppNo As String)
        Dim cn As New OleDbConnection
        Dim cmd As New OleDbCommand
        Dim objDataReader As OleDbDataReader = Nothing
        cn.ConnectionString = ConnectionString
        cn.Open()
        Try
        cmd.CommandText = "Select * from PQS_LA_PRODUCT_DETAILS where APPLICATION_NUMBER = ?"
        ' The ? placeholder is bound by position, so the name is only a label; a Nothing
        ' application number is sent as an empty string.
        cmd.Parameters.AddWithValue("@APPLICATION_NUMBER", If(strAppNo, String.Empty))
        cmd.Connection = cn
        objDataReader = cmd.ExecuteReader()
        While objDataReader.Read

            cmbPODPaymentMode.SelectedIndex = GetComboText(objDataReader("MODEOFPAYMENT"), cmbPODPaymentMode)

            ' Only Monthly-ECS shows the ECS city combo and its label, and only then is ECSCITY_UI
            ' read; any other mode hides both.
            If objDataReader("MODEOFPAYMENT") = "Monthly-ECS" Then
                cmbPODECSCity.Visible = True
                lblPODECSCity.Visible = True
                cmbPODECSCity.SelectedIndex = GetComboText(CStr(objDataReader("ECSCITY_UI")), cmbPODECSCity)
            Else
                cmbPODECSCity.Visible = False
                lblPODECSCity.Visible = False
            End If
            txtPODModalPremium.Text = objDataReader("MODALPREMIUM")
            cmbPODTermofIllustration.SelectedIndex = GetComboText(objDataReader("PRODUCTTERM").ToString, cmbPODTermofIllustration)
            txtPODAnnualPremium.Text = objDataReader("ANNUALPREMIUM")
            txtPODSumAssured.Text = objDataReader("BASEPLANSUMASSURED")
            txtPODTotalFirstPremium.Text = objDataReader("TOTAL_FIRST_PREMIUM")

            txtMultiCapGrowth.Text = objDataReader("MAXIMISER")
            txtMultiBalaced.Text = objDataReader("BALANCER")
            txtIncome.Text = objDataReader("PROTECTOR")
            txtMoneyMarket.Text = objDataReader("PRESERVER")
            ' These three fund columns turn DBNull into 0; the four above are assigned as read.
            txtbluechip.Text = IIf(IsDBNull(objDataReader("MULTIPLIER")), 0, objDataReader("MULTIPLIER"))
            txtOpportunity.Text = IIf(IsDBNull(objDataReader("RICH")), 0, objDataReader("RICH"))
            txtDynamic.Text = IIf(IsDBNull(objDataReader("FLEXIBAL")), 0, objDataReader("FLEXIBAL"))
            ' Both rider boxes are cleared, then each is ticked only for a sum assured above zero,
            ' e.g. ADBR_SA 0 leaves rider 1 clear while CIR_SA 50000 ticks rider 2.
            chkFRDRider1.Checked = False : chkFRDRider2.Checked = False
            chkFRDRider1.Checked = IIf(objDataReader("ADBR_SA") > 0, True, False)
            chkFRDRider2.Checked = IIf(objDataReader("CIR_SA") > 0, True, False)
            cmbSalesChannel.SelectedIndex = GetComboText(objDataReader("SalesChannel"), cmbSalesChannel)
            txtFRDRiderSA1.Text = objDataReader("ADBR_SA")
            txtFRDRiderSA2.Text = objDataReader("CIR_SA")
            txtFRDRiderTerm1.Text = objDataReader("ADBR_TERM")
            txtFRDRiderTerm2.Text = objDataReader("CIR_TERM")
            ' Trimmed and upper-cased, so ' yes ' ticks the box and an empty value leaves it
            ' clear.
            chkFRDRGF.Checked = IIf(objDataReader("PREMIUM_TYPE").ToString.Trim.ToUpper() = "YES", True, False)
            cmbPODPortfolioStratergy.SelectedIndex = GetComboText(objDataReader("LSRP_PORTFOLIO").ToString, cmbPODPortfolioStratergy)
            AppNo = objDataReader("APPLICATION_FORM_NO")

            ' Setting these SelectedIndex values raises the LA handlers below whenever the index
            ' changes, so loading a record also runs ChangeInLASection.
            cmbLAAddressProof.SelectedIndex = GetComboText(objDataReader("ADDRESS_PROOF").ToString, cmbLAAddressProof)
            cmbLAIdentityProof.SelectedIndex = GetComboText(objDataReader("IDENTITY_PROOF").ToString, cmbLAIdentityProof)
            cmbLAIncomeProof.SelectedIndex = GetComboText(objDataReader("INCOME_PROOF").ToString, cmbLAIncomeProof)
            cmbPODPortfolioStratergy.SelectedIndex = GetComboText(objDataReader("LSRP_PORTFOLIO").ToString, cmbPODPortfolioStratergy)
            MicrCode = objDataReader("MICR_CODE")
            PinCode = objDataReader("PIN_CODE")
            TotalFPD = objDataReader("COLLECTEDPRODUCTFPD")
            cmbLAPayModeFPD.SelectedIndex = GetComboText(objDataReader("MODEOFPAYMENTFPD"), cmbLAPayModeFPD)

            ' True only for the exact text Submitted; other casing or an empty value gives False.
            IsSignedBI = IIf(objDataReader("EBI_PROOF").ToString = "Submitted", True, False)
            IsHtWtSubmitted = IIf(objDataReader("HT_WT").ToString = "Submitted", True, False)
            IsNomPropAppointee = IIf(objDataReader("NOM_AP").ToString = "Submitted", True, False)
        End While
        Finally
        If objDataReader IsNot Nothing Then objDataReader.Close()
        cmd.Dispose()
        cn.Close()
        End Try
    End Sub

    '------------------------------------------
#Region "FIRST LA SECTION"

    'On every field change in LA section generate the FR again
    Private Sub ChangeInLASection()
        ' blnSetData is cleared before SetLADetails, and all products are updated only after the
        ' details are set.
        blnSetData = False
        SetLADetails()
        objFrmProduct.UpdateLADataINALLPRODUCT()
    End Sub

    ''' <summary>
    ''' Each of the eight LA handlers here only calls ChangeInLASection, so every keystroke in the
    ''' MICR and PIN boxes triggers a full update.
    ''' </summary>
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
    ''' Copies strApplicationNumber, intAddressOrPhotoProof and the other source values into this
    ''' form and disables each matching control, leaving the LA section read-only here.
    ''' </summary>
    Public Sub UpdateLASection()
        'LA Section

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
    ''' The dialog is created on first use and kept, so its entries survive until it sets CloseMe;
    ''' CDbl throws if the annual premium box is not numeric.
    ''' </summary>
    Private Sub btnTopUp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnTopUp.Click

        If IsNothing(frmtopup_PW) Then
            frmtopup_PW = New frmTopUpNew
            frmtopup_PW.CloseMe = False
        End If
            frmtopup_PW.ProductTerm = cmbPODTermofIllustration.Text
            frmtopup_PW.AnnualPremium = CDbl(txtPODAnnualPremium.Text)
            frmtopup_PW.PensionProduct = False

            Dim index As Integer
            Dim i As Integer
            Dim iIndex As Integer
            Dim intCount As Integer
            ' Refills all ten year combos with years 1 to the term and reselects the earlier year,
            ' clamped to the last year: with term 15 and year 20 before, index 19 becomes 14 (year
            ' 15). An empty combo reuses the previous combo's index (0 at first); empty text gives
            ' index -1, meaning no selection.
            For i = 1 To 10
                If frmtopup_PW.GetRequiredTopUp_YearCombo(i).Items.Count > 0 Then
                    ' The year chosen before is kept: year y stands at index y - 1 of the rebuilt list.
                    index = CInt(Val(frmtopup_PW.GetRequiredTopUp_YearCombo(i).Text)) - 1
                End If
                frmtopup_PW.GetRequiredTopUp_YearCombo(i).Items.Clear()
                intCount = 1
                For iIndex = intCount To Integer.Parse(cmbPODTermofIllustration.Text)
                    frmtopup_PW.GetRequiredTopUp_YearCombo(i).Items.Add(iIndex)
                Next
                frmtopup_PW.GetRequiredTopUp_YearCombo(i).SelectedIndex = Math.Min(index, frmtopup_PW.GetRequiredTopUp_YearCombo(i).Items.Count - 1)
            Next


        frmtopup_PW.ShowDialog()

        ' White marks a saved top-up; a dialog that asks to close is disposed and dropped and the
        ' button turns gray, so the next click starts fresh.
        If frmtopup_PW.SavedSuccessfully Then
            btnTopUp.BackColor = Color.White
        End If

        If frmtopup_PW.CloseMe = True Then
            frmtopup_PW.Dispose()
            frmtopup_PW = Nothing
            btnTopUp.BackColor = Color.Gray
        End If
    End Sub

#Region "FREQUENTLY USED METHODS"

#End Region

    Private Sub lblLAMain_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblLAMain.Click

    End Sub

    Private Sub GPLTG_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GPLTG.Enter

    End Sub

    Private Sub lblFRDPreserver_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblFRDPreserver.Click

    End Sub
End Class
