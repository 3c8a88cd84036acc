' Reloads a saved application's product details into this product form and keeps the form's
' dependent controls consistent while the user edits. LoadDataonProduct reads the
' PQS_LA_PRODUCT_DETAILS rows for one application number and copies each column into controls and
' inherited properties. UpdateLASection instead fills the LA controls from class-level values and
' locks them. Edits to any LA control go through ChangeInLASection, which refreshes the LA details
' and passes them to objFrmProduct for the other products. The term, premium-option, child-age,
' spouse-date and marital handlers recompute the derived fields, and the top-up button reuses one
' top-up form across openings.
Imports System.Data.OleDb
Partial Public Class SmartKidPremier
    Inherits Product

    ''' <summary>
    ''' Copies every column of each matching row into the form; if several rows match, the last one
    ''' read wins, and if none match the controls keep their current values. The connection is
    ''' opened before the Try, so an open failure skips the Finally block. Setting SelectedIndex on
    ''' the LA combos below raises their SelectedIndexChanged handlers, so loading also runs
    ''' ChangeInLASection.
    ''' </summary>
    Public Overrides Sub LoadDataonProduct(ByVal strAppNo As String)
        Dim con As New OleDbConnection
        Dim cmdLoadData As New OleDbCommand
        con.ConnectionString = ConnectionString
        con.Open()
        Try
        'for New DB
        cmdLoadData.CommandText = "Select * from PQS_LA_PRODUCT_DETAILS where APPLICATION_NUMBER = ?"
        ' OleDb binds parameters by position to the "?" marker, so the name here is only a label;
        ' a Nothing application number is sent as an empty string.
        cmdLoadData.Parameters.AddWithValue("@APPLICATION_NUMBER", If(strAppNo, String.Empty))
        cmdLoadData.Connection = con
        ' drProduct is not a local; it is closed in the Finally block below.
        drProduct = cmdLoadData.ExecuteReader()
        While drProduct.Read()
            ' The ECS city label and combo are shown only when the stored payment mode is
            ' "Monthly-ECS"; for any other mode both are hidden and the city is not loaded.
            If drProduct.Item("MODEOFPAYMENT") = "Monthly-ECS" Then
                cmbPODECSCity.Visible = True
                lblPODECSCity.Visible = True
                ' The value returned by Common.GetComboText is used directly as the combo's index.
                cmbPODECSCity.SelectedIndex = Common.GetComboText(drProduct.Item("ECSCITY_UI"), cmbPODECSCity)
            Else
                cmbPODECSCity.Visible = False
                lblPODECSCity.Visible = False
            End If
            cmbTerm.Text = drProduct.Item("PRODUCTTERM")
            cmbPODTermOfIllustration.Text = drProduct.Item("PAYMENTTERM")
            txtPODModalPremium.Text = drProduct.Item("MODALPREMIUM")
            txtPODSumAssured.Text = drProduct.Item("BASEPLANSUMASSURED")
            txtPODTotalFirstPremium.Text = drProduct.Item("TOTAL_FIRST_PREMIUM")
            txtPODAgeofChildEntry.Text = drProduct.Item("CHILDAGEATENTRY")
            txtPODAgeofChildMaturity.Text = drProduct.Item("CHILDAGEATMATURITY")
            txtPODAnnualPremium.Text = drProduct.Item("ANNUALPREMIUM")
            cmbSalesChannel.SelectedIndex = Common.GetComboText(drProduct.Item("SalesChannel"), cmbSalesChannel)

            '========================================================

            txtFRDGrowth.Text = drProduct.Item("MAXIMISER")
            txtFRDBalance.Text = drProduct.Item("BALANCER")
            txtFRDProtecter.Text = drProduct.Item("PROTECTOR")
            txtFRDPreserver.Text = drProduct.Item("PRESERVER")

            ' These three fund columns may hold DBNull, in which case the box shows 0 instead of
            ' the stored value.
            txtFRDMultiplier.Text = IIf(IsDBNull(drProduct.Item("MULTIPLIER")), 0, drProduct.Item("MULTIPLIER"))
            txtFRDRICH.Text = IIf(IsDBNull(drProduct.Item("RICH")), 0, drProduct.Item("RICH"))
            txtFRDFlexiBal.Text = IIf(IsDBNull(drProduct.Item("FLEXIBAL")), 0, drProduct.Item("FLEXIBAL"))

            ' The rider 3 box is ticked only for a sum assured above zero, so 0 leaves it clear
            ' and 50000 ticks it.
            chkFRDRider3.Checked = IIf(drProduct.Item("WOPR_SA") > 0, True, False)
            txtFRDRiderSA3.Text = drProduct.Item("WOPR_SA")
            txtFRDRiderTerm3.Text = drProduct.Item("WOPR_TERM")
            '======================================================================

            AppNo = drProduct.Item("APPLICATION_FORM_NO")

            cmbLAAddressProof.SelectedIndex = Common.GetComboText(drProduct.Item("ADDRESS_PROOF").ToString(), cmbLAAddressProof)
            cmbLAIdentityProof.SelectedIndex = Common.GetComboText(drProduct.Item("IDENTITY_PROOF").ToString(), cmbLAIdentityProof)
            cmbLAIncomeProof.SelectedIndex = Common.GetComboText(drProduct.Item("INCOME_PROOF").ToString(), cmbLAIncomeProof)
            MicrCode = drProduct.Item("MICR_CODE")
            PinCode = drProduct.Item("PIN_CODE")
            TotalFPD = drProduct.Item("COLLECTEDPRODUCTFPD")
            cmbLAPayModeFPD.SelectedIndex = Common.GetComboText(drProduct.Item("MODEOFPAYMENTFPD"), cmbLAPayModeFPD)
            ' Each of these three flags is True only when its column text is exactly "Submitted".
            IsSignedBI = IIf(drProduct.Item("EBI_PROOF").ToString = "Submitted", True, False)
            IsHtWtSubmitted = IIf(drProduct.Item("HT_WT").ToString = "Submitted", True, False)
            IsNomPropAppointee = IIf(drProduct.Item("NOM_AP").ToString = "Submitted", True, False)
            cmbPortfolio.SelectedIndex = Common.GetComboText(drProduct.Item("LSRP_PORTFOLIO").ToString(), cmbPortfolio)
            ' The column is trimmed and upper-cased first, so " yes " also ticks the box.
            chkFRDRGF.Checked = IIf(drProduct.Item("PREMIUM_TYPE").ToString().Trim().ToUpper() = "YES", True, False)
            CmbPPo.Text = drProduct.Item("Premium_Option")
            cmbRGFTranch.Text = drProduct.Item("RGFTerm")
            ChkJointLife.Checked = IIf(drProduct.Item("MA_SPOUSE").ToString().Trim().ToUpper() = "TRUE", True, False)
            txtSpouseName.Text = drProduct.Item("MA_SPOUSENAME")
            cmbPDGender.Text = drProduct.Item("MA_SPOUSEGENDER")
            txtSpousAge.Text = drProduct.Item("MA_SPOUSEAGE")
            ' Date.Parse here uses the current culture, while the spouse-date handlers below build
            ' month/day/year text and parse it with the invariant culture.
            cmbSpouseDay.Text = Date.Parse(drProduct.Item("MA_SPOUSEDOB")).Day
            cmbSpouseMonth.Text = Date.Parse(drProduct.Item("MA_SPOUSEDOB")).Month
            cmbSpouseYear.Text = Date.Parse(drProduct.Item("MA_SPOUSEDOB")).Year
            cmbPDAgeProof.Text = drProduct.Item("MA_ZONE")
            ' The payment-mode combo is set after the ECS controls above, which were chosen from
            ' the raw column text.
            cmbPODPaymentMode.SelectedIndex = Common.GetComboText(drProduct.Item("MODEOFPAYMENT"), cmbPODPaymentMode)
            ' At most one of IsPan, IsForm60 and IsPanDeclarationNRI becomes True, and none does
            ' if the PAN text matches no option. The declaration text contains a typographic
            ' apostrophe, so it must match that character exactly.
            IsPan = IIf(drProduct.Item("PAN").ToString().Trim().ToUpper() = "PAN", True, False)
            IsForm60 = IIf(drProduct.Item("PAN").ToString().Trim().ToUpper() = "FORM60/61", True, False)
            IsPanDeclarationNRI = IIf(drProduct.Item("PAN").ToString().Trim().ToUpper() = "PAN DECLARATION (FOR NRI’S)", True, False)
        End While
        Finally
            ' Runs even when reading a column throws, so the reader, the command and the
            ' connection are always released.
            If drProduct IsNot Nothing Then drProduct.Close()
            cmdLoadData.Dispose()
            con.Close()
        End Try
    End Sub
    ''' <summary>
    ''' Every LA control edit goes through this method. It clears blnSetData, then runs SetLADetails
    ''' before UpdateLADataINALLPRODUCT so the refreshed LA values are the ones passed to the other
    ''' products.
    ''' </summary>
    Private Sub ChangeInLASection()
        blnSetData = False
        SetLADetails()
        objFrmProduct.UpdateLADataINALLPRODUCT()
    End Sub
    ''' <summary>
    ''' All eight LA change handlers below do nothing but call ChangeInLASection.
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
    ''' Fills the LA section from the class-level values and disables each control so it is
    ''' read-only on this product. Assigning a SelectedIndex that differs from the current one
    ''' raises that combo's change handler, and so runs ChangeInLASection.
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

    ''' <summary>
    ''' SelectedIndex is declared outside the loop, so an empty year combo inherits the index
    ''' carried over from the previous combo (0 on the first pass). Math.Min clamps it to the new
    ''' list: year 12 (index 11) with a term of 10 becomes index 9. Int32.Parse throws if the term
    ''' of illustration is not numeric.
    ''' </summary>
    Private Sub btntopup_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btntopup.Click
        Dim SelectedIndex As Integer

        ' The top-up form is built once and reused. Its term, premium and year lists are set
        ' again on every opening, so later term changes are picked up.
        If frmtopup_SKP Is Nothing Then
            frmtopup_SKP = New frmTopUpNew
            frmtopup_SKP.CloseMe = False
        End If
            Dim intcnt As Integer
            Dim intyear As Integer
            Dim intvalue As Integer
            frmtopup_SKP.ProductTerm = cmbPODTermOfIllustration.Text
            frmtopup_SKP.AnnualPremium = txtPODAnnualPremium.Text
            frmtopup_SKP.PensionProduct = False
            For intcnt = 1 To 10
                If frmtopup_SKP.GetRequiredTopUp_YearCombo(intcnt).Items.Count > 0 Then
                    SelectedIndex = frmtopup_SKP.GetRequiredTopUp_YearCombo(intcnt).SelectedIndex
                End If
                frmtopup_SKP.GetRequiredTopUp_YearCombo(intcnt).Items.Clear()
                For intyear = 1 To Int32.Parse(cmbPODTermOfIllustration.Text)
                    frmtopup_SKP.GetRequiredTopUp_YearCombo(intcnt).Items.Add(intyear)
                Next
                frmtopup_SKP.GetRequiredTopUp_YearCombo(intcnt).SelectedIndex = Math.Min(SelectedIndex, frmtopup_SKP.GetRequiredTopUp_YearCombo(intcnt).Items.Count - 1)
            Next

        frmtopup_SKP.ShowDialog()

        ' A successful save turns the button white. When the form sets CloseMe, it is disposed and
        ' cleared so the next click builds a new one, and the button turns gray.
        If frmtopup_SKP.SavedSuccessfully = True Then
            btntopup.BackColor = Color.White
        End If
        If frmtopup_SKP.CloseMe = True Then
            frmtopup_SKP.Dispose()
            frmtopup_SKP = Nothing
            btntopup.BackColor = Color.Gray
        End If
    End Sub

    ''' <summary>
    ''' The term of illustration follows the premium option index: 0 copies the policy term, while
    ''' 1, 2 and 3 give 5, 7 and 10 years. With option index 2 and a term of 20, the result is 7.
    ''' Any other index, such as -1, leaves it unchanged.
    ''' </summary>
    Private Sub cmbTerm_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbTerm.SelectedIndexChanged
        If CmbPPo.SelectedIndex = 0 Then
            cmbPODTermOfIllustration.Text = cmbTerm.Text
        ElseIf CmbPPo.SelectedIndex = 1 Then
            cmbPODTermOfIllustration.Text = 5
        ElseIf CmbPPo.SelectedIndex = 2 Then
            cmbPODTermOfIllustration.Text = 7
        ElseIf CmbPPo.SelectedIndex = 3 Then
            cmbPODTermOfIllustration.Text = 10
        End If
        ' Unlike the premium-option handler, which ends with CalculateRider3, this handler ends by
        ' recalculating the premium.
        UpDatePremiumAmount()
    End Sub


    ''' <summary>
    ''' The fund allocation labels and boxes appear only when the portfolio text is exactly "Fixed".
    ''' </summary>
    Private Sub cmbPortfolio_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbPortfolio.SelectedIndexChanged
        If cmbPortfolio.Text = "Fixed" Then
            showFunds(True)
        Else
            showFunds(False)
        End If
    End Sub
    Private Sub showFunds(ByVal show As Boolean)
        lblFRDBalanced.Visible = show
        lblFRDFlexiBal.Visible = show
        lblFRDGrowth.Visible = show
        lblFRDMultiplier.Visible = show
        lblFRDPreserver.Visible = show
        lblFRDProtecter.Visible = show
        lblFRDRICH.Visible = show

        txtFRDBalance.Visible = show
        txtFRDFlexiBal.Visible = show
        txtFRDGrowth.Visible = show
        txtFRDMultiplier.Visible = show
        txtFRDPreserver.Visible = show
        txtFRDProtecter.Visible = show
        txtFRDRICH.Visible = show

        ' Hidden funds are set to 0 so that earlier allocation values are not kept behind hidden
        ' boxes.
        If show = False Then
            txtFRDBalance.Text = 0
            txtFRDFlexiBal.Text = 0
            txtFRDGrowth.Text = 0
            txtFRDMultiplier.Text = 0
            txtFRDPreserver.Text = 0
            txtFRDProtecter.Text = 0
            txtFRDRICH.Text = 0
        End If
    End Sub

    ''' <summary>
    ''' Uses the same term mapping as cmbTerm_SelectedIndexChanged, then recalculates rider 3; any
    ''' exception is shown in a message box rather than raised.
    ''' </summary>
    Private Sub CmbPPo_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmbPPo.SelectedIndexChanged
        Try
            If CmbPPo.SelectedIndex = 0 Then
                cmbPODTermOfIllustration.Text = cmbTerm.Text
            ElseIf CmbPPo.SelectedIndex = 1 Then
                cmbPODTermOfIllustration.Text = 5
            ElseIf CmbPPo.SelectedIndex = 2 Then
                cmbPODTermOfIllustration.Text = 7
            ElseIf CmbPPo.SelectedIndex = 3 Then
                cmbPODTermOfIllustration.Text = 10
            End If
            CalculateRider3()
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    Private Sub chkFRDRGF_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkFRDRGF.CheckedChanged
        Try
            ' The RGF tranche combo is enabled only while the RGF box is ticked.
            If chkFRDRGF.Checked = True Then
                cmbRGFTranch.Enabled = True
            Else
                cmbRGFTranch.Enabled = False
            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Both branches clear the spouse name and keep the spouse age box disabled, because that age
    ''' is filled from the date-of-birth combos. Only ticking the box enables the name, the
    ''' birth-date combos and the age-proof combo.
    ''' </summary>
    Private Sub ChkJointLife_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChkJointLife.CheckedChanged
        Try
            If ChkJointLife.Checked = False Then
                txtSpouseName.Enabled = False

                cmbSpouseDay.Enabled = False
                cmbSpouseMonth.Enabled = False
                cmbSpouseYear.Enabled = False
                cmbPDAgeProof.Enabled = False


                txtSpousAge.Enabled = False
                txtSpouseName.Text = ""
            Else
                txtSpouseName.Enabled = True
                cmbSpouseDay.Enabled = True
                cmbSpouseMonth.Enabled = True
                cmbSpouseYear.Enabled = True
                cmbPDAgeProof.Enabled = True
                txtSpousAge.Enabled = False
                txtSpouseName.Text = ""

            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    Private Sub txtPODAgeofChildEntry_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtPODAgeofChildEntry.KeyPress
        Dim KeyAscii As Integer = Asc(e.KeyChar)
        ' Common.onlynumber's result becomes e.Handled, and a True value suppresses the key.
        e.Handled = Common.onlynumber(KeyAscii)
    End Sub

    ''' <summary>
    ''' An out-of-range age is reset by Validate_ChildAGE, and focus returns to the box. A valid age
    ''' picks the term list: 8 or more gives 10 to 25, 3 to 7 gives 15 to 25, and below 3 gives 20
    ''' and 25. The text is compared with numbers by VB conversion, so non-numeric text throws.
    ''' </summary>
    Private Sub txtPODAgeofChildEntry_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtPODAgeofChildEntry.Validated
        If Validate_ChildAGE() = False Then
            txtPODAgeofChildEntry.Focus()
        Else
            If txtPODAgeofChildEntry.Text >= 8 Then
                cmbTerm.Items.Clear()
                cmbTerm.Items.Add(10)
                cmbTerm.Items.Add(15)
                cmbTerm.Items.Add(20)
                cmbTerm.Items.Add(25)
            ElseIf txtPODAgeofChildEntry.Text >= 3 Then
                cmbTerm.Items.Clear()
                cmbTerm.Items.Add(15)
                cmbTerm.Items.Add(20)
                cmbTerm.Items.Add(25)

            Else
                cmbTerm.Items.Clear()
                cmbTerm.Items.Add(20)
                cmbTerm.Items.Add(25)

            End If
            ' Selecting the first term raises cmbTerm_SelectedIndexChanged, which updates the term
            ' of illustration and the premium before maturity is set.
            cmbTerm.SelectedIndex = 0
            ' Maturity age is the term plus the entry age. Entry age 5 gives a first term of 15,
            ' and so a maturity age of 20.
            txtPODAgeofChildMaturity.Text = CType((Convert.ToInt16(cmbTerm.Text) + Convert.ToInt16(txtPODAgeofChildEntry.Text)), Int16)
        End If
    End Sub
    ''' <summary>
    ''' Checks the entry age against intMinChildAge and intMaxChildAge. An age below the range
    ''' resets the box to 0 and an age above it resets it to 15, and both cases return False.
    ''' </summary>
    Private Function Validate_ChildAGE() As Boolean
        If txtPODAgeofChildEntry.Text < intMinChildAge Then
            MessageBox.Show("Invalid Child Age, valid range " & intMinChildAge & "-" & intMaxChildAge, StrProductName, MessageBoxButtons.OK)
            txtPODAgeofChildEntry.Text = 0
            Return False
        ElseIf txtPODAgeofChildEntry.Text > intMaxChildAge Then
            MessageBox.Show("Invalid Child Age, valid range " & intMinChildAge & "-" & intMaxChildAge, StrProductName, MessageBoxButtons.OK)
            txtPODAgeofChildEntry.Text = 15
            Return False
        Else
            Return True
        End If

    End Function
    ''' <summary>
    ''' Maturity age must lie between 18 and 25. On failure, the entry age is set to 0 and maturity
    ''' is recomputed as the term alone, so a term of 15 gives 15. The spouse checks apply only with
    ''' joint life ticked, but And evaluates both sides, so txtSpousAge must parse as an integer
    ''' even when joint life is unticked.
    ''' </summary>
    Private Function Validate_ChildMaturity_AGE() As Boolean
        If txtPODAgeofChildMaturity.Text < 18 Then
            MessageBox.Show("Invalid Maturity Child Age, valid range " & 18 & "-" & 25, StrProductName, MessageBoxButtons.OK)
            txtPODAgeofChildEntry.Text = 0
            txtPODAgeofChildMaturity.Text = CType((Convert.ToInt16(cmbTerm.Text) + Convert.ToInt16(txtPODAgeofChildEntry.Text)), Int16)
            Return False
        ElseIf txtPODAgeofChildMaturity.Text > 25 Then
            MessageBox.Show("Invalid Maturity Child Age, valid range " & 18 & "-" & 25, StrProductName, MessageBoxButtons.OK)
            txtPODAgeofChildEntry.Text = 0
            txtPODAgeofChildMaturity.Text = CType((Convert.ToInt16(cmbTerm.Text) + Convert.ToInt16(txtPODAgeofChildEntry.Text)), Int16)

            Return False

        ElseIf txtSpouseName.Text = "" And ChkJointLife.Checked = True Then
            MessageBox.Show("Please enter spouse name", StrProductName, MessageBoxButtons.OK)
            Return False
        ElseIf Int32.Parse(txtSpousAge.Text) < 20 And ChkJointLife.Checked = True Then
            MessageBox.Show("Invalid Age of spouse, min spouse age is 20", StrProductName, MessageBoxButtons.OK)
            Return False

        ElseIf Int32.Parse(txtSpousAge.Text) > 60 And ChkJointLife.Checked = True Then
            MessageBox.Show("Invalid Age of spouse, max spouse age is 60", StrProductName, MessageBoxButtons.OK)
            Return False
        Else
            Return True
        End If

    End Function
    ''' <summary>
    ''' The three spouse-date handlers recompute the spouse age only when day, month and year are
    ''' all chosen. The text is built as month/day/year and parsed with the invariant culture, so
    ''' day 5, month 3 and year 1980 give 5 March 1980.
    ''' </summary>
    Private Sub cmbPDDay_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbSpouseDay.SelectedIndexChanged
        If cmbSpouseMonth.Text <> "" And cmbSpouseDay.Text <> "" And cmbSpouseYear.Text <> "" Then

            txtSpousAge.Text = ageCalculation_IA(Date.Parse(cmbSpouseMonth.Text & "/" & cmbSpouseDay.Text & "/" & cmbSpouseYear.Text, System.Globalization.CultureInfo.InvariantCulture)).ToString
        End If
    End Sub

    Private Sub cmbPDMonth_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbSpouseMonth.SelectedIndexChanged
        If cmbSpouseMonth.Text <> "" And cmbSpouseDay.Text <> "" And cmbSpouseYear.Text <> "" Then
            txtSpousAge.Text = ageCalculation_IA(Date.Parse(cmbSpouseMonth.Text & "/" & cmbSpouseDay.Text & "/" & cmbSpouseYear.Text, System.Globalization.CultureInfo.InvariantCulture)).ToString
        End If
    End Sub

    Private Sub cmbPDYear_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbSpouseYear.SelectedIndexChanged
        If cmbSpouseMonth.Text <> "" And cmbSpouseDay.Text <> "" And cmbSpouseYear.Text <> "" Then
            txtSpousAge.Text = ageCalculation_IA(Date.Parse(cmbSpouseMonth.Text & "/" & cmbSpouseDay.Text & "/" & cmbSpouseYear.Text, System.Globalization.CultureInfo.InvariantCulture)).ToString
        End If
    End Sub
    ''' <summary>
    ''' Joint life is disabled first and re-enabled only for a MARRIED status, whatever its case.
    ''' Single, divorced and widowed also untick it, while a Nothing or other status leaves it
    ''' disabled with its check state unchanged.
    ''' </summary>
    Public Overrides Sub MaritalChange()
        ChkJointLife.Enabled = False

        If Not IsNothing(MaritalStatus) Then
            If MaritalStatus.ToString().ToUpper() = "MARRIED" Then
                If ChkJointLife.Checked = False Then
                    ChkJointLife.Checked = False
                End If
                ChkJointLife.Enabled = True
                ' For a married status the current check state is kept, and the spouse fields are
                ' set to match it.
                DisablEnableOnChkSpouse()


            ElseIf MaritalStatus.ToString().ToUpper() = "SINGLE" Or MaritalStatus.ToString().ToUpper() = "DIVORCED" Or MaritalStatus.ToString().ToUpper() = "WIDOWED" Then
                ChkJointLife.Enabled = False
                ChkJointLife.Checked = False

            End If
        End If
    End Sub
    ''' <summary>
    ''' The spouse gender combo stays disabled here in both cases. The name and birth-date combos
    ''' follow the joint-life box, while the age-proof combo is left as it is.
    ''' </summary>
    Private Sub DisablEnableOnChkSpouse()
        cmbPDGender.Enabled = False
        If ChkJointLife.CheckState = CheckState.Checked Then
            txtSpouseName.Enabled = True

            cmbSpouseDay.Enabled = True
            cmbSpouseMonth.Enabled = True
            cmbSpouseYear.Enabled = True
        Else
            txtSpouseName.Enabled = False

            cmbSpouseDay.Enabled = False
            cmbSpouseMonth.Enabled = False
            cmbSpouseYear.Enabled = False
        End If
    End Sub
End Class
