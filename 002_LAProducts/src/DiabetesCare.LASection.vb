' Handles the LA section and the upfront premium display of the DiabetesCare product form.
' LoadDataonProduct reads a saved application row from an Access database through Jet OLE DB and
' pushes its values into combos, check boxes and properties. UpdateLASection instead copies shared
' values from Common and locks those controls. Edits to LA controls, while TabIndex is 1, hand the
' changed details to objFrmProduct so every product form is updated. Rider or sum-assured changes
' rerun PopulateUpfront, which validates input and then writes premium figures into the text
' boxes.
Imports System.Data.OleDb
Partial Public Class DiabetesCare
    Inherits LAProducts.Product


#Region "Declarations"
#End Region

    ''' <summary>
    ''' Fills the form from PQS_LA_PRODUCT_DETAILS for strAppNo. Each row overwrites the same
    ''' controls, so if several rows match, the last one wins. If no row matches, the controls keep
    ''' their current values.
    ''' </summary>
    Public Overrides Sub LoadDataonProduct(ByVal strAppNo As String)
        Dim objCon As New System.Data.OleDb.OleDbConnection
        Dim objCmd As OleDbCommand
        objCmd = New OleDbCommand

        Dim objDataReader As OleDbDataReader

        Dim strDatabasepath As String = dbUtility.getDbPath()
        ' The database path is taken from dbUtility and placed directly into the Jet 4.0
        ' connection string.
        objCon.ConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & strDatabasepath & ";Persist Security Info=False"
        objCon.Open()
        Try

        ' OLE DB binds the "?" placeholder by position, so the parameter name below is only a
        ' label. A Nothing application number is sent as an empty string.
        objCmd.CommandText = "Select * from PQS_LA_PRODUCT_DETAILS where APPLICATION_NUMBER = ?"
        objCmd.Parameters.AddWithValue("@APPLICATION_NUMBER", If(strAppNo, String.Empty))
        objCmd.Connection = objCon
        objDataReader = objCmd.ExecuteReader()

        While objDataReader.Read
            'Loading Plan
            cmbPODPaymentMode.SelectedIndex = Common.GetComboText(objDataReader("MODEOFPAYMENT").ToString(), cmbPODPaymentMode)
            ' GetComboText's result becomes the SelectedIndex, so the stored text selects the
            ' matching combo item.
            cmbPODProductType.SelectedIndex = Common.GetComboText(objDataReader("PRODUCTTYPE").ToString(), cmbPODProductType)
            cmbPODSumAssured.SelectedIndex = Common.GetComboText(objDataReader("BASEPLANSUMASSURED").ToString(), cmbPODSumAssured)
            cmbPODTermofIllustration.SelectedIndex = Common.GetComboText(objDataReader("PRODUCTTERM").ToString(), cmbPODTermofIllustration)
            ' The column value is assigned straight to Checked and relies on VB's implicit
            ' conversion to Boolean.
            chkRiderPremium.Checked = (objDataReader("H_DIABETIS_ENCD_BNFT_RIDER"))
            'LA Section Reterival
            AppNo = objDataReader("APPLICATION_FORM_NO")

            cmbLAAddressProof.SelectedIndex = Common.GetComboText(objDataReader("ADDRESS_PROOF").ToString(), cmbLAAddressProof)
            cmbLAIdentityProof.SelectedIndex = Common.GetComboText(objDataReader("IDENTITY_PROOF").ToString(), cmbLAIdentityProof)
            cmbLAIncomeProof.SelectedIndex = Common.GetComboText(objDataReader("INCOME_PROOF").ToString(), cmbLAIncomeProof)

            MicrCode = objDataReader("MICR_CODE")
            PinCode = objDataReader("PIN_CODE")
            ' Only the exact text "Submitted" gives True. Any other value, including a different
            ' case or an empty field, gives False.
            IsSignedBI = IIf(objDataReader("EBI_PROOF").ToString = "Submitted", True, False)
            IsHtWtSubmitted = IIf(objDataReader("HT_WT").ToString = "Submitted", True, False)
            IsNomPropAppointee = IIf(objDataReader("NOM_AP").ToString = "Submitted", True, False)

            TotalFPD = objDataReader("COLLECTEDPRODUCTFPD")
            cmbLAPayModeFPD.SelectedIndex = Common.GetComboText(objDataReader("MODEOFPAYMENTFPD").ToString(), cmbLAPayModeFPD)

            ' The ECS city controls are shown only for MONTHLY-ECS, compared case-insensitively
            ' through ToUpper. This loop never hides them for other modes.
            If objDataReader("MODEOFPAYMENT").ToString().ToUpper = "MONTHLY-ECS" Then
                lblPODECSCity.Visible = True
                cmbPODECSCity.Visible = True
                cmbPODECSCity.SelectedIndex = Common.GetComboText(objDataReader("ECSCITY_UI").ToString(), cmbPODECSCity)
            End If
        End While
        Finally
        ' The reader is still Nothing if ExecuteReader threw, so it is checked before Close.
        If objDataReader IsNot Nothing Then objDataReader.Close()
        objCmd.Dispose()
        objCon.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Clears Common.blnSetData, then collects the LA details with SetLADetails before asking
    ''' objFrmProduct to push the LA data to all products.
    ''' </summary>
    Private Sub ChangeInLASection()
        Common.blnSetData = False
        'Load the LA FormDetails
        SetLADetails()
        objFrmProduct.UpdateLADataINALLPRODUCT()
    End Sub

    Private Sub cmbLAAddressProof_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbLAAddressProof.SelectedIndexChanged
        ' Each LA change handler acts only when this control's TabIndex equals 1. With any other
        ' value, the change is not propagated.
        If TabIndex = 1 Then
            ChangeInLASection()
        End If
    End Sub

    Private Sub cmbLAIdentityProof_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbLAIdentityProof.SelectedIndexChanged
        If TabIndex = 1 Then
            ChangeInLASection()
        End If
    End Sub

    Private Sub cmbLAIncomeProof_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbLAIncomeProof.SelectedIndexChanged
        If TabIndex = 1 Then
            ChangeInLASection()
        End If
    End Sub

    Private Sub txtLAMICRCode_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtLAMICRCode.TextChanged
        If TabIndex = 1 Then
            ChangeInLASection()
        End If
    End Sub

    Private Sub txtLAPinCode_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtLAPinCode.TextChanged
        If TabIndex = 1 Then
            ChangeInLASection()
        End If
    End Sub

    Private Sub chkLAEBIProofProvided_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkLAEBIProofProvided.CheckedChanged
        If TabIndex = 1 Then
            ChangeInLASection()
        End If
    End Sub

    Private Sub chkLAHtWt_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkLAHtWt.CheckedChanged
        If TabIndex = 1 Then
            ChangeInLASection()
        End If
    End Sub

    Private Sub chkLANomProposerAppointee_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkLANomProposerAppointee.CheckedChanged
        If TabIndex = 1 Then
            ChangeInLASection()
        End If
    End Sub

    ''' <summary>
    ''' Copies the shared LA values from Common into this form and disables each field so it can't
    ''' be edited here. Setting SelectedIndex raises SelectedIndexChanged, which reaches
    ''' ChangeInLASection when TabIndex is 1.
    ''' </summary>
    Public Sub UpdateLASection()
        AppNo = Common.strApplicationNumber
        txtLAApplicationNo.Enabled = False
        cmbLAAddressProof.SelectedIndex = Common.intAddressOrPhotoProof
        cmbLAAddressProof.Enabled = False
        cmbLAIdentityProof.SelectedIndex = Common.intIdentityProof
        cmbLAIdentityProof.Enabled = False
        cmbLAIncomeProof.SelectedIndex = Common.intIncomeProof
        cmbLAIncomeProof.Enabled = False
        IsSignedBI = Common.blnEBIProof
        chkLAEBIProofProvided.Enabled = False
        MicrCode = Common.strMICRCode
        txtLAMICRCode.Enabled = False
        PinCode = Common.strPINCode
        txtLAPinCode.Enabled = False
        IsHtWtSubmitted = Common.blnHTWT
        chkLAHtWt.Enabled = False
        IsNomPropAppointee = Common.blnNominee
        chkLANomProposerAppointee.Enabled = False
    End Sub

    Public Overrides Sub PopulateUpfront()
        ' VB's And does not short-circuit, so both flags are read. The upfront figures are written
        ' only after ValidateInputData runs.
        If LoadComplete And Product.LoadEXE Then
            ValidateInputData()
            AllocateUpfrontValues()
        End If
    End Sub

    ''' <summary>
    ''' Writes the premium fields (dBasePremium1, dReducedPrem1 and the rest), which this method
    ''' does not compute itself, into the display text boxes.
    ''' </summary>
    Private Function AllocateUpfrontValues()

        txtCritIllCover.Text = cmbPODSumAssured.Text
        ' The rider sum assured is one tenth of the base sum assured; for example, 250000 gives
        ' 25000. IIf evaluates both branches, so the conversion of the sum-assured text runs even
        ' when the rider is unchecked.
        txtRiderSumAssured.Text = IIf(chkRiderPremium.Checked, Math.Round(Convert.ToDecimal(cmbPODSumAssured.Text) / 10), 0)
        ' Floor drops any fraction, so 1234.9 is shown as 1234.
        txtBasePrem.Text = Math.Floor(dBasePremium1)
        txtDiabetesEnhancedBenifitRiderPrem.Text = Math.Floor(dBasePremium2)

        txtSTAndEduCess.Text = dServiceTax + dEduCess

        ' NSAP charges and the XRT total both depend on the same AgeProofType check. A False
        ' result shows NSAP as 0 and uses the total without XRT.
        If Common.AgeProofType(AgeProof) Then
            txtNSAP.Text = dNSAPCharges
        Else
            txtNSAP.Text = "0"
        End If

        If Common.AgeProofType(AgeProof) Then
            txtTotalFirstPrem.Text = dTotalFirstPremXRT
        Else
            txtTotalFirstPrem.Text = dTotalFirstPremWOXRT
        End If

        txtRPBasePrem1.Text = dReducedPrem1
        txtRPBasePrem2.Text = dReducedPrem2
        txtRPBasePrem3.Text = dReducedPrem3
        txtHPBasePrem4.Text = dHigherPrem

        ' The same rider premium, rounded, fills all four reduced and higher premium columns.
        txtRPDiabetesEnhanBenefitRider1.Text = Math.Round(dBasePremium2)
        txtRPDiabetesEnhanBenefitRider2.Text = Math.Round(dBasePremium2)
        txtRPDiabetesEnhanBenefitRider3.Text = Math.Round(dBasePremium2)
        txtHPDiabetesEnhanBenefitRider4.Text = Math.Round(dBasePremium2)

        ' Service tax is 10.3% of base plus rider. Val reads the leading number from each text
        ' box. For example, (5000 + 800) * 0.103 = 597.4, which rounds to 597.
        txtRPServiceTax1.Text = Math.Round((Val(txtRPBasePrem1.Text) + Val(txtRPDiabetesEnhanBenefitRider1.Text)) * 0.103, 0)
        txtRPServiceTax2.Text = Math.Round((Val(txtRPBasePrem2.Text) + Val(txtRPDiabetesEnhanBenefitRider2.Text)) * 0.103, 0)
        txtRPServiceTax3.Text = Math.Round((Val(txtRPBasePrem3.Text) + Val(txtRPDiabetesEnhanBenefitRider3.Text)) * 0.103, 0)
        txtHPServiceTax4.Text = Math.Round((Val(txtHPBasePrem4.Text) + Val(txtHPDiabetesEnhanBenefitRider4.Text)) * 0.103, 0)

        ' Each column repeats the NSAP figure chosen above, rounded.
        txtRPNSAP1.Text = Math.Round(Convert.ToDecimal(txtNSAP.Text))
        txtRPNSAP2.Text = Math.Round(Convert.ToDecimal(txtNSAP.Text))
        txtRPNSAP3.Text = Math.Round(Convert.ToDecimal(txtNSAP.Text))
        txtHPNSAP4.Text = Math.Round(Convert.ToDecimal(txtNSAP.Text))

        ' The payable amount adds the unrounded dBasePremium2, not the rounded rider text, then
        ' rounds the whole. For example, 5000 + 800.4 + 597 + 0 = 6397.4, which gives 6397.
        txtRPPremPayable1.Text = Math.Round(dReducedPrem1 + dBasePremium2 + Math.Round(Convert.ToDecimal(txtRPServiceTax1.Text)) + Math.Round(Convert.ToDecimal(txtNSAP.Text)))
        txtRPPremPayable2.Text = Math.Round(dReducedPrem2 + dBasePremium2 + Math.Round(Convert.ToDecimal(txtRPServiceTax2.Text)) + Math.Round(Convert.ToDecimal(txtNSAP.Text)))
        txtRPPremPayable3.Text = Math.Round(dReducedPrem3 + dBasePremium2 + Math.Round(Convert.ToDecimal(txtRPServiceTax3.Text)) + Math.Round(Convert.ToDecimal(txtNSAP.Text)))
        txtHPPremPayable4.Text = Math.Round(dHigherPrem + dBasePremium2 + Math.Round(Convert.ToDecimal(txtHPServiceTax4.Text)) + Math.Round(Convert.ToDecimal(txtNSAP.Text)))
    End Function

    ''' <summary>
    ''' Toggling the rider changes the rider sum assured and premium, so the upfront figures are
    ''' rebuilt.
    ''' </summary>
    Private Sub chkRiderPremium_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkRiderPremium.CheckedChanged
        PopulateUpfront()
    End Sub

    ''' <summary>
    ''' Every upfront amount derives from the sum assured, so a new selection recomputes them all.
    ''' </summary>
    Private Sub cmbPODSumAssured_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbPODSumAssured.SelectedIndexChanged
        PopulateUpfront()
    End Sub
End Class
