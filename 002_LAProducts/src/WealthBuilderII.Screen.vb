' Runs the data-entry screen for one insurance product built on Product. The Load handler sets the
' age, term and premium limits, fills the drop-downs, applies defaults and, in edit mode, reloads
' a saved application. LoadComplete stays False during that setup, so the premium handlers ignore
' the text and index changes that setup causes. When the modal premium box is validated, the value
' is rounded to a multiple of 1000 and raised to a per-mode minimum, and then the premium amounts
' and boundary values are refreshed. ValidateInputData runs the full rule chain, and
' WriteApplicantData copies the applicant fields into the shared DataSet.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports ILAHelper

Partial Public Class WealthBuilderII
    Inherits Product


    ''' <summary>
    ''' Order matters here: LoadComplete is cleared first and set again only at the end, so every
    ''' default assigned in between skips the LoadComplete-guarded recalculation and validation
    ''' handlers.
    ''' </summary>
    Private Sub WealthBuilderII_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        btnDelete.Visible = blnShowDeleteButton
        objParameterToRead = New EBIParameters
        LoadComplete = False  'This variable is used to find out whether form has been loaded or not
        ' These limits feed ValidateInputData: entry age 0 to 70, term 10 to 30, and age at
        ' maturity 18 to 80.
        intMinTerm = 10
        intMaxTerm = 30
        intMinAge = 0
        intMaxAge = 70
        intMinAgeAtMaturity = 18
        intMaxAgeAtMaturity = 80

        ' This test runs before CmbPPo.SelectedIndex is set further down, so it reads whatever
        ' text the combo holds at this point; only an exact "ONE PAY" (compared in upper case)
        ' gives the lower minimum of 24000.
        If CmbPPo.Text.ToUpper = "ONE PAY" Then
            intMinAnnualPremium = 24000
        Else
            intMinAnnualPremium = 48000
        End If
        ' The default premium is 48000, and with the yearly mode selected below the annual and
        ' total first premiums equal it.
        txtPODModalPremium.Text = 48000
        txtPODAnnualPremium.Text = Convert.ToString(Double.Parse(txtPODModalPremium.Text))
        txtPODTotalFirstpremium.Text = Convert.ToString(Double.Parse(txtPODModalPremium.Text))

        'Terms

        cmbTerm.Items.Clear()
        ' The terms run from 10 to 30 in steps of 5, matching intMinTerm and intMaxTerm, and index
        ' 0 makes 10 the default.
        cmbTerm.Items.Add(10)
        cmbTerm.Items.Add(15)
        cmbTerm.Items.Add(20)
        cmbTerm.Items.Add(25)
        cmbTerm.Items.Add(30)
        cmbTerm.SelectedIndex = 0


        'sales channel
        If Not B_OBTERO_SaleChannel Then
            ' The flag only chooses which list of channels is shown; index 0 below then selects
            ' the first entry of whichever list was loaded.
            cmbSalesChannel.Items.AddRange(New Object() {"Proprietary", "Agency", "CA and Brokers"})
        Else
            'these are the modified channels for a special scheme with OBTERO
            cmbSalesChannel.Items.AddRange(New Object() {"OBTERO Bank", "Bluechip", "OBTERO Securities", "Brokers", "Obritia Capital"})
        End If

        cmbSalesChannel.SelectedIndex = 0
        'Pay mode 
        cmbPODPaymentMode.Visible = False

        ' The sum assured is locked at 60000, so users cannot edit it; ValidateInputData still
        ' checks it against intMinSumAssured and intMaxSumAssured unless the premium option is
        ' "One Pay".
        txtPODSumAssured.Enabled = False 'this is clear from the product design
        txtPODSumAssured.Text = 60000
        If Not blnShowDeleteButton Then
            ' At this point the payment mode combo is hidden and not yet given a selection, so
            ' this value is overwritten with "Yearly" further down.
            BaseProdPaymentMode = cmbPODPaymentMode.Text
        End If


        ' The ECS city and first-premium pay mode lists are filled here; the city list stays
        ' hidden until UpDatePremiumAmount sees the "Monthly-ECS" mode.
        PopulatePayModeRP(cmbPODECSCity, DropDownName.ECS, True)
        PopulatePayModeRP(cmbLAPayModeFPD, DropDownName.PayModeFPD, True)

        'Population of drop downs with eproposal
        PopulatePayModeRP(cmbLAIncomeProof, DropDownName.IncomeProof, True)
        PopulatePayModeRP(cmbLAAddressProof, DropDownName.AddressProof, True)
        PopulatePayModeRP(cmbLAIdentityProof, DropDownName.IdentityProof, True)

        ' The portfolio and rider indices are set by position, so each needs at least two items in
        ' its list.
        cmbPortfolio.SelectedIndex = 1

        cmbRider.SelectedIndex = 1
        cmbPODSAPerc.SelectedIndex = 0

        ' With no rider, both rider sum assured boxes are zeroed before the rider controls are
        ' hidden below.
        If cmbRider.Text.ToUpper = "NO" Then
            txtFRDRiderSA3.Text = 0
            txtIncomeSArider.Text = 0
        End If
        lblRider.Visible = False
        cmbRider.Visible = False
        CmbPPo.SelectedIndex = 0
        ' The LA section is refreshed only when blnSetData is True.
        If blnSetData = True Then
            Call UpdateLASection()
        End If

        If Not blnShowDeleteButton Then
            BaseProdPaymentMode = "Yearly"
        End If
        ' Because LoadComplete is still False, selecting the first mode here does not recalculate
        ' premiums.
        cmbPODPaymentMode.SelectedIndex = 0

        ' In edit mode the saved application replaces the defaults set above; this happens before
        ' LoadComplete is set, so the loaded values are not re-rounded or re-validated.
        If objFrmProduct.Tag.ToString = "Edit" Then
            Call LoadDataonProduct(strApplicationNumber_ForLoad)
        End If
        LoadComplete = True

    End Sub

    Private Sub WB_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Disposed
        ' Drops the reference to the parameter object created in Load.
        objParameterToRead = Nothing
    End Sub


    Private Sub cmbPODECSCity_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbPODECSCity.SelectedIndexChanged
        ' The city index is remembered only for the screen where blnShowDeleteButton is False, and
        ' only in "Monthly-ECS" mode; UpdateMode reads it back to copy and lock the city.
        If Not blnShowDeleteButton And cmbPODPaymentMode.Text = "Monthly-ECS" Then
            BaseProdECSCityIndex = cmbPODECSCity.SelectedIndex
        End If

    End Sub

    Private Sub cmbPODPaymentMode_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        ' Once loading is done, a mode change recalculates the premium amounts and, on the screen
        ' without a delete button, records the new mode as BaseProdPaymentMode.
        If LoadComplete = True Then
            populatePremiumAmount()
            If Not blnShowDeleteButton Then
                BaseProdPaymentMode = cmbPODPaymentMode.Text
            End If
        End If
    End Sub

    ''' <summary>
    ''' The annual premium and first payment are derived from the modal premium by mode: half-yearly
    ''' gives annual ×2 and first ×1; monthly cash, cheque or draft gives annual ×12 and first ×4;
    ''' the other monthly modes give annual ×12 and first ×2. For example, 4000 Monthly-Cash gives
    ''' 48000 and 16000. A mode that matches no branch leaves both boxes unchanged.
    ''' </summary>
    Private Sub UpDatePremiumAmount()
        If LoadComplete = True Then
            ' The ECS city picker appears only for "Monthly-ECS", and it defaults to the first
            ' city so that a visible combo is never left without a selection.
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

            ElseIf cmbPODPaymentMode.Text = "Half Yearly" Or cmbPODPaymentMode.Text = "Half-Yearly" Then
                txtPODAnnualPremium.Text = Convert.ToString(Double.Parse(txtPODModalPremium.Text) * 2)
                txtPODTotalFirstpremium.Text = Convert.ToString(Double.Parse(txtPODModalPremium.Text))
            ElseIf cmbPODPaymentMode.Text = "Monthly-Cash" Or cmbPODPaymentMode.Text = "Monthly-Cheque" Or cmbPODPaymentMode.Text = "Monthly-Demand Draft" Then
                txtPODAnnualPremium.Text = Convert.ToString(Double.Parse(txtPODModalPremium.Text) * 12)
                txtPODTotalFirstpremium.Text = Convert.ToString(Double.Parse(txtPODModalPremium.Text) * 4)
            ElseIf cmbPODPaymentMode.Text = "Monthly-ECS" Or cmbPODPaymentMode.Text = "Monthly-Direct Debit" Or cmbPODPaymentMode.Text = "Monthly-CC" Or cmbPODPaymentMode.Text = "MonthlyPDC" Or cmbPODPaymentMode.Text = "Monthly-DD" Then
                txtPODAnnualPremium.Text = Convert.ToString(Double.Parse(txtPODModalPremium.Text) * 12)
                txtPODTotalFirstpremium.Text = Convert.ToString(Double.Parse(txtPODModalPremium.Text) * 2)
            End If
        End If
    End Sub

    Private Sub txtPODModalPremium_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtPODModalPremium.TextChanged
        If LoadComplete = True Then
            If LoadComplete = True Then
                ' An emptied box is reset to 0, so later Double.Parse calls on this text do not
                ' get an empty string.
                If txtPODModalPremium.Text = "" Then
                    txtPODModalPremium.Text = 0
                End If
            End If
        End If
    End Sub
    Private Sub txtPODModalPremium_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles txtPODModalPremium.KeyPress
        Dim Keyascii As Integer = Asc(eventArgs.KeyChar)
        ' When onlynumber returns True, the key press is marked as handled and the character does
        ' not reach the box.
        eventArgs.Handled = onlynumber(Keyascii)
    End Sub

    Private Sub txtPODModalPremium_Validated(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtPODModalPremium.Validated
        ' IEEERemainder rounds the quotient to the nearest whole number, so the remainder lies
        ' between -500 and 500. 48300 gives +300 and is raised to 49000; 48700 gives -300 and is
        ' cut by 48700 Mod 1000 to 48000. Either way the value becomes a multiple of 1000.
        If LoadComplete = True Then
            'only multiples of 1000 
            Dim Remainder As Double = System.Math.IEEERemainder(Double.Parse(txtPODModalPremium.Text), 1000)
            'If there is any remainder other than 0 then the amount is not a multiple of 1000
            If Remainder > 0 Then
                MessageBox.Show("Modal Premium should be in multiples of 1000", StrProductName)
                txtPODModalPremium.Text = CDbl(txtPODModalPremium.Text) + (1000 - Remainder)
                eventSender.Focus()

            ElseIf Remainder <> 0 Then
                MessageBox.Show("Modal Premium should be in multiples of 1000", StrProductName)
                txtPODModalPremium.Text = CDbl(txtPODModalPremium.Text) - (Double.Parse(txtPODModalPremium.Text) Mod 1000)
                eventSender.Focus()
            End If

            ' The per-mode minimum is the annual minimum divided by the number of payments and
            ' floored: with 48000, Yearly gives 48000, Half-Yearly 24000 and every other mode
            ' 4000.
            Dim ModeType As String
            ModeType = cmbPODPaymentMode.Text
            Dim MinPremium As Double
            Dim MaxPremium As Double
            Select Case ModeType
                Case "Yearly"
                    MinPremium = Double.Parse(intMinAnnualPremium)
                    MaxPremium = Double.Parse(intMaxAnnualPremium)
                Case "Half Yearly", "Half-Yearly"
                    MinPremium = Math.Floor(Double.Parse(intMinAnnualPremium) / 2)
                    MaxPremium = Math.Floor(Double.Parse(intMaxAnnualPremium) / 2)
                Case Else
                    MinPremium = Math.Floor(Double.Parse(intMinAnnualPremium) / 12)
                    MaxPremium = Math.Floor(Double.Parse(intMaxAnnualPremium) / 12)
            End Select
            ' A premium below the minimum is replaced by the floored minimum; no upper limit is
            ' applied here.
            If CDbl(txtPODModalPremium.Text) < MinPremium Then
                MessageBox.Show("Your Modal Premium cannot be less than Rs. " & System.Math.Floor(MinPremium), StrProductName)
                txtPODModalPremium.Text = Math.Floor(MinPremium).ToString

                eventSender.Focus()
            End If

            ' These run after rounding and the minimum check, so the derived amounts and
            ' boundaries use the corrected premium.
            Call populatePremiumAmount()
            Call setBoundaryValues()
        End If
    End Sub
    ''' <summary>
    ''' Returns False unless every check passes. The first call after loading only increments
    ''' afterLoad, shows nothing and returns the default False; the rules run from the second call
    ''' on.
    ''' </summary>
    Public Overrides Function ValidateInputData() As Boolean
        Dim TotalAllocation As Decimal
        Dim MinPremium As Integer
        Dim intPayterm As Integer
        Dim CombinationPays As String

        If LoadComplete = True Then
            If afterLoad > 0 Then
                CombinationPays = CmbPPo.Text
                ' The PPT box must hold an integer, or Convert.ToInt32 throws before any rule is
                ' checked.
                MinPremium = Convert.ToInt32(txtPODPPT.Text)
                intPayterm = 0
                intPayterm = System.Convert.ToInt32(cmbTerm.SelectedItem)
                TotalAllocation = 0

                ' Blank fund boxes are written back as 0 so that Convert.ToDecimal can sum all
                ' seven shares.
                If txtFRDGrowth.Text = "" Then
                    txtFRDGrowth.Text = 0
                End If
                If txtFRDMultiplier.Text = "" Then
                    txtFRDMultiplier.Text = 0
                End If

                If txtFRDRICH.Text = "" Then
                    txtFRDRICH.Text = 0
                End If
                If txtFRDBalance.Text = "" Then
                    txtFRDBalance.Text = 0
                End If
                If txtFRDProtecter.Text = "" Then
                    txtFRDProtecter.Text = 0
                End If
                If txtFRDPreserver.Text = "" Then
                    txtFRDPreserver.Text = 0
                End If
                If txtMaximiserV.Text = "" Then
                    txtMaximiserV.Text = 0
                End If

                ' The sum is kept as a Decimal, so fractional shares are not rounded. For
                ' example, 49.7 + 50.2 = 99.9 stays 99.9 and fails.
                TotalAllocation = Convert.ToDecimal(txtFRDGrowth.Text) + Convert.ToDecimal(txtFRDMultiplier.Text) + Convert.ToDecimal(txtFRDRICH.Text) + Convert.ToDecimal(txtFRDBalance.Text) + Convert.ToDecimal(txtFRDProtecter.Text) + Convert.ToDecimal(txtFRDPreserver.Text) + Convert.ToDecimal(txtMaximiserV.Text)

                ' The checks run in order and only the first failing one shows its message.
                ' ValidateBasicInput returning True counts as a failure and shows nothing here.
                If objFrmProduct.ValidateBasicInput() Then
                    ValidateInputData = False
                ElseIf Age < intMinAge Then
                    MessageBox.Show("Min Age at entry is " & intMinAge.ToString & " yrs", StrProductName)
                    ValidateInputData = False
                ElseIf Age > intMaxAge Then
                    MessageBox.Show("Invalid Age, Max allowed age is " & intMaxAge.ToString & " yrs", StrProductName)
                    ValidateInputData = False
                ElseIf (Age + System.Convert.ToInt32(cmbTerm.SelectedItem)) > intMaxAgeAtMaturity Then
                    MessageBox.Show("Invalid Maturity Age, Max maturity allowed age is " & intMaxAgeAtMaturity.ToString & " yrs", StrProductName)
                    ValidateInputData = False
                ElseIf (Age + intPayterm) < intMinAgeAtMaturity Then
                    MessageBox.Show("Invalid Maturity Age, Min maturity allowed age is " & intMinAgeAtMaturity.ToString & " yrs", StrProductName)
                    ValidateInputData = False
                ElseIf TotalAllocation = 0 Then
                    MessageBox.Show("Please enter Fund Allocation", StrProductName, MessageBoxButtons.OK)
                    ValidateInputData = False
                ElseIf TotalAllocation <> 100 Then
                    MessageBox.Show("Your fund allocation is adding up to " & TotalAllocation & "% instead of 100%. Please re-enter values", StrProductName, MessageBoxButtons.OK)
                    ValidateInputData = False
                ElseIf cmbPODPaymentMode.SelectedIndex = -1 Then
                    MessageBox.Show("Please select Mode of Payment", StrProductName)
                    cmbPODPaymentMode.Focus()
                    ValidateInputData = False
                ElseIf (cmbPODECSCity.Text = "" Or cmbPODECSCity.Text = "Select") And cmbPODECSCity.Visible = True Then
                    MessageBox.Show("Please Select the ECS City", StrProductName)
                    cmbPODECSCity.Focus()
                    ValidateInputData = False

                ElseIf Double.Parse(txtPODModalPremium.Text) = 0 Then
                    MessageBox.Show("Modal Premium cannot be zero", StrProductName)
                    txtPODModalPremium.Focus()
                    ValidateInputData = False

                ElseIf Double.Parse(IIf(txtPODAnnualPremium.Text = "", 0, txtPODAnnualPremium.Text)) < intMinAnnualPremium Then
                    MessageBox.Show("Your Annual Premium Amount cannot be less than Rs. " & intMinAnnualPremium, StrProductName)
                    txtPODModalPremium.Text = intMinAnnualPremium
                    txtPODModalPremium.Focus()
                    ValidateInputData = False

                ElseIf Double.Parse(txtPODSumAssured.Text) < intMinSumAssured And Not (CmbPPo.Text = "One Pay") Then
                    'don't show the validation for one pay
                    MessageBox.Show("Sum Assured cannot be less than Rs. " & intMinSumAssured, StrProductName)
                    ' The "One Pay" exemption in these two conditions is an exact, case-sensitive
                    ' match, unlike the upper-case test in the Load handler; on failure the sum
                    ' assured is clamped to the limit it crossed.
                    txtPODSumAssured.Text = intMinSumAssured
                    txtPODSumAssured.Focus()
                    ValidateInputData = False
                ElseIf Double.Parse(txtPODSumAssured.Text) > intMaxSumAssured And Not (CmbPPo.Text = "One Pay") Then
                    'don't show the validation for one pay
                    MessageBox.Show("Sum Assured cannot be greater than Rs. " & intMaxSumAssured, StrProductName)
                    txtPODSumAssured.Text = intMaxSumAssured
                    txtPODSumAssured.Focus()
                    ValidateInputData = False

                Else
                    ValidateInputData = True
                End If

            End If
            ' Counting happens on every call once loading is complete, which is what lets the
            ' rules run from the second call on.
            afterLoad = afterLoad + 1
        End If
    End Function
    ''' <summary>
    ''' Reloads the payment modes and maps the old selection through SetPayModeIndex, so the choice
    ''' survives the refill. When the base product pays by "Monthly-ECS", its remembered city is
    ''' copied in and the city combo is locked.
    ''' </summary>
    Public Sub UpdateMode()
        Dim intOldIndex As Short
        intOldIndex = cmbPODPaymentMode.SelectedIndex
        PopulatePayModeRP(cmbPODPaymentMode, Product.DropDownName.PayModeRP, blnShowDeleteButton)
        cmbPODPaymentMode.SelectedIndex = SetPayModeIndex(intOldIndex)
        cmbPODECSCity.Enabled = True
        If BaseProdPaymentMode = "Monthly-ECS" Then
            cmbPODECSCity.SelectedIndex = BaseProdECSCityIndex
            cmbPODECSCity.Enabled = False
        End If
    End Sub
    Public Sub btnGenerateQPE_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnGenerateQPE.Click
        ' Builds the quotation report from the product form using this report file path.
        Call QPE(objFrmProduct, "QPE\QPE_ULIP.rpt")
    End Sub

    Private Sub cmbPODPaymentMode_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbPODECSCity.Validated
        ' Despite its name, this handler runs when the ECS city combo is validated, and it pushes
        ' the pay mode to the product form only on the screen without a delete button.
        If Not blnShowDeleteButton Then
            objFrmProduct.UpdatePayMode()
        End If
    End Sub
    Public Function SinglePayValidity() As String
        ' Runs the sum assured check for its side effects and returns an empty string every time.
        Call SumAssuredSustability()
        Return ""
    End Function

    ''' <summary>
    ''' Maps entry age to a share that drops by 0.10 for each ten-year band: 25 or under gives 0.85,
    ''' 40 gives 0.65, and 66 or over gives 0.35.
    ''' </summary>
    Public Function AllocateFundPercentage(ByVal intAge As Integer) As Double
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

    Public Overrides Sub WriteApplicantData(ByRef dt As DataSet)
        ' Values go into row 0 of each table, so both the Application and applicant tables must
        ' already contain a row.
        dt.Tables("Application").Rows(0).Item("applicationFormNumber") = AppNo
        dt.Tables("applicant").Rows(0).Item("ageProofDescription") = AgeProof
        dt.Tables("applicant").Rows(0).Item("ageAtEntry") = Age
        dt.Tables("applicant").Rows(0).Item("incomeProofDescription") = IncomeProof
        dt.Tables("applicant").Rows(0).Item("incomeProofCode") = FindProofCode(IncomeProof).ToString
        ' The proof-provided flags are stored as the strings "true" and "false"; only the exact
        ' text "Not Submitted" counts as not provided.
        dt.Tables("applicant").Rows(0).Item("addressAndPhotoProvided") = IIf(AddressPhotoProof = "Not Submitted", "false", "true")
        dt.Tables("applicant").Rows(0).Item("addressProofDescription") = AddressPhotoProof
        dt.Tables("applicant").Rows(0).Item("addressProofCode") = FindProofCode(AddressPhotoProof).ToString
        dt.Tables("applicant").Rows(0).Item("identityProofProvided") = IIf(IdentityProof = "Not Submitted", "false", "true")
        dt.Tables("applicant").Rows(0).Item("identityProofDescription") = IdentityProof
        dt.Tables("applicant").Rows(0).Item("identityProofCode") = FindProofCode(IdentityProof).ToString
        dt.Tables("applicant").Rows(0).Item("EBIProofProvided") = IIf(IsSignedBI, "true", "false")
        dt.Tables("applicant").Rows(0).Item("MICRCodeFromECSMandate") = MicrCode
        dt.Tables("applicant").Rows(0).Item("pinCode") = PinCode
        dt.Tables("applicant").Rows(0).Item("htWtAndMedQuesSubmitted") = IIf(IsHtWtSubmitted, "true", "false")
        dt.Tables("applicant").Rows(0).Item("nomineeAppointeeProposerDetailsChecked") = IIf(IsNomPropAppointee, "true", "false")
        dt.Tables("applicant").Rows(0).Item("gender") = Gender
        dt.Tables("applicant").Rows(0).Item("firstName") = FirstName
        dt.Tables("applicant").Rows(0).Item("lastName") = LastName
        dt.Tables("applicant").Rows(0).Item("dateOfBirth") = DateOfBirth
        dt.Tables("applicant").Rows(0).Item("currentAge") = Age
        dt.Tables("applicant").Rows(0).Item("Staff") = Staff.ToString.ToLower()
        dt.Tables("applicant").Rows(0).Item("MaritalStatus") = MaritalStatus

        ' Only one additional document is recorded, with PAN taking priority over Form 60/61 and
        ' then the NRI declaration; if none is set, the column is left as it was.
        If IsPan = True Then
            dt.Tables("applicant").Rows(0).Item("additionalDocumentRequired") = "PAN"
        ElseIf IsForm60 = True Then
            dt.Tables("applicant").Rows(0).Item("additionalDocumentRequired") = "FORM60/61"
        ElseIf IsPanDeclarationNRI = True Then
            dt.Tables("applicant").Rows(0).Item("additionalDocumentRequired") = "LIEU_PAN"
        End If

        ' Only the applicant table is committed; the application number written to the Application
        ' table stays pending as a change.
        dt.Tables("applicant").AcceptChanges()
    End Sub


End Class
