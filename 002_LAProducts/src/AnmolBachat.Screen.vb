' A product screen that fills the payment-option dropdowns, derives annual premium, sum assured
' and first premium from the modal premium, checks age and premium limits, and writes applicant
' and product fields into a DataSet. The Load handler fills the dropdowns, picks the
' premium-paying option and its sum-assured multiplier, works out the taxes and first premium, and
' then sets LoadComplete so that the modal-premium TextChanged handler starts recalculating.
' ValidateInputData sets iPremFrequency and the age and premium limits, so the frequency used by
' TextChanged reflects the last validation run. objFrmProduct is a late-bound form that is called
' back for its Tag, basic validation, pay-mode updates and the QPE report. WriteProductData
' overwrites row 0 of the products table when ProductID is 0 and appends a new row otherwise.
Partial Public Class AnmolBachat
    Inherits Product

    ''' <summary>
    ''' Declared As Object, so Tag, ValidateBasicInput and UpdatePayMode are resolved at run time.
    ''' It must be assigned before Load runs, because Load reads its Tag.
    ''' </summary>
    Public objFrmProduct As Object

#Region "Common Tasks"
    'On Form Load; assign values to combobox and others
    Private Sub AnmolBachat_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.cmbSalesChannel.Items.Clear()

        'Set sales channel options according to the Ids (OBTERO Employee, Agency, Brokers, CA)
        Dim blnAgency As Boolean = Not B_OBTERO_SaleChannel
        If blnAgency Then
            Me.cmbSalesChannel.Items.AddRange(New Object() {"Proprietary", "Agency", "CA and Brokers"})
        Else
            Me.cmbSalesChannel.Items.AddRange(New Object() {"OBTERO Bank", "Bluechip", "OBTERO Securities", "Brokers", "Obritia Capital"})
        End If

        'code for Deletion
        btnDelete.Visible = blnShowDeleteButton

        'Creates the EBI parameters object
        objParameterToRead = New EBIParameters
        ' Keeps txtPODModalPremium_TextChanged from recalculating premiums while Load itself
        ' writes the text boxes; it is set back to True near the end of Load.
        LoadComplete = False
        ' The payment-mode list must be filled here, before SelectedIndex = 0 is set below, or
        ' that assignment fails on an empty list.
        PopulatePayModeRP(Me.cmbPODPaymentMode, Product.DropDownName.PayModeRP, blnShowDeleteButton)

        'Set the combo-box selectedIndex values
        Me.CmbPPo.SelectedIndex = 0
        Me.cmbPODPaymentMode.SelectedIndex = 0

        populateValueOnLoad()

        'Set-default values for Sum-Assured Multiplying factor; Use this as a check
        If Me.CmbPPo.Text.ToUpper = "REGULAR PAY" Then
            Me.cmbPPT.Items.Clear()
            Me.cmbPPT.Items.AddRange(New Object() {"5", "10", "15"})
            Me.cmbPPT.Enabled = True
            Me.cmbPPT.SelectedIndex = 0
            ' Example: an annual premium of 1200 gives a sum assured of 5 × 1200 = 6000.
            saMultFactor = 5
            txtPODSumAssured.Text = 5 * Convert.ToDouble(txtPODAnnualPremium.Text)
            strProductCode = "E16"
            StrProductName = "Anmol Bachat"
            lblInfo.Text = "OBTERO Pru Anmol Bachat Five Pay (E16)"
        ElseIf Me.CmbPPo.Text.ToUpper = "SINGLE PAY" Then
            Me.cmbPPT.Items.Clear()
            Me.cmbPPT.Items.AddRange(New Object() {"Single Premium"})
            Me.cmbPPT.Enabled = True
            Me.cmbPPT.SelectedIndex = 0

            Me.cmbTerm.Items.Clear()
            Me.cmbTerm.Items.AddRange(New Object() {"5", "10"})
            Me.cmbTerm.Enabled = True
            Me.cmbTerm.SelectedIndex = 0
            strProductCode = "E15"
            StrProductName = "Anmol Bachat"
            lblInfo.Text = "OBTERO Pru Anmol Bachat Single Pay (E15)"
            saMultFactor = 2
            txtPODSumAssured.Text = 2 * Convert.ToDouble(txtPODAnnualPremium.Text)
        End If

        ' This overwrites the sum assured set in either branch, using Int32.Parse, so the annual
        ' premium text must be a whole number. Example for single pay: 3000 × 2 = 6000.
        txtPODSumAssured.Text = Int32.Parse(txtPODAnnualPremium.Text) * saMultFactor

        'set the Service and Education cess
        If NoServiceTax = True Then
            ' When NoServiceTax is set, both taxes are zero and the first premium equals the bare
            ' modal premium.
            dServiceTax = 0 : dEduCess = 0
        Else
            dServiceTax = GetServiceTax_Trad(Convert.ToInt64(txtPODModalPremium.Text))
            dEduCess = GetEducationCess_Trad(Convert.ToInt64(txtPODModalPremium.Text))
        End If

        ' Yearly, Half-Yearly, or any mode whose text contains CREDIT or CC collects one modal
        ' premium plus taxes up front. Every other mode collects two. Example: modal 500 with
        ' taxes 20 and 1 gives 521 for yearly and 1042 for a monthly mode.
        If Me.cmbPODPaymentMode.Text.ToUpper = "YEARLY" Or Me.cmbPODPaymentMode.Text.ToUpper = "HALF-YEARLY" Or Me.cmbPODPaymentMode.Text.ToUpper.Contains("CREDIT") Or Me.cmbPODPaymentMode.Text.ToUpper.Contains("CC") Then
            dTotalFirstPremWOXRT = Convert.ToInt64(txtPODModalPremium.Text) + dServiceTax + dEduCess
        Else
            dTotalFirstPremWOXRT = (Convert.ToInt64(txtPODModalPremium.Text) + dServiceTax + dEduCess) * 2
        End If

        ' Math.Round with no mode argument rounds half to even, so 1042.5 shows as 1042.
        ' dTotalFirstPremWOXRT itself keeps the unrounded value here.
        Me.txtPODTotalFirstpremium.Text = System.Math.Round(dTotalFirstPremWOXRT)
        ' Read after the sum-assured overwrite above, so dSumAssured matches the text box.
        dSumAssured = Me.txtPODSumAssured.Text

        ' Proof Dropdowns
        PopulatePayModeRP(Me.cmbLAPayModeFPD, Product.DropDownName.PayModeFPD, True)
        PopulatePayModeRP(Me.cmbPODECSCity, Product.DropDownName.ECS, True)

        PopulatePayModeRP(cmbLAIncomeProof, Product.DropDownName.IncomeProof, True)
        PopulatePayModeRP(cmbLAAddressProof, Product.DropDownName.AddressProof, True)
        PopulatePayModeRP(cmbLAIdentityProof, Product.DropDownName.IdentityProof, True)
        Me.cmbSalesChannel.SelectedIndex = 0
        If blnSetData = True Then UpdateLASection()
        LoadComplete = True

        ' If in Edit Mode, Load All Values
        If (objFrmProduct.Tag.ToString = "Edit") Then LoadDataonProduct(strApplicationNumber_ForLoad)
    End Sub

    'On Form dispose - release the resources
    Private Sub PinnacleII_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Disposed
        objParameterToRead = Nothing
    End Sub

    ' On selection-Change of PODECS; Monitor the changes
    Private Sub cmbPODECSCity_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbPODECSCity.SelectedIndexChanged
        ' The ECS city is recorded only on the base product screen (delete button hidden) in
        ' Monthly-ECS mode; UpdateMode later copies this index back.
        If blnShowDeleteButton = False And cmbPODPaymentMode.Text = "Monthly-ECS" Then BaseProdECSCityIndex = cmbPODECSCity.SelectedIndex
    End Sub

    'Defaults a blank modal premium and records the base product's payment mode
    Private Sub cmbPODPaymentMode_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' A blank modal premium is replaced by 0 so that the Convert.ToInt64 calls in the
        ' TextChanged handler get a number. Writing the text fires TextChanged.
        If String.Equals(txtPODModalPremium.Text, String.Empty) = True Then
            txtPODModalPremium.Text = 0
        End If
        ' Only the base product records its mode; UpdateMode reads BaseProdPaymentMode to decide
        ' whether to lock the ECS city.
        If blnShowDeleteButton = False Then BaseProdPaymentMode = cmbPODPaymentMode.Text
    End Sub

    Private Sub UpDatePremiumAmount()

    End Sub
#End Region

#Region "Validation"
    'Update premium values as and when modal-value is updated
    Private Sub txtPODModalPremium_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtPODModalPremium.TextChanged

        ' iPremFrequency here is whatever ValidateInputData last set. Before any validation it is
        ' the inherited field's value.
        If LoadComplete = True Then
            If Me.CmbPPo.Text.ToUpper = "REGULAR PAY" Then
                If Me.cmbPPT.Text.ToUpper = "5" Then
                    ' Example: modal 250 with monthly frequency 12 gives an annual premium of 3000
                    ' and a sum assured of 15000.
                    txtPODAnnualPremium.Text = Convert.ToString(Double.Parse(txtPODModalPremium.Text) * iPremFrequency)
                    txtPODSumAssured.Text = 5 * Convert.ToDouble(txtPODAnnualPremium.Text)
                ElseIf Me.cmbPPT.Text.ToUpper = "10" Then
                    ' Age decides the multiplier for a 10-year term. Annual 3000 at age 44 gives
                    ' 30000; at age 45 it gives 21000.
                    If Age < 45 Then
                        txtPODAnnualPremium.Text = Convert.ToString(Double.Parse(txtPODModalPremium.Text) * iPremFrequency)
                        txtPODSumAssured.Text = 10 * Convert.ToDouble(txtPODAnnualPremium.Text)
                    Else
                        txtPODAnnualPremium.Text = Convert.ToString(Double.Parse(txtPODModalPremium.Text) * iPremFrequency)
                        txtPODSumAssured.Text = 7 * Convert.ToDouble(txtPODAnnualPremium.Text)
                    End If
                ElseIf Me.cmbPPT.Text.ToUpper = "15" Then
                    ' A 15-year term uses the same age-45 split as 10 years: a multiplier of 10
                    ' below 45 and 7 otherwise.
                    If Age < 45 Then
                        txtPODAnnualPremium.Text = Convert.ToString(Double.Parse(txtPODModalPremium.Text) * iPremFrequency)
                        txtPODSumAssured.Text = 10 * Convert.ToDouble(txtPODAnnualPremium.Text)
                    Else
                        txtPODAnnualPremium.Text = Convert.ToString(Double.Parse(txtPODModalPremium.Text) * iPremFrequency)
                        txtPODSumAssured.Text = 7 * Convert.ToDouble(txtPODAnnualPremium.Text)
                    End If
                End If

            ElseIf Me.CmbPPo.Text.ToUpper = "SINGLE PAY" Then
                ' Single pay always uses a multiplier of 2, whatever term is selected.
                txtPODAnnualPremium.Text = Convert.ToString(Double.Parse(txtPODModalPremium.Text) * iPremFrequency)
                txtPODSumAssured.Text = 2 * Convert.ToDouble(txtPODAnnualPremium.Text)
            End If
        End If

        'set the Service and Education cess
        If NoServiceTax = True Then
            dServiceTax = 0 : dEduCess = 0
        Else
            ' The taxes are recalculated on every text change, even before LoadComplete.
            ' Convert.ToInt64 throws if the text is blank or not a whole number.
            dServiceTax = GetServiceTax_Trad(Convert.ToInt64(txtPODModalPremium.Text))
            dEduCess = GetEducationCess_Trad(Convert.ToInt64(txtPODModalPremium.Text))
        End If

        ' Same mode rule as in Load: one modal premium plus taxes for yearly, half-yearly and card
        ' modes, two for the rest.
        If Me.cmbPODPaymentMode.Text.ToUpper = "YEARLY" Or Me.cmbPODPaymentMode.Text.ToUpper = "HALF-YEARLY" Or Me.cmbPODPaymentMode.Text.ToUpper.Contains("CREDIT") Or Me.cmbPODPaymentMode.Text.ToUpper.Contains("CC") Then
            txtPODTotalFirstpremium.Text = System.Math.Round(Convert.ToInt64(txtPODModalPremium.Text) + dServiceTax + dEduCess)
        Else
            txtPODTotalFirstpremium.Text = System.Math.Round((Convert.ToInt64(txtPODModalPremium.Text) + dServiceTax + dEduCess) * 2)
        End If

        ' Read back from the rounded text, so after an edit dTotalFirstPremWOXRT holds the rounded
        ' total, unlike the unrounded value stored in Load.
        dTotalFirstPremWOXRT = Me.txtPODTotalFirstpremium.Text

    End Sub

    'Handle The key Values
    Private Sub txtPODModalPremium_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtPODModalPremium.KeyPress
        ' The key is passed as its character code, and onlynumber's result becomes Handled; True
        ' discards the keystroke.
        Dim KeyAscii As Integer = Asc(e.KeyChar)
        e.Handled = onlynumber(KeyAscii)
    End Sub
    Private Sub txtPODAnnualPremium_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtPODAnnualPremium.TextChanged
        ' Keeps the sum assured from being left blank when the annual premium changes.
        If String.Equals(txtPODSumAssured.Text, String.Empty) = True Then
            txtPODSumAssured.Text = "0"
        End If
    End Sub

    'Handle the blank values
    Private Sub txtPODModalPremium_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtPODModalPremium.Validated
        ' The Boolean result is discarded; the user sees only the message boxes and any clamped
        ' value.
        ValidateInputData()
    End Sub

    'Validate Data
    Public Overrides Function ValidateInputData() As Boolean
        ' Leaves with the default False and shows no message when no premium is entered or the age
        ' is still 0.
        If (txtPODModalPremium.Text = "" Or Age = 0) Then
            Exit Function
        End If


        ' Exact text matches: Yearly gives 1 and Half-Yearly gives 2. Every other mode, including
        ' the card modes that collect one premium up front, gives 12.
        If cmbPODPaymentMode.Text = "Yearly" Then
            iPremFrequency = 1
        ElseIf cmbPODPaymentMode.Text = "Half-Yearly" Then
            iPremFrequency = 2
        Else
            iPremFrequency = 12
        End If

        If Me.CmbPPo.Text.ToUpper = "REGULAR PAY" Then
            If Me.cmbPPT.Text.ToUpper = "5" Then
                intMaxAge = 52
                intMinAge = 18
                minAnnualPremium = 1200
                maxAnnualPremium = 6000
            ElseIf Me.cmbPPT.Text.ToUpper = "10" Then
                minAnnualPremium = 1200
                If Age < 45 Then
                    maxAnnualPremium = 3000
                Else
                    maxAnnualPremium = 4285
                End If
                intMaxAge = 55
                intMinAge = 18
            ElseIf Me.cmbPPT.Text.ToUpper = "15" Then
                ' No minimum is set in this branch, so minAnnualPremium keeps whatever value it
                ' held before.
                If Age < 45 Then
                    maxAnnualPremium = 3000
                Else
                    maxAnnualPremium = 4285
                End If
                intMaxAge = 55
                intMinAge = 18
            End If
        ElseIf Me.CmbPPo.Text.ToUpper = "SINGLE PAY" Then
            intMaxAge = 50
            intMinAge = 18
            minAnnualPremium = 2500
            maxAnnualPremium = 15000
        End If

        ' VB's / operator returns a Double. Example for 5-year regular pay, monthly: 1200 / 12 =
        ' 100 minimum and 6000 / 12 = 500 maximum.
        minModalPremium = minAnnualPremium / iPremFrequency
        maxModalPremium = maxAnnualPremium / iPremFrequency
        If txtPODModalPremium.Text = "" Then
            txtPODModalPremium.Text = minModalPremium
        End If

        ' A True result from the product form's ValidateBasicInput ends validation with False
        ' before this screen's own checks run.
        If objFrmProduct.ValidateBasicInput Then
            Return False
        End If

        ' Age is checked against the limits chosen above for the current pay option and term.
        If (Age < intMinAge) Then
            MessageBox.Show("Minimum Age at entry is " & intMinAge.ToString() & " yrs for " & Me.CmbPPo.Text, Me.StrProductName)
            Return False
        End If

        If (Age > intMaxAge) Then
            MessageBox.Show("Max allowed age is " & intMaxAge.ToString() & " yrs for " & Me.CmbPPo.Text, Me.StrProductName)
            Return False
        End If

        If cmbPODPaymentMode.SelectedIndex = -1 Then
            MessageBox.Show("Please select Mode of Payment", Me.StrProductName)
            cmbPODPaymentMode.Focus()
            Return False
        End If

        ' A blank or "Select" ECS city fails validation only while the ECS combo is visible.
        If (Me.cmbPODECSCity.Text = "" Or Me.cmbPODECSCity.Text = "Select") And Me.cmbPODECSCity.Visible = True Then
            MessageBox.Show("Please Select the ECS City", Me.StrProductName)
            Me.cmbPODECSCity.Focus()
            Return False
        End If

        ' Double.Parse throws on text that is not numeric.
        If Double.Parse(Me.txtPODModalPremium.Text) = 0 Then
            MessageBox.Show("Modal Premium cannot be zero", Me.StrProductName)
            Me.txtPODModalPremium.Focus()
            Return False
        End If

        ' An out-of-range premium is replaced by the nearest limit, which fires TextChanged and
        ' recalculates. Example: monthly 80 against a minimum of 100 becomes 100, and False is
        ' still returned.
        If Double.Parse(Me.txtPODModalPremium.Text) < minModalPremium Then
            MessageBox.Show("Modal Premium cannot be less than " & minModalPremium, Me.StrProductName)
            Me.txtPODModalPremium.Text = minModalPremium
            Me.txtPODModalPremium.Focus()
            Return False
        ElseIf Double.Parse(Me.txtPODModalPremium.Text) > maxModalPremium Then
            MessageBox.Show("Modal Premium cannot be more than " & maxModalPremium, Me.StrProductName)
            Me.txtPODModalPremium.Text = maxModalPremium
            Me.txtPODModalPremium.Focus()
            Return False
        End If
        Return True
    End Function


#End Region

#Region "Other functions"

    'Event Handler on btnQPE; generates the QPE report
    Sub btnGenerateQPE_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGenerateQPE.Click
        ' Builds the QPE report from the product form using the traditional-plan report file.
        QPE(objFrmProduct, "QPE\QPE_TRAD.rpt")
    End Sub

    ''' <summary>
    ''' Rebuilds the payment-mode list and restores the selection through SetPayModeIndex. When the
    ''' base product is Monthly-ECS, this screen is forced onto the same ECS city, which is then
    ''' locked.
    ''' </summary>
    Sub UpdateMode()
        Dim SelIndex As Short
        ' The index is captured before repopulating, because refilling the list can lose the
        ' selection.
        SelIndex = cmbPODPaymentMode.SelectedIndex
        PopulatePayModeRP(cmbPODPaymentMode, Product.DropDownName.PayModeRP, blnShowDeleteButton)
        cmbPODPaymentMode.SelectedIndex = SetPayModeIndex(SelIndex)
        cmbPODECSCity.Enabled = True
        If BaseProdPaymentMode = "Monthly-ECS" Then
            Me.cmbPODECSCity.SelectedIndex = BaseProdECSCityIndex
            Me.cmbPODECSCity.Enabled = False
        End If
    End Sub

    ' On validation, let the product form update the mode of payment
    Private Sub cmbPODPaymentMode_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbPODECSCity.Validated
        ' Despite its name, this handler is wired to the ECS city combo's Validated event. Only
        ' the base product screen asks the product form to update the pay mode.
        If blnShowDeleteButton = False Then
            objFrmProduct.UpdatePayMode()
        End If
    End Sub


    ''' <summary>
    ''' Returns an empty string when the sum assured is within intMinSA to intMaxSA. Otherwise it
    ''' clamps the text and returns a message. Example: 40000 against a minimum of 50000 sets the
    ''' text to 50000, and the maximum check then compares 50000.
    ''' </summary>
    Function SinglePayValidity() As String
        Dim blnReturnValue As String = ""

        If (Convert.ToDouble(Me.txtPODSumAssured.Text) < intMinSA) Then
            blnReturnValue = "Sum Assured should not be less then " & intMinSA.ToString()
            Me.txtPODSumAssured.Text = intMinSA
        End If
        If (Convert.ToDouble(Me.txtPODSumAssured.Text) > intMaxSA) Then
            blnReturnValue = "Sum Assured should not br greater than ." & intMaxSA.ToString()
            Me.txtPODSumAssured.Text = intMaxSA
        End If

        Return blnReturnValue
    End Function

#End Region

#Region "XML Functions"

    'Function to write the LA information to the XML Data-set
    Public Overrides Sub WriteApplicantData(ByRef dt As DataSet)
        ' Writes into the existing first row of the Application and applicant tables, so those
        ' rows must already be present.
        dt.Tables("Application").Rows(0)("applicationFormNumber") = AppNo
        dt.Tables("applicant").Rows(0).Item("ageProofDescription") = AgeProof
        dt.Tables("applicant").Rows(0).Item("ageAtEntry") = Age
        dt.Tables("applicant").Rows(0).Item("incomeProofDescription") = IncomeProof
        dt.Tables("applicant").Rows(0).Item("incomeProofCode") = FindProofCode(IncomeProof).ToString
        ' Any proof text other than "Not Submitted" is written as "true".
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
        ' AcceptChanges marks the written applicant values as unchanged rows.
        dt.Tables("applicant").AcceptChanges()
    End Sub
    'Function to write the Product information to the XML Data-set; ProductID 0 fills the first row, others add a new row.
    Public Overrides Sub WriteProductData(ByRef dt As DataSet, ByVal ProductID As Integer, Optional ByVal ComboSeqNo As Integer = 1)
        ' ProductID 0 overwrites the first products row in place; any other ID appends a new row
        ' carrying that ID.
        If ProductID = 0 Then
            dt.Tables("products").Rows(0).Item("productCode") = strProductCode
            dt.Tables("products").Rows(0).Item("productName") = StrProductName
            dt.Tables("products").Rows(0).Item("productSubName") = ""
            dt.Tables("products").Rows(0).Item("basePlanSumAssured") = txtPODSumAssured.Text
            dt.Tables("products").Rows(0).Item("basePremium") = txtPODModalPremium.Text
            ' Both premium totals, with and without XRT, are written as the bare modal premium.
            dt.Tables("products").Rows(0).Item("totalPremiumWOXRT") = txtPODModalPremium.Text
            dt.Tables("products").Rows(0).Item("totalPremiumXRT") = txtPODModalPremium.Text
            dt.Tables("products").Rows(0).Item("modeOfPayment") = cmbPODPaymentMode.Text
            dt.Tables("products").Rows(0).Item("modeOfPaymentFPD") = PayModeFPD
            dt.Tables("products").Rows(0).Item("totalFirstPremiumWOXRT") = txtPODTotalFirstpremium.Text
            dt.Tables("products").Rows(0).Item("totalFirstPremiumXRT") = txtPODTotalFirstpremium.Text
            dt.Tables("products").Rows(0).Item("collectedProductFPD") = TotalFPD
            dt.Tables("products").Rows(0).Item("singlePremium") = ""
            dt.Tables("products").Rows(0).Item("comboSeqNo") = ComboSeqNo
            dt.Tables("products").Rows(0).Item("productTerm") = cmbTerm.Text
            ' Maturity age is the entry age plus the selected term; for example, 30 + 10 = 40.
            ' Integer.Parse throws if the term text is not a number.
            dt.Tables("products").Rows(0).Item("productMaturityAge") = Age + Integer.Parse(cmbTerm.Text)
            dt.Tables("products").Rows(0).Item("productVestingAge") = ""
            dt.Tables("products").Rows(0).Item("modalPremium") = txtPODModalPremium.Text
            ' Both IIf branches give the modal premium, so AgeProofType does not change the value
            ' written.
            dt.Tables("products").Rows(0).Item("productFPD") = IIf(AgeProofType(AgeProof) = True, txtPODModalPremium.Text, txtPODModalPremium.Text)
        Else
            Dim dr As DataRow = dt.Tables("products").NewRow
            ' Application_Id 0 and products_Id = ProductID identify the appended row.
            dr("Application_Id") = 0
            dr("products_Id") = ProductID
            dr("productCode") = strProductCode
            dr("productName") = StrProductName
            dr("productSubName") = ""
            dr("basePlanSumAssured") = txtPODSumAssured.Text
            dr("basePremium") = txtPODModalPremium.Text
            dr("totalPremiumWOXRT") = txtPODModalPremium.Text
            dr("totalPremiumXRT") = txtPODModalPremium.Text
            dr("modeOfPayment") = cmbPODPaymentMode.Text
            dr("modeOfPaymentFPD") = PayModeFPD
            dr("totalFirstPremiumWOXRT") = txtPODTotalFirstpremium.Text
            dr("totalFirstPremiumXRT") = txtPODTotalFirstpremium.Text
            dr("collectedProductFPD") = TotalFPD
            dr("singlePremium") = ""
            dr("comboSeqNo") = ComboSeqNo
            dr("productTerm") = cmbTerm.Text
            dr("productMaturityAge") = Age + Integer.Parse(cmbTerm.Text)
            dr("productVestingAge") = ""
            dr("modalPremium") = txtPODModalPremium.Text
            dr("productFPD") = IIf(AgeProofType(AgeProof) = True, txtPODModalPremium.Text, txtPODModalPremium.Text)
            dt.Tables("products").Rows.Add(dr)
        End If
        ' Marks the updated or appended products rows as accepted.
        dt.Tables("products").AcceptChanges()
    End Sub

    Public Overrides Sub InsertProdToCombo()
    End Sub
#End Region

End Class
