' Loads and edits the life-assured and product-detail part of the WealthBuilderII product screen.
' LoadDataonProduct reads one application's row from PQS_LA_PRODUCT_DETAILS through OleDb and
' pushes its columns into combos, text boxes and properties. UpdateLASection instead takes the
' values held in Common and locks those controls. Most product handlers check LoadComplete before
' re-running the shared routines (setBoundaryValues, PopulateTerm, PopulateUpfront,
' populateRider), so filling controls during load does not trigger recalculation. Edits to the LA
' proof fields all go through ChangeInLASection, which passes them on to the other products via
' objFrmProduct.
Imports System.Data.OleDb

Partial Public Class WealthBuilderII
    Inherits Product
  
#Region "GetDataonProductScreen"
    ''' <summary>
    ''' Fills the screen from the saved row for strAppNo. A Nothing application number is sent as an
    ''' empty string rather than as a null parameter. If no row matches, the loop body never runs
    ''' and the controls keep their current values. Each returned row is applied in turn, so with
    ''' several rows the last one wins. Only MULTIPLIER and RICH are checked for DBNull, and they
    ''' fall back to 0.
    ''' </summary>
    Public Overrides Sub LoadDataonProduct(ByVal strAppNo As String)
        Dim drApplicationDetails As OleDbDataReader = Nothing
        Dim cnLADP As New OleDbConnection
        Dim cmdLADP As New OleDbCommand
        cnLADP.ConnectionString = ConnectionString
        ' The connection is opened before the Try, and the Finally always closes the reader,
        ' disposes the command and closes the connection, even when a column read throws.
        cnLADP.Open()
        Try
        ' OleDb binds parameters by position to the "?" marker, so the name passed to AddWithValue
        ' has no effect; only the order of added parameters matters.
        cmdLADP.CommandText = "Select * from PQS_LA_PRODUCT_DETAILS where APPLICATION_NUMBER = ?"
        cmdLADP.Parameters.AddWithValue("@APPLICATION_NUMBER", If(strAppNo, String.Empty))
        cmdLADP.Connection = cnLADP
        drApplicationDetails = cmdLADP.ExecuteReader()
        While drApplicationDetails.Read()
            cmbPODPaymentMode.SelectedIndex = Common.GetComboText(drApplicationDetails("MODEOFPAYMENT"), cmbPODPaymentMode)
            ' Only "Monthly-ECS" shows the ECS city picker and reads ECSCITY_UI. For any other
            ' mode, the picker and its label are hidden and the city column is not read.
            If drApplicationDetails("MODEOFPAYMENT") = "Monthly-ECS" Then
                cmbPODECSCity.Visible = True
                lblPODECSCity.Visible = True
                cmbPODECSCity.SelectedIndex = Common.GetComboText(drApplicationDetails("ECSCITY_UI"), cmbPODECSCity)
            Else
                cmbPODECSCity.Visible = False
                lblPODECSCity.Visible = False
            End If
            txtPODModalPremium.Text = drApplicationDetails("MODALPREMIUM")
            txtPODAnnualPremium.Text = drApplicationDetails("ANNUALPREMIUM")
            txtPODSumAssured.Text = drApplicationDetails("BASEPLANSUMASSURED")
            txtPODTotalFirstpremium.Text = drApplicationDetails("TOTAL_FIRST_PREMIUM")
            cmbSalesChannel.SelectedIndex = Common.GetComboText(drApplicationDetails("SalesChannel"), cmbSalesChannel)
            AppNo = drApplicationDetails("APPLICATION_FORM_NO")

            cmbLAAddressProof.SelectedIndex = Common.GetComboText(drApplicationDetails("ADDRESS_PROOF").ToString(), cmbLAAddressProof)
            cmbLAIdentityProof.SelectedIndex = Common.GetComboText(drApplicationDetails("IDENTITY_PROOF").ToString(), cmbLAIdentityProof)
            cmbLAIncomeProof.SelectedIndex = Common.GetComboText(drApplicationDetails("INCOME_PROOF").ToString(), cmbLAIncomeProof)
            MicrCode = drApplicationDetails("MICR_CODE")
            PinCode = drApplicationDetails("PIN_CODE")
            TotalFPD = drApplicationDetails("COLLECTEDPRODUCTFPD")
            cmbLAPayModeFPD.SelectedIndex = Common.GetComboText(drApplicationDetails("MODEOFPAYMENTFPD"), cmbLAPayModeFPD)
            ' Only the exact text "Submitted" turns a proof flag on. Any other value gives False,
            ' including DBNull, whose ToString is empty.
            IsSignedBI = IIf(drApplicationDetails("EBI_PROOF").ToString = "Submitted", True, False)
            IsHtWtSubmitted = IIf(drApplicationDetails("HT_WT").ToString = "Submitted", True, False)
            IsNomPropAppointee = IIf(drApplicationDetails("NOM_AP").ToString = "Submitted", True, False)

            ' Maps to CmbPPo by index, in the list's order: "One Pay" is index 0 and "Regular Pay"
            ' index 1; a limited pay is found by the text the save wrote (CmbPPo.Text).
            If drApplicationDetails("Premium_Option") = "One Pay" Then
                Me.CmbPPo.SelectedIndex = 0

            Else
                If drApplicationDetails("Premium_Option") = "Regular Pay" Then
                    Me.CmbPPo.SelectedIndex = 1
                Else
                    Me.CmbPPo.SelectedIndex = Common.GetComboText(drApplicationDetails("Premium_Option"), CmbPPo)
                End If
            End If
            cmbTerm.SelectedIndex = Common.GetComboText(drApplicationDetails("PRODUCTTERM"), cmbTerm)
            txtPODAnnualPremium.Text = drApplicationDetails("ANNUALPREMIUM")
            cmbSalesChannel.SelectedIndex = Common.GetComboText(drApplicationDetails("SalesChannel"), cmbSalesChannel)
            txtFRDGrowth.Text = drApplicationDetails("MAXIMISER")
            txtFRDBalance.Text = drApplicationDetails("BALANCER")
            txtFRDProtecter.Text = drApplicationDetails("PROTECTOR")
            txtFRDPreserver.Text = drApplicationDetails("PRESERVER")
            txtFRDMultiplier.Text = IIf(IsDBNull(drApplicationDetails("MULTIPLIER")), 0, drApplicationDetails("MULTIPLIER"))
            txtFRDRICH.Text = IIf(IsDBNull(drApplicationDetails("RICH")), 0, drApplicationDetails("RICH"))
            txtFRDRiderSA3.Text = drApplicationDetails("WOPR_SA")
            txtFRDRiderTerm3.Text = drApplicationDetails("WOPR_TERM")
            AppNo = drApplicationDetails("APPLICATION_FORM_NO")

            cmbLAAddressProof.SelectedIndex = Common.GetComboText(drApplicationDetails("ADDRESS_PROOF").ToString(), cmbLAAddressProof)
            cmbLAIdentityProof.SelectedIndex = Common.GetComboText(drApplicationDetails("IDENTITY_PROOF").ToString(), cmbLAIdentityProof)
            cmbLAIncomeProof.SelectedIndex = Common.GetComboText(drApplicationDetails("INCOME_PROOF").ToString(), cmbLAIncomeProof)
            MicrCode = drApplicationDetails("MICR_CODE")
            PinCode = drApplicationDetails("PIN_CODE")
            TotalFPD = drApplicationDetails("COLLECTEDPRODUCTFPD")
            cmbLAPayModeFPD.SelectedIndex = Common.GetComboText(drApplicationDetails("MODEOFPAYMENTFPD"), cmbLAPayModeFPD)
            IsSignedBI = IIf(drApplicationDetails("EBI_PROOF").ToString = "Submitted", True, False)
            IsHtWtSubmitted = IIf(drApplicationDetails("HT_WT").ToString = "Submitted", True, False)
            IsNomPropAppointee = IIf(drApplicationDetails("NOM_AP").ToString = "Submitted", True, False)
            ' Setting the portfolio index here raises cmbPortfolio_SelectedIndexChanged, which
            ' does nothing until LoadComplete is True. The fund percentages read above therefore
            ' are not reset during load.
            cmbPortfolio.SelectedIndex = Common.GetComboText(drApplicationDetails("LSRP_PORTFOLIO").ToString(), cmbPortfolio)
            ' The PAN column is trimmed and upper-cased before comparing, so "pan" or " Pan "
            ' still sets IsPan. All three flags come from the same value, so at most one of them
            ' ends up True.
            IsPan = IIf(drApplicationDetails("PAN").ToString().Trim().ToUpper() = "PAN", True, False)
            IsForm60 = IIf(drApplicationDetails("PAN").ToString().Trim().ToUpper() = "FORM60/61", True, False)
            IsPanDeclarationNRI = IIf(drApplicationDetails("PAN").ToString().Trim().ToUpper() = "PAN DECLARATION (FOR NRI’S)", True, False)
        End While
        Finally
            If drApplicationDetails IsNot Nothing Then drApplicationDetails.Close()
            cmdLADP.Dispose()
            cnLADP.Close()
        End Try
    End Sub
#End Region

#Region "UpdateLASectionVariables"
    ''' <summary>
    ''' Called by each LA proof change handler below. Common.blnSetData is cleared before
    ''' SetLADetails collects this screen's LA values, and UpdateLADataINALLPRODUCT then passes them
    ''' on. These handlers have no LoadComplete check, so they also fire while LoadDataonProduct or
    ''' UpdateLASection set the same controls.
    ''' </summary>
    Private Sub ChangeInLASection()
        Common.blnSetData = False
        SetLADetails()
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
    ''' Copies the LA values from the shared Common fields and disables each control, making the LA
    ''' section read-only on this screen. The Common proof values are applied as raw SelectedIndex
    ''' numbers, so they must follow these combos' item order. Each assignment raises the matching
    ''' change handler, which runs ChangeInLASection.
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

#End Region

#Region "WB2Example"
    ''' <summary>
    ''' When the pay option text is exactly "Regular pay", the selected term is copied into the
    ''' premium-paying-term box. The string comparison is case-sensitive.
    ''' </summary>
    Private Sub CmbPPo_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        If LoadComplete Then
            If CmbPPo.Text = "Regular pay" Then
                txtPODPPT.Text = System.Convert.ToString(cmbTerm.SelectedItem)
            End If
        End If

    End Sub
#End Region

    ''' <summary>
    ''' Builds a fresh frmTopUpNew when none exists and gives it the annual premium. It then refills
    ''' each of the ten year combos with the years 1 to the selected term, for example 1 to 15 for a
    ''' 15-year term. cmbTerm.Text must hold a whole number for Integer.Parse.
    ''' </summary>
    Private Sub btntopup_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btntopup.Click
        If IsNothing(frmtopup_WB) Then
            frmtopup_WB = New frmTopUpNew
            frmtopup_WB.CloseMe = False
            frmtopup_WB.AnnualPremium = txtPODAnnualPremium.Text
            frmtopup_WB.PensionProduct = False

            Dim i As Integer
            Dim k As Integer
            Dim selectcombo As Integer
            For i = 1 To 10
                If Not frmtopup_WB.GetRequiredTopUp_YearCombo(i).Items.Count = 0 Then
                    ' The index is captured before Clear so it can be restored after the refill.
                    ' If a combo has no items, selectcombo keeps the value from the previous
                    ' combo, starting at 0 for the first.
                    selectcombo = frmtopup_WB.GetRequiredTopUp_YearCombo(i).SelectedIndex
                End If
                frmtopup_WB.GetRequiredTopUp_YearCombo(i).Items.Clear()

                For k = 1 To Integer.Parse(cmbTerm.Text)
                    frmtopup_WB.GetRequiredTopUp_YearCombo(i).Items.Add(k)
                Next
                frmtopup_WB.GetRequiredTopUp_YearCombo(i).SelectedIndex = selectcombo
            Next
        End If

        ' ShowDialog blocks until the top-up form closes. A successful save turns the button
        ' white. CloseMe turns it gray, and that check runs second, so gray wins when both are
        ' set.
        frmtopup_WB.ShowDialog()
        If frmtopup_WB.SavedSuccessfully Then
            Me.btntopup.BackColor = Color.White
        End If

        If frmtopup_WB.CloseMe Then
            Me.btntopup.BackColor = Color.Gray
        End If
        ' The form is disposed and the field reset after every use, so the next click always
        ' builds and fills a new instance.
        frmtopup_WB.Dispose()
        frmtopup_WB = Nothing
    End Sub

    ''' <summary>
    ''' "LifeCycle Based" hides the manual fund inputs and sets a growth/protector split from Age.
    ''' Each older ten-year band moves 10 points from growth to protector. Example: Age 30 falls in
    ''' 26–35, giving 75/25 in the boxes and 0.75/0.25 in EbiInput. Any other portfolio shows the
    ''' inputs and resets all of them to 0 for manual entry.
    ''' </summary>
    Private Sub cmbPortfolio_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbPortfolio.SelectedIndexChanged
        If LoadComplete Then
            If cmbPortfolio.Text = "LifeCycle Based" Then
                lblFundAllocation.Visible = False
                lblFRDGrowth.Visible = False
                lblFRDMultiplier.Visible = False
                lblFRDRICH.Visible = False
                lblFRDPreserver.Visible = False
                lblFRDProtecter.Visible = False
                Label14.Visible = False
                lblFRDBalanced.Visible = False
                txtFRDBalance.Visible = False
                txtFRDGrowth.Visible = False
                txtFRDMultiplier.Visible = False
                txtFRDPreserver.Visible = False
                txtFRDProtecter.Visible = False
                txtFRDRICH.Visible = False
                txtMaximiserV.Visible = False

                ' Each band's lower bound is inclusive and its upper bound exclusive, so Age 26
                ' gets 75/25 and Age 66 or more gets 35/65. The text boxes hold whole percentages,
                ' while EbiInput holds the same split as fractions.
                If (Age < 26) Then
                    txtFRDGrowth.Text = 85
                    txtFRDProtecter.Text = 15
                    EbiInput.MultiCapGrowthPCT = 0.85
                    EbiInput.IncomePCT = 0.15
                ElseIf (Age >= 26 And Age < 36) Then
                    txtFRDGrowth.Text = 75
                    txtFRDProtecter.Text = 25
                    EbiInput.MultiCapGrowthPCT = 0.75
                    EbiInput.IncomePCT = 0.25
                ElseIf (Age >= 36 And Age < 46) Then
                    txtFRDGrowth.Text = 65
                    txtFRDProtecter.Text = 35
                    EbiInput.MultiCapGrowthPCT = 0.65
                    EbiInput.IncomePCT = 0.35
                ElseIf (Age >= 46 And Age < 56) Then
                    txtFRDGrowth.Text = 55
                    txtFRDProtecter.Text = 45
                    EbiInput.MultiCapGrowthPCT = 0.55
                    EbiInput.IncomePCT = 0.45
                ElseIf (Age >= 56 And Age < 66) Then
                    txtFRDGrowth.Text = 45
                    txtFRDProtecter.Text = 55
                    EbiInput.MultiCapGrowthPCT = 0.45
                    EbiInput.IncomePCT = 0.55
                ElseIf (Age >= 66) Then
                    txtFRDGrowth.Text = 35
                    txtFRDProtecter.Text = 65
                    EbiInput.MultiCapGrowthPCT = 0.35
                    EbiInput.IncomePCT = 0.65
                End If
            Else

                lblFundAllocation.Visible = True
                lblFRDGrowth.Visible = True
                lblFRDMultiplier.Visible = True
                lblFRDRICH.Visible = True
                lblFRDPreserver.Visible = True
                lblFRDProtecter.Visible = True
                Label14.Visible = True
                lblFRDBalanced.Visible = True
                txtFRDBalance.Visible = True
                txtFRDGrowth.Visible = True
                txtFRDMultiplier.Visible = True
                txtFRDPreserver.Visible = True
                txtFRDProtecter.Visible = True
                txtFRDRICH.Visible = True
                txtMaximiserV.Visible = True

                txtFRDBalance.Text = 0
                txtFRDGrowth.Text = 0
                txtFRDMultiplier.Text = 0
                txtFRDPreserver.Text = 0
                txtFRDProtecter.Text = 0
                txtFRDRICH.Text = 0
                txtMaximiserV.Text = 0

            End If
        End If
    End Sub

    ''' <summary>
    ''' Treats an empty sum assured as 0, then refreshes the SA multiple and boundary values so the
    ''' check uses the current limits. Above the maximum or below the minimum, it shows a message,
    ''' rewrites the box and returns False. Example: with a minimum of 100000, entering 50000 resets
    ''' the box to 100000 and returns False. Before LoadComplete it returns the default False. The
    ''' text must parse as a Double.
    ''' </summary>
    Public Function SumAssuredSustability() As Boolean
        If LoadComplete Then
            If txtPODSumAssured.Text = "" Then
                txtPODSumAssured.Text = 0
            End If
            calculateSAmultiple()
            setBoundaryValues()
            If (Convert.ToDouble(txtPODSumAssured.Text) > intMaxSumAssured) Then
                SumAssuredSustability = False
                MessageBox.Show("Sum Assured should not be greater than " + intMaxSumAssured.ToString(), StrProductName)
                txtPODSumAssured.Text = intMaxSA

            ElseIf (Convert.ToDouble(txtPODSumAssured.Text) < intMinSumAssured) Then
                SumAssuredSustability = False
                MessageBox.Show("Sum Assured should not be less then " + intMinSumAssured.ToString(), StrProductName)
                txtPODSumAssured.Text = intMinSumAssured

            Else
                SumAssuredSustability = True
            End If
        End If
    End Function
    Private Sub txtPODSumAssured_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtPODSumAssured.Validated
        If LoadComplete Then
            ' Riders are recalculated only when the entered sum assured passes the check. A value
            ' rewritten by the check does not reach populateRider from here.
            If SumAssuredSustability() Then
                populateRider()
            End If
        End If
    End Sub
    ''' <summary>
    ''' One KeyPress handler serves five fund boxes. The result of Common.onlynumber becomes
    ''' e.Handled, and a True value stops the key from reaching the box.
    ''' </summary>
    Private Sub txtFRDGrowth_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles txtFRDRICH.KeyPress, txtFRDMultiplier.KeyPress, txtFRDPreserver.KeyPress, txtFRDProtecter.KeyPress, txtFRDGrowth.KeyPress
        Dim intKeyChar As Integer
        intKeyChar = Asc(e.KeyChar)
        e.Handled = Common.onlynumber(intKeyChar)
    End Sub
    ''' <summary>
    ''' A term change recomputes the limits first, then the upfront values, then the riders.
    ''' </summary>
    Private Sub cmbTerm_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbTerm.SelectedIndexChanged
        If LoadComplete Then
            setBoundaryValues()
            PopulateUpfront()
            populateRider()
        End If
    End Sub


    Private Sub txtLACollectedFirstPremium_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtLACollectedFirstPremium.TextChanged
        Enable_PAn()
    End Sub

    Private Sub cmbLAPayModeFPD_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbLAPayModeFPD.SelectedIndexChanged
        Enable_PAn()
    End Sub
    ''' <summary>
    ''' The PAN, Form60 and NRI checkboxes are enabled only when the first-premium payment mode is
    ''' index 0 and TotalFPD is at least 45000. Example: 50000 with index 0 enables them; 40000
    ''' disables them and clears all three flags. An empty TotalFPD leaves everything unchanged.
    ''' Because And evaluates both sides, Double.Parse runs even when the index is not 0, so a
    ''' non-empty TotalFPD must be numeric.
    ''' </summary>
    Public Sub Enable_PAn()
        If TotalFPD <> "" Then
            If (cmbLAPayModeFPD.SelectedIndex = 0 And (Double.Parse(TotalFPD) >= 45000)) Then
                ChkPan.Enabled = True
                chkFrm60.Enabled = True
                ChkNRI.Enabled = True
            Else

                ChkPan.Enabled = False
                chkFrm60.Enabled = False
                IsPan = False
                IsForm60 = False
                IsPanDeclarationNRI = False
                ChkNRI.Enabled = False
            End If
        End If
    End Sub


    ''' <summary>
    ''' This and the next two handlers keep the PAN choices exclusive: when one flag reads True, the
    ''' other two are cleared. They test the properties rather than the sender's Checked state.
    ''' </summary>
    Private Sub ChkPan_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChkPan.CheckedChanged
        If (IsPan = True) Then
            IsForm60 = False
            IsPanDeclarationNRI = False
        End If
    End Sub

    Private Sub chkFrm60_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkFrm60.CheckedChanged
        If (IsForm60 = True) Then
            IsPan = False
            IsPanDeclarationNRI = False
        End If
    End Sub

    Private Sub chkNRI_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChkNRI.CheckedChanged
        If (IsPanDeclarationNRI = True) Then
            IsPan = False
            IsForm60 = False
        End If
    End Sub
    ''' <summary>
    ''' After load, this rebuilds the term list, then the boundary values, then validates input and
    ''' recalculates riders, in that order.
    ''' </summary>
    Public Overrides Sub AgeorPCDChange()
        If LoadComplete Then
            Dim Lno As Integer = 0
            If cmbTerm.SelectedIndex > -1 Then
                Lno = Convert.ToInt32(cmbTerm.SelectedItem)
            End If
            PopulateTerm()
            setBoundaryValues()
            ValidateInputData()
            populateRider()
        End If
    End Sub

    ''' <summary>
    ''' "YES" (in any case) shows the income rider inputs, unchecks the income rider and sets every
    ''' rider amount and term box to 0. Any other choice hides the accident and income rider
    ''' controls and the WOPR boxes, and also zeroes them. No stale rider value survives a switch
    ''' either way.
    ''' </summary>
    Private Sub cmbRider_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbRider.SelectedIndexChanged
        If LoadComplete Then
            If cmbRider.Text.ToUpper = "YES" Then
                chkIncomeRider.Visible = True
                lblFRDinfo2.Visible = True
                lblFRDinfo3.Visible = True
                txtIncomeSArider.Visible = True
                txtIncomeriderTerm.Visible = True

                txtFRDRiderSA3.Clear()
                txtFRDRiderTerm3.Clear()
                txtIncomeSArider.Clear()
                txtIncomeriderTerm.Clear()
                chkIncomeRider.CheckState = CheckState.Unchecked
                txtFRDRiderSA3.Text = 0
                txtFRDRiderTerm3.Text = 0
                txtIncomeSArider.Text = 0
                txtIncomeriderTerm.Text = 0

            Else
                chkAccidentrider.Visible = False
                chkIncomeRider.Visible = False
                lblFRDinfo2.Visible = False
                lblFRDinfo3.Visible = False
                txtFRDRiderSA3.Visible = False
                txtFRDRiderTerm3.Visible = False

                txtIncomeSArider.Visible = False
                txtIncomeriderTerm.Visible = False
                txtFRDRiderSA3.Text = 0
                txtFRDRiderTerm3.Text = 0
                txtIncomeSArider.Text = 0
                txtIncomeriderTerm.Text = 0

            End If

        End If
    End Sub
    ''' <summary>
    ''' An empty modal premium is set to 0 before UpDatePremiumAmount runs, so the premium routine
    ''' always receives a number.
    ''' </summary>
    Private Sub cmbPODPaymentMode_SelectedIndexChanged_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbPODPaymentMode.SelectedIndexChanged
        If LoadComplete Then
            If String.Equals(txtPODModalPremium.Text, String.Empty) Then
                txtPODModalPremium.Text = 0
            End If

            UpDatePremiumAmount()
        End If
    End Sub

    ''' <summary>
    ''' The minimum annual premium is 24000 when the pay option text contains "ONE" (such as "One
    ''' Pay") and 48000 otherwise. The term list, SA multiple, premium and upfront values are then
    ''' rebuilt against that minimum.
    ''' </summary>
    Private Sub CmbPPo_SelectedIndexChanged_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmbPPo.SelectedIndexChanged
        If LoadComplete Then

            If CmbPPo.Text.ToUpper.Contains("ONE") Then
                intMinAnnualPremium = 24000
            Else
                intMinAnnualPremium = 48000
            End If
            PopulateTerm()
            calculateSAmultiple()
            populatePremiumAmount()


            PopulateUpfront()
        End If
    End Sub

    ''' <summary>
    ''' Toggling either rider checkbox recalculates the riders, but only after load.
    ''' </summary>
    Private Sub chkAccidentrider_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkAccidentrider.CheckedChanged

        If LoadComplete Then
            populateRider()
        End If
    End Sub
    Private Sub chkIncomeRider_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkIncomeRider.CheckedChanged
        If LoadComplete Then
            populateRider()
        End If
    End Sub

    ''' <summary>
    ''' A change in the sum-assured percentage recomputes the premium amount.
    ''' </summary>
    Private Sub cmbPODSAPerc_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbPODSAPerc.SelectedIndexChanged
        If LoadComplete Then
            populatePremiumAmount()
        End If
    End Sub
    ''' <summary>
    ''' Public entry point that reruns PopulateUpfront after load. Any exception is shown as a
    ''' message box instead of being passed to the caller.
    ''' </summary>
    Public Sub CalculateSA()
        If LoadComplete Then
            Try
                PopulateUpfront()
            Catch ex As Exception
                MessageBox.Show(ex.Message)
            End Try
        End If
    End Sub

    Private Sub txtPODSumAssured_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtPODSumAssured.TextChanged

    End Sub
End Class
