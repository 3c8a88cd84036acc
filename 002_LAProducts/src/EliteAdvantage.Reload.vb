' Reloads a saved application's product details from PQS_LA_PRODUCT_DETAILS into this product's
' form controls and properties, and keeps the life-assured (LA) section in step with the other
' products. LoadDataonProduct reads the rows for one application number and fills payment mode,
' premiums, fund allocations, rider and proof fields. Setting combo indexes there can raise the
' change handlers, which funnel through ChangeInLASection to SetLADetails and
' objFrmProduct.UpdateLADataINALLPRODUCT. UpdateLASection works the other way: it copies the
' shared LA values into this form and locks those controls. The payment-option handler picks the
' product code and sum assured from age and premium, and the portfolio handler shows or hides the
' fund boxes and zeroes them.
Imports System.Data.OleDb

Partial Public Class EliteAdvantage
    Inherits LAProducts.Product

    ''' <summary>
    ''' Every matching row is read, and each one overwrites the same controls, so with several
    ''' matches the last row wins. With no match, nothing on the form changes. A Nothing application
    ''' number is sent as an empty string.
    ''' </summary>
    Public Overrides Sub LoadDataonProduct(ByVal strAppNo As String)
        Dim cn As New OleDb.OleDbConnection
        Dim cmd As New OleDb.OleDbCommand
        Dim dr As OleDb.OleDbDataReader = Nothing

        ' The connection opens before the Try, so if Open throws, the Finally block never runs and
        ' there is nothing to close.
        cn.ConnectionString = ConnectionString
        cn.Open()
        Try
        cmd.CommandText = "Select * from PQS_LA_PRODUCT_DETAILS where APPLICATION_NUMBER = ?"
        ' OleDb binds parameters by position, not by name, so this value fills the single ?
        ' placeholder.
        cmd.Parameters.AddWithValue("@APPLICATION_NUMBER", If(strAppNo, ""))
        cmd.Connection = cn
        dr = cmd.ExecuteReader
        Do While dr.Read = True
            ' Math.Max keeps the index at 0 or above, so a result below zero selects the first
            ' item.
            cmbPODPaymentMode.SelectedIndex = Math.Max(0, GetComboText(dr("MODEOFPAYMENT"), cmbPODPaymentMode))
            ' The ECS city controls are shown only for "Monthly-ECS"; any other mode hides them
            ' and leaves their selection unchanged.
            If dr("MODEOFPAYMENT") = "Monthly-ECS" Then
                cmbPODECSCity.Visible = True
                lblPODECSCity.Visible = True
                cmbPODECSCity.SelectedIndex = GetComboText(dr("ECSCITY_UI"), cmbPODECSCity)
            Else
                cmbPODECSCity.Visible = False
                lblPODECSCity.Visible = False
            End If
            txtPODModalPremium.Text = dr("MODALPREMIUM")
            txtPODTerm.Text = dr("PRODUCTTERM")
            txtPODAnnualPremium.Text = dr("ANNUALPREMIUM")
            txtPODSumAssured.Text = dr("BASEPLANSUMASSURED")
            txtPODTotalFirstpremium.Text = dr("TOTAL_FIRST_PREMIUM")
            cmbSalesChannel.SelectedIndex = GetComboText(dr("SalesChannel"), cmbSalesChannel)

            AppNo = dr("APPLICATION_FORM_NO")
            cmbLAAddressProof.SelectedIndex = GetComboText(dr("ADDRESS_PROOF").ToString, cmbLAAddressProof)
            cmbLAIdentityProof.SelectedIndex = GetComboText(dr("IDENTITY_PROOF").ToString, cmbLAIdentityProof)
            cmbLAIncomeProof.SelectedIndex = GetComboText(dr("INCOME_PROOF").ToString, cmbLAIncomeProof)
            MicrCode = dr("MICR_CODE")
            PinCode = dr("PIN_CODE")
            TotalFPD = dr("COLLECTEDPRODUCTFPD")

            cmbLAPayModeFPD.SelectedIndex = GetComboText(dr("MODEOFPAYMENTFPD"), cmbLAPayModeFPD)
            cmbTerm.Text = dr("PRODUCTTERM")
            ' A DBNull column gives "" from ToString, so a null proof column reads as not
            ' submitted.
            IsSignedBI = IIf(dr("EBI_PROOF").ToString = "Submitted", True, False)
            IsHtWtSubmitted = IIf(dr("HT_WT").ToString = "Submitted", True, False)
            IsNomPropAppointee = IIf(dr("NOM_AP").ToString = "Submitted", True, False)


            ' A payment term of 5 selects the second option and anything else selects the first.
            ' If the index actually changes, CmbPPo_SelectedIndexChanged runs at this point and
            ' rewrites txtPODSumAssured from the premium and term already loaded above.
            If Convert.ToDouble(dr("PAYMENTTERM")) = 5 Then
                CmbPPo.SelectedIndex = 1
            Else
                CmbPPo.SelectedIndex = 0
            End If
            txtPODAnnualPremium.Text = dr("ANNUALPREMIUM")
            cmbSalesChannel.SelectedIndex = GetComboText(dr("SalesChannel"), cmbSalesChannel)
            txtFRDGrowth.Text = dr("MAXIMISER")
            txtFRDBalance.Text = dr("BALANCER")
            txtFRDProtecter.Text = dr("PROTECTOR")
            txtFRDPreserver.Text = dr("PRESERVER")
            ' The newer fund columns may be DBNull and default to 0, while the older fund columns
            ' are assigned directly.
            txtFRDMultiplier.Text = IIf(IsDBNull(dr("MULTIPLIER")), 0, dr("MULTIPLIER"))
            txtFRDRICH.Text = IIf(IsDBNull(dr("RICH")), 0, dr("RICH"))
            txtFRDFlexiBal.Text = IIf(IsDBNull(dr("FLEXIBAL")), 0, dr("FLEXIBAL"))
            txtFRDNAVB.Text = IIf(IsDBNull(dr("NAVB")), 0, dr("NAVB"))
            txtFRDRGFFund5.Text = IIf(IsDBNull(dr("RGF5")), 0, dr("RGF5"))
            txtFRDRGFFund10.Text = IIf(IsDBNull(dr("RGF10")), 0, dr("RGF10"))
            txtFRDMaxV.Text = IIf(IsDBNull(dr("MAXIMISER5")), 0, dr("MAXIMISER5"))

            ' The second fund panel opens when either RGF allocation is above zero, for example
            ' RGF5 "0" and RGF10 "20". This branch never hides the panel.
            If Convert.ToDouble(txtFRDRGFFund5.Text) > 0 Or Convert.ToDouble(txtFRDRGFFund10.Text) > 0 Then
                SecondPanel.Visible = True
                txtFRDGrowth2.Text = dr("MAXIMISER2")
                txtFRDBalance2.Text = dr("BALANCER2")
                txtFRDProtecter2.Text = dr("PROTECTOR2")
                txtFRDPreserver2.Text = dr("PRESERVER2")
                txtFRDMultiplier2.Text = IIf(IsDBNull(dr("MULTIPLIER2")), 0, dr("MULTIPLIER2"))
                txtFRDRICH2.Text = IIf(IsDBNull(dr("RICH2")), 0, dr("RICH2"))
                txtFRDFlexiBal2.Text = IIf(IsDBNull(dr("FLEXIBAL2")), 0, dr("FLEXIBAL2"))
            End If


            ' The rider is cleared first, so it stays unchecked unless Gender is set and WOPR_SA
            ' is positive.
            chkFRDRider3.Checked = False
            If IsNothing(Gender) = False Then
                chkFRDRider3.Checked = IIf(dr("WOPR_SA") > 0, True, False)
            End If
            txtFRDRiderSA3.Text = dr("WOPR_SA")
            txtFRDRiderTerm3.Text = dr("WOPR_TERM")

            AppNo = dr("APPLICATION_FORM_NO")
            cmbLAAddressProof.SelectedIndex = GetComboText(dr("ADDRESS_PROOF").ToString, cmbLAAddressProof)
            cmbLAIdentityProof.SelectedIndex = GetComboText(dr("IDENTITY_PROOF").ToString, cmbLAIdentityProof)
            cmbLAIncomeProof.SelectedIndex = GetComboText(dr("INCOME_PROOF").ToString, cmbLAIncomeProof)
            MicrCode = dr("MICR_CODE")
            PinCode = dr("PIN_CODE")
            TotalFPD = dr("COLLECTEDPRODUCTFPD")

            cmbLAPayModeFPD.SelectedIndex = GetComboText(dr("MODEOFPAYMENTFPD"), cmbLAPayModeFPD)
            IsSignedBI = IIf(dr("EBI_PROOF").ToString = "Submitted", True, False)
            IsHtWtSubmitted = IIf(dr("HT_WT").ToString = "Submitted", True, False)
            IsNomPropAppointee = IIf(dr("NOM_AP").ToString = "Submitted", True, False)

            cmbPortfolio.SelectedIndex = GetComboText(dr("LSRP_PORTFOLIO").ToString, cmbPortfolio)
            ' The PAN column is trimmed and upper-cased before comparing, so " pan " sets IsPan.
            ' At most one of the three flags can be True, and any other value leaves all three
            ' False.
            IsPan = IIf(dr("PAN").ToString.Trim.ToUpper = "PAN", True, False)
            IsForm60 = IIf(dr("PAN").ToString.Trim.ToUpper = "FORM60/61", True, False)
            IsPanDeclarationNRI = IIf(dr("PAN").ToString.Trim.ToUpper = "PAN DECLARATION (FOR NRI’S)", True, False)

        Loop
        Finally
        ' The Finally block closes the reader, command and connection even when a column
        ' conversion throws partway through the loop.
        If dr IsNot Nothing Then dr.Close()
        cmd.Dispose()
        cn.Close()
        End Try
    End Sub
    ''' <summary>
    ''' blnSetData is cleared before SetLADetails runs; the result is then pushed to every product
    ''' through the parent form.
    ''' </summary>
    Private Sub ChangeInLASection()
        blnSetData = False
        SetLADetails()
        objFrmProduct.UpdateLADataINALLPRODUCT()
    End Sub
    ''' <summary>
    ''' Each LA proof, code and checkbox change below goes through the same ChangeInLASection path.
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
    ''' Copies the shared LA values into this product and disables each control so they can't be
    ''' edited here. Setting the proof combos can itself raise their SelectedIndexChanged handlers.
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

#Region "Main Policy Option**************************************"

    Private Sub CmbPPo_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmbPPo.SelectedIndexChanged

        ' Single pay sets PPT to 1. Sum assured is 5 × the annual premium for ages 8–60 and 1.25 ×
        ' for anyone younger or older. For example, a premium of 100000 at age 30 gives 500000,
        ' and at age 65 gives 125000.
        If CmbPPo.Text = "Single pay" Then
            txtPODPPT.Text = 1
            txtPODSumAssured.Text = Convert.ToInt64(txtPODAnnualPremium.Text) * 1.25
            strProductCode = "U87"
            StrProductName = "Elite Wealth"
            lblInfo.Text = "OBTERO Life Elite Wealth (U87)"

            If Age < 8 Or Age > 60 Then
                txtPODSumAssured.Text = Convert.ToInt64(txtPODAnnualPremium.Text) * 1.25

            Else
                txtPODSumAssured.Text = Convert.ToInt64(txtPODAnnualPremium.Text) * 5
            End If

            cmbPODSAPerc.Visible = True
            Label17.Visible = True
            ' The age limits here only warn; the product and sum assured are still set.
            If Age > 70 Then
                MsgBox("Max. age at entry for single pay is 70")
            End If
        Else
            ' Any other option sets PPT to 5. Sum assured is the larger of 10 × premium and term ×
            ' premium × 0.5 (ages 8–44) or × 0.25 (all other ages). With premium 100000 and term
            ' 25, age 30 gives max(1000000, 1250000) = 1250000, and age 50 gives 1000000.
            txtPODPPT.Text = 5
            cmbPODSAPerc.Visible = False
            Label17.Visible = False
            ' An empty premium box becomes 0 so the Int64 conversions below don't fail on "".
            If txtPODAnnualPremium.Text = "" Then txtPODAnnualPremium.Text = 0
            If Age >= 8 And Age < 45 Then
                txtPODSumAssured.Text = Math.Max(Convert.ToInt64(txtPODAnnualPremium.Text) * 10, 0.5 * Convert.ToInt64(txtPODTerm.Text) * Convert.ToInt64(txtPODAnnualPremium.Text))
            Else
                txtPODSumAssured.Text = Math.Max(Convert.ToInt64(txtPODAnnualPremium.Text) * 10, 0.25 * Convert.ToInt64(txtPODTerm.Text) * Convert.ToInt64(txtPODAnnualPremium.Text))
            End If
            strProductCode = "U88"
            StrProductName = "Elite Wealth"
            lblInfo.Text = "OBTERO Life Elite Wealth (U88)"
            If Age > 65 Then
                MsgBox("Max. age at entry for Five pay is 65")
            End If
        End If

        ' dSumAssured is refreshed from the new text before CalculateRider3 and PopulateTerm run.
        EDRiders()
        dSumAssured = CDbl(txtPODSumAssured.Text)
        CalculateRider3()
        PopulateTerm()
    End Sub

    Private Sub btntopup_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btntopup.Click
        ' The top-up form is created once and reused on later clicks. Its year combos are filled
        ' from the term only at creation, so a later term change shows up only after the form has
        ' been disposed.
        If IsNothing(frmtopup_PINSUP) Then
            frmtopup_PINSUP = New frmTopUpNew
            frmtopup_PINSUP.CloseMe = False
            frmtopup_PINSUP.ProductTerm = txtPODTerm.Text
            frmtopup_PINSUP.AnnualPremium = CDbl(txtPODAnnualPremium.Text)
            frmtopup_PINSUP.PensionProduct = False
            Dim ii, ui, jj, oldindex, f, t As Integer

            ' There are ten top-up rows, and each one gets a year list running from 1 to the
            ' current policy term.
            For ii = 1 To 10 'No. of Topups
                If frmtopup_PINSUP.GetRequiredTopUp_YearCombo(ii).Items.Count > 0 Then
                    ' The selection is captured before Clear so it can be put back after
                    ' refilling. oldindex keeps its last value when a combo is empty.
                    oldindex = frmtopup_PINSUP.GetRequiredTopUp_YearCombo(ii).SelectedIndex
                End If


                frmtopup_PINSUP.GetRequiredTopUp_YearCombo(ii).Items.Clear()

                f = 1
                t = Integer.Parse(txtPODTerm.Text)
                For ui = f To t
                    frmtopup_PINSUP.GetRequiredTopUp_YearCombo(ii).Items.Add(ui)
                Next
                frmtopup_PINSUP.GetRequiredTopUp_YearCombo(ii).SelectedIndex = oldindex

            Next
        End If
        frmtopup_PINSUP.ShowDialog()
        ' A successful save turns the button white. When the form asks to close, it is disposed
        ' and the reference is cleared so the next click rebuilds it, and the button turns grey.
        If frmtopup_PINSUP.SavedSuccessfully Then btntopup.BackColor = Color.White
        If frmtopup_PINSUP.CloseMe Then frmtopup_PINSUP.Dispose() : frmtopup_PINSUP = Nothing : btntopup.BackColor = Color.Gray
    End Sub
#End Region

#Region "LSRP:Funds********************************************"

    Private Sub cmbPortfolio_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbPortfolio.SelectedIndexChanged
        ' Only the "Fixed" portfolio shows the fund entry boxes; any other portfolio hides them
        ' and zeroes them.
        If cmbPortfolio.Text = "Fixed" Then showFunds(True) Else showFunds(False)
    End Sub
    Private Sub showFunds(ByVal show As Boolean)
        lblFRDBalanced.Visible = show : lblFRDFlexiBal.Visible = show : lblFRDGrowth.Visible = show
        lblFRDMultiplier.Visible = show : lblFRDPreserver.Visible = show : lblFRDProtecter.Visible = show : lblFRDRICH.Visible = show
        txtFRDBalance.Visible = show : txtFRDFlexiBal.Visible = show : txtFRDGrowth.Visible = show
        txtFRDMultiplier.Visible = show : txtFRDPreserver.Visible = show : txtFRDProtecter.Visible = show : txtFRDRICH.Visible = show
        ' The NAVB label and box stay hidden whichever way show goes.
        lblFRDNAVB.Visible = False
        lblFRDRGFFund5.Visible = show : lblFRDRGFFund10.Visible = show
        txtFRDNAVB.Visible = False
        txtFRDRGFFund5.Visible = show : txtFRDRGFFund10.Visible = show

        ' Hiding also resets every fund box to 0, including NAVA and NAVC, which this method never
        ' shows.
        If show = False Then
            txtFRDBalance.Text = 0 : txtFRDFlexiBal.Text = 0 : txtFRDGrowth.Text = 0
            txtFRDMultiplier.Text = 0 : txtFRDPreserver.Text = 0 : txtFRDProtecter.Text = 0 : txtFRDRICH.Text = 0
            txtFRDNAVA.Text = 0 : txtFRDNAVB.Text = 0 : txtFRDNAVC.Text = 0
            txtFRDRGFFund5.Text = 0 : txtFRDRGFFund10.Text = 0

        End If
    End Sub

#End Region

End Class
