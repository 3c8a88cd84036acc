' A pension product screen that reads age, term and premium limits from a parameter reader, fills
' its drop-downs, and keeps the premium and term fields in step as the user edits. The payment
' mode drives much of it: changing the mode recomputes the annual and first premiums, resets
' intMaxAge and intMinTerm, and makes PopulateTerm rebuild the vesting-age list and the term. The
' annuity option controls decide whether spouse age and guaranteed-years inputs are usable.
' ValidateInputData runs an ordered chain of checks before a report is generated. When the delete
' button is hidden, BaseProdPaymentMode and BaseProdECSCityIndex record the base selection so
' UpdateMode can restore it.
Imports System.Data.SqlClient

Partial Public Class EllitePension2
    Inherits LAProducts.Product

    Private Sub EllitePension2_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The reader must exist before UpdateLASection and the limit lookups below, which both run
        ' later in this handler.
        objParameterToRead = New EBIParameters()
        btnDelete.Visible = blnShowDeleteButton

        If Common.blnSetData Then
            UpdateLASection()
        End If

        ' Each limit is element 0 of a named parameter array. Once the modal premium text is set
        ' below, UpDatePremiumAmount overwrites intMaxAge and intMinTerm with values for each
        ' payment mode.
        intMaxAge = objParameterToRead.getValueForSArray("EL2MaxApplicantAge", 0)
        intMinAge = objParameterToRead.getValueForSArray("EL2MinApplicantAge", 0)
        intMaxVestingAge = objParameterToRead.getValueForSArray("EL2MaxAgeAtMaturity", 0)
        intMinTerm = objParameterToRead.getValueForSArray("EL2MinTerm", 0)
        intMaxTerm = objParameterToRead.getValueForSArray("EL2MaxTerm", 0)
        intMinAP = objParameterToRead.getValueForSArray("EL2MinAnnualPremium", 0)

        cmbPODVestingAge.Items.Clear()
        ' PopulateTerm below clears this list and rebuilds it from the applicant's age, so this
        ' fill only holds until then.
        For i As Integer = intMinVestingAge To intMaxVestingAge
            cmbPODVestingAge.Items.Add(i)
        Next

        ' Spouse ages 20 to 99 inclusive, 80 entries.
        For i As Integer = 20 To 99
            cmbFRDSpouseAge.Items.Add(i)
        Next
        cmbFRDFrequencyofPension.SelectedIndex = 0

        PopulatePayModeRP(cmbPODPaymentMode, DropDownName.PayModeRP, blnShowDeleteButton)

        PopulateTerm()

        ' If this changes the selection, the SelectedIndexChanged handler recomputes the premiums
        ' and runs PopulateTerm again with the mode's age and term limits.
        cmbPODPaymentMode.SelectedIndex = 0

        PopulatePayModeRP(cmbLAPayModeFPD, DropDownName.PayModeFPD, True)
        PopulatePayModeRP(cmbPODECSCity, DropDownName.ECS, True)

        PopulatePayModeRP(cmbLAIncomeProof, DropDownName.IncomeProof, True)
        PopulatePayModeRP(cmbLAAddressProof, DropDownName.AddressProof, True)
        PopulatePayModeRP(cmbLAIdentityProof, DropDownName.IdentityProof, True)

        ' Setting the text raises TextChanged, so the annual and first premiums are derived from
        ' the minimum annual premium straight away.
        txtPODModalPremium.Text = intMinAP
        cmbPODPortfolioStratergy.SelectedIndex = 0
        cmbSalesChannel.SelectedIndex = 0

        '-----------RGF Flag Checking for showing RGF Option If Yes Then Show it Else Not----------'
        chkFRDRGF.Visible = flgRGF

        '-----------------Copying For EBI to Combo From Product Form------------------------------------'
        If objFrmProduct.Tag.ToString() = "Edit" Then
            ' Runs last so the saved application's values replace the defaults set above.
            Call LoadDataonProduct(strApplicationNumber_ForLoad)
        End If
    End Sub

    Public Overrides Sub MaritalChange()
        ' Joint-life options are cleared unless the applicant is married, disabled first and
        ' re-enabled only for a married applicant. A change away from married therefore cannot
        ' leave a joint option selected.
        If UCase(MaritalStatus) <> "MARRIED" Then
            optFRDAnnuityJointWoRPP.Checked = False
            optFRDAnnuityJointWRPP.Checked = False
        End If
        optFRDAnnuityJointWRPP.Enabled = False
        optFRDAnnuityJointWoRPP.Enabled = False
        cmbFRDSpouseAge.Enabled = False
        lblFRDSpouseAge.Enabled = False
        Select Case UCase(MaritalStatus)
            Case "MARRIED"
                optFRDAnnuityJointWRPP.Enabled = True
                optFRDAnnuityJointWoRPP.Enabled = True
                ' The spouse age inputs are enabled only when a joint option is already selected;
                ' otherwise AnnuityChange enables them once one is checked.
                If optFRDAnnuityJointWoRPP.Checked Or optFRDAnnuityJointWRPP.Checked Then
                    cmbFRDSpouseAge.Enabled = True
                    lblFRDSpouseAge.Enabled = True
                End If
        End Select
        ' If no annuity option is selected, the single-life option with WRPP becomes the default,
        ' so the form never shows an empty annuity choice.
        If optFRDAnnuityLifeWRPP.Checked = False And optFRDAnnuityLifeWoRPP.Checked = False And optFRDAnnuityJointWRPP.Checked = False And _
           optFRDAnnuityJointWoRPP.Checked = False And optFRDAnnuityLifeGuarented.Checked = False Then
            optFRDAnnuityLifeWRPP.Checked = True
        End If
    End Sub

    ''' <summary>
    ''' Disables both dependent inputs, then re-enables each one only for its own option. A stale
    ''' enabled state cannot survive a switch between options.
    ''' </summary>
    Private Sub AnnuityChange()
        cmbFRDAnnuityLifeGuarented.Enabled = False
        cmbFRDSpouseAge.Enabled = False
        lblFRDSpouseAge.Enabled = False
        ' Spouse age applies only to the two joint options.
        If optFRDAnnuityJointWRPP.Checked Or optFRDAnnuityJointWoRPP.Checked Then
            cmbFRDSpouseAge.Enabled = True
            lblFRDSpouseAge.Enabled = True
        End If
        If optFRDAnnuityLifeGuarented.Checked Then
            cmbFRDAnnuityLifeGuarented.Enabled = True
        End If
    End Sub

    Private Sub optFRDAnnuityJointWRPP_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optFRDAnnuityJointWRPP.CheckedChanged
        AnnuityChange()
    End Sub

    Private Sub optFRDAnnuityJointWoRPP_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optFRDAnnuityJointWoRPP.CheckedChanged
        AnnuityChange()
    End Sub

    Private Sub optFRDAnnuityLifeGuarented_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optFRDAnnuityLifeGuarented.CheckedChanged
        AnnuityChange()
    End Sub

    Private Sub btnTopUp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnTopUp.Click
        Dim previousSel As Integer
        ' The top-up form is built and filled only on first use. A kept instance is shown again as
        ' it stands, so its year lists are not rebuilt when the term changes.
        If IsNothing(frmtopup_EP) Then
            frmtopup_EP = New frmTopUpNew
            frmtopup_EP.CloseMe = False
            frmtopup_EP.ProductTerm = txtPODTermOfIllustration.Text
            frmtopup_EP.AnnualPremium = CDbl(txtPODAnnualPremium.Text)
            frmtopup_EP.PensionProduct = True
            ' Each of the 10 year combos gets years 1 to the current term. Its old selection index
            ' is put back when that index is still in range. For example, with term 15 and an old
            ' index 3, year 4 stays selected.
            For N As Integer = 1 To 10
                If frmtopup_EP.GetRequiredTopUp_YearCombo(N).Items.Count > 0 Then
                    previousSel = frmtopup_EP.GetRequiredTopUp_YearCombo(N).SelectedIndex
                End If
                frmtopup_EP.GetRequiredTopUp_YearCombo(N).Items.Clear()
                For i As Integer = 1 To Integer.Parse(txtPODTermOfIllustration.Text)
                    frmtopup_EP.GetRequiredTopUp_YearCombo(N).Items.Add(i)
                Next
                If frmtopup_EP.GetRequiredTopUp_YearCombo(N).Items.Count > previousSel Then
                    frmtopup_EP.GetRequiredTopUp_YearCombo(N).SelectedIndex = previousSel
                End If
            Next
        End If
        frmtopup_EP.ShowDialog()
        ' A white button marks saved top-up data.
        If CBool(frmtopup_EP.SavedSuccessfully) Then
            btnTopUp.BackColor = Color.White
        End If
        ' A form that asks to close is disposed and cleared, and the button goes back to gray. The
        ' next click then builds a fresh form from the current term and premium.
        If frmtopup_EP.CloseMe Then
            frmtopup_EP.Dispose()
            frmtopup_EP = Nothing
            btnTopUp.BackColor = Color.Gray
        End If
    End Sub

    ''' <summary>
    ''' Derives the annual premium and the first premium to collect from the modal premium, and sets
    ''' the age and term limits for each mode. With a modal premium of 1000: Yearly gives 12000? no,
    ''' Yearly gives 1000 and 1000; Half-Yearly gives 2000 and 1000; Monthly-Cash, Cheque or Demand
    ''' Draft gives 12000 and 4000; any other mode, Monthly-ECS included, gives 12000 and 2000.
    ''' </summary>
    Private Sub UpDatePremiumAmount()
        ' The ECS city field is shown only for Monthly-ECS. It defaults to the first entry so
        ' validation does not stop on an empty city.
        If cmbPODPaymentMode.Text = "Monthly-ECS" Then
            lblPODECSCity.Visible = True
            cmbPODECSCity.Visible = True
            If cmbPODECSCity.SelectedIndex = -1 Then
                cmbPODECSCity.SelectedIndex = 0
            End If
        Else
            lblPODECSCity.Visible = False
            cmbPODECSCity.Visible = False
        End If
        If cmbPODPaymentMode.Text = "Yearly" Then
            txtPODAnnualPremium.Text = Convert.ToString(Double.Parse(txtPODModalPremium.Text))
            txtPODTotalFirstPremium.Text = Convert.ToString(Double.Parse(txtPODModalPremium.Text))
            ' Yearly and half-yearly modes allow an older applicant (74) and a shorter minimum
            ' term (6) than the monthly modes (73 and 7).
            intMaxAge = 74
            intMinTerm = 6

        ElseIf cmbPODPaymentMode.Text = "Half-Yearly" Then
            txtPODAnnualPremium.Text = Convert.ToString(Double.Parse(txtPODModalPremium.Text) * 2)
            txtPODTotalFirstPremium.Text = Convert.ToString(Double.Parse(txtPODModalPremium.Text))
            intMaxAge = 74
            intMinTerm = 6
        ElseIf cmbPODPaymentMode.Text = "Monthly-Cash" Or cmbPODPaymentMode.Text = "Monthly-Cheque" Or cmbPODPaymentMode.Text = "Monthly-Demand Draft" Then
            txtPODAnnualPremium.Text = Convert.ToString(Double.Parse(txtPODModalPremium.Text) * 12)
            txtPODTotalFirstPremium.Text = Convert.ToString(Double.Parse(txtPODModalPremium.Text) * 4)
            intMaxAge = 73
            intMinTerm = 7
        Else
            txtPODAnnualPremium.Text = Convert.ToString(Double.Parse(txtPODModalPremium.Text) * 12)
            txtPODTotalFirstPremium.Text = Convert.ToString(Double.Parse(txtPODModalPremium.Text) * 2)
            intMaxAge = 73
            intMinTerm = 7
        End If
    End Sub

    Private Sub cmbPODECSCity_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbPODECSCity.SelectedIndexChanged
        ' The city index is recorded as the base value only when the delete button is hidden.
        ' UpdateMode uses it to restore and lock the city.
        If Not blnShowDeleteButton And cmbPODPaymentMode.Text = "Monthly-ECS" Then
            BaseProdECSCityIndex = cmbPODECSCity.SelectedIndex
        End If
    End Sub

    Private Sub cmbPODPaymentMode_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbPODPaymentMode.SelectedIndexChanged
        ' An empty modal premium becomes 0, so Double.Parse in UpDatePremiumAmount always gets a
        ' number.
        If String.Equals(txtPODModalPremium.Text, String.Empty) Then
            txtPODModalPremium.Text = 0
        End If
        UpDatePremiumAmount()
        ' PopulateTerm runs after UpDatePremiumAmount so the vesting ages use the new mode's
        ' intMinTerm.
        PopulateTerm()
        If Not blnShowDeleteButton Then
            BaseProdPaymentMode = cmbPODPaymentMode.Text
        End If
    End Sub

    Private Sub txtPODModalPremium_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtPODModalPremium.TextChanged
        ' Setting the text to 0 raises this event again once, and the second pass finds "0" and
        ' goes straight on.
        If String.Equals(txtPODModalPremium.Text, String.Empty) Then
            txtPODModalPremium.Text = 0
        End If
        UpDatePremiumAmount()
    End Sub

    Private Sub SA_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' Works on any sender that has a Text property through late binding, and turns blank text
        ' into "0".
        If String.Equals(sender.Text, String.Empty) Then
            sender.Text = 0
        End If
    End Sub

    Private Sub txtPODModalPremium_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtPODModalPremium.KeyPress
        Dim KeyAscii As Integer = Asc(e.KeyChar)
        ' onlynumber's result decides whether the key is swallowed.
        e.Handled = onlynumber(KeyAscii)
    End Sub

    Private Sub txtFRDFund_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim KeyAscii As Integer = Asc(e.KeyChar)
        e.Handled = onlynumber(KeyAscii)
    End Sub

    Private Sub Elite_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Disposed
        ' Releases the parameter reader created in the Load handler.
        objParameterToRead = Nothing
    End Sub

    Public Overrides Function ValidateInputData() As Boolean
        ' ValidateBasicInput returning True means the basic input failed, so this screen's checks
        ' are skipped.
        If objFrmProduct.ValidateBasicInput Then
            Return False
        End If

        ' The checks run in a fixed order. The first one that fails shows its message, focuses the
        ' field where there is one, and returns False. The age limits depend on the payment mode
        ' chosen last.
        If Age > intMaxAge Then
            MessageBox.Show("Maximum Applicant Age Should be " & intMaxAge & " Year", StrProductName, MessageBoxButtons.OK)
            Return False
        ElseIf Age < intMinAge Then
            MessageBox.Show("Minimum Applicant Age Should be " & intMinAge & " Year", StrProductName, MessageBoxButtons.OK)
            Return False
        ElseIf cmbPODPaymentMode.SelectedIndex = -1 Then
            MessageBox.Show("Please select Mode of Payment", StrProductName, MessageBoxButtons.OK)
            cmbPODPaymentMode.Focus()
            Return False
        ElseIf txtPODTermOfIllustration.Text = "" Then
            MessageBox.Show("Please select the Vesting Age", StrProductName, MessageBoxButtons.OK)
            cmbPODVestingAge.Focus()
            Return False
        ElseIf cmbPODVestingAge.SelectedIndex = -1 Then
            MessageBox.Show("Please select Vesting Age", StrProductName, MessageBoxButtons.OK)
            cmbPODVestingAge.Focus()
            Return False
        ElseIf (cmbPODECSCity.Text = "" Or cmbPODECSCity.Text = "Select") And cmbPODECSCity.Visible = True Then
            MessageBox.Show("Please Select the ECS City", StrProductName, MessageBoxButtons.OK)
            cmbPODECSCity.Focus()
            Return False
        ElseIf cmbFRDFrequencyofPension.SelectedIndex = -1 Then
            MessageBox.Show("Please Select the Frequency of Pension", StrProductName, MessageBoxButtons.OK)
            cmbFRDFrequencyofPension.Focus()
            Return False
        ElseIf optFRDAnnuityLifeWoRPP.Checked = False And optFRDAnnuityLifeWRPP.Checked = False And optFRDAnnuityJointWRPP.Checked = False And optFRDAnnuityJointWoRPP.Checked = False And _
           optFRDAnnuityLifeGuarented.Checked = False Then
            MessageBox.Show("Please select any one Annuity option", StrProductName)
            optFRDAnnuityLifeWoRPP.Focus()
            Return False
        ElseIf optFRDAnnuityLifeGuarented.Checked And cmbFRDAnnuityLifeGuarented.SelectedIndex = -1 Then
            MessageBox.Show("Please Select Annuity Year", StrProductName)
            cmbFRDAnnuityLifeGuarented.Focus()
            Return False
        ElseIf (optFRDAnnuityJointWoRPP.Checked Or optFRDAnnuityJointWRPP.Checked) And cmbFRDSpouseAge.SelectedIndex = -1 Then
            MessageBox.Show("Please select Spouse's Age", StrProductName)
            cmbFRDSpouseAge.Focus()
            Return False
        ElseIf ValidateFunds7(txtMultiCapGrowth, txtbluechip, txtOpportunity, txtDynamic, txtMultiBalaced, txtIncome, txtMoneyMarket, StrProductName) = False Then
            Return False
        ElseIf ValidateModalPremium() = False Then
            Return False
        Else
            Return True
        End If
    End Function

    ''' <summary>
    ''' Scales the premium limits to the payment mode, rounds the modal premium to a whole amount
    ''' after the user confirms, and then clamps it. If intMinAP were 12000, a monthly minimum would
    ''' be 1000 and the monthly maximum would be 100000000 / 12, rounded to 8333333.
    ''' </summary>
    Private Function ValidateModalPremium() As Boolean
        Dim dblMinPrem As Double = intMinAP
        Dim dblMaxPrem As Double = 100000000
        Dim dblValidPortion As Double
        Select Case cmbPODPaymentMode.Text
            Case "Yearly"
                dblMinPrem = dblMinPrem
                dblMaxPrem = dblMaxPrem
            Case "Half-Yearly"
                dblMinPrem = Math.Round(dblMinPrem / 2)
                dblMaxPrem = Math.Round(dblMaxPrem / 2)
            Case Else
                dblMinPrem = Math.Round(dblMinPrem / 12)
                dblMaxPrem = Math.Round(dblMaxPrem / 12)
        End Select
        ValidateModalPremium = True

        ' Mod 1 on a Double leaves the fractional part. For 1234.4 that is 0.4, which rounds down
        ' to 1234; for 1234.6 it is 0.6, which rounds up to 1235.
        dblValidPortion = Double.Parse(txtPODModalPremium.Text) Mod 1

        If dblValidPortion > 0 And dblValidPortion < 0.5 Then
            If MessageBox.Show("Your premium has been rounded off to Rs. " & Double.Parse(txtPODModalPremium.Text) - dblValidPortion & " Click OK to accept or Cancel to modify.", StrProductName, MessageBoxButtons.OKCancel) = DialogResult.OK Then
                txtPODModalPremium.Text = (Double.Parse(txtPODModalPremium.Text) - dblValidPortion).ToString()
            Else
                ValidateModalPremium = False
                Exit Function
            End If

        ElseIf dblValidPortion >= 0.5 Then
            If MessageBox.Show("Your premium has been rounded off to Rs. " & Double.Parse(txtPODModalPremium.Text) - dblValidPortion + 1 & " Click OK to accept or Cancel to modify.", StrProductName, MessageBoxButtons.OKCancel) = DialogResult.OK Then
                txtPODModalPremium.Text = (Double.Parse(txtPODModalPremium.Text) - dblValidPortion + 1).ToString()
            Else
                ValidateModalPremium = False
                Exit Function
            End If
        End If

        ' A premium below the minimum is replaced by the minimum and validation fails. The text
        ' change also recomputes the annual and first premiums through TextChanged.
        If Double.Parse(txtPODModalPremium.Text) < dblMinPrem Then
            MessageBox.Show("Your Modal Premium cannot be less than Rs. " & dblMinPrem, StrProductName)
            txtPODModalPremium.Text = dblMinPrem.ToString
            ValidateModalPremium = False
        End If

        If Double.Parse(txtPODModalPremium.Text) > dblMaxPrem Then
            MessageBox.Show("Premium can not be greater than " & dblMaxPrem, StrProductName, MessageBoxButtons.OK)
            txtPODModalPremium.Text = dblMaxPrem.ToString
            ValidateModalPremium = False
            Exit Function
        End If
    End Function

    Private Function ValidatePremium() As Boolean
        ValidatePremium = True
        ' Any remainder after dividing by 100 fails the check. For example, 12050 fails and 12000
        ' passes.
        If Double.Parse(txtPODAnnualPremium.Text) Mod 100 > 0 Then
            MessageBox.Show("The Annual Premium should be in multiples of 100", StrProductName, MessageBoxButtons.OK)
            ValidatePremium = False
        End If
    End Function

    Public Sub btnGenerateQPE_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGenerateQPE.Click
        ' Builds the QPE report from the report file at this relative path, using the product
        ' form.
        Call QPE(objFrmProduct, "QPE\QPE_ULIP.rpt")
    End Sub

    Private Sub txtLAApplicationNo_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtLAApplicationNo.TextChanged
        ' Records the application number for the PQS report before the LA section reacts to the
        ' change.
        strApplicationNumber_ForPQSReport = AppNo
        ChangeInLASection()
    End Sub

    ''' <summary>
    ''' The vesting-age list starts at the later of intMinVestingAge and Age + intMinTerm and ends
    ''' at intMaxVestingAge. With Age 60 and intMinTerm 7, a lower intMinVestingAge is passed over
    ''' and the list starts at 67, which gives a term of 67 - 60 = 7.
    ''' </summary>
    Public Overrides Sub PopulateTerm()
        cmbPODVestingAge.Items.Clear()

        If Age + intMinTerm < intMinVestingAge Then
            For i As Integer = intMinVestingAge To intMaxVestingAge
                cmbPODVestingAge.Items.Add(i)
            Next
        Else
            For i As Integer = (Age + intMinTerm) To intMaxVestingAge
                cmbPODVestingAge.Items.Add(i)
            Next
        End If

        ' When Age + intMinTerm is above intMaxVestingAge the list is empty and the term falls
        ' back to 0. Otherwise the earliest vesting age is selected, which gives the shortest term
        ' allowed.
        If cmbPODVestingAge.Items.Count > 0 Then
            cmbPODVestingAge.SelectedIndex = 0
            ' The combo text is converted to a number implicitly before Age is subtracted.
            txtPODTermOfIllustration.Text = cmbPODVestingAge.Text - Age
        Else
            txtPODTermOfIllustration.Text = 0
        End If
    End Sub

    Private Sub cmbPODVestingAge_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbPODVestingAge.SelectedIndexChanged
        ' Skipped while Age is 0 or nothing is selected, so clearing the list does not produce a
        ' negative term.
        If Age <> 0 And cmbPODVestingAge.SelectedIndex <> -1 Then
            txtPODTermOfIllustration.Text = (Integer.Parse(cmbPODVestingAge.Text) - Integer.Parse(Age)).ToString()
        End If
    End Sub

    Private Sub cmbPODPaymentMode_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbPODPaymentMode.Validated, cmbPODECSCity.Validated
        ' Only the base-product screen, the one with its delete button hidden, pushes its pay mode
        ' back to the product form.
        If Not blnShowDeleteButton Then
            objFrmProduct.UpdatePayMode()
        End If
    End Sub

    ''' <summary>
    ''' Rebuilds the payment-mode list and maps the old index through SetPayModeIndex, since the new
    ''' list may hold different entries.
    ''' </summary>
    Public Sub UpdateMode()
        Dim index As Int16
        index = cmbPODPaymentMode.SelectedIndex
        PopulatePayModeRP(cmbPODPaymentMode, DropDownName.PayModeRP, blnShowDeleteButton)
        cmbPODPaymentMode.SelectedIndex = SetPayModeIndex(index)
        cmbPODECSCity.Enabled = True
        ' When the base product pays by Monthly-ECS, this screen takes the same city and the city
        ' can no longer be changed.
        If BaseProdPaymentMode = "Monthly-ECS" Then
            cmbPODECSCity.SelectedIndex = BaseProdECSCityIndex
            cmbPODECSCity.Enabled = False
        End If
    End Sub

    '-------------Copy and Paste From Product Form----------------------------------------------------------'

    Private Sub btnGenerateEBI_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGenerateEBI.Click
        ' Combo is cleared before validating, so this run counts as a single-product generation.
        Combo = False
        If ValidateInputData() Then
            ' If ShowPopUp returns True, focus moves to the product form's pop-up and no report is
            ' produced.
            If ShowPopUp() Then
                objFrmProduct.ComboShowPopUpFocus()
                Exit Sub
            End If
            Me.Cursor = Cursors.WaitCursor
            ' EBI_Generate must finish before CReport builds the "EP2" report from its results.
            EBI_Generate()
            CReport("EP2")
            Me.Cursor = Cursors.Default
        End If
    End Sub

    Private Function CheckSustainability() As Boolean
        Dim i As Integer
        Dim con1, con2 As Double
        Dim objEBIParam As New EBIParameters

        i = 1
        objEBIParam = Nothing

    End Function

    Public Function GetValueFromSustainabilityMatrix(ByVal iage As Integer, ByVal icol As Integer) As Integer
        Dim objEBIParam As New EBIParameters
        ' Reads one cell of the two-dimensional sustainability table, with the age as row and icol
        ' as column. Both are narrowed to Short, so a value beyond the Short range raises an
        ' overflow.
        GetValueFromSustainabilityMatrix = CInt(objEBIParam.getValueForDArray("PRLP_SustainabilityMatrix", CShort(iage), CShort(icol)))

    End Function
End Class
