' Screen logic for one product form: on load it reads age, term and charge limits from the
' parameter store, fills the combo boxes and sets default premium values. As the user edits, it
' keeps the modal, annual and first premium fields in step with the payment mode, and checks the
' sum assured against its bounds. LoadComplete stays False while defaults are being set, so the
' change handlers fired during load do not recalculate premiums or check the sum assured. When the
' form has no delete button, the chosen payment mode and ECS city are stored in
' BaseProdPaymentMode and BaseProdECSCityIndex, and UpdateMode reads them back. ValidateInputData
' runs on Save, checks its conditions in a fixed order and reports only the first one that fails.
Option Strict Off
Option Explicit On

Imports CrystalDecisions.CrystalReports.Engine

Partial Public Class EliteWealthII
    Inherits Product


    'Check these values as given by the Customer


    Private Sub EliteWealthII_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' LoadComplete is cleared before any combo index or text box is set, so
        ' SelectedIndexChanged and Validated handlers raised by these defaults skip their
        ' recalculation until the end of this method.
        btnDelete.Visible = blnShowDeleteButton
        objParameterToRead = New EBIParameters
        LoadComplete = False
        cmbSalesChannel.Items.Clear()
        ' The sales channel list depends on the shared B_OBTERO_SaleChannel flag, and index 0 of
        ' whichever list is loaded is selected further down.
        If Common.B_OBTERO_SaleChannel = False Then
            cmbSalesChannel.Items.AddRange(New Object() {"Proprietary", "Agency", "CA and Brokers"})
        Else
            cmbSalesChannel.Items.AddRange(New Object() {"OBTERO Bank", "Bluechip", "OBTERO Securities", "Brokers", "Bajaj Capital"})
        End If
        ' Each limit and charge is read from element 0 of the named parameter array. Only the
        ' annual premium bounds below are fixed in code.
        intMinAge = objParameterToRead.getValueForSArray("EL_MinApplicantAge1", 0)
        intMinAge5 = objParameterToRead.getValueForSArray("EL_MinApplicantAge5", 0)
        intMaxAge = objParameterToRead.getValueForSArray("EL_MaxApplicantAge1", 0)
        intMinTerm = objParameterToRead.getValueForSArray("EL_MinTerm", 0)
        intMaxTerm = objParameterToRead.getValueForSArray("EL_MaxTerm", 0)
        intMinAgeAtMaturity = objParameterToRead.getValueForSArray("EL_MinAgeAtMaturity", 0)
        intMaxAgeAtMaturity = objParameterToRead.getValueForSArray("EL_MaxAgeAtMaturity", 0)
        intMinAnnualPremium = 500000
        intMaxAnnualPremium = 999999999

        'Load charges here
        EL_PremiumAlocationCharge = objParameterToRead.getValueForSArray("EL_PremiumAlocationCharge", 0)
        El_PolicyAdminChargeOnePay = objParameterToRead.getValueForSArray("El_PolicyAdminChargeOnePay", 0)
        El_PolicyAdminChargeFivePay = objParameterToRead.getValueForSArray("El_PolicyAdminChargeFivePay", 0)
        EL_ReturnGaranteeCharge = objParameterToRead.getValueForSArray("EL_ReturnGaranteeCharge", 0)
        EL_MonyMarketFundChages = objParameterToRead.getValueForSArray("EL_MonyMarketFundChages", 0)

        ' The two sum-assured percentage options are 125 and 1000. The first is selected by
        ' default.
        cmbPODSAPerc.Items.Clear()
        cmbPODSAPerc.Items.Add(125)
        cmbPODSAPerc.Items.Add(1000)
        cmbPODSAPerc.SelectedIndex = 0
        ' These are fixed rider limits: entry age 18 to 65, rider sum assured 50000 to 2500000,
        ' and exit age 75.
        intMinRiderEntryAge = 18
        intMaxRiderEntryAge = 65
        intMinRiderSA = 50000
        intMaxRiderSA = 2500000
        intRiderExitAge = 75
        ' Load default values at invocation
        txtPODTerm.Text = 10
        cmbPODPaymentMode.SelectedIndex = 0
        CmbPPo.SelectedIndex = 0
        PopulatePayModeRP(cmbLAPayModeFPD, DropDownName.PayModeFPD, True)
        ' Setting the modal premium to the 500000 minimum raises TextChanged. Because the text is
        ' not empty, that handler calls the rider checkbox handler.
        txtPODModalPremium.Text = intMinAnnualPremium.ToString
        dSumAssured = txtPODSumAssured.Text
        PopulatePayModeRP(cmbPODECSCity, DropDownName.ECS, True)
        PopulatePayModeRP(cmbLAIncomeProof, DropDownName.IncomeProof, True)
        PopulatePayModeRP(cmbLAAddressProof, DropDownName.AddressProof, True)
        PopulatePayModeRP(cmbLAIdentityProof, DropDownName.IdentityProof, True)
        cmbSalesChannel.SelectedIndex = 0
        cmbPortfolio.SelectedIndex = 1
        ' The rider combo is set to index 1 and then hidden. Rider sums are zeroed only if that
        ' entry reads "No".
        cmbRider.SelectedIndex = 1
        If cmbRider.Text.ToUpper = "NO" Then
            txtFRDRiderSA3.Text = 0
            txtIncomeSArider.Text = 0
        End If
        lblRider.Visible = False
        cmbRider.Visible = False

        If blnSetData = True Then
            'Lets Insert the Data
            UpdateLASection()
        End If

        If blnShowDeleteButton = False Then
            'Means This form is being opened from QQ
            BaseProdPaymentMode = "Yearly"
        End If
        LoadComplete = True

        ' In edit mode the saved application is loaded last, after LoadComplete is True, so values
        ' loaded into controls go through the normal change handlers.
        If objFrmProduct.Tag.ToString = "Edit" Then
            LoadDataonProduct(strApplicationNumber_ForLoad)
        End If
    End Sub

    ''' <summary>
    ''' Drops the reference to the parameter reader when the form is disposed.
    ''' </summary>
    Private Sub PinnacleII_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Disposed
        objParameterToRead = Nothing
    End Sub

    ''' <summary>
    ''' The ECS city index is recorded only for the base product in Monthly-ECS mode. UpdateMode
    ''' later copies it into other forms and locks their city combo.
    ''' </summary>
    Private Sub cmbPODECSCity_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbPODECSCity.SelectedIndexChanged

        If blnShowDeleteButton = False And cmbPODPaymentMode.Text = "Monthly-ECS" Then
            BaseProdECSCityIndex = cmbPODECSCity.SelectedIndex
        End If
    End Sub

    ''' <summary>
    ''' An empty modal premium becomes 0 before recalculating, so the Double.Parse calls in
    ''' UpDatePremiumAmount get a number. Base product forms also publish the new mode.
    ''' </summary>
    Private Sub cmbPODPaymentMode_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbPODPaymentMode.SelectedIndexChanged
        If LoadComplete Then
            If String.Equals(txtPODModalPremium.Text, String.Empty) Then
                txtPODModalPremium.Text = 0
            End If
            UpDatePremiumAmount()
            If blnShowDeleteButton = False Then
                BaseProdPaymentMode = cmbPODPaymentMode.Text
            End If
        End If
    End Sub

    ''' <summary>
    ''' Shows the ECS city combo only for Monthly-ECS, defaulting it to the first city. It derives
    ''' the annual premium and first premium from the modal premium by mode. For example, 42000
    ''' Monthly-ECS gives 504000 annual and 84000 first, while Monthly-Cash gives 504000 annual and
    ''' 168000 first.
    ''' </summary>
    Private Sub UpDatePremiumAmount()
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
            txtPODTotalFirstpremium.Text = Convert.ToString(Double.Parse(txtPODModalPremium.Text))
            dSumAssured = txtPODSumAssured.Text
        ElseIf cmbPODPaymentMode.Text = "Half-Yearly" Or cmbPODPaymentMode.Text = "Half Yearly" Then
            txtPODAnnualPremium.Text = Convert.ToString(Double.Parse(txtPODModalPremium.Text) * 2)
            txtPODTotalFirstpremium.Text = Convert.ToString(Double.Parse(txtPODModalPremium.Text))
        ElseIf cmbPODPaymentMode.Text = "Monthly-Cash" Or cmbPODPaymentMode.Text = "Monthly-Cheque" Or cmbPODPaymentMode.Text = "Monthly-Demand Draft" Then
            txtPODAnnualPremium.Text = Convert.ToString(Double.Parse(txtPODModalPremium.Text) * 12)
            txtPODTotalFirstpremium.Text = Convert.ToString(Double.Parse(txtPODModalPremium.Text) * 4)

        ElseIf cmbPODPaymentMode.Text = "Monthly-ECS" Or cmbPODPaymentMode.Text = "Monthly-Direct Debit" Or cmbPODPaymentMode.Text = "Monthly-CC" Or cmbPODPaymentMode.Text = "MonthlyPDC" Or cmbPODPaymentMode.Text = "Monthly-DD" Then
            txtPODAnnualPremium.Text = Convert.ToString(Double.Parse(txtPODModalPremium.Text) * 12)
            txtPODTotalFirstpremium.Text = Convert.ToString(Double.Parse(txtPODModalPremium.Text) * 2)
        End If
        ' Called for its side effect: this runs the sum-assured bounds check, which can show a
        ' message and clamp txtPODSumAssured.
        SinglePayValidity()
    End Sub

    ''' <summary>
    ''' An empty box is reset to "0", which raises TextChanged again with a non-empty value, and
    ''' that second pass reaches the rider handler.
    ''' </summary>
    Private Sub txtPODModalPremium_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtPODModalPremium.TextChanged

        If String.Equals(txtPODModalPremium.Text, String.Empty) Then
            txtPODModalPremium.Text = 0
        Else
            chkFRDRider3_CheckedChanged(sender, e)
        End If
    End Sub

    Private Sub txtPODModalPremium_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtPODModalPremium.KeyPress
        Dim KeyAscii As Integer = Asc(e.KeyChar)
        ' onlynumber's result is assigned to Handled, so a True result discards the typed key.
        e.Handled = onlynumber(KeyAscii)
    End Sub

    Private Sub txtPODAnnualPremium_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtPODAnnualPremium.TextChanged
        ' Reacts to annual premium changes by making sure the sum assured box is not empty, which
        ' later Convert and Parse calls rely on.
        If String.Equals(txtPODSumAssured.Text, String.Empty) Then
            txtPODSumAssured.Text = 0
        End If

    End Sub

    ''' <summary>
    ''' Rounds the modal premium up to the next multiple of 1000 and raises it to the per-mode
    ''' minimum if needed. It then recomputes the sum-assured multiple and the mode-dependent
    ''' premiums.
    ''' </summary>
    Private Sub txtPODModalPremium_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtPODModalPremium.Validated
        Dim dRemainder As Double
        Dim dMinAnnprem As Double
        Dim dMaxAnnprem As Double
        'txtPODModalPremium
        If LoadComplete Then
            ' To validate the entered amount is a multiple of 1000.
            'During the elma conversion to product selected should be entered/displayed.
            dRemainder = System.Math.IEEERemainder(Double.Parse(txtPODModalPremium.Text), 1000)
            ' IEEERemainder can return a negative value. 501300 gives 300 here and becomes 502000.
            ' 501700 gives -300, goes to the ElseIf branch, and uses Mod 1000 = 700 to become
            ' 502000 as well.
            If dRemainder > 0 Then
                MessageBox.Show("Modal Premium should be in multiples of 1000", StrProductName)
                txtPODModalPremium.Text = CDbl(txtPODModalPremium.Text) + (1000 - dRemainder)
                sender.Focus()
            ElseIf dRemainder <> 0 Then
                MessageBox.Show("Modal Premium should be in multiples of 1000", StrProductName)
                txtPODModalPremium.Text = CDbl(txtPODModalPremium.Text) + (1000 - (Double.Parse(txtPODModalPremium.Text) Mod 1000))
                sender.Focus()
            End If
            ' The annual bounds are scaled to a per-instalment minimum. With 500000, Yearly gives
            ' 500000, Half-Yearly gives 250000, and every other mode gives Floor(500000/12) =
            ' 41666.
            dMinAnnprem = Double.Parse(intMinAnnualPremium)
            dMaxAnnprem = Double.Parse(intMaxAnnualPremium)
            Select Case cmbPODPaymentMode.Text
                Case "Yearly"
                    dMinAnnprem = Double.Parse(intMinAnnualPremium)
                    dMaxAnnprem = Double.Parse(intMaxAnnualPremium)
                Case "Half-Yearly", "Half Yearly"
                    dMinAnnprem = System.Math.Floor(Double.Parse(intMinAnnualPremium) / 2)
                    dMaxAnnprem = System.Math.Floor(Double.Parse(intMaxAnnualPremium) / 2)
                Case Else
                    'Monthly & others
                    dMinAnnprem = System.Math.Floor(Double.Parse(intMinAnnualPremium) / 12)
                    dMaxAnnprem = System.Math.Floor(Double.Parse(intMaxAnnualPremium) / 12)
            End Select

            If CDbl(txtPODModalPremium.Text) < dMinAnnprem Then
                MessageBox.Show("Your Modal Premium cannot be less than Rs. " & CStr(System.Math.Floor(dMinAnnprem)), StrProductName)
                txtPODModalPremium.Text = System.Math.Floor(dMinAnnprem).ToString
                sender.Focus()
            End If

            ' Both fields are first set to the modal amount; UpDatePremiumAmount just below
            ' overwrites them with the mode multiples.
            txtPODAnnualPremium.Text = Convert.ToString(Double.Parse(txtPODModalPremium.Text))
            txtPODTotalFirstpremium.Text = Convert.ToString(Double.Parse(txtPODModalPremium.Text))
            calculateSAmultiple()
            UpDatePremiumAmount()
        End If
    End Sub

    ''' <summary>
    ''' The checks run only once LoadComplete is True and afterLoad is above 0. afterLoad is
    ''' incremented on each call, so the first call after load returns the default False without
    ''' checking anything.
    ''' </summary>
    Public Overrides Function ValidateInputData() As Boolean
        ' Checks all conditions on FromData at the time of clicking Save 
        Dim count As Decimal
        Dim i As String
        Dim claPpt As String
        If LoadComplete Then
            If afterLoad > 0 Then
                claPpt = CmbPPo.Text
                count = 0
                ' Blank fund boxes are set to 0 so that Convert.ToDecimal can add them up. The
                ' total must be exactly 100, so 40 and 60 pass while 40 and 50 report 90%.
                If txtFRDGrowth.Text = "" Then txtFRDGrowth.Text = 0
                If txtFRDMultiplier.Text = "" Then txtFRDMultiplier.Text = 0
                If txtFRDRICH.Text = "" Then txtFRDRICH.Text = 0
                If txtFRDBalance.Text = "" Then txtFRDBalance.Text = 0
                If txtFRDProtecter.Text = "" Then txtFRDProtecter.Text = 0
                If txtFRDPreserver.Text = "" Then txtFRDPreserver.Text = 0
                If txtMaximiserV.Text = "" Then txtMaximiserV.Text = 0
                count = Convert.ToDecimal(txtFRDGrowth.Text) + Convert.ToDecimal(txtFRDMultiplier.Text) + Convert.ToDecimal(txtFRDRICH.Text) + Convert.ToDecimal(txtFRDBalance.Text) + Convert.ToDecimal(txtFRDProtecter.Text) + Convert.ToDecimal(txtFRDPreserver.Text) + Convert.ToDecimal(txtMaximiserV.Text)
                ' The maximum entry and maturity ages depend on the premium payment option: Five
                ' pay uses 55 and 75, and every other option uses 70 and 80. These values
                ' overwrite the ones loaded from parameters.
                If CmbPPo.Text = "One pay" Or CmbPPo.Text.ToUpper = "SINGLE PAY" Then
                    intMaxAge = 70
                    intMaxAgeAtMaturity = 80
                ElseIf CmbPPo.Text = "Five pay" Then
                    intMaxAge = 55
                    intMaxAgeAtMaturity = 75
                Else
                    intMaxAge = 70
                    intMaxAgeAtMaturity = 80
                End If

                i = SinglePayValidity()

                ' The first failing condition sets False and ends the chain, and only its message
                ' is shown. A True result from the owning form's ValidateBasicInput counts as a
                ' failure here.
                If CType(objFrmProduct.ValidateBasicInput(), Boolean) = True Then
                    ValidateInputData = False
                ElseIf Age < intMinAge Then
                    MessageBox.Show("Min Age at entry is " & CStr(intMinAge) & " yrs", StrProductName)
                    ValidateInputData = False
                ElseIf (Age + Convert.ToInt32(cmbTerm.SelectedItem)) > intMaxAgeAtMaturity Then
                    MessageBox.Show("Invalid Maturity Age, Max maturity allowed age is " & intMaxAgeAtMaturity.ToString & " yrs", StrProductName)
                    ValidateInputData = False
                ElseIf Age > intMaxAge Then
                    MessageBox.Show("Invalid Age, Max allowed age is " & intMaxAge.ToString & " for " & CmbPPo.Text, StrProductName)
                    ValidateInputData = False
                ElseIf cmbPODPaymentMode.SelectedIndex = -1 Then
                    MessageBox.Show("Please select Mode of Payment", StrProductName)
                    cmbPODPaymentMode.Focus()
                    ValidateInputData = False
                ElseIf cmbRider.SelectedIndex = -1 Then
                    MessageBox.Show("Please select Rider ", StrProductName)
                    cmbRider.Focus()
                    ValidateInputData = False
                ElseIf count = 0 And cmbPortfolio.Text.ToUpper = "FIXED" Then
                    MessageBox.Show("Please enter Fund Allocation", StrProductName, MessageBoxButtons.OK)
                    ValidateInputData = False
                ElseIf Not count = 100 Then
                    MessageBox.Show("Your fund allocation is adding up to " & CStr(count) & "% instead of 100%. Please re-enter values", StrProductName, MessageBoxButtons.OK)
                    ValidateInputData = False
                ElseIf (cmbPODECSCity.Text = "" Or cmbPODECSCity.Text = "Select") And cmbPODECSCity.Visible = True Then
                    MessageBox.Show("Please Select the ECS City", StrProductName)
                    cmbPODECSCity.Focus()
                    ValidateInputData = False
                ElseIf Double.Parse(txtPODModalPremium.Text) = 0 Then
                    MessageBox.Show("Modal Premium cannot be zero", StrProductName)
                    txtPODModalPremium.Focus()
                    ValidateInputData = False
                ElseIf i.Length > 0 Then
                    MessageBox.Show(i, StrProductName)
                    txtPODSumAssured.Focus()
                    ValidateInputData = False
                ElseIf Double.Parse(txtPODAnnualPremium.Text) < intMinAnnualPremium Then
                    MessageBox.Show("Your Annual Premium Amount cannot be less than Rs. " & intMinAnnualPremium, StrProductName)
                    txtPODAnnualPremium.Focus()
                    ValidateInputData = False
                ElseIf Integer.Parse(cmbTerm.Text) + Integer.Parse(CStr(Age)) < intMinAgeAtMaturity Then
                    MessageBox.Show("(Age + Term) should not be less than  " & CStr(intMinAgeAtMaturity), StrProductName)
                    cmbTerm.Focus()
                    ValidateInputData = False
                ElseIf Integer.Parse(cmbTerm.Text) + Integer.Parse(CStr(Age)) > intMaxAgeAtMaturity Then
                    MessageBox.Show("(Age + Term) should not be greater than  " & CStr(intMaxAgeAtMaturity), StrProductName)
                    cmbTerm.Focus()
                    ValidateInputData = False
                ElseIf Not SumAssuredSustability() Then
                    txtPODSumAssured.Focus()
                    ValidateInputData = False
                ElseIf Not ValidateNewFunds15(txtFRDBalance, New TextBox, txtFRDGrowth, txtFRDMultiplier, txtFRDPreserver, txtFRDProtecter, txtFRDRICH, New TextBox, New TextBox, New TextBox, New TextBox, New TextBox, txtMaximiserV, StrProductName, CShort(cmbPortfolio.SelectedIndex), txtFRDBalance, txtFRDBalance, txtFRDBalance, txtFRDBalance, txtFRDBalance, txtFRDBalance, txtFRDBalance, txtFRDBalance) Then
                    txtPODSumAssured.Focus()
                    ValidateInputData = False
                ElseIf Not ValidateFivePayPremium() Then
                    ValidateInputData = False
                Else
                    ValidateInputData = True
                End If
            End If
            afterLoad = afterLoad + 1
        End If

    End Function

    ''' <summary>
    ''' Starts as True, and the Single pay and Agency branches assign True again.
    ''' </summary>
    Function ValidateFivePayPremium() As Boolean
        ValidateFivePayPremium = True
        If CmbPPo.Text = "Single pay" Then
            ValidateFivePayPremium = True
        ElseIf cmbSalesChannel.Text = "Agency" Then
            ValidateFivePayPremium = True
        End If

    End Function

    ''' <summary>
    ''' Builds the quotation report from the QPE_ULIP template for the owning product form.
    ''' </summary>
    Sub btnGenerateQPE_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGenerateQPE.Click
        QPE(objFrmProduct, "QPE\QPE_ULIP.rpt")
    End Sub

    ''' <summary>
    ''' Reloads the payment mode list and maps the old selection through SetPayModeIndex. When the
    ''' base product pays by Monthly-ECS, the city is copied from the base form and locked so both
    ''' use the same city.
    ''' </summary>
    Sub UpdateMode()
        Dim index As Short = cmbPODPaymentMode.SelectedIndex
        PopulatePayModeRP(cmbPODPaymentMode, DropDownName.PayModeRP, blnShowDeleteButton)
        cmbPODPaymentMode.SelectedIndex = SetPayModeIndex(CShort(index))

        cmbPODECSCity.Enabled = True
        If BaseProdPaymentMode = "Monthly-ECS" Then
            cmbPODECSCity.SelectedIndex = BaseProdECSCityIndex
            cmbPODECSCity.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' This handler covers both the ECS city and the payment mode combos. Only the base product
    ''' form pushes its payment mode back to the owning form.
    ''' </summary>
    Private Sub cmbPODPaymentMode_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbPODECSCity.Validated, cmbPODPaymentMode.Validated
        If blnShowDeleteButton = False Then
            objFrmProduct.UpdatePayMode()
        End If
    End Sub

    ''' <summary>
    ''' Runs the sum-assured check for its message and clamping, then returns an empty string, which
    ''' ValidateInputData treats as valid.
    ''' </summary>
    Function SinglePayValidity() As String

        SumAssuredSustability()
        SinglePayValidity = ""

    End Function

    ''' <summary>
    ''' Returns the default False while LoadComplete is False. Otherwise it fills a blank sum
    ''' assured with 0 and runs calculateSAmultiple and setBoundaryValues before comparing against
    ''' intMinSA and intMaxSA. An out-of-range value is clamped to the bound it crossed and the
    ''' function returns False, so a second check of the clamped value passes.
    ''' </summary>
    Function SumAssuredSustability() As Boolean
        If LoadComplete Then
            If txtPODSumAssured.Text = "" Then txtPODSumAssured.Text = 0
            calculateSAmultiple()
            setBoundaryValues()
            If Convert.ToDouble(txtPODSumAssured.Text) > intMaxSA Then
                SumAssuredSustability = False
                MessageBox.Show("Sum Assured should not be greater than " & intMaxSA.ToString, StrProductName)
                txtPODSumAssured.Text = intMaxSA
            ElseIf Convert.ToDouble(txtPODSumAssured.Text) < intMinSA Then
                SumAssuredSustability = False
                MessageBox.Show("Sum Assured should not be less then " & intMinSA.ToString, StrProductName)
                txtPODSumAssured.Text = intMinSA
            Else
                SumAssuredSustability = True
            End If
        End If
    End Function

End Class
