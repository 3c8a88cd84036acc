' Drives the entry screen for one unit-linked product: it seeds term, age and premium limits and
' fills the drop-downs on load, then keeps the modal premium, annual premium and sum assured in
' step as the user edits them. A LoadComplete flag is cleared for the whole of the load so that
' premium recalculation stays inert while controls are being filled. Premium edits flow through
' the TextChanged handler into UpDatePremiumAmount and a minimum sum-assured figure, which
' ValidateInputData later checks together with the age and fund-allocation rules. When the delete
' button is hidden, the form copies its payment mode and ECS city into shared BaseProd fields, and
' UpdateMode reads them back to lock the ECS city.
Imports System.Data.SqlClient
Partial Public Class WealthBuilderII1
    Inherits Product

    ''' <summary>
    ''' Clears LoadComplete first and sets it again only at the end, so that handlers raised by the
    ''' assignments below skip their mode-based recalculation until every control has a value.
    ''' </summary>
    Private Sub WealthBuilderII_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        btnDelete.Visible = blnShowDeleteButton
        objParameterToRead = New EBIParameters
        LoadComplete = False
        ' Entry and maturity limits read by ValidateInputData: terms 10–30, entry age 0–70,
        ' maturity age 18–80 and an annual premium of at least 48000.
        intMinTerm = 10
        intMaxTerm = 30
        intMinAge = 0
        intMaxAge = 70
        intMinAgeAtMaturity = 18
        intMaxAgeAtMaturity = 80
        intMinAnnualPremium = 48000
        ' Assigning the text raises txtPODModalPremium_TextChanged at once; because LoadComplete
        ' is still False, its call to UpDatePremiumAmount does nothing.
        txtPODModalPremium.Text = intMinAnnualPremium
        txtPODAnnualPremium.Text = Convert.ToString(Double.Parse(txtPODModalPremium.Text))

        txtPODTotalFirstpremium.Text = Convert.ToString(Double.Parse(txtPODModalPremium.Text))
        ' The offered terms are 10 to 30 in steps of 5, matching intMinTerm and intMaxTerm; index
        ' 0 selects 10.
        cmbTerm.Items.Clear()
        cmbTerm.Items.Add(10)
        cmbTerm.Items.Add(15)
        cmbTerm.Items.Add(20)
        cmbTerm.Items.Add(25)
        cmbTerm.Items.Add(30)
        cmbTerm.SelectedIndex = 0


        ' The sales-channel list depends on the shared Common flag; either way the first entry is
        ' preselected.
        If Common.B_OBTERO_SaleChannel = False Then
            cmbSalesChannel.Items.AddRange(New Object() {"Proprietary", "Agency", "CA and Brokers"})
        Else
            cmbSalesChannel.Items.AddRange(New Object() {"OBTERO Bank", "Bluechip", "OBTERO Securities", "Brokers", "Bajaj Capital"})
        End If

        cmbSalesChannel.SelectedIndex = 0
        txtPODSumAssured.Enabled = False
        txtPODSumAssured.Text = 60000
        ' Only when the delete button is hidden does this form publish its payment mode into the
        ' shared BaseProdPaymentMode.
        If (blnShowDeleteButton = False) Then BaseProdPaymentMode = cmbPODPaymentMode.Text

        PopulatePayModeRP(cmbPODECSCity, DropDownName.ECS, True)
        PopulatePayModeRP(cmbLAPayModeFPD, DropDownName.PayModeFPD, True)
        PopulatePayModeRP(cmbLAIncomeProof, DropDownName.IncomeProof, True)
        PopulatePayModeRP(cmbLAAddressProof, DropDownName.AddressProof, True)
        PopulatePayModeRP(cmbLAIdentityProof, DropDownName.IdentityProof, True)

        cmbPortfolio.SelectedIndex = 1
        cmbRider.SelectedIndex = 1
        cmbPODSAPerc.SelectedIndex = 0

        ' The rider index is fixed at 1 just above; if that entry reads "No", both rider
        ' sum-assured boxes are zeroed.
        If cmbRider.Text.ToUpper() = "NO" Then
            txtFRDRiderSA3.Text = 0
            txtIncomeSArider.Text = 0
        End If

        CmbPPo.SelectedIndex = 0
        ' UpdateLASection runs only when blnSetData is set, and before the payment mode is
        ' selected.
        If blnSetData = True Then UpdateLASection()
        cmbPODPaymentMode.SelectedIndex = 0

        ' In edit mode the saved application is loaded over the defaults, and this happens before
        ' LoadComplete is set.
        If objFrmProduct.Tag.ToString = "Edit" Then
            LoadDataonProduct(strApplicationNumber_ForLoad)
        End If
        LoadComplete = True
    End Sub
    ''' <summary>
    ''' Drops the parameter object created on load.
    ''' </summary>
    Private Sub WB_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Disposed
        objParameterToRead = Nothing

    End Sub
    Private Sub cmbPODECSCity_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbPODECSCity.SelectedIndexChanged
        ' Records the ECS city index only for Monthly-ECS and only while the delete button is
        ' hidden; UpdateMode reuses it to lock the city.
        If (blnShowDeleteButton = False) And cmbPODPaymentMode.Text = "Monthly-ECS" Then BaseProdECSCityIndex = cmbPODECSCity.SelectedIndex
    End Sub
    ''' <summary>
    ''' Recalculates only after loading; an empty modal premium is set to 0 first so that
    ''' Double.Parse in UpDatePremiumAmount has a number to read.
    ''' </summary>
    Private Sub cmbPODPaymentMode_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If LoadComplete Then
            If String.Equals(txtPODModalPremium.Text, String.Empty) Then
                txtPODModalPremium.Text = 0
            End If
            UpDatePremiumAmount()
            If (blnShowDeleteButton = False) Then BaseProdPaymentMode = cmbPODPaymentMode.Text
        End If
    End Sub
    ''' <summary>
    ''' Does nothing until LoadComplete is set. The ECS city combo is shown only for Monthly-ECS.
    ''' The annual premium is the modal premium times 1, 2 or 12 by mode, and in the half-yearly and
    ''' monthly cases the sum assured becomes ten times that annual figure. For example, a
    ''' half-yearly modal premium of 24000 gives an annual premium of 48000 and a sum assured of
    ''' 480000. Yearly mode leaves the sum assured unchanged, and an unrecognised mode changes
    ''' neither box.
    ''' </summary>
    Private Sub UpDatePremiumAmount()
        'update  Annual premium on change of mode
        If LoadComplete Then
            If (cmbPODPaymentMode.Text = "Monthly-ECS") Then
                lblPODECSCity.Visible = True
                cmbPODECSCity.Visible = True
                ' If no city is picked yet, the first entry is selected so the visible combo
                ' always holds a value.
                If (cmbPODECSCity.SelectedIndex = -1) Then
                    cmbPODECSCity.SelectedIndex = 0
                End If
            Else
                lblPODECSCity.Visible = False
                cmbPODECSCity.Visible = False
            End If


            If cmbPODPaymentMode.Text = "Yearly" Then
                txtPODAnnualPremium.Text = Convert.ToString(Double.Parse(txtPODModalPremium.Text))


            ElseIf cmbPODPaymentMode.Text = "Half Yearly" Or cmbPODPaymentMode.Text = "Half-Yearly" Then
                txtPODAnnualPremium.Text = Convert.ToString(Double.Parse(txtPODModalPremium.Text) * 2)
                txtPODSumAssured.Text = Convert.ToInt64(txtPODAnnualPremium.Text) * 10

            ElseIf cmbPODPaymentMode.Text = "Monthly-Cash" Or cmbPODPaymentMode.Text = "Monthly-Cheque" Or cmbPODPaymentMode.Text = "Monthly-Demand Draft" Then
                txtPODAnnualPremium.Text = Convert.ToString(Double.Parse(txtPODModalPremium.Text) * 12)
                txtPODSumAssured.Text = Convert.ToInt64(txtPODAnnualPremium.Text) * 10
            ElseIf cmbPODPaymentMode.Text = "Monthly-ECS" Or cmbPODPaymentMode.Text = "Monthly-Direct Debit" Or cmbPODPaymentMode.Text = "Monthly-CC" Or cmbPODPaymentMode.Text = "MonthlyPDC" Or cmbPODPaymentMode.Text = "Monthly-DD" Then
                txtPODAnnualPremium.Text = Convert.ToString(Double.Parse(txtPODModalPremium.Text) * 12)
                txtPODSumAssured.Text = Convert.ToInt64(txtPODAnnualPremium.Text) * 10
            End If

        End If
    End Sub
    ''' <summary>
    ''' Setting an empty box to 0 raises this handler again, and the second pass takes the Else
    ''' branch.
    ''' </summary>
    Private Sub txtPODModalPremium_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtPODModalPremium.TextChanged
        If String.Equals(txtPODModalPremium.Text, String.Empty) Then
            txtPODModalPremium.Text = 0
        Else
            ' The annual and total first premium are first set equal to the modal premium;
            ' UpDatePremiumAmount below then scales the annual figure by payment mode.
            txtPODAnnualPremium.Text = Convert.ToString(Double.Parse(txtPODModalPremium.Text))
            txtPODTotalFirstpremium.Text = Convert.ToString(Double.Parse(txtPODModalPremium.Text))
            If CmbPPo.Text = "One Pay" Then
                ' For One Pay the sum assured is the annual premium times the chosen percentage;
                ' for example, 48000 at 125 would give 60000.
                txtPODSumAssured.Text = Convert.ToInt64(txtPODAnnualPremium.Text) * Convert.ToDouble(cmbPODSAPerc.Text) / 100
                dSumAssured = txtPODSumAssured.Text
            Else
                AgeorPCDChange()
            End If
            UpDatePremiumAmount()
            dSumAssured = txtPODSumAssured.Text

            ' The minimum sum assured is the larger of a multiple of the annual premium (10 below
            ' age 45, 7 from 45) and a quarter of the premium times the term. For an annual
            ' premium of 48000 and a term of 30: under 45 this is max(480000, 360000) = 480000; at
            ' 50 it is max(336000, 360000) = 360000.
            If Age < 45 Then
                intMinSumAssured = Math.Max((10 * Convert.ToDouble(IIf(txtPODAnnualPremium.Text = "", 0, txtPODAnnualPremium.Text))), (0.25) * Convert.ToDouble(IIf(txtPODAnnualPremium.Text = "", 0, txtPODAnnualPremium.Text)) * Convert.ToDouble(IIf(cmbTerm.Text = "", 0, cmbTerm.Text)))
            Else
                intMinSumAssured = Math.Max((7 * Convert.ToDouble(IIf(txtPODAnnualPremium.Text = "", 0, txtPODAnnualPremium.Text))), (0.25) * Convert.ToDouble(IIf(txtPODAnnualPremium.Text = "", 0, txtPODAnnualPremium.Text)) * Convert.ToDouble(IIf(cmbTerm.Text = "", 0, cmbTerm.Text)))
            End If

            AgeorPCDChange()
        End If
    End Sub

    ''' <summary>
    ''' The keystroke is discarded whenever onlynumber returns True for its character code.
    ''' </summary>
    Private Sub txtPODModalPremium_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtPODModalPremium.KeyPress
        Dim intChar As Integer
        intChar = Asc(e.KeyChar)
        e.Handled = onlynumber(intChar)
    End Sub
    ''' <summary>
    ''' Keeps the sum-assured box from being empty whenever the annual premium changes, so later
    ''' Double.Parse calls on it have a value.
    ''' </summary>
    Private Sub txtPODAnnualPremium_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtPODAnnualPremium.TextChanged
        If String.Equals(txtPODSumAssured.Text, String.Empty) Then
            txtPODSumAssured.Text = 0
        End If
    End Sub
    ''' <summary>
    ''' Math.IEEERemainder returns a remainder between -500 and 500. A positive remainder rounds the
    ''' premium up: 48300 gives 300, so the premium becomes 49000. A negative one rounds it down:
    ''' 48600 gives -400, and 48600 minus (48600 Mod 1000) is 48000.
    ''' </summary>
    Private Sub txtPODModalPremium_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtPODModalPremium.Validated
        Dim dblTempMod, dblTempVal, dblQuotient, dblReminder As Double
        Dim strModeName As String

        dblReminder = Math.IEEERemainder(Double.Parse(txtPODModalPremium.Text), 1000)

        If dblReminder > 0 Then
            MessageBox.Show("Modal Premium should be in multiples of 1000", StrProductName)
            txtPODModalPremium.Text = CDbl(txtPODModalPremium.Text) + (1000 - dblReminder)
            sender.Focus()
        ElseIf dblReminder = 0 Then

        Else
            MessageBox.Show("Modal Premium should be in multiples of 1000", StrProductName)
            txtPODModalPremium.Text = CDbl(txtPODModalPremium.Text) - (Double.Parse(txtPODModalPremium.Text) Mod 1000)
            sender.Focus()
        End If

        ' The per-mode minimum is derived from the annual minimum: 48000 for yearly, 24000 for
        ' half-yearly, and floor(48000/12) = 4000 for any other mode.
        strModeName = cmbPODPaymentMode.Text
        Select Case strModeName
            Case "Yearly"
                dblTempMod = Double.Parse(intMinAnnualPremium)
                dblTempVal = Double.Parse(intMaxAnnualPremium)
            Case "Half Yearly", "Half-Yearly"
                dblTempMod = Math.Floor(Double.Parse(intMinAnnualPremium) / 2)
                dblTempVal = Math.Floor(Double.Parse(intMaxAnnualPremium) / 2)
            Case Else
                dblTempMod = Math.Floor(Double.Parse(intMinAnnualPremium) / 12)
                dblTempVal = Math.Floor(Double.Parse(intMaxAnnualPremium) / 12)
        End Select

        ' A premium below the minimum for its mode is raised to that minimum, and focus goes back
        ' to the box.
        If CDbl(txtPODModalPremium.Text) < dblTempMod Then
            MessageBox.Show("Your Modal Premium cannot be less than Rs. " & Math.Floor(dblTempMod), StrProductName)
            txtPODModalPremium.Text = Math.Floor(dblTempMod).ToString()
            sender.Focus()
        End If

    End Sub
    ''' <summary>
    ''' Returns False without any checks while loading, because a Boolean function that is never
    ''' assigned returns False. Otherwise the checks run in order, and the first one that fails
    ''' shows its message and returns False.
    ''' </summary>
    Public Overrides Function ValidateInputData() As Boolean

        Dim strPremStatus As String
        Dim intPPT As Integer
        Dim intPT As Integer
        Dim intTotalFundAllocation As Integer

        If LoadComplete Then
            strPremStatus = CmbPPo.Text
            intPPT = Convert.ToInt32(txtPODPPT.Text)
            intPT = 0
            intPT = Convert.ToInt32(cmbTerm.SelectedItem)

            intTotalFundAllocation = 0
            ' Empty fund boxes are set to 0 so that the sum below can convert every box.
            If txtFRDGrowth.Text = "" Then txtFRDGrowth.Text = 0
            If txtFRDMultiplier.Text = "" Then txtFRDMultiplier.Text = 0
            If txtFRDRICH.Text = "" Then txtFRDRICH.Text = 0
            If txtFRDBalance.Text = "" Then txtFRDBalance.Text = 0
            If txtFRDProtecter.Text = "" Then txtFRDProtecter.Text = 0
            If txtFRDPreserver.Text = "" Then txtFRDPreserver.Text = 0
            If txtMaximiserV.Text = "" Then txtMaximiserV.Text = 0

            ' The seven fund percentages must add up to exactly 100. A total of 0 gets its own
            ' prompt, and any other total is reported with its value.
            intTotalFundAllocation = Convert.ToInt64(txtFRDGrowth.Text) + Convert.ToInt64(txtFRDMultiplier.Text) + Convert.ToInt64(txtFRDRICH.Text) + Convert.ToInt64(txtFRDBalance.Text) + Convert.ToInt64(txtFRDProtecter.Text) + Convert.ToInt64(txtFRDPreserver.Text) + Convert.ToInt64(txtMaximiserV.Text)
            ' When the product form's ValidateBasicInput returns True, this returns False without
            ' running the checks below.
            If objFrmProduct.ValidateBasicInput Then
                ValidateInputData = False

            ElseIf Age < intMinAge Then
                MessageBox.Show("Min Age at entry is " & intMinAge.ToString() & " yrs", StrProductName)
                ValidateInputData = False
            ElseIf Age > intMaxAge Then
                MessageBox.Show("Invalid Age, Max allowed age is " & intMaxAge.ToString() & " yrs", StrProductName)
                ValidateInputData = False
            ElseIf (Age + intPT) > intMaxAgeAtMaturity Then
                MessageBox.Show("Invalid Age,Max allowed age is " & intMaxAge.ToString() & " and Max maturity allowed age is " & intMaxAgeAtMaturity.ToString() & " yrs", StrProductName)
                ValidateInputData = False
            ElseIf (Age + intPT) < intMinAgeAtMaturity Then
                MessageBox.Show("Invalid Maturity Age, Min maturity allowed age is " & intMinAgeAtMaturity.ToString() & " yrs", StrProductName)
                ValidateInputData = False
            ElseIf intTotalFundAllocation = 0 Then
                MessageBox.Show("Please enter Fund Allocation", StrProductName, MessageBoxButtons.OK)
                ValidateInputData = False
            ElseIf intTotalFundAllocation <> 100 Then
                MessageBox.Show("Your fund allocation is adding up to " & intTotalFundAllocation & "% instead of 100%. Please re-enter values", StrProductName, MessageBoxButtons.OK)
                ValidateInputData = False
            ElseIf cmbPODPaymentMode.SelectedIndex = -1 Then
                MessageBox.Show("Please select Mode of Payment", StrProductName)
                cmbPODPaymentMode.Focus()
                ValidateInputData = False
            ElseIf (cmbPODECSCity.Text = "" Or cmbPODECSCity.Text = "Select") And cmbPODECSCity.Visible Then
                MessageBox.Show("Please Select the ECS City", StrProductName)
                cmbPODECSCity.Focus()
                ValidateInputData = False
            ElseIf Double.Parse(txtPODModalPremium.Text) = 0 Then
                MessageBox.Show("Modal Premium cannot be zero", StrProductName)
                txtPODModalPremium.Focus()
                ValidateInputData = False
            ElseIf Double.Parse(IIf(txtPODAnnualPremium.Text = "", 0, txtPODAnnualPremium.Text)) < intMinAnnualPremium Then
                MessageBox.Show("Modal Premium cannot be less than " & intMinAnnualPremium, StrProductName)
                txtPODModalPremium.Focus()
                txtPODModalPremium.Text = intMinAnnualPremium
                ValidateInputData = False

            ElseIf Double.Parse(IIf(txtPODAnnualPremium.Text = "", 0, txtPODAnnualPremium.Text)) < intMinAnnualPremium Then
                MessageBox.Show("Your Annual Premium Amount cannot be less than Rs. " & intMinAnnualPremium, StrProductName)
                txtPODModalPremium.Text = intMinAnnualPremium
                txtPODModalPremium.Focus()
                ValidateInputData = False
            ElseIf (Double.Parse(txtPODSumAssured.Text) < intMinSumAssured) And Not CmbPPo.Text = "One Pay" Then
                MessageBox.Show("Sum Assured cannot be less than Rs. " & intMinSumAssured, StrProductName)
                txtPODSumAssured.Text = intMinSumAssured
                txtPODSumAssured.Focus()
                ValidateInputData = False
            ElseIf Double.Parse(txtPODSumAssured.Text) > intMaxSumAssured And Not CmbPPo.Text = "One Pay" Then
                MessageBox.Show("Sum Assured cannot be greater than Rs. " & intMaxSumAssured, StrProductName)
                txtPODSumAssured.Text = intMaxSumAssured
                txtPODSumAssured.Focus()
                ValidateInputData = False
            Else
                ValidateInputData = True
            End If
        End If

    End Function

    ''' <summary>
    ''' Produces the QPE report from the ULIP template for the owning product form.
    ''' </summary>
    Public Sub btnGenerateQPE_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGenerateQPE.Click
        QPE(objFrmProduct, "QPE\QPE_ULIP.rpt")
    End Sub

    ''' <summary>
    ''' Rebuilds the payment-mode list and reselects an entry through SetPayModeIndex from the old
    ''' index. When the shared base mode is Monthly-ECS, the city is forced to the base product's
    ''' city and the combo is locked.
    ''' </summary>
    Public Sub UpdateMode()
        Dim shrPayModeIndex As Short
        shrPayModeIndex = cmbPODPaymentMode.SelectedIndex

        PopulatePayModeRP(cmbPODPaymentMode, DropDownName.PayModeRP, blnShowDeleteButton)
        cmbPODPaymentMode.SelectedIndex = SetPayModeIndex(shrPayModeIndex)
        cmbPODECSCity.Enabled = True
        If BaseProdPaymentMode = "Monthly-ECS" Then
            cmbPODECSCity.SelectedIndex = BaseProdECSCityIndex
            cmbPODECSCity.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Runs when the ECS city combo validates, and asks the product form to update pay modes only
    ''' while the delete button is hidden.
    ''' </summary>
    Private Sub cmbPODPaymentMode_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbPODECSCity.Validated
        If (blnShowDeleteButton = False) Then objFrmProduct.UpdatePayMode()
    End Sub

    ''' <summary>
    ''' Runs the full validation, which shows its own message boxes, only when a term is selected;
    ''' the string returned comes from strErrorMessage, which stays empty.
    ''' </summary>
    Public Function SinglePayValidity() As String
        Dim strErrorMessage As String
        strErrorMessage = ""
        If cmbTerm.SelectedIndex > -1 Then
            ValidateInputData()
        End If
        SinglePayValidity = strErrorMessage
    End Function

    ''' <summary>
    ''' Maps entry age to a fraction in 10-year bands, from 0.85 under 26 down to 0.35 at 66 and
    ''' above; for example, age 40 falls in the 36–45 band and gives 0.65.
    ''' </summary>
    Public Function AllocateFundPercentage(ByVal intAge As Integer) As Double
        'EBI5 - Changes in Fund Allocation
        If intAge >= 66 Then
            Return 0.35
        ElseIf intAge >= 56 Then
            Return 0.45
        ElseIf intAge >= 46 Then
            Return 0.55
        ElseIf intAge >= 36 Then
            Return 0.65
        ElseIf intAge >= 26 Then
            Return 0.75
        Else
            Return 0.85
        End If

    End Function

End Class
