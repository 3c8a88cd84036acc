' Runs a product-entry screen for a policy with two optional riders. On load it reads age, term,
' premium and rider limits from a parameter store into fields, fills the drop-downs and seeds
' premium and sum assured with their minimums. Payment-mode and modal-premium changes go through
' UpDatePremiumAmount, which derives annual and first premiums and then calls CalculateSumAssured.
' PopulateTerm rebuilds the term list from Age and then EDRiders enables or clears the riders,
' while the shared LoadComplete flag makes rider handlers ignore events raised during that
' rebuild. Sum assured and rider amounts are checked on Validated against minimums, a
' round-to-1000 prompt and upper bounds.
Imports iTextSharp.text.pdf
Imports iTextSharp.text

Partial Public Class PremierWealth
    Inherits Product

    ''' <summary>
    ''' Order matters here: the limits must be read before PopulateTerm, because EDRiders inside it
    ''' compares Age with the rider entry ages. The payment mode must be selected before
    ''' UpDatePremiumAmount reads its text. Stored data is loaded last in Edit mode so that it
    ''' overrides these defaults.
    ''' </summary>
    Private Sub PremierWealth_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        btnDelete.Visible = blnShowDeleteButton
        If blnSetData Then UpdateLASection()
        objParameterToRead = New EBIParameters
        ' Each limit is read with index 0 from the same parameter object, which is set to Nothing
        ' once the defaults below are placed.
        intMaxAge = objParameterToRead.getValueForSArray("PW_MaxApplicantAge", 0)
        intMinAge = objParameterToRead.getValueForSArray("PW_MinApplicantAge", 0)
        intVestingAge = objParameterToRead.getValueForSArray("PW_VestingAge", 0)
        intMinTerm = objParameterToRead.getValueForSArray("PW_MinTerm", 0)
        intMaxTerm = objParameterToRead.getValueForSArray("PW_MaxTerm", 0)
        intMinCoverContinuance = objParameterToRead.getValueForSArray("PW_MinTerm", 0)
        intMinRiderEntryAge = objParameterToRead.getValueForSArray("PW_MinRiderEntryAge", 0)
        intMaxRiderEntryAge = objParameterToRead.getValueForSArray("PW_MaxRiderEntryAge", 0)
        intMinADBRRiderSA = objParameterToRead.getValueForSArray("PW_MinADBRRiderSA", 0)
        intMaxADBRRiderSA = objParameterToRead.getValueForSArray("PW_MaxADBRRiderSA", 0)
        intMinCIBRRiderSA = objParameterToRead.getValueForSArray("PW_MinCIBRRiderSA", 0)
        intMaxCIBRRiderSA = objParameterToRead.getValueForSArray("PW_MaxCIBRRiderSA", 0)
        ' Rider exit age is ten below the vesting age; a vesting age of 70 gives 60, which then
        ' caps rider terms in PopulateRiderTerm.
        intRiderExitAge = objParameterToRead.getValueForSArray("PW_VestingAge", 0) - 10
        intMinAP = objParameterToRead.getValueForSArray("PW_MinAP", 0)
        ' Minimum sum assured is five times the minimum annual premium, with a floor of 100000. A
        ' minimum premium of 15000 gives 75000, so 100000 is used; 30000 gives 150000.
        If objParameterToRead.getValueForSArray("PW_MinAP", 0) * 5 < 100000 Then
            intMinSA = 100000
        Else
            intMinSA = objParameterToRead.getValueForSArray("PW_MinAP", 0) * 5
        End If

        ' The monthly minimum is one twelfth of the annual minimum, so 24000 gives 2000.
        intMinMonthly = objParameterToRead.getValueForSArray("PW_MinAP", 0) / 12

        PopulateTerm()
        Call PopulatePayModeRP(cmbPODPaymentMode, DropDownName.PayModeRP, blnShowDeleteButton)
        Call PopulatePayModeRP(cmbLAPayModeFPD, DropDownName.PayModeFPD, True)
        Call PopulatePayModeRP(cmbPODECSCity, DropDownName.ECS, True)
        Call PopulatePayModeRP(cmbLAIncomeProof, DropDownName.IncomeProof, True)
        Call PopulatePayModeRP(cmbLAAddressProof, DropDownName.AddressProof, True)
        Call PopulatePayModeRP(cmbLAIdentityProof, DropDownName.IdentityProof, True)
        ' Moving from no selection to index 0 can raise SelectedIndexChanged, whose handler turns
        ' an empty modal premium into 0. The explicit recalculation below runs again after the
        ' minimum premium is in place.
        cmbPODPaymentMode.SelectedIndex = 0

        cmbPODTermofIllustration.SelectedIndex = 0
        txtPODModalPremium.Text = intMinAP.ToString
        txtPODSumAssured.Text = intMinSA.ToString
        UpDatePremiumAmount()
        objParameterToRead = Nothing
        chkFRDRGF.Visible = False
        cmbPODPortfolioStratergy.SelectedIndex = 0
        cmbSalesChannel.SelectedIndex = 0

        ' In Edit mode the saved application is loaded over the defaults set above.
        If objFrmProduct.Tag.ToString = "Edit" Then

            Call LoadDataonProduct(strApplicationNumber_ForLoad)

        End If

    End Sub

    Public Sub btnGenerateQPE_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGenerateQPE.Click

        ' Builds the quotation from the ULIP report template through the shared QPE routine.
        Call QPE(objFrmProduct, "QPE\QPE_ULIP.rpt")

    End Sub

    ''' <summary>
    ''' Annual premium is the modal amount times the installments per year. The first collection is
    ''' one installment for Yearly and Half-Yearly, four for the cash, cheque and draft monthly
    ''' modes, and two otherwise, which includes Monthly-ECS. Modal 2000 on Monthly-Cheque gives
    ''' 24000 and 8000; on Monthly-ECS it gives 24000 and 4000. The text must parse as a number,
    ''' which is why empty entries are replaced with 0 elsewhere.
    ''' </summary>
    Private Sub UpDatePremiumAmount()


        If cmbPODPaymentMode.Text = "Monthly-ECS" Then
            lblPODECSCity.Visible = True
            cmbPODECSCity.Visible = True
            ' A city must be selected whenever the ECS city list is shown.
            If cmbPODECSCity.SelectedIndex = -1 Then cmbPODECSCity.SelectedIndex = 0
        Else
            lblPODECSCity.Visible = False
            cmbPODECSCity.Visible = False
        End If

        If cmbPODPaymentMode.Text = "Yearly" Then
            txtPODAnnualPremium.Text = Convert.ToString(Double.Parse(txtPODModalPremium.Text))
            txtPODTotalFirstPremium.Text = Convert.ToString(Double.Parse(txtPODModalPremium.Text))
        ElseIf cmbPODPaymentMode.Text = "Half-Yearly" Then
            txtPODAnnualPremium.Text = Convert.ToString(Double.Parse(txtPODModalPremium.Text) * 2)
            txtPODTotalFirstPremium.Text = Convert.ToString(Double.Parse(txtPODModalPremium.Text))
        ElseIf cmbPODPaymentMode.Text = "Monthly-Cash" Or cmbPODPaymentMode.Text = "Monthly-Cheque" Or cmbPODPaymentMode.Text = "Monthly-Demand Draft" Then
            txtPODAnnualPremium.Text = Convert.ToString(Double.Parse(txtPODModalPremium.Text) * 12)
            txtPODTotalFirstPremium.Text = Convert.ToString(Double.Parse(txtPODModalPremium.Text) * 4)
        Else
            txtPODAnnualPremium.Text = Convert.ToString(Double.Parse(txtPODModalPremium.Text) * 12)
            txtPODTotalFirstPremium.Text = Convert.ToString(Double.Parse(txtPODModalPremium.Text) * 2)
        End If

        Call CalculateSumAssured()

    End Sub

    Public Function PANCheck(ByVal AnnualPremium As Double, ByVal AddressProof As String, ByRef IdentityCombo As ComboBox)

        ' The identity-proof list is repopulated only when the annual premium is above 100000 and
        ' the address proof is PAN, matched without regard to case.
        If AnnualPremium > 100000 Then
            If AddressProof.ToUpper() = "PAN" Then
                Call PopulatePayModeRP(cmbLAIdentityProof, DropDownName.IdentityProof, True)
            End If
        End If

    End Function

    ''' <summary>
    ''' Both branches reset all seven fund fields to 0, so any change of strategy starts the
    ''' allocation again. Index 0 hides the allocation panel, and any other choice shows it.
    ''' </summary>
    Private Sub cmbPODPortfolioStratergy_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbPODPortfolioStratergy.SelectedIndexChanged

        If cmbPODPortfolioStratergy.SelectedIndex = 0 Then
            pnlFundAllocation.Visible = False
            txtMultiCapGrowth.Text = 0
            txtbluechip.Text = 0
            txtOpportunity.Text = 0
            txtDynamic.Text = 0
            txtMultiBalaced.Text = 0
            txtIncome.Text = 0
            txtMoneyMarket.Text = 0
        Else
            pnlFundAllocation.Visible = True
            txtMultiCapGrowth.Text = 0
            txtbluechip.Text = 0
            txtOpportunity.Text = 0
            txtDynamic.Text = 0
            txtMultiBalaced.Text = 0
            txtIncome.Text = 0
            txtMoneyMarket.Text = 0
        End If

    End Sub

    Private Sub cmbPODPaymentMode_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbPODPaymentMode.SelectedIndexChanged

        ' Empty text is turned into 0 so the Double.Parse calls in the recalculation succeed.
        If String.Equals(txtPODModalPremium.Text, String.Empty) Then
            txtPODModalPremium.Text = 0
        End If

        Call UpDatePremiumAmount()

        If blnShowDeleteButton = False Then
            ' The chosen mode is copied to BaseProdPaymentMode only when the delete button is
            ' hidden.
            BaseProdPaymentMode = cmbPODPaymentMode.Text
        End If

    End Sub

    Private Sub cmbPODECSCity_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbPODECSCity.SelectedIndexChanged

        ' The ECS city index is recorded under the same delete-button condition, and only while
        ' the mode is Monthly-ECS.
        If blnShowDeleteButton = False And cmbPODPaymentMode.Text = "Monthly-ECS" Then
            BaseProdECSCityIndex = cmbPODECSCity.SelectedIndex
        End If

    End Sub

    Public Overrides Sub PopulateTerm()

        ' LoadComplete stays False while items are cleared and reselected, so the rider handlers
        ' fired by those changes exit at once.
        LoadComplete = False

        Dim strTOI As String = cmbPODTermofIllustration.Text
        cmbPODTermofIllustration.Items.Clear()

        ' Term choices depend on Age: 8 and over gets 10 to 30, 3 to 7 gets 15 to 30, and under 3
        ' gets 20, 25 and 30.
        If Age >= 8 Then
            cmbPODTermofIllustration.Items.Add(10)
            cmbPODTermofIllustration.Items.Add(15)
            cmbPODTermofIllustration.Items.Add(20)
            cmbPODTermofIllustration.Items.Add(25)
            cmbPODTermofIllustration.Items.Add(30)
        Else
            If Age >= 3 Then
                cmbPODTermofIllustration.Items.Add(15)
                cmbPODTermofIllustration.Items.Add(20)
                cmbPODTermofIllustration.Items.Add(25)
                cmbPODTermofIllustration.Items.Add(30)
            Else
                cmbPODTermofIllustration.Items.Add(20)
                cmbPODTermofIllustration.Items.Add(25)
                cmbPODTermofIllustration.Items.Add(30)
            End If
        End If

        ' The previous term is reselected through GetComboText unless it was empty or the "Select"
        ' placeholder, in which case the first term is used.
        If strTOI <> "" And strTOI <> "Select" Then
            cmbPODTermofIllustration.SelectedIndex = GetComboText(strTOI, cmbPODTermofIllustration)
        Else
            cmbPODTermofIllustration.SelectedIndex = 0
        End If

        ' EDRiders runs before LoadComplete becomes True, so clearing the checks there does not
        ' start the rider defaulting logic.
        Call EDRiders()

        LoadComplete = True

    End Sub

    Private Sub EDRiders()

        ' Riders are allowed only when Age is within the entry range and Age plus term is at most
        ' 65. For example, age 40 with term 30 gives 70, so both riders are disabled, unchecked
        ' and emptied. An empty term counts as 0.
        If Integer.Parse(Age) >= intMinRiderEntryAge And _
        Integer.Parse(Age) <= intMaxRiderEntryAge And _
        Integer.Parse(IIf(cmbPODTermofIllustration.Text = "", 0, cmbPODTermofIllustration.Text)) + Integer.Parse(Age) <= 65 Then
            chkFRDRider1.Enabled = True
            chkFRDRider2.Enabled = True

        Else
            chkFRDRider1.Enabled = False
            chkFRDRider2.Enabled = False
            chkFRDRider1.Checked = False
            chkFRDRider2.Checked = False
            txtFRDRiderSA1.Text = ""
            txtFRDRiderSA2.Text = ""
            txtFRDRiderSA1.ReadOnly = True
            txtFRDRiderSA2.ReadOnly = True
            txtFRDRiderSA1.TabStop = False
            txtFRDRiderSA2.TabStop = False
            txtFRDRiderTerm1.Text = ""
            txtFRDRiderTerm2.Text = ""
        End If


    End Sub

    ''' <summary>
    ''' This handler is also called directly when sum assured or term changes. It always clears the
    ''' rider amount and term first. If the rider is checked and Age is in range, the amount
    ''' defaults to the base sum assured capped at intMaxADBRRiderSA, so a base of 500000 with a cap
    ''' of 200000 gives 200000.
    ''' </summary>
    Private Sub chkFRDRider1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkFRDRider1.CheckedChanged

        If LoadComplete = False Then Exit Sub

        txtFRDRiderSA1.ReadOnly = True
        txtFRDRiderSA1.TabStop = False
        txtFRDRiderSA1.Text = ""
        txtFRDRiderTerm1.Text = ""

        If chkFRDRider1.Checked = True Then
            If Age >= intMinRiderEntryAge And Age <= intMaxRiderEntryAge Then
                txtFRDRiderSA1.ReadOnly = False
                txtFRDRiderSA1.TabStop = True
                If Double.Parse(txtPODSumAssured.Text) <= intMaxADBRRiderSA Then
                    txtFRDRiderSA1.Text = txtPODSumAssured.Text
                Else
                    txtFRDRiderSA1.Text = intMaxADBRRiderSA
                End If
            End If

            ' The rider term is filled whenever the box is checked, even if Age is outside the
            ' entry range.
            txtFRDRiderTerm1.Text = PopulateRiderTerm()
        End If

    End Sub

    ''' <summary>
    ''' Same steps as the first rider, but the default amount is capped at intMaxCIBRRiderSA.
    ''' </summary>
    Private Sub chkFRDRider2_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkFRDRider2.CheckedChanged

        If LoadComplete = False Then Exit Sub

        txtFRDRiderSA2.ReadOnly = True
        txtFRDRiderSA2.TabStop = False
        txtFRDRiderSA2.Text = ""
        txtFRDRiderTerm2.Text = ""
        If chkFRDRider2.Checked = True Then
            If Age >= intMinRiderEntryAge And Age <= intMaxRiderEntryAge Then
                txtFRDRiderSA2.ReadOnly = False
                txtFRDRiderSA2.TabStop = True
                If Double.Parse(txtPODSumAssured.Text) <= intMaxCIBRRiderSA Then
                    txtFRDRiderSA2.Text = txtPODSumAssured.Text
                Else
                    txtFRDRiderSA2.Text = intMaxCIBRRiderSA
                End If
            End If

            txtFRDRiderTerm2.Text = PopulateRiderTerm()
        End If

    End Sub

    ''' <summary>
    ''' The rider term equals the illustration term when term plus Age is within intRiderExitAge and
    ''' Age is in the entry range; otherwise it is the years left to the exit age. With exit age 60
    ''' and Age 35, term 20 gives 20 and term 30 gives 25. If the sum fits but Age is out of range,
    ''' Term keeps its default of 0. The Exit Function during loading also returns 0.
    ''' </summary>
    Private Function PopulateRiderTerm() As Integer

        If LoadComplete = False Then Exit Function

        If cmbPODTermofIllustration.Text <> "" Then
            Dim Term As Integer
            If Integer.Parse(cmbPODTermofIllustration.Text) + Age <= intRiderExitAge Then
                If Age >= intMinRiderEntryAge And Age <= intMaxRiderEntryAge Then
                    Term = Integer.Parse(cmbPODTermofIllustration.Text)
                End If
            Else
                Term = intRiderExitAge - Age
            End If

            Return Term
        Else
            Return 0
        End If

    End Function

    ''' <summary>
    ''' Follows the PopulateRiderTerm rules but never returns more than 30 years, whether the term
    ''' comes from the illustration or from the exit age.
    ''' </summary>
    Private Function PopulateRiderTermWOP() As Integer

        If LoadComplete = False Then Exit Function

        If cmbPODTermofIllustration.Text <> "" Then
            Dim Term As Integer
            If Integer.Parse(cmbPODTermofIllustration.Text) + Age <= intRiderExitAge Then
                If Age >= intMinRiderEntryAge And Age <= intMaxRiderEntryAge Then
                    If Integer.Parse(cmbPODTermofIllustration.Text) >= 30 Then
                        Term = 30
                    Else
                        Term = Integer.Parse(cmbPODTermofIllustration.Text)
                    End If
                End If
            Else
                Term = intRiderExitAge - Age
                If Term >= 30 Then Term = 30
            End If

            Return Term
        Else
            Return 0
        End If

    End Function

    ''' <summary>
    ''' Replacing empty text with 0 raises TextChanged once more, this time with non-empty text, so
    ''' the handler stops there.
    ''' </summary>
    Private Sub txtPODModalPremium_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtPODModalPremium.TextChanged

        If String.Equals(txtPODModalPremium.Text, String.Empty) Then
            txtPODModalPremium.Text = 0
        End If
    End Sub

    Private Sub txtPODModalPremium_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtPODModalPremium.Validated

        ' The premium is validated before the derived annual and first-premium amounts are
        ' recomputed from it.
        Call ValidateModalPremium()
        Call UpDatePremiumAmount()

    End Sub

    Private Sub txtPODModalPremium_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtPODModalPremium.KeyPress

        Dim KeyAscii As Integer = Asc(e.KeyChar)
        ' Setting e.Handled to True discards the keystroke, so onlynumber's result decides which
        ' keys reach the box.
        e.Handled = onlynumber(KeyAscii)

    End Sub

    Private Sub txtPODSumAssured_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtPODSumAssured.KeyPress

        Dim KeyAscii As Integer = Asc(e.KeyChar)
        e.Handled = onlynumber(KeyAscii)

    End Sub

    Private Sub txtPODSumAssured_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtPODSumAssured.TextChanged

        ' An empty box becomes 0, which raises this handler again; on that second pass the rider
        ' handlers run. Any non-empty change resets both riders so their defaults follow the new
        ' base amount.
        If String.Equals(txtPODSumAssured.Text, String.Empty) Then
            txtPODSumAssured.Text = 0
        Else
            chkFRDRider1_CheckedChanged(sender, e)
            chkFRDRider2_CheckedChanged(sender, e)
        End If
    End Sub

    Private Sub txtPODSumAssured_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtPODSumAssured.Validated

        ' The result only ends the handler early; nothing else follows it.
        If Not ValidateBaseSA() Then
            Exit Sub
        End If

    End Sub


    Private Function ValidateBaseSA() As Boolean

        ' Starts as True, so the function returns True when every check passes.
        ValidateBaseSA = True
        Dim Remainder As Integer

        If cmbPODTermofIllustration.Text <> "" And cmbPODTermofIllustration.Text <> "Select" Then
            ' With a term chosen, sum assured must be at least the larger of five times the annual
            ' premium and 100000. An annual premium of 30000 requires 150000, and a lower entry is
            ' replaced by that value and rejected.
            If Double.Parse(txtPODSumAssured.Text) < Math.Max(Double.Parse(txtPODAnnualPremium.Text) * 5, 100000) Then
                MessageBox.Show("The minimum Sum Assured allowed is Rs. " + Math.Max(Double.Parse(txtPODAnnualPremium.Text) * 5, 100000).ToString + ".", StrProductName)
                txtPODSumAssured.Text = Math.Max(Double.Parse(txtPODAnnualPremium.Text) * 5, 100000).ToString
                Return False
            End If
        End If

        ' The load-time minimum is checked next; this failure only shows a message and leaves the
        ' text unchanged.
        If Double.Parse(txtPODSumAssured.Text) < intMinSA Then
            MessageBox.Show("Your Sum Assured cannot be less than Rs." & intMinSA, StrProductName)
            Return False
        End If

        ' The Double remainder is converted to Integer. 123456 gives 456 and rounds down to
        ' 123000, while 123678 gives 678 and rounds up to 124000. Choosing Cancel returns False
        ' and leaves the text as typed.
        Remainder = Double.Parse(txtPODSumAssured.Text) Mod 1000

        If Remainder > 0 And Remainder < 500 Then
            If MessageBox.Show("Your Sum Assured has been rounded off to Rs. " + (Double.Parse(txtPODSumAssured.Text) - Remainder).ToString + " Click OK to accept or Cancel to modify.", StrProductName, MessageBoxButtons.OKCancel) = DialogResult.OK Then
                txtPODSumAssured.Text = (Double.Parse(txtPODSumAssured.Text) - Remainder).ToString
            Else
                ValidateBaseSA = False : Exit Function
            End If

        ElseIf Remainder >= 500 Then

            If MessageBox.Show("Your Sum Assured has been rounded off to Rs. " + (Double.Parse(txtPODSumAssured.Text) - Remainder + 1000).ToString + " Click OK to accept or Cancel to modify.", StrProductName, MessageBoxButtons.OKCancel) = DialogResult.OK Then
                txtPODSumAssured.Text = (Double.Parse(txtPODSumAssured.Text) - Remainder + 1000).ToString
            Else
                ValidateBaseSA = False : Exit Function
            End If

        End If

        ' The annual premium must not exceed the sum assured, which is checked after any rounding.
        If Double.Parse(txtPODAnnualPremium.Text) > Double.Parse(txtPODSumAssured.Text) Then
            MessageBox.Show("Annual Premium cannot be greater than Sum Assured", StrProductName, MessageBoxButtons.OK)
            Return False
        Else
        End If

    End Function

    Private Sub cmbPODTermofIllustration_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbPODTermofIllustration.SelectedIndexChanged

        ' A term change reruns both rider handlers, so rider amounts and terms are rebuilt for the
        ' new term.
        chkFRDRider1_CheckedChanged(sender, e)
        chkFRDRider2_CheckedChanged(sender, e)

    End Sub

    Private Sub txtFRDRiderSA1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtFRDRiderSA1.KeyPress

        Dim KeyAscii As Integer = Asc(e.KeyChar)
        e.Handled = onlynumber(KeyAscii)

    End Sub

    Private Sub txtFRDRiderSA2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtFRDRiderSA2.KeyPress

        Dim KeyAscii As Integer = Asc(e.KeyChar)
        e.Handled = onlynumber(KeyAscii)

    End Sub

    Private Sub txtFRDRiderSA1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtFRDRiderSA1.Validated

        ' Validation runs only while the rider is checked, since an unchecked rider's amount is
        ' blank.
        If chkFRDRider1.Checked Then Call ValidateADBRRiders(txtFRDRiderSA1, chkFRDRider1.Text)

    End Sub

    Private Sub txtFRDRiderSA2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtFRDRiderSA2.Validated

        If chkFRDRider2.Checked Then Call ValidateCIBRRiders(txtFRDRiderSA2, chkFRDRider2.Text)

    End Sub

    ''' <summary>
    ''' Both checked riders are validated even if the first fails, so each shows its own messages.
    ''' The result is False if either fails.
    ''' </summary>
    Private Function ValidateAllRidersData() As Boolean

        ValidateAllRidersData = True

        If chkFRDRider1.Checked Then
            If Not ValidateADBRRiders(txtFRDRiderSA1, chkFRDRider1.Text) Then ValidateAllRidersData = False
        End If

        If chkFRDRider2.Checked Then
            If Not ValidateCIBRRiders(txtFRDRiderSA2, chkFRDRider2.Text) Then ValidateAllRidersData = False
        End If

    End Function

    ''' <summary>
    ''' Steps run in this order: the minimum is checked on the raw amount, then a round-to-1000
    ''' prompt appears, then the amount is checked against the base sum assured and against
    ''' intMaxADBRRiderSA. Choosing Cancel at the prompt keeps the unrounded amount and carries it
    ''' through the later checks. The text box is rewritten only when every check passes; for
    ''' example, 152600 becomes 153000.
    ''' </summary>
    Private Function ValidateADBRRiders(ByRef txtRider As TextBox, ByVal strRiderName As String) As Boolean

        Dim RiderSA As Double
        Dim Remainder As Integer

        RiderSA = Double.Parse(txtRider.Text)

        If RiderSA < intMinADBRRiderSA Then
            MessageBox.Show(strRiderName & " Cannot be less than " & intMinADBRRiderSA, StrProductName, MessageBoxButtons.OK)
            Return False
        End If

        Remainder = Double.Parse(txtRider.Text) Mod 1000

        If Remainder > 0 And Remainder < 500 Then
            If MessageBox.Show("Sum Assured has been rounded off to Rs. " + (Double.Parse(txtRider.Text) - Remainder).ToString + " Click OK to accept or Cancel to modify.", StrProductName, MessageBoxButtons.OKCancel) = DialogResult.OK Then
                RiderSA = RiderSA - Remainder
            End If

        ElseIf Remainder >= 500 Then

            If MessageBox.Show("Sum Assured has been rounded off to Rs. " + (Double.Parse(txtRider.Text) - Remainder + 1000).ToString + " Click OK to accept or Cancel to modify.", StrProductName, MessageBoxButtons.OKCancel) = DialogResult.OK Then
                RiderSA = RiderSA - Remainder + 1000
            End If

        End If

        If RiderSA > Double.Parse(txtPODSumAssured.Text) Then
            MessageBox.Show(strRiderName & " Cannot Exceed Base Sum Assured", StrProductName, MessageBoxButtons.OK)
            Return False
        Else
            ValidateADBRRiders = True
        End If


        ' The upper limit is checked after the base-sum-assured bound, so an amount above both
        ' reports the base bound first.
        Dim MaxSA As Double = intMaxADBRRiderSA

        If RiderSA > MaxSA Then
            MessageBox.Show(strRiderName & " Cannot exceed " & MaxSA, StrProductName, MessageBoxButtons.OK)
            Return False
        Else
            ValidateADBRRiders = True
        End If

        txtRider.Text = RiderSA.ToString

    End Function

    ''' <summary>
    ''' Same sequence as ValidateADBRRiders, using the CIBR minimum and maximum limits instead.
    ''' </summary>
    Private Function ValidateCIBRRiders(ByRef txtRider As TextBox, ByVal strRiderName As String) As Boolean

        Dim RiderSA As Double
        Dim Remainder As Integer

        RiderSA = Double.Parse(txtRider.Text)

        If RiderSA < intMinCIBRRiderSA Then
            MessageBox.Show(strRiderName & " Cannot be less than " & intMinCIBRRiderSA, StrProductName, MessageBoxButtons.OK)
            Return False
        End If

        Remainder = Double.Parse(txtRider.Text) Mod 1000

        If Remainder > 0 And Remainder < 500 Then
            If MessageBox.Show("Sum Assured has been rounded off to Rs. " + (Double.Parse(txtRider.Text) - Remainder).ToString + " Click OK to accept or Cancel to modify.", StrProductName, MessageBoxButtons.OKCancel) = DialogResult.OK Then
                RiderSA = RiderSA - Remainder
            End If

        ElseIf Remainder >= 500 Then

            If MessageBox.Show("Sum Assured has been rounded off to Rs. " + (Double.Parse(txtRider.Text) - Remainder + 1000).ToString + " Click OK to accept or Cancel to modify.", StrProductName, MessageBoxButtons.OKCancel) = DialogResult.OK Then
                RiderSA = RiderSA - Remainder + 1000
            End If

        End If

        If RiderSA > Double.Parse(txtPODSumAssured.Text) Then
            MessageBox.Show(strRiderName & " Cannot Exceed Base Sum Assured", StrProductName, MessageBoxButtons.OK)
            Return False
        Else
            ValidateCIBRRiders = True
        End If

        Dim MaxSA As Double = intMaxCIBRRiderSA

        If RiderSA > MaxSA Then
            MessageBox.Show(strRiderName & " Cannot exceed " & MaxSA, StrProductName, MessageBoxButtons.OK)
            Return False
        Else
            ValidateCIBRRiders = True
        End If

        ' Only reached when all checks pass, so a rejected amount stays in the box as typed.
        txtRider.Text = RiderSA.ToString

    End Function

    ''' <summary>
    ''' Has no Handles clause, so it runs only for controls attached to it with AddHandler.
    ''' </summary>
    Private Sub txtFund_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)

        Dim KeyAscii As Integer = Asc(e.KeyChar)
        e.Handled = onlynumber(KeyAscii)

    End Sub

End Class
