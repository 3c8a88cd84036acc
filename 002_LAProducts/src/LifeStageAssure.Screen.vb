' Windows Forms screen logic for one life insurance product, kept as part of a class that inherits
' Product. On load it reads age, term, sum-assured and premium limits from EBIParameters, fills
' the drop-downs, sets default term, premium and sum assured, and derives the annual and first
' premiums. Handlers keep the premium fields in step whenever the payment mode or modal premium
' changes. Validate_LA checks the applicant tab, and ValidateInputData checks the product tab in
' order, stopping at the first failure with a message. Payment mode and ECS city are shared with
' the hosting form through BaseProdPaymentMode, BaseProdECSCityIndex and objFrmProduct.
Partial Public Class LifeStageAssure
    Inherits Product

    ''' <summary>
    ''' Hosting product form, called late-bound. It supplies Tag, ValidateBasicInput, UpdatePayMode
    ''' and SetControlsAfterDeleteButton.
    ''' </summary>
    Public objFrmProduct As Object
    ''' <summary>
    ''' Sets the delete button's visibility on load and is passed to PopulatePayModeRP for the
    ''' payment mode list. When it is False, the selected pay mode and ECS city index are written to
    ''' the shared base-product fields.
    ''' </summary>
    Private blnShowDeleteButton As Boolean
    ''' <summary>
    ''' Created in Load and released at the end of Load. CheckSustainability creates a new one on
    ''' each call.
    ''' </summary>
    Private objParameterToRead As EBIParameters
    ''' <summary>
    ''' Age and term limits read from EBIParameters in Load; they are checked only in
    ''' ValidateInputData.
    ''' </summary>
    Private intMaxAge, intMinAge, intVestingAge, intMinTerm, intMaxTerm As Integer
    ''' <summary>
    ''' Sum-assured and annual-premium limits from EBIParameters, used by ValidateBaseSA and
    ''' ValidateModalPremium.
    ''' </summary>
    Private intMaxSA, intMinAP, intMinMP, intMaxAP As Double
    ''' <summary>
    ''' Lowest allowed age at maturity (age plus term), set to 19 in Load.
    ''' </summary>
    Private intMinMaturity As Integer

    Friend WithEvents cmbLAPayModeFPD As System.Windows.Forms.ComboBox
    Friend WithEvents btnDelete As System.Windows.Forms.Button
    Friend WithEvents cmbLAIncomeProof As System.Windows.Forms.ComboBox
    Friend WithEvents cmbLAIdentityProof As System.Windows.Forms.ComboBox
    Friend WithEvents cmbLAAddressProof As System.Windows.Forms.ComboBox
    Friend WithEvents lblFRDMain As System.Windows.Forms.Label
    Friend WithEvents txtPODTotalFirstPremium As System.Windows.Forms.TextBox
    Friend WithEvents lblPODECSCity As System.Windows.Forms.Label
    Friend WithEvents cmbPODECSCity As System.Windows.Forms.ComboBox
    Friend WithEvents txtPODSumAssured As System.Windows.Forms.TextBox

    ''' <summary>
    ''' The flag must be set before the screen loads, because Load reads it to show the delete
    ''' button and build the pay mode list.
    ''' </summary>
    Public Property ShowDeleteButton()
        Get
            Return blnShowDeleteButton
        End Get
        Set(ByVal value)
            blnShowDeleteButton = value
        End Set
    End Property
    ''' <summary>
    ''' Copies the applicant-tab inputs into the product's stored fields only once. blnSetData keeps
    ''' later calls from overwriting them, and Load uses it to decide whether to call
    ''' UpdateLASection.
    ''' </summary>
    Public Sub SetLADetails()
        If blnSetData = False Then
            strApplicationNumber = AppNo
            intAddressOrPhotoProof = cmbLAAddressProof.SelectedIndex
            intIdentityProof = cmbLAIdentityProof.SelectedIndex
            intIncomeProof = cmbLAIncomeProof.SelectedIndex
            blnEBIProof = IsSignedBI
            strMICRCode = MicrCode
            strPINCode = PinCode
            blnHTWT = IsHtWtSubmitted
            blnNominee = IsNomPropAppointee
            ' An empty first-premium field is stored as 0 rather than passed to Double.Parse,
            ' which would throw on an empty string.
            dblTotalFPD = Double.Parse(IIf(Object.Equals(TotalFPD, String.Empty), 0, TotalFPD))

            blnSetData = True
        End If
    End Sub

    Private Sub btnDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDelete.Click
        ' Hands the screen's Name to the host form, which adjusts its own controls after the
        ' delete.
        objFrmProduct.SetControlsAfterDeleteButton(Me.Name)
    End Sub

    Private Sub txtLAApplicationNo_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtLAApplicationNo.TextChanged
        ' Keeps the report's application number in step with every edit, then flags the applicant
        ' tab as changed.
        strApplicationNumber_ForPQSReport = AppNo
        ' Indicate that there is a change in LA Tab 
        ChangeInLASection()
    End Sub

    ''' <summary>
    ''' Runs the checks in a fixed order. The first failure shows its message and returns False, and
    ''' True is returned only if every check passes.
    ''' </summary>
    Public Overrides Function Validate_LA() As Boolean
        Validate_LA = True

        If AppNo = "" Then
            MessageBox.Show("Please Enter the Application Number", StrProductName)
            Return False
        End If

        ' The length counts characters. Typing is limited by the shared KeyPress handler, so 7
        ' digits fails and 8 through 15 pass.
        If AppNo.Length < 8 Or AppNo.Length > 15 Then
            MessageBox.Show("Application Form Number Should Not Be Less than 8 Digits or Greater than 15 Digits", StrProductName)
            Return False
        End If

        ' MICR is optional: a blank value passes, and anything else must be exactly 9 characters
        ' not starting with 0.
        If MicrCode.Trim <> "" And (MicrCode.StartsWith("0") Or MicrCode.Length <> 9) Then
            MessageBox.Show("MICR code should be of 9 characters and should not start with 0", StrProductName)
            Return False
        End If

        If PinCode = "" Then
            MessageBox.Show("Please Enter the PinCode", StrProductName)
            Return False
        End If

        ' The pin code is required: a value such as 056001 fails on the leading 0, and 56001 fails
        ' on length.
        If (PinCode.StartsWith("0") Or PinCode.Length <> 6) Then
            MessageBox.Show("Pincode should be of 6 characters and should not start with 0", StrProductName)
            Return False
        End If

        If TotalFPD = "" Then
            MessageBox.Show("Please Enter the Collected First Premium Deposit", StrProductName)
            Return False
        End If

        If cmbLAAddressProof.SelectedIndex = -1 Then
            MessageBox.Show("Please Select Address/Photo Proof ", StrProductName)
            Return False
        End If

        If cmbLAIdentityProof.SelectedIndex = -1 Then
            MessageBox.Show("Please Select Identity Proof ", StrProductName)
            Return False
        End If

        If cmbLAIncomeProof.SelectedIndex = -1 Then
            MessageBox.Show("Please Select Income Proof ", StrProductName)
            Return False
        End If

        If cmbLAPayModeFPD.SelectedIndex = -1 Then
            MessageBox.Show("Please Select Mode of Payment FPD", StrProductName)
            Return False
        End If

    End Function

    ''' <summary>
    ''' Shared by the applicant-tab number fields. Setting e.Handled to onlynumber's result drops
    ''' the key press whenever that result is True.
    ''' </summary>
    Private Sub txtLA_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtLAApplicationNo.KeyPress, txtLAPinCode.KeyPress, txtLAMICRCode.KeyPress, txtLACollectedFirstPremium.KeyPress
        Dim mintAscii As Integer
        mintAscii = Asc(e.KeyChar)
        e.Handled = onlynumber(mintAscii)
    End Sub

    ''' <summary>
    ''' Order matters here. Limits are read first, then lists are filled and defaults chosen, and
    ''' only then are premiums derived, so the handlers fired by these selections find their inputs
    ''' ready.
    ''' </summary>
    Private Sub LifeStageAssure_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        btnDelete.Visible = blnShowDeleteButton

        If blnSetData = True Then
            UpdateLASection()
        End If

        objParameterToRead = New EBIParameters

        intMaxAge = objParameterToRead.getValueForSArray("LSA_MaxApplicantAge", 0)
        intMinAge = objParameterToRead.getValueForSArray("LSA_MinApplicantAge", 0)
        intMinMaturity = 19
        intVestingAge = objParameterToRead.getValueForSArray("LSA_MaxVestingAge", 0)


        intMinTerm = objParameterToRead.getValueForSArray("LSA_MinTerm", 0)
        intMaxTerm = objParameterToRead.getValueForSArray("LSA_MaxTerm", 0)

        intMaxSA = objParameterToRead.getValueForSArray("LSA_MaxSA", 0)

        intMinAP = objParameterToRead.getValueForSArray("LSA_MinAP", 0)
        intMinMP = objParameterToRead.getValueForSArray("LSA_MinAP", 0)
        intMaxAP = objParameterToRead.getValueForSArray("LSA_MaxAP", 0)

        ' The regular pay-mode list is built with the delete-button flag, while the other lists
        ' always pass True.
        PopulatePayModeRP(cmbPODPaymentMode, DropDownName.PayModeRP, blnShowDeleteButton)

        PopulatePayModeRP(cmbLAPayModeFPD, DropDownName.PayModeFPD, True)

        PopulatePayModeRP(cmbPODECSCity, DropDownName.ECS, True)

        PopulatePayModeRP(cmbLAIncomeProof, DropDownName.IncomeProof, True)

        PopulatePayModeRP(cmbLAAddressProof, DropDownName.AddressProof, True)

        PopulatePayModeRP(cmbLAIdentityProof, DropDownName.IdentityProof, True)


        ' Selecting index 0 fires cmbPODPaymentMode_SelectedIndexChanged. That handler puts 0 in
        ' an empty modal premium before calling UpDatePremiumAmount, so Double.Parse does not fail
        ' on the still-empty field.
        cmbPODPaymentMode.SelectedIndex = 0

        ' PopulateTerm selects 15, which fires the term handler and fills the premium payment term
        ' list.
        PopulateTerm()

        cmbPODPortfolioStratergy.SelectedIndex = 0

        ' The default modal premium is the minimum annual premium, and the default sum assured is
        ' 100000. Both must be numeric before UpDatePremiumAmount parses them.
        txtPODModalPremium.Text = intMinAP.ToString
        txtPODSumAssured.Text = "100000"

        UpDatePremiumAmount()

        objParameterToRead = Nothing

        ' In edit mode, saved data is loaded after the defaults are set, so the saved values
        ' replace them.
        If objFrmProduct.Tag.ToString = "Edit" Then
            LoadDataonProduct(strApplicationNumber_ForLoad)
        End If

    End Sub

    ''' <summary>
    ''' Offers terms from 10 to 30 in steps of 5, matching the rows CheckSustainability knows. Index
    ''' 1 selects 15 by default.
    ''' </summary>
    Public Overrides Sub PopulateTerm()
        cmbPODTermofIllustration.Items.Clear()

        cmbPODTermofIllustration.Items.Add(10)
        cmbPODTermofIllustration.Items.Add(15)
        cmbPODTermofIllustration.Items.Add(20)
        cmbPODTermofIllustration.Items.Add(25)
        cmbPODTermofIllustration.Items.Add(30)

        cmbPODTermofIllustration.SelectedIndex = 1
    End Sub

    ''' <summary>
    ''' Shows the ECS city picker only for Monthly-ECS, defaulting it to the first city. It then
    ''' derives the annual and first premiums from the modal premium. With a modal premium of 2000:
    ''' Yearly gives 2000 and 2000, Half-Yearly gives 4000 and 2000, monthly cash, cheque or draft
    ''' gives 24000 and 8000 (four instalments), and any other mode, such as Monthly-ECS, gives
    ''' 24000 and 4000 (two instalments).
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

    End Sub

    Private Sub cmbPODECSCity_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbPODECSCity.SelectedIndexChanged
        ' Only the screen with the delete button hidden publishes its ECS city choice, and only
        ' while Monthly-ECS is selected.
        If Not blnShowDeleteButton And cmbPODPaymentMode.Text = "Monthly-ECS" Then
            BaseProdECSCityIndex = cmbPODECSCity.SelectedIndex
        End If
    End Sub

    Private Sub cmbPODPaymentMode_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbPODPaymentMode.SelectedIndexChanged
        ' Puts a zero in an empty premium before UpDatePremiumAmount, because Double.Parse would
        ' throw on an empty string.
        If String.Equals(txtPODModalPremium.Text, String.Empty) Then
            txtPODModalPremium.Text = 0
        End If

        UpDatePremiumAmount()

        If Not blnShowDeleteButton Then
            BaseProdPaymentMode = cmbPODPaymentMode.Text
        End If
    End Sub

    ''' <summary>
    ''' An emptied box is turned back into 0 at once, so the later parses in the premium and
    ''' validation code always see a number.
    ''' </summary>
    Private Sub txtPODModalPremium_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtPODModalPremium.TextChanged
        If String.Equals(txtPODModalPremium.Text, String.Empty) Then
            txtPODModalPremium.Text = 0
        End If
    End Sub

    ''' <summary>
    ''' The modal premium is range-checked and possibly clamped first, so the derived premiums are
    ''' then computed from the corrected value.
    ''' </summary>
    Private Sub txtPODModalPremium_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtPODModalPremium.Validated
        ValidateModalPremium()
        UpDatePremiumAmount()
    End Sub
    Private Sub PremiumPortfolio()

    End Sub
    Private Sub txtPODModalPremium_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtPODModalPremium.KeyPress
        Dim mintAscii As Integer
        mintAscii = Asc(e.KeyChar)
        e.Handled = onlynumber(mintAscii)
    End Sub

    Private Sub txtPODSumAssured_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtPODSumAssured.KeyPress
        Dim mintAscii As Integer
        mintAscii = Asc(e.KeyChar)
        e.Handled = onlynumber(mintAscii)
    End Sub

    Private Sub txtPODSumAssured_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtPODSumAssured.TextChanged
        If String.Equals(txtPODSumAssured.Text, String.Empty) Then
            txtPODSumAssured.Text = 0
        End If
    End Sub
    ''' <summary>
    ''' The Boolean result is not used here; the call only shows the user a message when the sum
    ''' assured is out of range.
    ''' </summary>
    Private Sub txtPODSumAssured_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtPODSumAssured.Validated
        If Not ValidateBaseSA() Then Exit Sub
    End Sub
    ''' <summary>
    ''' Applies only once a term is chosen. The sum assured must be at least five times the annual
    ''' premium, must not exceed intMaxSA, and must pass CheckSustainability. For example, an annual
    ''' premium of 24000 requires at least 120000.
    ''' </summary>
    Private Function ValidateBaseSA() As Boolean
        ValidateBaseSA = True
        If cmbPODTermofIllustration.Text <> "" And cmbPODTermofIllustration.Text <> "Select" Then
            If Double.Parse(txtPODSumAssured.Text) < Double.Parse(txtPODAnnualPremium.Text) * 5 Then
                MessageBox.Show("Minimum Sum Assured has to be " + (Double.Parse(txtPODAnnualPremium.Text) * 5).ToString + ". Maximum Sum Assured has to be as per Sustainability Matrix.", StrProductName)
                ValidateBaseSA = False
            ElseIf Double.Parse(txtPODSumAssured.Text) > Double.Parse(intMaxSA) Then
                MessageBox.Show("Maximum Sum Assured has to be " + intMaxSA.ToString, StrProductName)
                ValidateBaseSA = False
            ElseIf Not CheckSustainability(cmbPODTermofIllustration.Text) Then
                ValidateBaseSA = False
            End If
        End If
    End Function
    ''' <summary>
    ''' Rebuilds the premium payment term list from 5 up to the chosen term, inclusive. A term of 15
    ''' gives 11 entries, 5 through 15. The selection is then set from GetComboText using the term
    ''' and the new list.
    ''' </summary>
    Private Sub cmbPODTermofIllustration_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbPODTermofIllustration.SelectedIndexChanged
        cmbPODPPT.Items.Clear()
        Dim StPos As Integer = 5
        Dim intEnd As Integer
        Dim k As Integer

        If cmbPODTermofIllustration.Items.Count > 0 And (cmbPODTermofIllustration.SelectedIndex >= 0) Then
            intEnd = Integer.Parse(cmbPODTermofIllustration.SelectedItem)
            For k = StPos To (intEnd)
                cmbPODPPT.Items.Add(k)
            Next
        End If
        cmbPODPPT.SelectedIndex = GetComboText(cmbPODTermofIllustration.SelectedItem, cmbPODPPT)

    End Sub

    ''' <summary>
    ''' Fund-allocation boxes accept only the keys onlynumber allows, like the other numeric fields.
    ''' </summary>
    Private Sub txtFund_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtFRDGrowth.KeyPress, txtFRDBalance.KeyPress, txtFRDProtecter.KeyPress, txtFRDPreserver.KeyPress, txtFRDFlexiBal.KeyPress, txtFRDMultiplier.KeyPress, txtFRDRICH.KeyPress
        Dim mintAscii As Integer
        mintAscii = Asc(e.KeyChar)
        e.Handled = onlynumber(mintAscii)
    End Sub
    Private Sub txtFund_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtFRDGrowth.TextChanged, txtFRDBalance.TextChanged, txtFRDProtecter.TextChanged, txtFRDPreserver.TextChanged, txtFRDFlexiBal.TextChanged, txtFRDMultiplier.TextChanged, txtFRDRICH.TextChanged
        ' Late-bound on sender, so the one handler serves all seven fund boxes. An emptied box
        ' becomes 0.
        If Object.Equals(sender.Text, String.Empty) Then
            sender.Text = 0
        End If
    End Sub

    ''' <summary>
    ''' A True result from the host's ValidateBasicInput ends validation with False. The remaining
    ''' checks run in order, and each failure shows a message and usually moves focus to the
    ''' offending control.
    ''' </summary>
    Public Overrides Function ValidateInputData() As Boolean
        If objFrmProduct.ValidateBasicInput Then Return False

        If Age < intMinAge Then
            MessageBox.Show("Invalid Age", StrProductName, MessageBoxButtons.OK)
            Return False
        End If
        If Age > intMaxAge Then
            MessageBox.Show("Invalid Age", StrProductName, MessageBoxButtons.OK)
            Return False
        End If

        ' Age plus term must fall between 19 and 75. For example, age 5 with a term of 10 gives 15
        ' and fails, and age 50 with a term of 30 gives 80 and fails.
        If (Age + Integer.Parse(cmbPODTermofIllustration.Text) < intMinMaturity) Then
            MessageBox.Show("Minimum Matuirity Age is 19", StrProductName, MessageBoxButtons.OK)
            Return False
        End If
        If (Age + Integer.Parse(cmbPODTermofIllustration.Text) > 75) Then
            MessageBox.Show("Maximum Matuirity Age is 75", StrProductName, MessageBoxButtons.OK)
            Return False
        End If

        If cmbPODPaymentMode.SelectedIndex = -1 Then
            MessageBox.Show("Please select Mode of Payment", StrProductName, MessageBoxButtons.OK)
            cmbPODPaymentMode.Focus()
            Return False
        End If

        If cmbPODTermofIllustration.SelectedIndex = -1 Then
            MessageBox.Show("Please select Term", StrProductName, MessageBoxButtons.OK)
            cmbPODTermofIllustration.Focus()
            Return False
        End If

        If cmbPODPPT.SelectedIndex = -1 Then
            MessageBox.Show("Please select Premium Payment Term", StrProductName, MessageBoxButtons.OK)
            cmbPODPPT.Focus()
            Return False
        End If

        If (Integer.Parse(cmbPODTermofIllustration.Text) < intMinTerm) Then
            MessageBox.Show("Your Term should be at least " & intMinTerm, StrProductName, MessageBoxButtons.OK)
            cmbPODTermofIllustration.Focus()
            Return False
        End If
        If (Integer.Parse(cmbPODTermofIllustration.Text) > intMaxTerm) Then
            MessageBox.Show("Your Term should be at most " & intMaxTerm, StrProductName, MessageBoxButtons.OK)
            cmbPODTermofIllustration.Focus()
            Return False
        End If

        ' The ECS city is required only while its combo is visible, which UpDatePremiumAmount
        ' limits to Monthly-ECS.
        If ((cmbPODECSCity.Text = "" Or cmbPODECSCity.Text = "Select") And cmbPODECSCity.Visible = True) Then
            MessageBox.Show("Please Select the ECS City", StrProductName, MessageBoxButtons.OK)
            cmbPODECSCity.Focus()
            Return False
        End If

        If Double.Parse(txtPODModalPremium.Text) = 0 Then
            MessageBox.Show("Please Enter Modal Premium", StrProductName, MessageBoxButtons.OK)
            txtPODModalPremium.Focus()
            Return False
        End If

        If Not ValidateBaseSA() Then Return False

        ' For Fixed Portfolio Strategy, ValidateFunds7's result is returned directly. The
        ' modal-premium and sustainability checks below therefore run only for other strategies.
        If cmbPODPortfolioStratergy.Text.Trim = "Fixed Portfolio Strategy" Then
            Return ValidateFunds7(txtFRDGrowth, txtFRDBalance, txtFRDProtecter, txtFRDPreserver, txtFRDMultiplier, txtFRDRICH, txtFRDFlexiBal, StrProductName)
        End If
        If Not ValidateModalPremium() Then Return False
        If Not CheckSustainability(cmbPODTermofIllustration.Text) Then Return False
        Return True

    End Function
    ''' <summary>
    ''' The range depends on the mode. Yearly uses the annual limits, Half-Yearly halves them, and
    ''' every other mode uses a 1000 floor with a cap of one twelfth of the annual maximum. A value
    ''' outside the range is reset to the nearest bound after the message.
    ''' </summary>
    Private Function ValidateModalPremium() As Boolean
        ValidateModalPremium = True
        Dim intMinValue, intMaxValue As Double
        Select Case UCase(cmbPODPaymentMode.Text)
            Case "YEARLY"
                intMinValue = intMinAP
                intMaxValue = intMaxAP
            Case "HALF-YEARLY"
                intMinValue = intMinAP / 2
                intMaxValue = intMaxAP / 2
            Case Else
                intMinValue = 1000
                intMaxValue = intMaxAP / 12
        End Select
        If Double.Parse(txtPODModalPremium.Text) < intMinValue Then
            MessageBox.Show("Your Modal Premium cannot be less than Rs. " & intMinValue, StrProductName)
            txtPODModalPremium.Text = intMinValue.ToString
            ValidateModalPremium = False
        ElseIf Double.Parse(txtPODModalPremium.Text) > intMaxValue Then
            MessageBox.Show("Your Modal Premium cannot be more than Rs. " & intMaxValue, StrProductName)
            txtPODModalPremium.Text = intMaxValue.ToString
            ValidateModalPremium = False
        End If
    End Function
    ''' <summary>
    ''' Maps the term 10, 15, 20, 25 or 30 to matrix row 1 to 5. A term outside that set leaves the
    ''' row at 0. The sum assured is sustainable when it is at most the annual premium times the
    ''' LSA_SustainabilityMatrix value for that row and the applicant's age.
    ''' </summary>
    Private Function CheckSustainability(ByVal term As Short) As Boolean


        Dim intRowNumber As Integer
        ' The caller passes the term combo's text, which is converted to Short before the match.
        Select Case term
            Case 10
                intRowNumber = 1
            Case 15
                intRowNumber = 2
            Case 20
                intRowNumber = 3
            Case 25
                intRowNumber = 4
            Case 30
                intRowNumber = 5
        End Select

        objParameterToRead = New EBIParameters

        If Double.Parse(txtPODSumAssured.Text) <= Double.Parse(txtPODAnnualPremium.Text) * objParameterToRead.getValueLookUp("LSA_SustainabilityMatrix", intRowNumber, Integer.Parse(Age)) Then
            Return True
        Else
            MessageBox.Show("Sum Assured is not sustainable", StrProductName)
            Return False
        End If

    End Function

    Private Sub cmbPODPortfolioStratergy_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbPODPortfolioStratergy.SelectedIndexChanged
        ' The first strategy in the list hides the fund allocation panel and its heading; any
        ' other choice shows them.
        If (cmbPODPortfolioStratergy.SelectedIndex = 0) Then
            pnlFundAllocation.Visible = False
            lblFRDMain.Visible = False
        Else
            pnlFundAllocation.Visible = True
            lblFRDMain.Visible = True
        End If
    End Sub
    Public Sub btnGenerateQPE_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnGenerateQPE.Click
        ' Builds the quotation report from the given report file, using the host form.
        QPE(objFrmProduct, "QPE\QPE_ULIP.rpt")
    End Sub

    ''' <summary>
    ''' Shared by the pay-mode and ECS-city combos. Only the screen with the delete button hidden
    ''' asks the host to propagate its pay mode.
    ''' </summary>
    Private Sub cmbPODPaymentMode_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbPODPaymentMode.Validated, cmbPODECSCity.Validated
        If Not blnShowDeleteButton Then
            objFrmProduct.UpdatePayMode()
        End If
    End Sub
    ''' <summary>
    ''' Rebuilds the pay-mode list and restores the earlier choice through SetPayModeIndex. When the
    ''' shared mode is Monthly-ECS, the ECS city is copied from the shared index and locked;
    ''' otherwise the combo stays enabled.
    ''' </summary>
    Public Sub UpdateMode()
        Dim mintPaymodeindex As Short

        mintPaymodeindex = cmbPODPaymentMode.SelectedIndex
        PopulatePayModeRP(cmbPODPaymentMode, DropDownName.PayModeRP, blnShowDeleteButton)
        cmbPODPaymentMode.SelectedIndex = SetPayModeIndex(mintPaymodeindex)
        cmbPODECSCity.Enabled = True
        If BaseProdPaymentMode = "Monthly-ECS" Then
            cmbPODECSCity.SelectedIndex = BaseProdECSCityIndex
            cmbPODECSCity.Enabled = False
        End If

    End Sub
End Class
