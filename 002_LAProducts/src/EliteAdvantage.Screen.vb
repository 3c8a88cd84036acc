' Runs the entry screen for the EliteAdvantage product on top of LAProducts.Product. The Load
' handler reads age, term and charge limits from EBIParameters, fills the drop-downs and, in Edit
' mode, loads a saved application. Premium typed in the modal box flows into the annual and
' first-premium boxes for Yearly mode, and sum assured is bounded from annual premium, age, term
' and the single or five pay option. ValidateInputData runs its checks in order, stopping at the
' first failure with a message and a focused field. Base-product payment mode and ECS city live in
' shared fields so UpdateMode can reapply them, and WriteApplicantData copies applicant properties
' into the output DataSet.
Partial Public Class EliteAdvantage
    Inherits LAProducts.Product

    Private Sub EliteWealthII_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        btnDelete.Visible = blnShowDeleteButton
        objParameterToRead = New EBIParameters
        ' LoadComplete stays False while the controls are filled, so handlers fired by these
        ' assignments can tell setup apart from user edits; it is set True only after setup ends.
        LoadComplete = False
        cmbSalesChannel.Items.Clear()
        ' The flag picks which of two fixed channel lists is offered; index 0 of whichever list is
        ' loaded is selected further down.
        If Common.B_OBTERO_SaleChannel = False Then
            cmbSalesChannel.Items.AddRange(New Object() {"Proprietary", "Agency", "CA and Brokers"})
        Else
            cmbSalesChannel.Items.AddRange(New Object() {"OBTERO Bank", "Bluechip", "OBTERO Securities", "Brokers", "Bajaj Capital"})
        End If


        ' Each limit comes from the parameter store with 0 as the second argument; intMaxAge and
        ' intMaxAgeAtMaturity read here are replaced in ValidateInputData by fixed values chosen
        ' from the payment option.
        intMinAge = objParameterToRead.getValueForSArray("EL_MinApplicantAge1", 0)
        intMinAge5 = objParameterToRead.getValueForSArray("EL_MinApplicantAge5", 0)
        intMaxAge = objParameterToRead.getValueForSArray("EL_MaxApplicantAge1", 0)
        intMinTerm = objParameterToRead.getValueForSArray("EL_MinTerm", 0)
        intMaxTerm = objParameterToRead.getValueForSArray("EL_MaxTerm", 0)
        intMinAgeAtMaturity = objParameterToRead.getValueForSArray("EL_MinAgeAtMaturity", 0)
        intMaxAgeAtMaturity = objParameterToRead.getValueForSArray("EL_MaxAgeAtMaturity", 0)
        ' Minimum annual premium is fixed at 500000 rather than read from parameters, and the
        ' modal premium box starts at this value below.
        intMinAnnualPremium = 5 * 100000
        intMaxAnnualPremium = 999999999
        EL_PremiumAlocationCharge = objParameterToRead.getValueForSArray("EL_PremiumAlocationCharge", 0)
        El_PolicyAdminChargeOnePay = objParameterToRead.getValueForSArray("El_PolicyAdminChargeOnePay", 0)
        El_PolicyAdminChargeFivePay = objParameterToRead.getValueForSArray("El_PolicyAdminChargeFivePay", 0)
        EL_ReturnGaranteeCharge = objParameterToRead.getValueForSArray("EL_ReturnGaranteeCharge", 0)
        EL_MonyMarketFundChages = objParameterToRead.getValueForSArray("EL_MonyMarketFundChages", 0)
        cmbPODSAPerc.Items.Clear()
        cmbPODSAPerc.Items.Add(125)
        cmbPODSAPerc.SelectedIndex = 0
        intMinRiderEntryAge = 18
        intMaxRiderEntryAge = 65
        intMinRiderSA = 50000
        intMaxRiderSA = 2500000
        intRiderExitAge = 75
        txtPODTerm.Text = 10
        cmbPODPaymentMode.SelectedIndex = 0
        CmbPPo.SelectedIndex = 0

        ' 11-July-08 Populating payment in Applicationdetails New functionality
        PopulatePayModeRP(cmbLAPayModeFPD, DropDownName.PayModeFPD)


        ' Setting the modal premium raises its TextChanged handler, which reads the sum assured
        ' box and reruns the rider handler.
        txtPODModalPremium.Text = intMinAnnualPremium.ToString
        dSumAssured = txtPODSumAssured.Text
        PopulatePayModeRP(cmbPODECSCity, DropDownName.ECS)
        PopulatePayModeRP(cmbLAIncomeProof, DropDownName.IncomeProof)
        PopulatePayModeRP(cmbLAAddressProof, DropDownName.AddressProof)
        PopulatePayModeRP(cmbLAIdentityProof, DropDownName.IdentityProof)
        cmbSalesChannel.SelectedIndex = 0
        cmbPortfolio.SelectedIndex = 1
        cmbPortfolio.Enabled = False
        If Common.blnSetData Then
            UpdateLASection()

        End If
        LoadComplete = True
        ' Saved data is loaded only after LoadComplete is True, so the loaded values pass through
        ' the normal change handlers.
        If objFrmProduct.Tag.ToString = "Edit" Then
            LoadDataonProduct(strApplicationNumber_ForLoad)
        End If
    End Sub

    Private Sub PinnacleII_Disposed(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Disposed
        objParameterToRead = Nothing
    End Sub

    Private Sub cmbPODECSCity_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbPODECSCity.SelectedIndexChanged
        ' The city index is stored only when the delete button is hidden and the mode is
        ' Monthly-ECS; UpdateMode later restores it from BaseProdECSCityIndex.
        If blnShowDeleteButton = False And cmbPODPaymentMode.Text = "Monthly-ECS" Then
            BaseProdECSCityIndex = cmbPODECSCity.SelectedIndex
        End If
    End Sub

    'Elite Advantage added 
    Private Sub cmbPODPaymentMode_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbPODPaymentMode.SelectedIndexChanged
        ' An empty box is replaced by 0 first so the Double.Parse calls in UpDatePremiumAmount
        ' cannot fail on an empty string.
        If String.Equals(txtPODModalPremium.Text, String.Empty) Then
            txtPODModalPremium.Text = 0
        End If
        UpDatePremiumAmount()
        If Not blnShowDeleteButton Then
            BaseProdPaymentMode = cmbPODPaymentMode.Text
        End If
    End Sub

    ''' <summary>
    ''' Only Yearly mode copies the modal premium into the annual and total first premium boxes, so
    ''' for any other mode those boxes keep their earlier values.
    ''' </summary>
    Private Sub UpDatePremiumAmount()
        If cmbPODPaymentMode.Text = "Yearly" Then

            txtPODAnnualPremium.Text = Convert.ToString(Double.Parse(txtPODModalPremium.Text))
            txtPODTotalFirstpremium.Text = Convert.ToString(Double.Parse(txtPODModalPremium.Text))
            dSumAssured = txtPODSumAssured.Text
        End If
    End Sub

    Private Sub txtPODModalPremium_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtPODModalPremium.TextChanged
        ' Writing "0" raises TextChanged again, and that second pass goes to the Else branch with
        ' the new value.
        If String.Equals(txtPODModalPremium.Text, String.Empty) Then
            txtPODModalPremium.Text = 0
        Else
            dSumAssured = txtPODSumAssured.Text
            chkFRDRider3_CheckedChanged(sender, e)
        End If
    End Sub

    Private Sub txtPODModalPremium_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtPODModalPremium.KeyPress
        Dim iKey As Integer = Asc(e.KeyChar)
        ' When Common.onlynumber returns True the key press is marked handled and the character
        ' does not reach the box.
        e.Handled = Common.onlynumber(iKey)

    End Sub

    'Elite Advantage added 
    Private Sub txtPODAnnualPremium_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtPODAnnualPremium.TextChanged
        If String.Equals(txtPODSumAssured.Text, String.Empty) Then
            txtPODSumAssured.Text = 0
        End If
    End Sub

    Private Sub txtPODModalPremium_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtPODModalPremium.Validated
        Dim Max As Double
        Dim Min As Double

        ' IEEERemainder rounds the quotient to the nearest whole number, so the remainder lies
        ' between -500 and 500. For 12300 it is 300 and the first branch adds 700, giving 13000;
        ' for 12700 it is -300 and the second branch subtracts 12700 Mod 1000, giving 12000.
        Dim dMod As Double = System.Math.IEEERemainder(Double.Parse(txtPODModalPremium.Text), 1000)
        If dMod > 0 Then
            MessageBox.Show("Modal Premium should be in multiples of 1000", StrProductName)
            txtPODModalPremium.Text = txtPODModalPremium.Text + (1000 - dMod)
            sender.Focus()
        ElseIf dMod <> 0 Then
            MessageBox.Show("Modal Premium should be in multiples of 1000", StrProductName)
            txtPODModalPremium.Text = txtPODModalPremium.Text - (Double.Parse(txtPODModalPremium.Text) Mod 1000)
            sender.Focus()
        End If


        ' Only Yearly sets Min and Max; for any other mode both keep their default of 0.
        Select Case cmbPODPaymentMode.Text
            Case "Yearly"
                Min = Double.Parse(intMinAnnualPremium)
                Max = Double.Parse(intMaxAnnualPremium)

        End Select
        If (Double.Parse(txtPODModalPremium.Text)) > (Max) Then
            MessageBox.Show("Your Modal Premium cannot be greater than Rs. " & System.Math.Floor(Max), StrProductName)
            sender.Focus()
        End If

        ' Unlike the maximum check, a premium below the minimum is also reset to the floored
        ' minimum.
        If txtPODModalPremium.Text < (Min) Then
            MessageBox.Show("Your Modal Premium cannot be less than Rs. " & System.Math.Floor(Min), StrProductName)
            txtPODModalPremium.Text = System.Math.Floor(Min).ToString
            sender.Focus()
        End If

    End Sub

    Public Overrides Function ValidateInputData() As Boolean

        ' Age limits depend on the payment option: Single Pay allows entry up to 70 and maturity
        ' age up to 80, any other option 65 and 75. The comparison ignores case here.
        If CmbPPo.Text.ToUpper = "SINGLE PAY" Then
            intMaxAge = 70
            intMaxAgeAtMaturity = 80
        Else
            intMaxAge = 65
            intMaxAgeAtMaturity = 75
        End If

        Dim Message As String
        ' SinglePayValidity runs before the basic input check, so sum assured may already be
        ' corrected and its message boxes shown even when validation stops at the next step.
        Message = Me.SinglePayValidity()
        ' A True result from the form's basic check ends validation with False.
        If objFrmProduct.ValidateBasicInput Then
            Return False
        End If

        If Age < intMinAge Then
            MessageBox.Show("Min Age at entry is 8 yrs", StrProductName)
            Return False
        End If

        ' Index 1 of the payment option list is checked against the separate five pay minimum age.
        If Age < intMinAge5 And CmbPPo.SelectedIndex = 1 Then
            MessageBox.Show("Min Age at entry is 8 yrs for Five Pay", StrProductName)
            Return False
        End If

        If Age > intMaxAge Then
            MessageBox.Show("Invalid Age, Max allowed age is " & intMaxAge.ToString & " for " & CmbPPo.Text, StrProductName)
            Return False
        End If

        If cmbPODPaymentMode.SelectedIndex = -1 Then
            MessageBox.Show("Please select Mode of Payment", StrProductName)
            cmbPODPaymentMode.Focus()
            Return False
        End If
        If (cmbPODECSCity.Text = "" Or cmbPODECSCity.Text = "Select") And cmbPODECSCity.Visible = True Then
            MessageBox.Show("Please Select the ECS City", StrProductName)
            cmbPODECSCity.Focus()
            Return False
        End If
        'Elite Advantage added 
        If Double.Parse(Me.txtPODModalPremium.Text) = 0 Then
            MessageBox.Show("Modal Premium cannot be zero", StrProductName)
            txtPODModalPremium.Focus()
            Return False
        End If

        If Double.Parse(Me.txtPODModalPremium.Text) < intMinAnnualPremium Then
            MessageBox.Show("Modal Premium cannot be less than " + CStr(intMinAnnualPremium), StrProductName)
            txtPODModalPremium.Focus()
            Return False
        End If

        ' The message from SinglePayValidity is reported only here, after the age, mode, city and
        ' premium checks have passed.
        If Message.Length > 0 Then
            MessageBox.Show(Message, StrProductName)
            txtPODSumAssured.Focus()
            Return False
        End If

        'Elite Advantage added Validation 

        If (Double.Parse(Me.txtPODAnnualPremium.Text) < intMinAnnualPremium) Then
            MessageBox.Show("Your Annual Premium Amount cannot be less than Rs. " & intMinAnnualPremium, StrProductName)
            txtPODAnnualPremium.Focus()
            Return False
        End If

        ' Age plus policy term must lie within the maturity bounds; with five pay, age 60 and term
        ' 10 give 70, which passes the limit of 75, while age 60 and term 20 give 80 and fail.
        If (Integer.Parse(txtPODTerm.Text) + Integer.Parse(Age)) < intMinAgeAtMaturity Then
            MessageBox.Show("(Age + Term) should not be less than  " + CStr(intMinAgeAtMaturity), StrProductName)
            cmbTerm.Focus()
            Return False
        End If

        If (Integer.Parse(txtPODTerm.Text) + Integer.Parse(Age)) > intMaxAgeAtMaturity Then
            MessageBox.Show("(Age + Term) should not be greater than  " + CStr(intMaxAgeAtMaturity), StrProductName)
            cmbTerm.Focus()
            Return False
        End If

        If Not SumAssuredSustability() Then  ' Sum Assured Sustaibility function 
            txtPODSumAssured.Focus()
            Return False
        End If

        If Not ValidateNewFunds15(txtFRDBalance, txtFRDFlexiBal, txtFRDGrowth, txtFRDMultiplier, txtFRDPreserver, txtFRDProtecter, txtFRDRICH, txtFRDNAVA, txtFRDNAVB, txtFRDNAVC, txtFRDRGFFund5, txtFRDRGFFund10, txtFRDMaxV, StrProductName, cmbPortfolio.SelectedIndex, txtFRDBalance2, txtFRDFlexiBal2, txtFRDGrowth2, txtFRDMultiplier2, txtFRDPreserver2, txtFRDProtecter2, txtFRDRICH2, txtFRDMaxV2) Then Return False


        If Not ValidateFivePayPremium() Then Return False

        ValidateInputData = True
        ' After a successful pass the sum assured check runs once more, refreshing dSumAssured
        ' from the box.
        SumAssuredSustability()


    End Function

    'Elite Advantage added Single pay Premium not validated if sales channel are Financial conslutanty and Agency 
    Function ValidateFivePayPremium() As Boolean
        ValidateFivePayPremium = True
        ' The comparisons use the exact texts "Single pay" and "Agency"; for any other value the
        ' function still returns the True set above.
        If CmbPPo.Text = "Single pay" Then
            Return True
        ElseIf cmbSalesChannel.Text = "Agency" Then
            Return True

        End If
    End Function

    Sub btnGenerateQPE_Click(ByVal Sender As Object, ByVal e As System.EventArgs) Handles btnGenerateQPE.Click
        Me.QPE(objFrmProduct, "QPE\QPE_ULIP.rpt")
    End Sub

    Public Sub UpdateMode()

        ' The current index is saved before the list is rebuilt, and SetPayModeIndex maps it back
        ' onto the new list.
        Dim index As Int16 = cmbPODPaymentMode.SelectedIndex 'MODE
        PopulatePayModeRP(cmbPODPaymentMode, DropDownName.PayModeRP, Me.blnShowDeleteButton)
        cmbPODPaymentMode.SelectedIndex = SetPayModeIndex(index)
        cmbPODECSCity.Enabled = True
        ' When the base product pays Monthly-ECS, this product takes the base product's ECS city
        ' and the city box is locked.
        If BaseProdPaymentMode = "Monthly-ECS" Then
            cmbPODECSCity.SelectedIndex = BaseProdECSCityIndex
            cmbPODECSCity.Enabled = False
        End If

    End Sub


    Private Sub cmbPODPaymentMode_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbPODECSCity.Validated, cmbPODPaymentMode.Validated
        ' Both the payment mode and ECS city boxes report back to the product form after
        ' validation, unless the delete button is shown.
        If Not blnShowDeleteButton Then objFrmProduct.UpdatePayMode()
    End Sub

    'Elite Advantage added Single pay 
    Function SinglePayValidity() As String
        ' Returns an empty string when sum assured is within bounds, otherwise the message of the
        ' last failed check. Each failed check also resets the box to the limit it broke.
        SinglePayValidity = ""

        ' Called first because it sets intMaxSA, which the upper check below relies on.
        SumAssuredSustability()

        If Convert.ToDouble(Me.txtPODSumAssured.Text) < intMinSA Then
            SinglePayValidity = "Sum Assured should not be less then " + intMinSA.ToString
            Me.txtPODSumAssured.Text = intMinSA
        End If

        If Convert.ToDouble(Me.txtPODSumAssured.Text) > intMaxSA Then
            SinglePayValidity = "Sum Assured should not br greater than ." + intMaxSA.ToString
            Me.txtPODSumAssured.Text = intMaxSA
        End If

    End Function

    'Elite Advantage added 
    Function SumAssuredSustability() As Boolean
        objParameterToRead = New EBIParameters

        SumAssuredSustability = True

        Dim CalSA As Double


        ' Single pay allows up to 5 times the annual premium for ages 8 to 60 and 1.25 times
        ' outside that range. Any other option uses the larger of 10 times premium and a
        ' term-based amount, with factor 0.5 below age 45 and 0.25 from 45.
        If CmbPPo.Text = "Single pay" Then
            If Age < 8 Or Age > 60 Then
                intMaxSA = Convert.ToInt64(txtPODAnnualPremium.Text) * 1.25
            Else
                intMaxSA = Convert.ToInt64(txtPODAnnualPremium.Text) * 5
            End If
        Else
            If Age >= 8 And Age < 45 Then
                intMaxSA = (System.Math.Max(Convert.ToInt64(txtPODAnnualPremium.Text) * 10, 0.5 * Convert.ToInt64(txtPODTerm.Text) * Convert.ToInt64(txtPODAnnualPremium.Text)))
            Else
                intMaxSA = (System.Math.Max(Convert.ToInt64(txtPODAnnualPremium.Text) * 10, 0.25 * Convert.ToInt64(txtPODTerm.Text) * Convert.ToInt64(txtPODAnnualPremium.Text)))
            End If
        End If


        ' A value above the maximum is reported, replaced with the maximum and makes the function
        ' return False.
        If Convert.ToDouble(Me.txtPODSumAssured.Text) > intMaxSA Then
            SumAssuredSustability = False
            MessageBox.Show("Sum Assured should not be greater than ." + intMaxSA.ToString, StrProductName)
            Me.txtPODSumAssured.Text = intMaxSA
        End If


        ' The premium paying term box is set here as a side effect: 1 for single pay, otherwise 5.
        If CmbPPo.Text = "Single pay" Then
            Me.txtPODPPT.Text = 1
            ' For single pay the minimum is always 1.25 times premium. With premium 1000000 at age
            ' 30 the allowed range is 1250000 to 5000000, while at age 65 both bounds are 1250000.
            CalSA = Convert.ToInt64(txtPODAnnualPremium.Text) * 1.25
        Else
            Me.txtPODPPT.Text = 5
            ' For options other than single pay the minimum uses the same formula as the maximum,
            ' so only one sum assured passes. With age 30, premium 500000 and term 10 it is the
            ' larger of 5000000 and 2500000, which is 5000000.
            If Age >= 8 And Age < 45 Then
                CalSA = System.Math.Max(Convert.ToInt64(txtPODAnnualPremium.Text) * 10, 0.5 * Convert.ToInt64(txtPODTerm.Text) * Convert.ToInt64(txtPODAnnualPremium.Text))
            Else
                CalSA = System.Math.Max(Convert.ToInt64(txtPODAnnualPremium.Text) * 10, 0.25 * Convert.ToInt64(txtPODTerm.Text) * Convert.ToInt64(txtPODAnnualPremium.Text))
            End If
        End If

        If Convert.ToDouble(Me.txtPODSumAssured.Text) < CalSA Then
            SumAssuredSustability = False
            MessageBox.Show("Sum Assured should not be less then " + CalSA.ToString, StrProductName)
            Me.txtPODSumAssured.Text = CalSA

        End If


        ' The final value, adjusted or not, is stored in dSumAssured for later use.
        dSumAssured = txtPODSumAssured.Text

    End Function

    Public Overrides Sub WriteApplicantData(ByRef dt As DataSet)
        ' Writes into row 0 of each table, so both tables must already hold at least one row.
        dt.Tables("Application").Rows(0).Item("applicationFormNumber") = AppNo
        dt.Tables("applicant").Rows(0).Item("ageProofDescription") = AgeProof
        dt.Tables("applicant").Rows(0).Item("ageAtEntry") = Age
        dt.Tables("applicant").Rows(0).Item("incomeProofDescription") = IncomeProof
        dt.Tables("applicant").Rows(0).Item("incomeProofCode") = FindProofCode(IncomeProof).ToString
        ' A proof counts as provided unless its description is exactly "Not Submitted"; flags are
        ' stored as the strings "true" and "false".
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
        dt.Tables("applicant").Rows(0).Item("Staff") = Staff.ToString.ToLower
        dt.Tables("applicant").Rows(0).Item("MaritalStatus") = MaritalStatus
        ' Only the first True flag in the order PAN, Form 60 and NRI declaration is written; if
        ' none is set the field keeps its earlier value.
        If IsPan = True Then
            dt.Tables("applicant").Rows(0).Item("additionalDocumentRequired") = "PAN"
        ElseIf IsForm60 = True Then
            dt.Tables("applicant").Rows(0).Item("additionalDocumentRequired") = "FORM60/61"
        ElseIf IsPanDeclarationNRI = True Then
            dt.Tables("applicant").Rows(0).Item("additionalDocumentRequired") = "LIEU_PAN"
        End If
        ' Only the applicant table's changes are accepted, which marks its rows unchanged; the
        ' Application table row is left as modified.
        dt.Tables("applicant").AcceptChanges()

    End Sub

End Class
