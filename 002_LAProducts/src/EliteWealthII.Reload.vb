' Reloads a saved EliteWealthII application from PQS_LA_PRODUCT_DETAILS into the product form, and
' handles the form's change events. Most handlers do nothing until LoadComplete is True, so
' controls set before then don't start the recalculation chains of term, sum-assured multiple,
' premium, upfront and rider population. Life-assured edits funnel through ChangeInLASection,
' which pushes them to the other products, while UpdateLASection pulls the shared values from
' Common and locks those controls. The portfolio and rider combos drive fund allocation and rider
' visibility. The first-premium amount enables the PAN, Form 60/61 and NRI declaration flags,
' which are kept mutually exclusive.
Imports Common
Imports System.Data.OleDb

Partial Public Class EliteWealthII
    Inherits Product

    ''' <summary>
    ''' Every row that matches the application number overwrites the same controls, so with several
    ''' rows the last one read wins, and with none the controls keep their current values. The
    ''' connection opens before the Try, so a failed Open leaves nothing to clean up. The Finally
    ''' closes the reader, disposes the command and closes the connection even if a column
    ''' conversion throws.
    ''' </summary>
    Public Overrides Sub LoadDataonProduct(ByVal strAppNo As String)
        Dim objCommand As OleDbCommand
        Dim objConnect As New OleDbConnection
        Dim objDataReader As OleDbDataReader = Nothing
        objCommand = New OleDbCommand
        objConnect.ConnectionString = ConnectionString
        objConnect.Open()
        Try
        objCommand.CommandText = "Select * from PQS_LA_PRODUCT_DETAILS where APPLICATION_NUMBER = ?"
        ' OleDb parameters are positional, so the "?" name is ignored and the value binds to the
        ' single placeholder; a Nothing application number is passed as an empty string instead.
        objCommand.Parameters.AddWithValue("?", If(strAppNo, ""))
        objCommand.Connection = objConnect
        objDataReader = objCommand.ExecuteReader
        While objDataReader.Read
            ' The payment mode combo is set from the stored MODEOFPAYMENT, which also decides
            ' whether the ECS city inputs are shown.
            cmbPODPaymentMode.SelectedIndex = Common.GetComboText(objDataReader.Item("MODEOFPAYMENT").ToString(), cmbPODPaymentMode)
            ' Item returns an Object, so this is a late-bound comparison; any other stored mode
            ' hides the ECS city combo and its label.
            If objDataReader.Item("MODEOFPAYMENT") = "Monthly-ECS" Then
                cmbPODECSCity.Visible = True
                lblPODECSCity.Visible = True
                cmbPODECSCity.SelectedIndex = Common.GetComboText(objDataReader.Item("ECSCITY_UI"), cmbPODECSCity)
            Else
                cmbPODECSCity.Visible = False
                lblPODECSCity.Visible = False
            End If
            ' The raw column Object goes to Text through implicit conversion to String; only
            ' MULTIPLIER and RICH below get a DBNull substitute.
            txtPODModalPremium.Text = objDataReader.Item("MODALPREMIUM")
            txtPODTerm.Text = objDataReader.Item("PRODUCTTERM")
            txtPODAnnualPremium.Text = objDataReader.Item("ANNUALPREMIUM")
            txtPODSumAssured.Text = objDataReader.Item("BASEPLANSUMASSURED")
            txtPODTotalFirstpremium.Text = objDataReader.Item("TOTAL_FIRST_PREMIUM")
            cmbSalesChannel.SelectedIndex = Common.GetComboText(objDataReader.Item("SalesChannel"), cmbSalesChannel)

            '/*Life Assured*/

            AppNo = objDataReader.Item("APPLICATION_FORM_NO")

            '1.    Address Proof
            cmbLAAddressProof.SelectedIndex = Common.GetComboText(objDataReader.Item("ADDRESS_PROOF").ToString(), cmbLAAddressProof)
            '2.    Identity Proof
            cmbLAIdentityProof.SelectedIndex = Common.GetComboText(objDataReader.Item("IDENTITY_PROOF").ToString(), cmbLAIdentityProof)
            '3.    Income Proof
            cmbLAIncomeProof.SelectedIndex = Common.GetComboText(objDataReader.Item("INCOME_PROOF").ToString(), cmbLAIncomeProof)

            '4.    MICR Code
            MicrCode = objDataReader.Item("MICR_CODE")
            '5.    Pin Code
            PinCode = objDataReader.Item("PIN_CODE")
            ' TotalFPD is set before the first-premium pay mode because changing that combo raises
            ' its handler, which calls Enable_PAn, and Enable_PAn reads TotalFPD.
            TotalFPD = objDataReader.Item("COLLECTEDPRODUCTFPD")
            cmbLAPayModeFPD.SelectedIndex = Common.GetComboText(objDataReader.Item("MODEOFPAYMENTFPD"), cmbLAPayModeFPD)
            cmbTerm.Text = objDataReader.Item("PRODUCTTERM")
            '6.    EBI Proof Submitted
            IsSignedBI = IIf(objDataReader.Item("EBI_PROOF").ToString = "Submitted", True, False)

            '7.    HT-WT
            IsHtWtSubmitted = IIf(objDataReader.Item("HT_WT").ToString = "Submitted", True, False)

            '8.    Nom/Proposer/Appointee
            IsNomPropAppointee = IIf(objDataReader.Item("NOM_AP").ToString = "Submitted", True, False)
            If Convert.ToDouble(objDataReader.Item("PAYMENTTERM")) = 5 Then
                CmbPPo.SelectedIndex = 1
            Else
                CmbPPo.SelectedIndex = 0

            End If

            txtPODAnnualPremium.Text = objDataReader.Item("ANNUALPREMIUM")
            cmbSalesChannel.SelectedIndex = Common.GetComboText(objDataReader.Item("SalesChannel"), cmbSalesChannel)

            'Populating the Portfolio for all the data
            cmbPortfolio.SelectedIndex = Common.GetComboText(objDataReader.Item("LSRP_PORTFOLIO").ToString(), cmbPortfolio)
            txtFRDGrowth.Text = objDataReader.Item("MAXIMISER")
            txtFRDBalance.Text = objDataReader.Item("BALANCER")
            txtFRDProtecter.Text = objDataReader.Item("PROTECTOR")
            txtFRDPreserver.Text = objDataReader.Item("PRESERVER")
            ' IIf evaluates both branches, which only reads the column twice here; a DBNull
            ' MULTIPLIER shows as 0.
            txtFRDMultiplier.Text = IIf(IsDBNull(objDataReader.Item("MULTIPLIER")) = True, 0, objDataReader.Item("MULTIPLIER"))
            txtFRDRICH.Text = IIf(IsDBNull(objDataReader.Item("RICH")) = True, 0, objDataReader.Item("RICH"))

            txtFRDRiderSA3.Text = objDataReader.Item("WOPR_SA")
            txtFRDRiderTerm3.Text = objDataReader.Item("WOPR_TERM")
            AppNo = objDataReader.Item("APPLICATION_FORM_NO")

            '1.    Address Proof
            cmbLAAddressProof.SelectedIndex = Common.GetComboText(objDataReader.Item("ADDRESS_PROOF").ToString(), cmbLAAddressProof)
            '2.    Identity Proof
            cmbLAIdentityProof.SelectedIndex = Common.GetComboText(objDataReader.Item("IDENTITY_PROOF").ToString(), cmbLAIdentityProof)
            '3.    Income Proof
            cmbLAIncomeProof.SelectedIndex = Common.GetComboText(objDataReader.Item("INCOME_PROOF").ToString(), cmbLAIncomeProof)
            '4.    MICR Code
            MicrCode = objDataReader.Item("MICR_CODE")
            '5.    Pin Code
            PinCode = objDataReader.Item("PIN_CODE")
            TotalFPD = objDataReader.Item("COLLECTEDPRODUCTFPD")
            cmbLAPayModeFPD.SelectedIndex = Common.GetComboText(objDataReader.Item("MODEOFPAYMENTFPD"), cmbLAPayModeFPD)
            '6.    EBI Proof Submitted
            IsSignedBI = IIf(objDataReader.Item("EBI_PROOF").ToString = "Submitted", True, False)
            '7.    HT-WT
            IsHtWtSubmitted = IIf(objDataReader.Item("HT_WT").ToString = "Submitted", True, False)
            '8.    Nom/Proposer/Appointee
            IsNomPropAppointee = IIf(objDataReader.Item("NOM_AP").ToString = "Submitted", True, False)

            ' PAN is trimmed and upper-cased before comparing, so " pan " sets IsPan. All three
            ' flags come from the same value, so at most one is True, and an unmatched value
            ' clears all three. They are set after the pay-mode step, so any clearing done by
            ' Enable_PAn there doesn't undo the loaded choice.
            IsPan = IIf(objDataReader.Item("PAN").ToString().Trim.ToUpper = "PAN", True, False)
            IsForm60 = IIf(objDataReader.Item("PAN").ToString().Trim.ToUpper = "FORM60/61", True, False)
            IsPanDeclarationNRI = IIf(objDataReader.Item("PAN").ToString().Trim.ToUpper = "PAN DECLARATION (FOR NRI’S)", True, False)
        End While
        Finally
        If objDataReader IsNot Nothing Then objDataReader.Close()
        objCommand.Dispose()
        objConnect.Close()
        End Try
    End Sub


    ''' <summary>
    ''' blnSetData is cleared before SetLADetails runs, and the other products are updated through
    ''' objFrmProduct only after this product's LA details are set.
    ''' </summary>
    Private Sub ChangeInLASection()
        Common.blnSetData = False
        SetLADetails()
        objFrmProduct.UpdateLADataINALLPRODUCT()
    End Sub

    ''' <summary>
    ''' The proof combos, MICR and PIN boxes and the three LA checkboxes all route here. They also
    ''' fire when LoadDataonProduct or UpdateLASection changes them in code and the value actually
    ''' changes.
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

    ''' <summary>
    ''' TextChanged fires on every keystroke, so the LA section is propagated after each character
    ''' typed.
    ''' </summary>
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
    ''' Copies the shared life-assured values from Common into this product and disables each
    ''' control, so the LA section can't be edited here.
    ''' </summary>
    Public Sub UpdateLASection()
        AppNo = Common.strApplicationNumber
        txtLAApplicationNo.Enabled = False


        ' The Common proof values are indexes, not text, so they must be valid positions in each
        ' combo's item list.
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

    ''' <summary>
    ''' The order matters: the term is repopulated before the sum-assured multiple, premium and
    ''' upfront amounts that follow it are recalculated.
    ''' </summary>
    Private Sub CmbPPo_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmbPPo.SelectedIndexChanged
        If LoadComplete = True Then
            PopulateTerm()

            calculateSAmultiple()
            populatePremiumAmount()
            PopulateUpfront()

        End If
    End Sub

    ''' <summary>
    ''' The top-up form is created once and reused across clicks, so values entered in it persist
    ''' until the dialog reports CloseMe.
    ''' </summary>
    Private Sub btntopup_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btntopup.Click

        If IsNothing(frmtopup_PINSUP) Then
            frmtopup_PINSUP = New frmTopUpNew
            frmtopup_PINSUP.CloseMe = False
            frmtopup_PINSUP.ProductTerm = txtPODTerm.Text
            frmtopup_PINSUP.AnnualPremium = CType(txtPODAnnualPremium.Text, Double)
            frmtopup_PINSUP.PensionProduct = False
            ' Each of the ten year combos keeps its selected index, gets its items rebuilt as 1 to
            ' the policy term, and then has the index restored. A term of 10 gives the items 1 to
            ' 10.
            For year As Integer = 1 To 10 Step 1
                ' A Dim without initializer inside a loop isn't reset between iterations, so an
                ' empty combo reuses the index kept from the previous year, or 0 for the first
                ' year.
                Dim selctedYear As Integer
                If frmtopup_PINSUP.GetRequiredTopUp_YearCombo(year).Items.Count > 0 Then
                    selctedYear = frmtopup_PINSUP.GetRequiredTopUp_YearCombo(year).SelectedIndex
                End If

                frmtopup_PINSUP.GetRequiredTopUp_YearCombo(year).Items.Clear()

                ' The term text must parse as an integer; a term of 0 leaves the combo empty.
                For i As Integer = 1 To Integer.Parse(txtPODTerm.Text) Step 1
                    frmtopup_PINSUP.GetRequiredTopUp_YearCombo(year).Items.Add(i)
                Next

                frmtopup_PINSUP.GetRequiredTopUp_YearCombo(year).SelectedIndex = selctedYear
            Next
        End If
        frmtopup_PINSUP.ShowDialog()
        ' The button turns white after a successful save, and turns gray when the form is disposed
        ' and dropped; the next click then builds a fresh form.
        If frmtopup_PINSUP.SavedSuccessfully Then
            btntopup.BackColor = Color.White
        End If
        If frmtopup_PINSUP.CloseMe = True Then
            frmtopup_PINSUP.Dispose()
            frmtopup_PINSUP = Nothing
            btntopup.BackColor = Color.Gray
        End If

    End Sub

    Private Sub cmbPortfolio_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbPortfolio.SelectedIndexChanged
        ' The comparison is exact and case-sensitive: only "Fixed" shows the fund split boxes, and
        ' any other portfolio hides them and applies the age-based split.
        If cmbPortfolio.Text = "Fixed" Then
            showFunds(True)
        Else
            showFunds(False)
        End If
    End Sub

    Private Sub showFunds(ByVal show As Boolean)
        lblFRDBalanced.Visible = show
        lblFRDGrowth.Visible = show
        lblFRDMultiplier.Visible = show
        lblFRDPreserver.Visible = show
        lblFRDProtecter.Visible = show
        lblFRDRICH.Visible = show
        lblMaxiV.Visible = show
        ' lblFndAll is made visible on every call and hidden again below when show is False, so it
        ' ends up visible only for the Fixed portfolio.
        lblFndAll.Visible = True
        txtFRDBalance.Visible = show
        txtFRDGrowth.Visible = show
        txtFRDMultiplier.Visible = show
        txtFRDPreserver.Visible = show
        txtFRDProtecter.Visible = show
        txtFRDRICH.Visible = show
        txtMaximiserV.Visible = show

        ' Every call zeroes all splits, so changing the portfolio discards entered values.
        ' LoadDataonProduct selects the portfolio before filling these boxes, so the loaded
        ' splits are kept.
        txtFRDBalance.Text = 0
        txtFRDGrowth.Text = 0
        txtFRDMultiplier.Text = 0
        txtFRDPreserver.Text = 0
        txtFRDProtecter.Text = 0
        txtFRDRICH.Text = 0
        txtMaximiserV.Text = 0



        ' When the funds are hidden, the split is set from Age in ten-year bands. The growth share
        ' falls by 10 points per band, from 85 below age 26 to 35 from age 66, and protector takes
        ' the remainder to 100. The text boxes hold whole percentages, while EbiInput holds the
        ' same split as fractions.
        If show = False Then
            lblFndAll.Visible = False
            ' For example, Age 30 fails this test and falls in the 26 to 35 band, giving growth
            ' 75, protector 25, MultiCapGrowthPCT 0.75 and IncomePCT 0.25.
            If Age < 26 Then
                txtFRDGrowth.Text = 85
                txtFRDProtecter.Text = 15
                EbiInput.MultiCapGrowthPCT = 0.85
                EbiInput.IncomePCT = 0.15
            ElseIf Age >= 26 And Age < 36 Then
                txtFRDGrowth.Text = 75
                txtFRDProtecter.Text = 25
                EbiInput.MultiCapGrowthPCT = 0.75
                EbiInput.IncomePCT = 0.25
            ElseIf Age >= 36 And Age < 46 Then
                txtFRDGrowth.Text = 65
                txtFRDProtecter.Text = 35
                EbiInput.MultiCapGrowthPCT = 0.65
                EbiInput.IncomePCT = 0.35
            ElseIf Age >= 46 And Age < 56 Then
                txtFRDGrowth.Text = 55
                txtFRDProtecter.Text = 45
                EbiInput.MultiCapGrowthPCT = 0.55
                EbiInput.IncomePCT = 0.45
            ElseIf Age >= 56 And Age < 66 Then
                txtFRDGrowth.Text = 45
                txtFRDProtecter.Text = 55
                EbiInput.MultiCapGrowthPCT = 0.45
                EbiInput.IncomePCT = 0.55
            ElseIf Age >= 66 Then
                txtFRDGrowth.Text = 35
                txtFRDProtecter.Text = 65
                EbiInput.MultiCapGrowthPCT = 0.35
                EbiInput.IncomePCT = 0.65
            End If

        End If
    End Sub

    Private Sub chkFRDRider3_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If LoadComplete = True Then
        End If
    End Sub

    ''' <summary>
    ''' Before load completes, Exit Function returns the Integer default of 0, and a blank PPT also
    ''' gives 0. If premium payment ends by the rider exit age, the term is the PPT, provided Age
    ''' lies within the entry-age range, and 0 otherwise. Past the exit age, the term is cut to the
    ''' years left until exit, and entry age isn't checked.
    ''' </summary>
    Private Function PopulateRiderTerm() As Integer
        If LoadComplete = False Then
            Exit Function
        End If

        If txtPODPPT.Text <> "" Then
            Dim iTerm, iPPT As Integer

            iPPT = Integer.Parse(txtPODPPT.Text)
            ' With an exit age of 60 and a PPT of 15, Age 40 reaches 55 and keeps 15 if it is
            ' within the entry range, while Age 50 reaches 65 and gets 60 minus 50, so 10.
            If iPPT + Age <= intRiderExitAge Then
                If Age >= intMinRiderEntryAge And Age <= intMaxRiderEntryAge Then
                    iTerm = Integer.Parse(txtPODPPT.Text)
                Else
                    iTerm = 0
                End If
            Else
                iTerm = intRiderExitAge - Age
            End If

            PopulateRiderTerm = iTerm
        Else
            PopulateRiderTerm = 0
        End If
        Return PopulateRiderTerm
    End Function
    ''' <summary>
    ''' Follows the same rules as PopulateRiderTerm, except that every nonzero result is capped at
    ''' 30 years.
    ''' </summary>
    Private Function PopulateRiderTermWOP() As Integer
        If LoadComplete = False Then
            Exit Function
        End If

        If txtPODPPT.Text <> "" Then
            Dim iTerm, iPPT As Integer

            iPPT = Integer.Parse(txtPODPPT.Text)
            If iPPT + Age <= intRiderExitAge Then
                If Age >= intMinRiderEntryAge And Age <= intMaxRiderEntryAge Then
                    ' A PPT of 35 within the exit age gives 30; when the exit age binds, a
                    ' remaining span such as 32 is also cut to 30.
                    If Integer.Parse(txtPODPPT.Text) >= 30 Then
                        iTerm = 30
                    Else
                        iTerm = Integer.Parse(txtPODPPT.Text)
                    End If
                Else
                    iTerm = 0
                End If
            Else
                iTerm = intRiderExitAge - Age
                If iTerm >= 30 Then
                    iTerm = 30
                End If
            End If

            PopulateRiderTermWOP = iTerm
        Else
            PopulateRiderTermWOP = 0
        End If
        Return PopulateRiderTermWOP
    End Function


    ''' <summary>
    ''' Riders are repopulated only when SumAssuredSustability accepts the sum assured; otherwise
    ''' the rider values are left as they are.
    ''' </summary>
    Private Sub txtPODSumAssured_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtPODSumAssured.Validated
        If LoadComplete = True Then
            If SumAssuredSustability() Then
                populateRider()
            End If


        End If


    End Sub


    ''' <summary>
    ''' One handler serves the RICH, multiplier, protector and growth boxes. Setting Handled to the
    ''' result of onlynumber suppresses the key whenever that result is True.
    ''' </summary>
    Private Sub txtFRDGrowth_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtFRDRICH.KeyPress, txtFRDMultiplier.KeyPress, txtFRDProtecter.KeyPress, txtFRDGrowth.KeyPress
        Dim keyAscii As Integer
        keyAscii = Asc(e.KeyChar)
        e.Handled = Common.onlynumber(keyAscii)
    End Sub

    ''' <summary>
    ''' The boundary values are reset before the upfront and rider amounts are recalculated for the
    ''' new term.
    ''' </summary>
    Private Sub cmbTerm_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbTerm.SelectedIndexChanged
        If LoadComplete = True Then

            setBoundaryValues()

            PopulateUpfront()
            populateRider()

        End If
    End Sub

    Private Sub cmbPODSAPerc_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbPODSAPerc.SelectedIndexChanged
        If LoadComplete = True Then

            populatePremiumAmount()
        End If
    End Sub

    ''' <summary>
    ''' Any exception from PopulateUpfront is shown to the user in a message box and doesn't
    ''' propagate to the caller.
    ''' </summary>
    Public Sub CalculateSA()
        If LoadComplete = True Then
            Try

                PopulateUpfront()

            Catch Ex As Exception
                MessageBox.Show(Ex.Message)

            End Try
        End If
    End Sub

    Private Sub txtLACollectedFirstPremium_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtLACollectedFirstPremium.TextChanged
        Enable_PAn()

    End Sub

    ''' <summary>
    ''' Both the collected amount box and the pay mode combo call Enable_PAn, so the PAN options
    ''' follow whichever one changes.
    ''' </summary>
    Private Sub cmbLAPayModeFPD_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbLAPayModeFPD.SelectedIndexChanged
        Enable_PAn()
    End Sub

    ''' <summary>
    ''' When TotalFPD is empty, nothing changes. Otherwise the three PAN options are enabled only
    ''' when the first pay mode entry is selected and the amount is at least 45000. For example,
    ''' 50000 enables them, while 40000, or any other pay mode, disables them and clears all three
    ''' flags. TotalFPD must parse as a Double.
    ''' </summary>
    Public Sub Enable_PAn()
        If TotalFPD <> "" Then
            If cmbLAPayModeFPD.SelectedIndex = 0 AndAlso Double.Parse(TotalFPD) >= 45000 Then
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
    ''' Setting one of the three flags clears the other two, keeping at most one set; clearing a
    ''' flag leaves the others alone.
    ''' </summary>
    Private Sub ChkPan_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ChkPan.CheckedChanged
        If IsPan = True Then
            IsForm60 = False
            IsPanDeclarationNRI = False
        End If
    End Sub

    Private Sub chkFrm60_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkFrm60.CheckedChanged
        If IsForm60 = True Then
            IsPan = False
            IsPanDeclarationNRI = False
        End If
    End Sub
    Private Sub chkNRI_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChkNRI.CheckedChanged
        If IsPanDeclarationNRI = True Then
            IsPan = False
            IsForm60 = False
        End If
    End Sub
    ''' <summary>
    ''' After load, an age or PCD change repopulates the term, resets the boundary values, validates
    ''' the input and then repopulates the riders, in that order.
    ''' </summary>
    Public Overrides Sub AgeorPCDChange()


        If LoadComplete = True Then

            If cmbTerm.SelectedIndex > -1 Then
            End If
            PopulateTerm()
            setBoundaryValues()
            ValidateInputData()
            populateRider()

        End If
    End Sub

    Private Sub cmbRider_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbRider.SelectedIndexChanged
        If LoadComplete = True Then

            ' The comparison is case-insensitive through ToUpper. On YES, only the income-rider
            ' controls and info labels are shown; either branch zeroes all four rider boxes.
            If cmbRider.Text.ToUpper = "YES" Then

                chkIncomeRider.Visible = True

                lblFRDinfo2.Visible = True
                lblFRDinfo3.Visible = True


                txtIncomeSArider.Visible = True
                txtIncomeriderTerm.Visible = True

                txtFRDRiderSA3.Text = 0
                txtFRDRiderTerm3.Text = 0
                txtIncomeSArider.Text = 0
                txtIncomeriderTerm.Text = 0

                ' Unchecking raises chkIncomeRider_CheckedChanged when the state changes, which
                ' repopulates the riders from the zeroed values.
                chkIncomeRider.CheckState = CheckState.Unchecked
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

                chkAccidentrider.CheckState = CheckState.Unchecked
                chkIncomeRider.CheckState = CheckState.Unchecked
            End If

        End If
    End Sub

    ''' <summary>
    ''' Both rider checkboxes recompute the riders through populateRider once load has completed.
    ''' </summary>
    Private Sub chkAccidentrider_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkAccidentrider.CheckedChanged
        If LoadComplete = True Then

            populateRider()
        End If

    End Sub

    Private Sub chkIncomeRider_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkIncomeRider.CheckedChanged
        If LoadComplete = True Then

            populateRider()
        End If

    End Sub
End Class
