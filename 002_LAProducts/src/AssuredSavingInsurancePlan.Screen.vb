' Drives the data-entry screen for one savings insurance product. The screen turns a typed modal
' premium into an annual premium, a sum assured and a first-premium total with taxes, and checks
' age, term and premium limits. It writes the applicant and product values into the application
' DataSet. On load, the premium-paying term picks the allowed policy terms, and lists and labels
' are filled before LoadComplete is set. Modal-premium events, ValidateInputData and UpdateMode
' share the inherited fields iPremFrequency, saMultFactor and the limit values, so
' ValidateInputData must run before the frequency-based figures can be trusted.
Imports System.Data.SqlClient
Imports CrystalDecisions.Shared
Imports CrystalDecisions.CrystalReports.Engine
Partial Public Class AssuredSavingInsurancePlan
    Inherits Product

    Private Sub AssuredSavingInsurancePlan_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' The channel list is rebuilt from empty on every load, and B_OBTERO_SaleChannel picks
        ' which of two fixed channel sets is offered.
        cmbSalesChannel.Items.Clear()
        If Not B_OBTERO_SaleChannel Then
            cmbSalesChannel.Items.AddRange(New Object() {"Proprietary", "Agency", "CA and Brokers"})
        Else
            cmbSalesChannel.Items.AddRange(New Object() {"OBTERO Bank", "Bluechip", "OBTERO Securities", "Brokers", "Bajaj Capital"})
        End If

        btnDelete.Visible = blnShowDeleteButton
        objParameterToRead = New EBIParameters
        ' LoadComplete stays False while the controls below are filled and becomes True only at
        ' the end of the load.
        LoadComplete = False

        cmbPODPaymentMode.SelectedIndex = 0
        cmbPPT.SelectedIndex = 0

        ' These are the load defaults, which match the 7-year paying term with a 10-year policy.
        ' ValidateInputData resets them from the current term choice.
        intMinAgeAtMaturity = 18
        intMaxAgeAtMaturity = 72

        intMaxAge = 60
        intMinAge = 8

        minAnnualPremium = 18000
        populateValueOnLoad()
        ' A 7-year paying term allows a 10- or 12-year policy term, while a 10-year paying term
        ' allows only 12, so the term box is locked. Both set the sum assured to 10 times the
        ' annual premium, for example 18000 × 10 = 180000.
        If cmbPPT.Text.ToUpper = "7" Then
            cmbTerm.Items.Clear()
            cmbTerm.Items.AddRange(New Object() {"10", "12"})
            cmbTerm.Enabled = True
            cmbTerm.SelectedIndex = 0
            strProductCode = "E18"
            StrProductName = "Assured Saving Insurance Plan"
            lblInfo.Text = "OBTERO Talnerix Assured Saving Insurance Plan(E18)"
            txtPODSumAssured.Text = 10 * Convert.ToDouble(txtPODAnnualPremium.Text)
            saMultFactor = 10
        ElseIf cmbPPT.Text.ToUpper = "10" Then
            cmbTerm.Items.Clear()
            cmbTerm.Items.AddRange(New Object() {"12"})
            cmbTerm.Enabled = False
            cmbTerm.SelectedIndex = 0
            strProductCode = "E18"
            StrProductName = "Assured Saving Insurance Plan"
            lblInfo.Text = "OBTERO Talnerix Assured Saving Insurance Plan(E18)"
            txtPODSumAssured.Text = 10 * Convert.ToDouble(txtPODAnnualPremium.Text)
            saMultFactor = 10
        End If

        ' When NoServiceTax is set, both charges are zero, so the first premium is the bare modal
        ' premium.
        If NoServiceTax = True Then
            dServiceTax = 0
            dEduCess = 0

        Else
            dServiceTax = Math.Round(GetServiceTax_Trad(Convert.ToInt64(txtPODModalPremium.Text)))
            dEduCess = Math.Round(GetEducationCess_Trad(Convert.ToInt64(txtPODModalPremium.Text)))

        End If

        ' Yearly, half-yearly and card-style modes (text containing CREDIT or CC) collect one
        ' modal premium up front, and every other mode collects two. For example, a 1500 monthly
        ' premium with no tax gives 3000.
        If cmbPODPaymentMode.Text.ToUpper = "YEARLY" Or cmbPODPaymentMode.Text.ToUpper = "HALF-YEARLY" Or cmbPODPaymentMode.Text.ToUpper.Contains("CREDIT") Or cmbPODPaymentMode.Text.ToUpper.Contains("CC") Then
            dTotalFirstPremWOXRT = Convert.ToInt64(txtPODModalPremium.Text) + dServiceTax + dEduCess
        Else
            dTotalFirstPremWOXRT = (Convert.ToInt64(txtPODModalPremium.Text) + dServiceTax + dEduCess) * 2

        End If

        txtPODTotalFirstpremium.Text = Math.Round(dTotalFirstPremWOXRT)

        dSumAssured = txtPODSumAssured.Text

        ' The payment-mode list is filled only after the premium figures above are worked out from
        ' its default selection. Index 0 is then selected again, because refilling the list can
        ' change the selection.
        PopulatePayModeRP(cmbPODPaymentMode, DropDownName.PayModeRP, blnShowDeleteButton)
        PopulatePayModeRP(cmbLAPayModeFPD, DropDownName.PayModeFPD, True)

        PopulatePayModeRP(cmbPODECSCity, DropDownName.ECS, True)

        PopulatePayModeRP(cmbLAIncomeProof, DropDownName.IncomeProof, True)
        PopulatePayModeRP(cmbLAAddressProof, DropDownName.AddressProof, True)
        PopulatePayModeRP(cmbLAIdentityProof, DropDownName.IdentityProof, True)

        cmbSalesChannel.SelectedIndex = 0
        cmbPODPaymentMode.SelectedIndex = 0

        ' The life-assured section is refreshed only when blnSetData asks for it. In edit mode,
        ' saved data is then loaded over the defaults, after LoadComplete is set.
        If blnSetData Then UpdateLASection()

        LoadComplete = True

        If objFrmProduct.Tag.ToString = "Edit" Then
            LoadDataonProduct(strApplicationNumber_ForLoad)
        End If

    End Sub

    Private Sub PinnacleII_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Disposed
        ' Drops the form's reference to the parameter object when the control is disposed.
        objParameterToRead = Nothing
    End Sub

    Private Sub cmbPODECSCity_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbPODECSCity.SelectedIndexChanged
        ' When the delete button is hidden and the mode is Monthly-ECS, the chosen city index is
        ' stored in BaseProdECSCityIndex so UpdateMode can copy it later.
        If blnShowDeleteButton = False And cmbPODPaymentMode.Text = "Monthly-ECS" Then BaseProdECSCityIndex = cmbPODECSCity.SelectedIndex

    End Sub

    Private Sub cmbPODPaymentMode_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' An empty modal premium is set to 0 so later numeric parsing of the box does not fail.
        ' The chosen mode is recorded as BaseProdPaymentMode under the same hidden-button
        ' condition as the city.
        If String.Equals(txtPODModalPremium.Text, String.Empty) Then
            txtPODModalPremium.Text = 0
        End If
        If blnShowDeleteButton = False Then BaseProdPaymentMode = cmbPODPaymentMode.Text
    End Sub

    Private Sub UpDatePremiumAmount()

    End Sub

    ''' <summary>
    ''' Recomputes the whole premium chain on each keystroke: annual = modal × iPremFrequency, sum
    ''' assured = 10 × annual, then taxes and the first-premium total. Double.Parse throws if the
    ''' box is empty when this runs.
    ''' </summary>
    Private Sub txtPODModalPremium_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtPODModalPremium.TextChanged
        'save annual premium 
        txtPODAnnualPremium.Text = System.Convert.ToString(Double.Parse(txtPODModalPremium.Text) * iPremFrequency)
        ' save sum assured
        txtPODSumAssured.Text = 10 * Convert.ToDouble(txtPODAnnualPremium.Text)


        If NoServiceTax = True Then
            dServiceTax = 0
            dEduCess = 0
        Else
            dServiceTax = Math.Round(GetServiceTax_Trad(Convert.ToInt64(txtPODModalPremium.Text)))
            dEduCess = Math.Round(GetEducationCess_Trad(Convert.ToInt64(txtPODModalPremium.Text)))
        End If

        ' Uses the same one-versus-two-instalment rule as the load code. The result is rounded and
        ' stored back into dTotalFirstPremWOXRT.
        If cmbPODPaymentMode.Text.ToUpper = "YEARLY" Or cmbPODPaymentMode.Text.ToUpper = "HALF-YEARLY" Or cmbPODPaymentMode.Text.ToUpper.Contains("CREDIT") Or cmbPODPaymentMode.Text.ToUpper.Contains("CC") Then
            txtPODTotalFirstpremium.Text = Math.Round(Convert.ToInt64(txtPODModalPremium.Text) + dServiceTax + dEduCess)
        Else
            txtPODTotalFirstpremium.Text = Math.Round((Convert.ToInt64(txtPODModalPremium.Text) + dServiceTax + dEduCess) * 2)
        End If

        dTotalFirstPremWOXRT = txtPODTotalFirstpremium.Text


    End Sub

    Private Sub txtPODModalPremium_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtPODModalPremium.KeyPress
        Dim KeyAscii As Integer = Asc(e.KeyChar)
        ' The key is dropped whenever onlynumber returns True for its character code.
        e.Handled = onlynumber(KeyAscii)
    End Sub

    Private Sub txtPODAnnualPremium_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtPODAnnualPremium.TextChanged
        If String.Equals(txtPODSumAssured.Text, String.Empty) Then

            ' Puts 0 in an empty sum-assured box whenever the annual premium changes.
            txtPODSumAssured.Text = 0
        End If
    End Sub

    Private Sub txtPODModalPremium_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtPODModalPremium.Validated
        ' Runs validation first so iPremFrequency matches the current mode, then recomputes annual
        ' premium and sum assured with saMultFactor. Integer.Parse needs the annual text to be a
        ' whole number.
        ValidateInputData()
        txtPODAnnualPremium.Text = System.Convert.ToString(Double.Parse(txtPODModalPremium.Text) * iPremFrequency)
        txtPODSumAssured.Text = System.Convert.ToString(Integer.Parse(txtPODAnnualPremium.Text) * saMultFactor)
    End Sub

    Public Overrides Function ValidateInputData() As Boolean

        ' Exit Function returns the Boolean default, False, so an empty premium or zero age fails
        ' without any message.
        If txtPODModalPremium.Text = "" Or Age = 0 Then
            Exit Function
        End If

        ' Only the exact texts "Yearly" and "Half-Yearly" give 1 and 2 payments a year. Every
        ' other mode text counts as 12.
        If cmbPODPaymentMode.Text = "Yearly" Then
            iPremFrequency = 1
        ElseIf cmbPODPaymentMode.Text = "Half-Yearly" Then
            iPremFrequency = 2
        Else
            iPremFrequency = 12
        End If
        intMinAgeAtMaturity = 18
        intMaxAgeAtMaturity = 72
        ' Entry-age and minimum-premium limits depend on paying term and policy term. 7-year
        ' paying with a 10-year term allows ages 8 to 60, and 7-year paying with a 12-year term
        ' allows 6 to 60, both at 18000 a year. 10-year paying allows 6 to 60 at 12000 a year.
        If cmbPPT.Text.ToUpper = "7" Then
            If cmbTerm.Text.ToUpper.Contains("10") Then
                intMaxAge = 60
                intMinAge = 8
                minAnnualPremium = 18000
            Else
                intMaxAge = 60
                intMinAge = 6
                minAnnualPremium = 18000
            End If

        ElseIf cmbPPT.Text.ToUpper = "10" Then
            intMaxAge = 60
            intMinAge = 6
            minAnnualPremium = 12000
        End If


        ' The annual limits are spread over instalments. For example, 12000 paid monthly gives a
        ' minimum modal premium of 1000, and 18000 paid yearly gives 18000.
        minModalPremium = minAnnualPremium / iPremFrequency
        maxModalPremium = maxAnnualPremium / iPremFrequency

        If txtPODModalPremium.Text = "" Then
            txtPODModalPremium.Text = minModalPremium
        End If
        ' When ValidateBasicInput on the owning form returns True, validation stops here with
        ' False.
        If objFrmProduct.ValidateBasicInput Then
            Return False

        End If

        ' Checks run in a fixed order, and the first failure shows a message and returns False, so
        ' later checks are skipped.
        If Age < intMinAge Then
            MessageBox.Show("Minimum Age at entry is " & intMinAge.ToString & " yrs for " & CmbPPo.Text, StrProductName)
            Return False
        End If
        If Age > intMaxAge Then
            MessageBox.Show("Max allowed age is " & intMaxAge.ToString & " yrs for " & CmbPPo.Text, StrProductName)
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
        If Double.Parse(txtPODModalPremium.Text) = 0 Then
            MessageBox.Show("Modal Premium cannot be zero", StrProductName)
            txtPODModalPremium.Focus()
            Return False
        End If
        ' A premium below the minimum is replaced with the minimum before focus returns, so the
        ' user sees the smallest allowed value.
        If Double.Parse(txtPODModalPremium.Text) < minModalPremium Then
            MessageBox.Show("Modal Premium cannot be less than " & minModalPremium, StrProductName)
            txtPODModalPremium.Text = minModalPremium


            txtPODModalPremium.Focus()
            Return False
        End If
        ' Age plus term must fall between 18 and 72. For example, age 6 with a 10-year term gives
        ' 16 and fails, while age 60 with a 12-year term gives exactly 72 and passes. The
        ' lower-bound failure leaves through Exit Function and so returns False.
        If (Integer.Parse(cmbTerm.Text) + Integer.Parse(Age)) < intMinAgeAtMaturity Then
            MessageBox.Show("(Age + Term) should not be less than  " & intMinAgeAtMaturity, StrProductName)
            cmbTerm.Focus()
            Exit Function
        End If
        If (Integer.Parse(cmbTerm.Text) + Integer.Parse(Age)) > intMaxAgeAtMaturity Then
            MessageBox.Show("(Age + Term) should not be greater than  " & intMaxAgeAtMaturity, StrProductName)
            cmbTerm.Focus()
            Return False
        End If
        Return True
    End Function

    Public Sub btnGenerateQPE_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGenerateQPE.Click
        ' Produces the quote report from the shared QPE routine using the traditional-plan report
        ' file.
        QPE(objFrmProduct, "QPE\QPE_TRAD.rpt")
    End Sub

    Public Sub UpdateMode()
        ' The current index is saved before the list is refilled and then mapped back through
        ' SetPayModeIndex, so the user's choice survives the refill.
        Dim sIndex As Short = cmbPODPaymentMode.SelectedIndex
        PopulatePayModeRP(cmbPODPaymentMode, DropDownName.PayModeRP, blnShowDeleteButton)
        cmbPODPaymentMode.SelectedIndex = SetPayModeIndex(sIndex)


        ' The city box is unlocked by default. When the base product pays by Monthly-ECS, it is
        ' forced to the base product's city and locked so both products use the same city.
        cmbPODECSCity.Enabled = True
        If BaseProdPaymentMode = "Monthly-ECS" Then
            cmbPODECSCity.SelectedIndex = BaseProdECSCityIndex
            cmbPODECSCity.Enabled = False
        End If

    End Sub
    ''' <summary>
    ''' Although named for the payment-mode box, this handler runs when the ECS city box is
    ''' validated. It asks the owning form to update pay modes only when the delete button is
    ''' hidden.
    ''' </summary>
    Private Sub cmbPODPaymentMode_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbPODECSCity.Validated
        If blnShowDeleteButton = False Then
            objFrmProduct.UpdatePayMode()
        End If
    End Sub
    ''' <summary>
    ''' Clamps the sum-assured box into the range intMinSA to intMaxSA. It returns an empty string
    ''' when the value is in range, and otherwise returns the message for the bound that was
    ''' breached.
    ''' </summary>
    Public Function SinglePayValidity() As String

        SinglePayValidity = ""

        If Convert.ToDouble(txtPODSumAssured.Text) < intMinSA Then
            SinglePayValidity = "Sum Assured should not be less then " & intMinSA.ToString
            txtPODSumAssured.Text = intMinSA

        End If
        If Convert.ToDouble(txtPODSumAssured.Text) > intMaxSA Then
            SinglePayValidity = "Sum Assured should not br greater than ." & intMaxSA.ToString

            txtPODSumAssured.Text = intMaxSA

        End If


    End Function
    Public Overrides Sub WriteApplicantData(ByRef dt As System.Data.DataSet)

        ' Writes into row 0 of the Application and applicant tables, so those rows must already
        ' exist in the DataSet.
        dt.Tables("Application").Rows(0).Item("applicationFormNumber") = AppNo
        dt.Tables("applicant").Rows(0).Item("ageProofDescription") = AgeProof
        dt.Tables("applicant").Rows(0).Item("ageAtEntry") = Age
        dt.Tables("applicant").Rows(0).Item("incomeProofDescription") = IncomeProof
        dt.Tables("applicant").Rows(0).Item("incomeProofCode") = FindProofCode(IncomeProof).ToString()

        ' A proof recorded as "Not Submitted" is written as "false", and any other text as "true".
        ' The matching code comes from FindProofCode.
        dt.Tables("applicant").Rows(0).Item("addressAndPhotoProvided") = IIf(AddressPhotoProof = "Not Submitted", "false", "true")
        dt.Tables("applicant").Rows(0).Item("addressProofDescription") = AddressPhotoProof
        dt.Tables("applicant").Rows(0).Item("addressProofCode") = FindProofCode(AddressPhotoProof).ToString()
        dt.Tables("applicant").Rows(0).Item("identityProofProvided") = IIf(IdentityProof = "Not Submitted", "false", "true")
        dt.Tables("applicant").Rows(0).Item("identityProofDescription") = IdentityProof
        dt.Tables("applicant").Rows(0).Item("identityProofCode") = FindProofCode(IdentityProof).ToString()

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
        ' PAN takes priority over Form 60/61, which takes priority over the NRI declaration. If
        ' none is set, the existing column value is left as it is.
        If IsPan = True Then
            dt.Tables("applicant").Rows(0).Item("additionalDocumentRequired") = "PAN"
        ElseIf IsForm60 = True Then
            dt.Tables("applicant").Rows(0).Item("additionalDocumentRequired") = "FORM60/61"
        ElseIf IsPanDeclarationNRI = True Then
            dt.Tables("applicant").Rows(0).Item("additionalDocumentRequired") = "LIEU_PAN"
        End If


        ' AcceptChanges marks the written applicant rows as unchanged.
        dt.Tables("applicant").AcceptChanges()

    End Sub

    Public Overrides Sub WriteProductData(ByRef dt As DataSet, ByVal ProductID As Integer, Optional ByVal ComboSeqNo As Integer = 1)

        ' Product ID 0 overwrites the first products row with this plan's values. Any other ID
        ' adds a new row carrying that ID and an Application_Id of 0.
        If ProductID = 0 Then
            dt.Tables("products").Rows(0).Item("productCode") = strProductCode
            dt.Tables("products").Rows(0).Item("productName") = StrProductName
            dt.Tables("products").Rows(0).Item("productSubName") = ""
            dt.Tables("products").Rows(0).Item("basePlanSumAssured") = txtPODSumAssured.Text
            dt.Tables("products").Rows(0).Item("basePremium") = txtPODModalPremium.Text
            ' The with- and without-extra-rider totals both receive the same screen value, for the
            ' modal premium here and for the first-premium total below.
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
            ' Maturity age is entry age plus the policy term. For example, 30 + 12 = 42.
            ' Int32.Parse throws if no term is selected.
            dt.Tables("products").Rows(0).Item("productMaturityAge") = Age + Int32.Parse(cmbTerm.Text)
            dt.Tables("products").Rows(0).Item("productVestingAge") = ""
            dt.Tables("products").Rows(0).Item("modalPremium") = txtPODModalPremium.Text


            dt.Tables("products").Rows(0).Item("productFPD") = IIf(AgeProofType(AgeProof), txtPODModalPremium.Text, txtPODModalPremium.Text)
        Else

            Dim dRowNewProduct As DataRow

            dRowNewProduct = dt.Tables("products").NewRow
            dRowNewProduct.Item("Application_Id") = 0
            dRowNewProduct.Item("products_Id") = ProductID
            dRowNewProduct.Item("productCode") = strProductCode
            dRowNewProduct.Item("productName") = StrProductName
            dRowNewProduct.Item("productSubName") = ""
            dRowNewProduct.Item("basePlanSumAssured") = txtPODSumAssured.Text
            dRowNewProduct.Item("basePremium") = txtPODModalPremium.Text

            dRowNewProduct.Item("totalPremiumWOXRT") = txtPODModalPremium.Text
            dRowNewProduct.Item("totalPremiumXRT") = txtPODModalPremium.Text
            dRowNewProduct.Item("modeOfPayment") = cmbPODPaymentMode.Text
            dRowNewProduct.Item("modeOfPaymentFPD") = PayModeFPD
            dRowNewProduct.Item("totalFirstPremiumWOXRT") = txtPODTotalFirstpremium.Text
            dRowNewProduct.Item("totalFirstPremiumXRT") = txtPODTotalFirstpremium.Text
            dRowNewProduct.Item("collectedProductFPD") = TotalFPD
            dRowNewProduct.Item("singlePremium") = ""
            dRowNewProduct.Item("comboSeqNo") = ComboSeqNo
            dRowNewProduct.Item("productTerm") = cmbTerm.Text
            dRowNewProduct.Item("productMaturityAge") = Age + Int32.Parse(cmbTerm.Text)
            dRowNewProduct.Item("productVestingAge") = ""
            dRowNewProduct.Item("modalPremium") = txtPODModalPremium.Text
            dRowNewProduct.Item("productFPD") = IIf(AgeProofType(AgeProof), txtPODModalPremium.Text, txtPODModalPremium.Text)
            dt.Tables("products").Rows.Add(dRowNewProduct)
        End If
        ' AcceptChanges commits both the overwritten row and the added row, so they are stored as
        ' unchanged.
        dt.Tables("products").AcceptChanges()

    End Sub
    ''' <summary>
    ''' This plan adds nothing to the combo list, so the override is left empty.
    ''' </summary>
    Public Overrides Sub InsertProdToCombo()
    End Sub


End Class
