' Ace is a partial form class, derived from Product, that runs the entry screen for one product.
' On load it reads age, term, rider and premium limits from EBIParameters into fields, fills the
' dropdowns and seeds the premium and sum assured boxes. The modal premium and payment mode feed
' UpDatePremiumAmount, which derives the annual and first premiums. Changes to sum assured and
' term re-run the two rider checkbox handlers, which clear and refill the rider SA and term boxes.
' LoadComplete is cleared and set again by PopulateTerm, and it stops the rider handlers from
' acting while the term list is rebuilt. The Validated handlers enforce minimums, round to the
' nearest thousand and apply caps, showing messages and rewriting text boxes.
Imports System.Windows.Forms

Imports CrystalDecisions
Imports CrystalDecisions.CrystalReports
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.ReportSource
Imports CrystalDecisions.Shared

Partial Public Class Ace
    Inherits Product
    ''' <summary>
    ''' The order here matters: limits are read before PopulateTerm uses intMinTerm, intMaxTerm and
    ''' the rider entry ages, and the premium boxes are seeded before UpDatePremiumAmount parses
    ''' them. Edit-mode loading runs last, so saved data replaces the defaults set here.
    ''' </summary>
    Private Sub Ace_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' blnShowDeleteButton also decides, in the payment mode and ECS city handlers, whether the
        ' selection is recorded as the base product value.
        btnDelete.Visible = blnShowDeleteButton
        If blnSetData = True Then
            UpdateLASection()
        End If
        objParameterToRead = New EBIParameters
        intMaxAge = objParameterToRead.getValueForSArray("AC_MaxApplicantAge", 0)
        intMinAge = objParameterToRead.getValueForSArray("AC_MinApplicantAge", 0)
        intVestingAge = objParameterToRead.getValueForSArray("AC_MaxMaturityAge", 0)
        intMinTerm = objParameterToRead.getValueForSArray("AC_MinTerm", 0)
        intMaxTerm = objParameterToRead.getValueForSArray("AC_MaxTerm", 0)
        intMinCoverContinuance = objParameterToRead.getValueForSArray("AC_MinTerm", 0)
        intMinRiderEntryAge = objParameterToRead.getValueForSArray("AC_MinRiderEntryAge", 0)
        intMaxRiderEntryAge = objParameterToRead.getValueForSArray("AC_MaxRiderEntryAge", 0)
        intMinADBRRiderSA = objParameterToRead.getValueForSArray("AC_MinADBRRiderSA", 0)
        intMaxADBRRiderSA = objParameterToRead.getValueForSArray("AC_MaxADBRRiderSA", 0)
        intMinCIBRRiderSA = objParameterToRead.getValueForSArray("AC_MinCIBRRiderSA", 0)
        intMaxCIBRRiderSA = objParameterToRead.getValueForSArray("AC_MaxCIBRRiderSA", 0)
        ' The rider exit age is the maximum maturity age minus ten; for example, an
        ' AC_MaxMaturityAge of 70 gives a rider exit age of 60, which PopulateRiderTerm uses to
        ' cap rider terms.
        intRiderExitAge = objParameterToRead.getValueForSArray("AC_MaxMaturityAge", 0) - 10
        intMinAP = objParameterToRead.getValueForSArray("AC_MinAP", 0)
        cmbSalesChannel.SelectedIndex = 0
        ' The minimum sum assured is five times the minimum annual premium, with a floor of
        ' 100000; a minimum AP of 12000 gives 60000, so 100000 is used, while 30000 gives 150000.
        If objParameterToRead.getValueForSArray("AC_MinAP", 0) * 5 < 100000 Then
            intMinSA = 100000
        Else
            intMinSA = objParameterToRead.getValueForSArray("AC_MinAP", 0) * 5
        End If
        intMinMonthly = 1500
        PopulateTerm()
        ' The dropdowns are filled before any SelectedIndex is set on them below, so index 0
        ' exists when it is selected.
        PopulatePayModeRP(cmbPODPaymentMode, DropDownName.PayModeRP, blnShowDeleteButton)
        PopulatePayModeRP(cmbLAPayModeFPD, DropDownName.PayModeFPD, True)
        PopulatePayModeRP(cmbPODECSCity, DropDownName.ECS, True)
        PopulatePayModeRP(cmbLAIncomeProof, DropDownName.IncomeProof, True)
        PopulatePayModeRP(cmbLAAddressProof, DropDownName.AddressProof, True)
        PopulatePayModeRP(cmbLAIdentityProof, DropDownName.IdentityProof, True)

        ' Selecting index 0 can fire cmbPODPaymentMode_SelectedIndexChanged before the modal
        ' premium is seeded; that handler turns an empty modal premium into 0, so its Double.Parse
        ' does not fail.
        cmbPODPaymentMode.SelectedIndex = 0
        cmbPODTermofIllustration.SelectedIndex = 0
        txtPODModalPremium.Text = intMinAP.ToString
        txtPODSumAssured.Text = intMinSA.ToString
        ' This runs again after the seeding so that the annual and first premiums reflect intMinAP
        ' rather than 0.
        UpDatePremiumAmount()
        ' After this point the limits exist only in the int fields; no later method in the class
        ' reads parameters.
        objParameterToRead = Nothing
        chkFRDRGF.Visible = False
        cmbPODPortfolioStratergy.SelectedIndex = 0
        ' Because this comes last, the values of a saved application overwrite the defaults set
        ' above.
        If (objFrmProduct.Tag.ToString = "Edit") Then
            LoadDataonProduct(strApplicationNumber_ForLoad)
        End If
    End Sub
    Public Sub btnGenerateQPE_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGenerateQPE.Click
        QPE(objFrmProduct, "QPE\QPE_ULIP.rpt")
    End Sub
    ''' <summary>
    ''' Derives the annual premium and the total first premium from the modal premium by payment
    ''' mode, and shows the ECS city only for Monthly-ECS. For a modal premium of 2000: Half-Yearly
    ''' gives an annual premium of 4000 and a first premium of 2000; Monthly-Cash, Cheque or Demand
    ''' Draft gives 24000 and 8000 (four instalments); any other mode, Monthly-ECS included, gives
    ''' 24000 and 4000 (two instalments). The modal text has to parse as a number, and the
    ''' empty-to-0 handlers cover the empty case.
    ''' </summary>
    Private Sub UpDatePremiumAmount()
        If cmbPODPaymentMode.Text = "Monthly-ECS" Then
            lblPODECSCity.Visible = True
            cmbPODECSCity.Visible = True
            ' When the ECS city is shown with nothing chosen, it defaults to the first city.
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
        ' This runs after both premium boxes are written, so it sees the new values.
        CalculateSumAssured()

    End Sub
    ''' <summary>
    ''' Acts only when the annual premium is above 100000 and the address proof is "PAN" in any
    ''' letter case; it then refills the identity proof dropdown from its list.
    ''' </summary>
    Public Function PANCheck(ByVal AnnualPremium As Double, ByVal AddressProof As String, ByRef IdentityCombo As ComboBox)
        If AnnualPremium > 100000 Then

            If AddressProof.ToUpper = "PAN" Then
                PopulatePayModeRP(cmbLAIdentityProof, DropDownName.IdentityProof, True)
            End If

        End If
    End Function
    ''' <summary>
    ''' Both branches reset all seven fund allocation boxes to 0. Only the panel visibility differs:
    ''' the panel is shown for any strategy other than the first entry.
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
    ''' <summary>
    ''' An empty modal premium becomes 0 first, so the parsing in UpDatePremiumAmount succeeds. The
    ''' mode is stored as BaseProdPaymentMode only while the delete button is hidden.
    ''' </summary>
    Private Sub cmbPODPaymentMode_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbPODPaymentMode.SelectedIndexChanged
        If String.Equals(txtPODModalPremium.Text, String.Empty) Then
            txtPODModalPremium.Text = 0
        End If
        UpDatePremiumAmount()
        If blnShowDeleteButton = False Then
            BaseProdPaymentMode = cmbPODPaymentMode.Text
        End If
    End Sub
    ''' <summary>
    ''' The city index is recorded only when the delete button is hidden and the payment mode is
    ''' Monthly-ECS.
    ''' </summary>
    Private Sub cmbPODECSCity_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbPODECSCity.SelectedIndexChanged
        If blnShowDeleteButton = False And cmbPODPaymentMode.Text = "Monthly-ECS" Then
            BaseProdECSCityIndex = cmbPODECSCity.SelectedIndex
        End If
    End Sub
    ''' <summary>
    ''' Rebuilds the term list from intMinTerm to intMaxTerm inclusive; for example, 10 to 20 gives
    ''' 11 entries. LoadComplete stays False during the rebuild, so the rider handlers that fire
    ''' through SelectedIndexChanged exit at once, and it becomes True only after EDRiders has run.
    ''' </summary>
    Public Overrides Sub PopulateTerm()
        LoadComplete = False
        Dim mem_var As String
        mem_var = cmbPODTermofIllustration.Text
        Dim intTermDecr As Integer
        cmbPODTermofIllustration.Items.Clear()
        For intTermDecr = intMinTerm To intMaxTerm
            cmbPODTermofIllustration.Items.Add(intTermDecr)
        Next
        ' The earlier choice is found again by its text through Common.GetComboText. An empty
        ' choice or "Select" counts as no choice and falls back to the first term.
        If (mem_var <> "") And (mem_var <> "Select") Then
            cmbPODTermofIllustration.SelectedIndex = Common.GetComboText(mem_var, cmbPODTermofIllustration)
        Else
            cmbPODTermofIllustration.SelectedIndex = 0
        End If
        ' EDRiders runs after the selection is restored, so its age-plus-term check uses the
        ' restored term.
        EDRiders()
        LoadComplete = True
    End Sub
    ''' <summary>
    ''' Enables both rider checkboxes only when Age is within the rider entry range and the term
    ''' plus Age is at most 65; otherwise it unticks them, blanks the boxes and locks them. For Age
    ''' 40, a term of 20 gives 60 and enables the riders, while a term of 30 gives 70 and disables
    ''' them. An empty term counts as 0. The bound here is the literal 65, not intRiderExitAge.
    ''' </summary>
    Private Sub EDRiders()
        If (Integer.Parse(Age) >= intMinRiderEntryAge) And (Integer.Parse(Age) <= intMaxRiderEntryAge) And (Integer.Parse(IIf(cmbPODTermofIllustration.Text = "", 0, cmbPODTermofIllustration.Text)) + Integer.Parse(Age)) <= 65 Then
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
    ''' Sum assured and term changes also call this handler directly. Each call first blanks the SA
    ''' and term, then refills them from the current values, so the rider SA follows the base SA. It
    ''' does nothing while LoadComplete is False.
    ''' </summary>
    Private Sub chkFRDRider1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkFRDRider1.CheckedChanged
        If LoadComplete = False Then Exit Sub
        txtFRDRiderSA1.ReadOnly = True
        txtFRDRiderSA1.TabStop = False
        txtFRDRiderSA1.Text = ""
        txtFRDRiderTerm1.Text = ""

        If chkFRDRider1.Checked = True Then
            ' The SA box becomes editable only for an age within the entry range. The default
            ' rider SA is the base SA capped at intMaxADBRRiderSA; a base of 500000 with a cap of
            ' 300000 gives 300000. The rider term is filled even when the age is out of range.
            If Age >= intMinRiderEntryAge And Age <= intMaxRiderEntryAge Then
                txtFRDRiderSA1.ReadOnly = False
                txtFRDRiderSA1.TabStop = True
                If Double.Parse(txtPODSumAssured.Text) <= intMaxADBRRiderSA Then
                    txtFRDRiderSA1.Text = txtPODSumAssured.Text
                Else
                    txtFRDRiderSA1.Text = intMaxADBRRiderSA
                End If
            End If
            txtFRDRiderTerm1.Text = PopulateRiderTerm()
        End If
    End Sub
    ''' <summary>
    ''' Same flow as rider 1, but the default SA is capped at intMaxCIBRRiderSA.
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
    ''' If the term plus Age fits within intRiderExitAge, the result is the term when Age is within
    ''' the entry range, and 0 otherwise; if it does not fit, the result is intRiderExitAge minus
    ''' Age, with no age-range check. With an exit age of 60 and Age 45, a term of 20 gives 15 and a
    ''' term of 10 gives 10. Before LoadComplete it returns Nothing, which is 0 for Integer, and an
    ''' empty term also gives 0.
    ''' </summary>
    Private Function PopulateRiderTerm() As Integer
        If LoadComplete = False Then Return Nothing
        Dim RiderTerm As Integer
        If cmbPODTermofIllustration.Text <> "" Then
            If (Integer.Parse(cmbPODTermofIllustration.Text) + Age) <= intRiderExitAge Then
                If Age >= intMinRiderEntryAge And Age <= intMaxRiderEntryAge Then
                    RiderTerm = Integer.Parse(cmbPODTermofIllustration.Text)
                Else
                    RiderTerm = 0
                End If
            Else
                RiderTerm = intRiderExitAge - Age
            End If
            Return RiderTerm
        End If
        Return 0
    End Function
    ''' <summary>
    ''' Same rules as PopulateRiderTerm, but the result is capped at 30. With an exit age of 60 and
    ''' Age 20, a term of 35 fits (55) and gives 30; a term of 45 does not fit (65), and gives 60 −
    ''' 20 = 40, capped to 30.
    ''' </summary>
    Private Function PopulateRiderTermWOP() As Integer
        If LoadComplete = False Then Return Nothing
        Dim RiderTermWOP As Integer
        If cmbPODTermofIllustration.Text <> "" Then
            If (Integer.Parse(cmbPODTermofIllustration.Text) + Age) <= intRiderExitAge Then
                If Age >= intMinRiderEntryAge And Age <= intMaxRiderEntryAge Then
                    If Integer.Parse(cmbPODTermofIllustration.Text) >= 30 Then
                        RiderTermWOP = 30
                    Else
                        RiderTermWOP = Integer.Parse(cmbPODTermofIllustration.Text)
                    End If
                Else
                    RiderTermWOP = 0
                End If
            Else
                RiderTermWOP = intRiderExitAge - Age
                If RiderTermWOP >= 30 Then
                    RiderTermWOP = 30
                End If
            End If
            Return RiderTermWOP
        End If
        Return 0
    End Function
    ''' <summary>
    ''' Setting Text to 0 fires this handler once more with "0", which is not empty, so the loop
    ''' stops there.
    ''' </summary>
    Private Sub txtPODModalPremium_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtPODModalPremium.TextChanged


        If String.Equals(txtPODModalPremium.Text, String.Empty) Then
            txtPODModalPremium.Text = 0
        End If

    End Sub
    ''' <summary>
    ''' ValidateModalPremium runs first, so the derived premiums use the value it leaves in the box.
    ''' </summary>
    Private Sub txtPODModalPremium_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtPODModalPremium.Validated
        ValidateModalPremium()
        UpDatePremiumAmount()
    End Sub
    ''' <summary>
    ''' The character code goes to onlynumber, and its result becomes Handled; True suppresses the
    ''' key.
    ''' </summary>
    Private Sub txtPODModalPremium_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtPODModalPremium.KeyPress
        Dim AsciiChar As Integer
        AsciiChar = Asc(e.KeyChar)
        e.Handled = onlynumber(AsciiChar)
    End Sub
    Private Sub txtPODSumAssured_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtPODSumAssured.KeyPress
        Dim AsciiChar As Integer
        AsciiChar = Asc(e.KeyChar)
        e.Handled = onlynumber(AsciiChar)
    End Sub
    ''' <summary>
    ''' When the box is empty, the assignment of 0 fires this handler again with "0", and that inner
    ''' call refreshes the riders before this outer call exits.
    ''' </summary>
    Private Sub txtPODSumAssured_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtPODSumAssured.TextChanged
        If String.Equals(txtPODSumAssured.Text, String.Empty) Then
            txtPODSumAssured.Text = 0
            Exit Sub
        End If
        chkFRDRider1_CheckedChanged(sender, e)
        chkFRDRider2_CheckedChanged(sender, e)
    End Sub
    ''' <summary>
    ''' The Boolean result is not used here; ValidateBaseSA itself shows the messages and corrects
    ''' the box.
    ''' </summary>
    Private Sub txtPODSumAssured_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtPODSumAssured.Validated
        If ValidateBaseSA() = False Then
        End If
    End Sub
    ''' <summary>
    ''' Checks in order. First, when a term is chosen, SA must be at least five times the annual
    ''' premium. Second, SA must be at least intMinSA. Third, SA is rounded to the nearest 1000 with
    ''' confirmation, and Cancel keeps the typed value and returns False. Fourth, the annual premium
    ''' must not exceed SA. The first failure sets the result to False and stops.
    ''' </summary>
    Private Function ValidateBaseSA() As Boolean
        ValidateBaseSA = True
        If cmbPODTermofIllustration.Text <> "" And cmbPODTermofIllustration.Text <> "Select" Then
            If Double.Parse(txtPODSumAssured.Text) < (Double.Parse(txtPODAnnualPremium.Text) * 5) Then
                ' An annual premium of 24000 gives a minimum of 120000, while 12000 gives 60000,
                ' which the floor lifts to 100000. The comparison itself uses only five times the
                ' premium, so with a premium of 12000 an SA of 80000 passes here and is then
                ' caught by the intMinSA check.
                MessageBox.Show("The minimum Sum Assured allowed is Rs. " & System.Math.Max(Double.Parse(txtPODAnnualPremium.Text) * 5, 100000) & ".", StrProductName)
                txtPODSumAssured.Text = System.Math.Max(Double.Parse(txtPODAnnualPremium.Text) * 5, 100000)
                ValidateBaseSA = False
                Exit Function
            End If
        End If

        If Double.Parse(txtPODSumAssured.Text) < intMinSA Then
            MessageBox.Show("Your Sum Assured cannot be less than Rs." & intMinSA, StrProductName)
            txtPODSumAssured.Text = intMinSA
            ValidateBaseSA = False
        Else
            Dim intValueToRound As Integer
            ' The remainder decides the direction: 123400 leaves 400 and rounds down to 123000,
            ' 123600 leaves 600 and rounds up to 124000, and 123000 leaves 0 and stays unchanged.
            ' A fractional remainder is rounded to a whole number by the Integer assignment.
            intValueToRound = Double.Parse(txtPODSumAssured.Text) Mod 1000
            If intValueToRound > 0 And intValueToRound < 500 Then
                If MessageBox.Show("Your Sum Assured has been rounded off to Rs. " & Double.Parse(txtPODSumAssured.Text) - intValueToRound & " Click OK to accept or Cancel to modify.", StrProductName, MessageBoxButtons.OKCancel) = System.Windows.Forms.DialogResult.OK Then
                    txtPODSumAssured.Text = (Double.Parse(txtPODSumAssured.Text) - intValueToRound).ToString
                Else
                    ValidateBaseSA = False
                    Exit Function
                End If
            ElseIf intValueToRound >= 500 Then
                If MessageBox.Show("Your Sum Assured has been rounded off to Rs. " & Double.Parse(txtPODSumAssured.Text) - intValueToRound + 1000 & " Click OK to accept or Cancel to modify.", StrProductName, MessageBoxButtons.OKCancel) = System.Windows.Forms.DialogResult.OK Then
                    txtPODSumAssured.Text = (Double.Parse(txtPODSumAssured.Text) - intValueToRound + 1000).ToString
                Else
                    ValidateBaseSA = False
                    Exit Function
                End If
            End If
            ' This only shows a message and returns False; the box keeps its value.
            If Double.Parse(txtPODAnnualPremium.Text) > Double.Parse(txtPODSumAssured.Text) Then
                MessageBox.Show("Annual Premium cannot be greater than Sum Assured", StrProductName, MessageBoxButtons.OK)
                ValidateBaseSA = False
                Exit Function
            Else

            End If
        End If
    End Function
    ''' <summary>
    ''' A new term recomputes both riders' terms and SA defaults; during PopulateTerm, LoadComplete
    ''' blocks this.
    ''' </summary>
    Private Sub cmbPODTermofIllustration_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbPODTermofIllustration.SelectedIndexChanged
        chkFRDRider1_CheckedChanged(sender, e)
        chkFRDRider2_CheckedChanged(sender, e)
    End Sub
    Private Sub txtFRDRiderSA1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtFRDRiderSA1.KeyPress
        Dim AsciiChar As Integer
        AsciiChar = Asc(e.KeyChar)
        e.Handled = onlynumber(AsciiChar)
    End Sub
    Private Sub txtFRDRiderSA2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtFRDRiderSA2.KeyPress
        Dim AsciiChar As Integer
        AsciiChar = Asc(e.KeyChar)
        e.Handled = onlynumber(AsciiChar)
    End Sub
    ''' <summary>
    ''' The rider SA is checked only while its checkbox is ticked; an unticked rider's boxes are
    ''' blanked by CheckedChanged.
    ''' </summary>
    Private Sub txtFRDRiderSA1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtFRDRiderSA1.Validated
        If chkFRDRider1.Checked = True Then
            ValidateADBRRiders(txtFRDRiderSA1, chkFRDRider1.Text)
        End If
    End Sub
    Private Sub txtFRDRiderSA2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtFRDRiderSA2.Validated
        If chkFRDRider2.Checked = True Then
            ValidateCIBRRiders(txtFRDRiderSA2, chkFRDRider2.Text)
        End If
    End Sub
    ''' <summary>
    ''' Runs both checks without stopping at the first failure, so both riders' messages can appear;
    ''' the result is True only when every ticked rider passes.
    ''' </summary>
    Private Function ValidateAllRidersData() As Boolean
        ValidateAllRidersData = True
        If chkFRDRider1.Checked = True Then
            If ValidateADBRRiders(txtFRDRiderSA1, chkFRDRider1.Text) = False Then
                ValidateAllRidersData = False
            End If
        End If
        If chkFRDRider2.Checked = True Then
            If ValidateCIBRRiders(txtFRDRiderSA2, chkFRDRider2.Text) = False Then
                ValidateAllRidersData = False
            End If
        End If
    End Function
    ''' <summary>
    ''' Works on the copy douTempSa and writes it back to the box only when every check passes. The
    ''' order is: minimum, then rounding (Cancel keeps the unrounded value but goes on), then no
    ''' more than the base SA, then no more than intMaxADBRRiderSA. With a base of 500000 and a cap
    ''' of 300000, an entry of 250600 that is accepted becomes 251000; an entry of 350000 fails the
    ''' cap and leaves the box unchanged.
    ''' </summary>
    Private Function ValidateADBRRiders(ByRef txtRider As TextBox, ByVal strRiderName As String) As Boolean
        Dim douTempSa As Double
        douTempSa = Double.Parse(txtRider.Text)
        If douTempSa < intMinADBRRiderSA Then
            MessageBox.Show(strRiderName & " Cannot be less than " & intMinADBRRiderSA, StrProductName, MessageBoxButtons.OK)
            ValidateADBRRiders = False
        Else
            Dim intValueToRound As Integer
            intValueToRound = Double.Parse(txtRider.Text) Mod 1000
            If intValueToRound > 0 And intValueToRound < 500 Then
                If MessageBox.Show("Sum Assured has been rounded off to Rs. " & Double.Parse(txtRider.Text) - intValueToRound & " Click OK to accept or Cancel to modify.", StrProductName, MessageBoxButtons.OKCancel) = System.Windows.Forms.DialogResult.OK Then
                    douTempSa -= intValueToRound
                End If
            ElseIf intValueToRound >= 500 Then
                If MessageBox.Show("Sum Assured has been rounded off to Rs. " & Double.Parse(txtRider.Text) - intValueToRound + 1000 & " Click OK to accept or Cancel to modify.", StrProductName, MessageBoxButtons.OKCancel) = System.Windows.Forms.DialogResult.OK Then
                    douTempSa = douTempSa - intValueToRound + 1000
                End If
            End If
            'the Rider SA should not be more than the base SA
            If douTempSa > Double.Parse(txtPODSumAssured.Text) Then
                MessageBox.Show(strRiderName & " Cannot Exceed Base Sum Assured", StrProductName, MessageBoxButtons.OK)
                ValidateADBRRiders = False
            Else
                ValidateADBRRiders = True

                ' The cap comparison is done in Double, matching the type of the rounded SA.
                Dim tmpMaxSVal As Double = intMaxADBRRiderSA

                If douTempSa > tmpMaxSVal Then
                    MessageBox.Show(strRiderName & " Cannot exceed " & tmpMaxSVal, StrProductName, MessageBoxButtons.OK)
                    ValidateADBRRiders = False
                Else
                    ValidateADBRRiders = True
                    txtRider.Text = douTempSa.ToString
                End If
            End If

        End If
    End Function
    ''' <summary>
    ''' Same sequence as ValidateADBRRiders, but it uses intMinCIBRRiderSA and intMaxCIBRRiderSA.
    ''' </summary>
    Private Function ValidateCIBRRiders(ByRef txtRider As TextBox, ByVal strRiderName As String) As Boolean
        Dim douTempSa As Double
        douTempSa = Double.Parse(txtRider.Text)
        If douTempSa < intMinCIBRRiderSA Then
            MessageBox.Show(strRiderName & " Cannot be less than " & intMinCIBRRiderSA, StrProductName, MessageBoxButtons.OK)
            ValidateCIBRRiders = False
        Else
            Dim intValueToRound As Integer
            intValueToRound = Double.Parse(txtRider.Text) Mod 1000
            If intValueToRound > 0 And intValueToRound < 500 Then
                If MessageBox.Show("Sum Assured has been rounded off to Rs. " & Double.Parse(txtRider.Text) - intValueToRound & " Click OK to accept or Cancel to modify.", StrProductName, MessageBoxButtons.OKCancel) = System.Windows.Forms.DialogResult.OK Then
                    douTempSa -= intValueToRound
                End If
            ElseIf intValueToRound >= 500 Then
                If MessageBox.Show("Sum Assured has been rounded off to Rs. " & Double.Parse(txtRider.Text) - intValueToRound + 1000 & " Click OK to accept or Cancel to modify.", StrProductName, MessageBoxButtons.OKCancel) = System.Windows.Forms.DialogResult.OK Then
                    douTempSa = douTempSa - intValueToRound + 1000
                End If
            End If
            'the Rider SA should not be more than the base SA
            If douTempSa > Double.Parse(txtPODSumAssured.Text) Then
                MessageBox.Show(strRiderName & " Cannot Exceed Base Sum Assured", StrProductName, MessageBoxButtons.OK)
                ValidateCIBRRiders = False
            Else
                ValidateCIBRRiders = True
                Dim tmpMaxSVal As Double = intMaxCIBRRiderSA

                If douTempSa > tmpMaxSVal Then
                    MessageBox.Show(strRiderName & " Cannot exceed " & tmpMaxSVal, StrProductName, MessageBoxButtons.OK)
                    ValidateCIBRRiders = False
                Else
                    ValidateCIBRRiders = True
                    txtRider.Text = douTempSa.ToString
                End If
            End If
        End If
    End Function
    ''' <summary>
    ''' Uses the same onlynumber key filter as the other amount boxes.
    ''' </summary>
    Private Sub txtFund_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim AsciiChar As Integer
        AsciiChar = Asc(e.KeyChar)
        e.Handled = onlynumber(AsciiChar)
    End Sub
    ''' <summary>
    ''' Handles both rider SA boxes. An emptied box becomes 0, so the blanking done by EDRiders and
    ''' the CheckedChanged handlers ends as "0" and later Double.Parse calls succeed. sender.Text is
    ''' a late-bound call on Object.
    ''' </summary>
    Private Sub txtFund_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtFRDRiderSA1.TextChanged, _
    txtFRDRiderSA2.TextChanged
        If Equals(sender.Text, String.Empty) Then
            sender.Text = 0
            Exit Sub
        End If
    End Sub

End Class
