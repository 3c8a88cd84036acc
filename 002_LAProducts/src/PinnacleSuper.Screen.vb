' Runs the entry screen for one insurance product built on LAProducts.Product: it loads age, term
' and premium limits, keeps the premium and sum-assured boxes in step, validates the entry and
' writes it into the application DataSet. Editing the modal premium drives the rest. Its
' TextChanged handler recomputes annual premium, first premium and sum assured, and its Validated
' handler rounds it to a multiple of 100 and enforces the Yearly floor. ValidateInputData runs its
' checks in order and stops at the first failure, and two of those checks also correct the sum
' assured box. Payment mode and ECS city chosen while blnShowDeleteButton is False are kept in
' BaseProdPaymentMode and BaseProdECSCityIndex, which UpdateMode reads back.
Imports iTextSharp.text.pdf
Imports iTextSharp.text
Imports CrystalDecisions.CrystalReports.Engine

Partial Public Class PinnacleSuper
    Inherits LAProducts.Product

#Region "Base Product Events"
    Private Sub PinnacleSuper_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        btnDelete.Visible = blnShowDeleteButton
        ' A fresh parameter reader is created on each load; the Disposed handler and
        ' SumAssuredSustability also reassign this field.
        objParameterToRead = New LAProducts.EBIParameters
        ' LoadComplete stays False while the defaults below are set, and becomes True only once
        ' they are all in place.
        LoadComplete = False
        'Fill Sales Channel list
        cmbSalesChannel.Items.Clear()
        ' The channel list depends on a global flag in Common.
        If Common.B_OBTERO_SaleChannel = False Then
            cmbSalesChannel.Items.AddRange(New Object() {"Proprietary", "Agency", "CA and Brokers"})
        Else
            cmbSalesChannel.Items.AddRange(New Object() {"OBTERO Bank", "Bluechip", "OBTERO Securities", "Brokers", "Bajaj Capital"})
        End If


        ' Each limit is read with getValueForSArray using a parameter key and index 0, so changing
        ' a limit means changing the parameter data, not this code.
        intMinAge = objParameterToRead.getValueForSArray("PINS_MinApplicantAge1", 0)
        intMaxAge = objParameterToRead.getValueForSArray("PINS_MaxApplicantAge1", 0)
        intMinTerm = objParameterToRead.getValueForSArray("PINS_MinTerm", 0)
        intMaxTerm = objParameterToRead.getValueForSArray("PINS_MaxTerm", 0)
        intMinAgeAtMaturity = objParameterToRead.getValueForSArray("PINS_MinAgeAtMaturity", 0)
        intMaxAgeAtMaturity = objParameterToRead.getValueForSArray("PINS_MaxAgeAtMaturity1", 0)
        ' Hard-coded floor reused by the Validated handler and by ValidateInputData.
        intMinAnnualPremium = 48000

        '----------------Rider Parameters---------------------------------------------
        intMinRiderEntryAge = 18
        ' Rider limits are fixed here: entry age 18 to 65, rider sum assured 50000 to 2500000,
        ' exit age 75.
        intMaxRiderEntryAge = 65
        intMinRiderSA = 50000
        intMaxRiderSA = 2500000
        intRiderExitAge = 75

        '----------------Load Data----------------------------
        'Ref. M.B. version 6,pt g) iv)

        txtPODTerm.Text = 10
        ' The policy term was set to 10 on the line above, and WriteProductData adds it to Age for
        ' the maturity age, e.g. 35 + 10 = 45.
        cmbPODPaymentMode.SelectedIndex = 0
        CmbPPo.SelectedIndex = 0

        PopulatePayModeRP(cmbLAPayModeFPD, DropDownName.PayModeFPD, True)
        ' Setting the premium raises TextChanged, which fills annual premium, first premium and
        ' sum assured, so dSumAssured on the next line reads the value just computed (480000 for
        ' 48000 outside Single pay).
        txtPODModalPremium.Text = intMinAnnualPremium.ToString
        dSumAssured = txtPODSumAssured.Text
        PopulatePayModeRP(cmbPODECSCity, DropDownName.ECS, True)
        PopulatePayModeRP(cmbLAIncomeProof, DropDownName.IncomeProof, True)
        PopulatePayModeRP(cmbLAAddressProof, DropDownName.AddressProof, True)
        PopulatePayModeRP(cmbLAIdentityProof, DropDownName.IdentityProof, True)


        cmbSalesChannel.SelectedIndex = 0
        cmbPortfolio.SelectedIndex = 1
        ' Portfolio is fixed at the second entry and cannot be changed by the user.
        cmbPortfolio.Enabled = False

        If Common.blnSetData = True Then
            UpdateLASection()
        End If


        LoadComplete = True
        ' In Edit mode, saved data is loaded only after LoadComplete is True, so it replaces the
        ' defaults set above.
        If objFrmProduct.Tag.ToString = "Edit" Then
            LoadDataonProduct(strApplicationNumber_ForLoad)
        End If

    End Sub


    Private Sub PinnacleII_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Disposed
        objParameterToRead = Nothing
    End Sub

    Private Sub cmbPODECSCity_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbPODECSCity.SelectedIndexChanged
        ' The city index is kept so that UpdateMode can restore and lock this city later.
        If blnShowDeleteButton = False And cmbPODPaymentMode.Text = "Monthly-ECS" Then
            'Add base product ECS detail in copy/paste
            BaseProdECSCityIndex = cmbPODECSCity.SelectedIndex
        End If
    End Sub
    Private Sub cmbPODPaymentMode_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbPODPaymentMode.SelectedIndexChanged
        ' An empty box is set to 0 first, because Double.Parse("") would throw inside
        ' UpDatePremiumAmount.
        If String.Equals(txtPODModalPremium.Text, String.Empty) Then
            txtPODModalPremium.Text = 0
        End If
        UpDatePremiumAmount()
        If blnShowDeleteButton = False Then
            BaseProdPaymentMode = cmbPODPaymentMode.Text
        End If
    End Sub

#End Region
    ''' <summary>
    ''' Only Yearly mode copies the modal premium into the annual and first-premium boxes; other
    ''' modes leave those boxes as they are.
    ''' </summary>
    Private Sub UpDatePremiumAmount()
        If cmbPODPaymentMode.Text = "Yearly" Then
            txtPODAnnualPremium.Text = Convert.ToString(Double.Parse(txtPODModalPremium.Text))
            txtPODTotalFirstpremium.Text = Convert.ToString(Double.Parse(txtPODModalPremium.Text))
            dSumAssured = txtPODSumAssured.Text
        End If
    End Sub
    Private Sub txtPODModalPremium_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtPODModalPremium.TextChanged

        ' Bug No-4569
        If String.Equals(txtPODModalPremium.Text, String.Empty) Then
            ' Writing "0" fires this handler again, which then takes the Else branch and sets the
            ' derived boxes to 0.
            txtPODModalPremium.Text = 0
        Else

            txtPODAnnualPremium.Text = Convert.ToString(Double.Parse(txtPODModalPremium.Text))
            txtPODTotalFirstpremium.Text = Convert.ToString(Double.Parse(txtPODModalPremium.Text))
            ' Sum assured is derived from the annual premium: 1.25 times for Single pay (48000
            ' gives 60000), otherwise 10 times (48000 gives 480000).
            If CmbPPo.Text = "Single pay" Then
                txtPODSumAssured.Text = txtPODAnnualPremium.Text * 1.25
            Else

                If Age < 45 Then
                    txtPODSumAssured.Text = txtPODAnnualPremium.Text * 10

                Else
                    txtPODSumAssured.Text = txtPODAnnualPremium.Text * 10

                End If
            End If
            dSumAssured = txtPODSumAssured.Text
            ' Calls the rider checkbox handler directly with this event's sender and args.
            chkFRDRider3_CheckedChanged(sender, e) ' in case Prem is changed
        End If
    End Sub
    Private Sub txtPODModalPremium_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtPODModalPremium.KeyPress
        Dim keyascii As Integer
        keyascii = Asc(e.KeyChar)
        ' The key press is suppressed whenever Common.onlynumber returns True for the character
        ' code.
        e.Handled = Common.onlynumber(keyascii)
    End Sub
    Private Sub txtPODAnnualPremium_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtPODAnnualPremium.TextChanged
        If String.Equals(txtPODSumAssured.Text, String.Empty) Then
            txtPODSumAssured.Text = 0
        End If
    End Sub
    Private Sub txtPODModalPremium_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtPODModalPremium.Validated
        Dim dblAnnualPremium, dblMaxAnnualPremimum As Double

        ' IEEERemainder gives a value between -50 and 50, so both branches round up to the next
        ' multiple of 100. For example, 48030 gives 30 and becomes 48030 + 70 = 48100. 48070 gives
        ' -30 and becomes 48070 + 30 = 48100.
        Dim RemainingAmount As Double = System.Math.IEEERemainder(Double.Parse(txtPODModalPremium.Text), 100)
        'if Sumassured, MP is Multiplication of 100 other wise show message
        If RemainingAmount > 0 Then
            MessageBox.Show("Modal Premium should be in multiples of 100", StrProductName)
            ' The "+" with a string and a Double adds the numbers, and the new text fires
            ' TextChanged, so the sum assured is recomputed.
            txtPODModalPremium.Text = txtPODModalPremium.Text + (100 - RemainingAmount)
            sender.Focus()
        ElseIf RemainingAmount <> 0 Then
            MessageBox.Show("Modal Premium should be in multiples of 100", StrProductName)
            txtPODModalPremium.Text = txtPODModalPremium.Text - RemainingAmount
            sender.Focus()
        End If

        'Rule: Minimum Annual Premium should be Rs. 48000 for Yearly mode.
        Select Case cmbPODPaymentMode.Text
            Case "Yearly"
                dblAnnualPremium = Double.Parse(intMinAnnualPremium)
                dblMaxAnnualPremimum = Double.Parse(intMaxAnnualPremium)
        End Select


        ' dblAnnualPremium is set only in Yearly mode; in any other mode it stays 0 and this check
        ' never triggers.
        If txtPODModalPremium.Text < dblAnnualPremium Then
            MessageBox.Show("Your Modal Premium cannot be less than Rs. " & Math.Floor(dblAnnualPremium), StrProductName)
            txtPODModalPremium.Text = Math.Floor(dblAnnualPremium).ToString
            sender.Focus()
            Exit Sub
        End If

    End Sub

    Public Overrides Function ValidateInputData() As Boolean
        'Rule: Minimum age should be 8 years ie. 9 Years & as per requirement.
        '      Premium Mode option should in M.B.
        '      Minimum Annual Premium is Rs. 48,000.
        Select Case CmbPPo.Text
            Case "Single pay"
                ' The maximum entry age depends on the premium option chosen here: 70 for Single
                ' pay, 65 otherwise. This replaces the value read from parameters at load.
                intMaxAge = 70
            Case Else
                intMaxAge = 65
        End Select

        Dim SPP As String
        ' Computed before the checks so that its message can be used later in the chain.
        SPP = SinglePayValidity()
        ' When the form's basic checks report True, the function leaves at once and returns False.
        If objFrmProduct.ValidateBasicInput Then Exit Function
        ' Each branch shows a message, usually focuses the field at fault, and ends the chain. The
        ' function returns True only when the final Else is reached.
        If Age < intMinAge Then
            MessageBox.Show("Min Age at entry is 8 yrs", StrProductName)
            'To cater the single premium payment
        ElseIf Age > intMaxAge Then
            MessageBox.Show("Invalid Age, Max allowed age is " & intMaxAge.ToString & " for" & CmbPPo.Text, StrProductName)
            Exit Function
        ElseIf cmbPODPaymentMode.SelectedIndex = -1 Then
            MessageBox.Show("Please select Mode of Payment", StrProductName)
            cmbPODPaymentMode.Focus()
            Exit Function
        ElseIf (cmbPODECSCity.Text = "" Or cmbPODECSCity.Text = "Select") And cmbPODECSCity.Visible = True Then ' Mantis:3579:MIBI/Discontinued Products
            MessageBox.Show("Please Select the ECS City", StrProductName)
            cmbPODECSCity.Focus()
            Exit Function

        ElseIf Double.Parse(txtPODModalPremium.Text) = 0 Then
            MessageBox.Show("Modal Premium cannot be zero", StrProductName)
            txtPODModalPremium.Focus()
            Exit Function
        ElseIf Double.Parse(txtPODModalPremium.Text) < intMinAnnualPremium Then
            MessageBox.Show("Modal Premium cannot be less than Rs." & intMinAnnualPremium, StrProductName)
            txtPODModalPremium.Focus()
            Exit Function

        ElseIf SPP.Length > 0 Then
            MessageBox.Show(SPP, StrProductName)
            txtPODSumAssured.Focus()
            Exit Function


        ElseIf Double.Parse(txtPODAnnualPremium.Text) < intMinAnnualPremium Then
            MessageBox.Show("Your Annual Premium Amount cannot be less than Rs. " & intMinAnnualPremium, StrProductName)
            txtPODAnnualPremium.Focus()
            Exit Function


        ElseIf SumAssuredSustability() = False Then
            txtPODSumAssured.Focus()
            Exit Function
        ElseIf ValidateNewFunds15(txtFRDBalance, txtFRDFlexiBal, txtFRDGrowth, txtFRDMultiplier, txtFRDPreserver, txtFRDProtecter, txtFRDRICH, _
                                        txtFRDNAVA, txtFRDNAVB, txtFRDNAVC, txtFRDRGFFund5, txtFRDRGFFund10, txtFRDMaxV, _
                                        StrProductName, cmbPortfolio.SelectedIndex, txtFRDBalance2, txtFRDFlexiBal2, _
                                        txtFRDGrowth2, txtFRDMultiplier2, txtFRDPreserver2, txtFRDProtecter2, txtFRDRICH2, txtFRDMaxV2) = False Then
            Exit Function

        Else
            ' The second sustainability call runs with the same inputs that just passed. It sets
            ' txtPODPPT and dSumAssured again without raising a message.
            ValidateInputData = True
            SumAssuredSustability()

        End If
    End Function


    Public Sub btnGenerateQPE_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGenerateQPE.Click
        ' The report path is relative: QPE\QPE_ULIP.rpt.
        QPE(objFrmProduct, "QPE\QPE_ULIP.rpt")
    End Sub

#Region " Functions"
    Public Sub UpdateMode()
        Dim PayMode As Short = cmbPODPaymentMode.SelectedIndex
        ' Repopulates the mode list and then maps the previously selected index to its new
        ' position through SetPayModeIndex.
        PopulatePayModeRP(cmbPODPaymentMode, DropDownName.PayModeRP, blnShowDeleteButton)
        cmbPODPaymentMode.SelectedIndex = SetPayModeIndex(PayMode)
        cmbPODECSCity.Enabled = True
        ' When the stored base mode is Monthly-ECS, the city is forced to the stored base city and
        ' the combo is locked.
        If BaseProdPaymentMode = "Monthly-ECS" Then ' Mantis:3579:MIBI/Discontinued Products
            cmbPODECSCity.SelectedIndex = BaseProdECSCityIndex
            cmbPODECSCity.Enabled = False
        End If
    End Sub
    ''' <summary>
    ''' Handles Validated for both the ECS city and payment mode combos.
    ''' </summary>
    Private Sub cmbPODPaymentMode_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbPODECSCity.Validated, cmbPODPaymentMode.Validated
        If blnShowDeleteButton = False Then
            objFrmProduct.UpdatePayMode()
        End If
    End Sub
    ''' <summary>
    ''' Returns an empty string when the entry is valid, otherwise the message to show. Only Single
    ''' pay is checked: the sum assured must equal the annual premium, rounded to a whole number by
    ''' Convert.ToInt64, times 1.25.
    ''' </summary>
    Public Function SinglePayValidity() As String
        SinglePayValidity = ""
        If CmbPPo.Text = "Single pay" Then
            'M.B. version 6.1 pg 8
            If Age < 60 Then
                If Convert.ToDouble(txtPODSumAssured.Text) = Convert.ToInt64(txtPODAnnualPremium.Text) * 1.25 Then
                    SinglePayValidity = ""
                Else
                    SinglePayValidity = "Sum Assured must be " & Convert.ToInt64(txtPODAnnualPremium.Text) * 1.25
                End If
            Else
                If Convert.ToDouble(txtPODSumAssured.Text) = Convert.ToInt64(txtPODAnnualPremium.Text) * 1.25 Then
                    SinglePayValidity = ""
                Else
                    SinglePayValidity = "Sum Assured should be " & Convert.ToInt64(txtPODAnnualPremium.Text) * 1.25
                End If

            End If
        End If

    End Function

#Region "Sum assured multiplier sustainability"
    Public Function SumAssuredSustability() As Boolean
        Dim intMinSA As Double
        Dim SusSumAssured As Boolean = True
        '----------------------Parameters-----------------------------------------------------------------
        objParameterToRead = New LAProducts.EBIParameters
        If CmbPPo.Text = "Single pay" Then
            ' The maximum is annual premium times 1.25 for Single pay. Otherwise it is annual
            ' premium times the PINS_SAMultiple lookup for the applicant's Age.
            intMaxSA = Convert.ToInt64(txtPODAnnualPremium.Text) * 1.25
        Else
            intMaxSA = Convert.ToInt64(txtPODAnnualPremium.Text) * objParameterToRead.getValueLookUp("PINS_SAMultiple", 1, Integer.Parse(CStr(Age)))
        End If
        ' A sum assured above the maximum is cut down to the maximum, and the function will return
        ' False.
        If Convert.ToDouble(txtPODSumAssured.Text) > intMaxSA Then
            SusSumAssured = False
            MessageBox.Show("Sum Assured is Not Sustainable." & _
            "Max Sustainable Sum Assured is Rs." & intMaxSA.ToString, StrProductName)
            txtPODSumAssured.Text = intMaxSA
        End If
        'M.B. version 6.1 pg 9
        If CmbPPo.Text = "Single pay" Then
            ' The premium paying term is set here as a side effect: 1 for Single pay and 5
            ' otherwise.
            txtPODPPT.Text = 1
            intMinSA = Convert.ToInt64(txtPODAnnualPremium.Text) * 1.25
        Else
            txtPODPPT.Text = 5
            If Age < 45 Then
                intMinSA = Convert.ToInt64(txtPODAnnualPremium.Text) * 10
            Else
                intMinSA = Convert.ToInt64(txtPODAnnualPremium.Text) * 10

            End If
        End If

        ' The minimum is checked after the maximum. If the lookup multiple is below 10, the
        ' minimum is the value left in the box. For example, annual 50000 with sum assured 400000
        ' is raised to 500000.
        If Convert.ToDouble(txtPODSumAssured.Text) < intMinSA Then
            SusSumAssured = False
            MessageBox.Show("Sum Assured is Not Sustainable. Min Sustainable Sum Assured is Rs." & intMinSA.ToString, StrProductName)
            txtPODSumAssured.Text = intMinSA
        End If
        ' dSumAssured always takes the final box value, adjusted or not.
        dSumAssured = txtPODSumAssured.Text
        SumAssuredSustability = SusSumAssured
    End Function
#End Region

    Public Overrides Sub WriteApplicantData(ByRef dt As DataSet)
        'Application Table
        dt.Tables("Application").Rows(0)("applicationFormNumber") = AppNo
        'applicant Table
        dt.Tables("applicant").Rows(0)("ageProofDescription") = AgeProof
        ' Age is written to both ageAtEntry and currentAge.
        dt.Tables("applicant").Rows(0)("ageAtEntry") = Age

        dt.Tables("applicant").Rows(0)("incomeProofDescription") = IncomeProof
        dt.Tables("applicant").Rows(0)("incomeProofCode") = FindProofCode(IncomeProof).ToString

        ' Any proof other than "Not Submitted" counts as provided, and its code is looked up from
        ' the description text by FindProofCode.
        dt.Tables("applicant").Rows(0)("addressAndPhotoProvided") = IIf(AddressPhotoProof = "Not Submitted", "false", "true")
        dt.Tables("applicant").Rows(0)("addressProofDescription") = AddressPhotoProof
        dt.Tables("applicant").Rows(0)("addressProofCode") = FindProofCode(AddressPhotoProof).ToString

        dt.Tables("applicant").Rows(0)("identityProofProvided") = IIf(IdentityProof = "Not Submitted", "false", "true")
        dt.Tables("applicant").Rows(0)("identityProofDescription") = IdentityProof
        dt.Tables("applicant").Rows(0)("identityProofCode") = FindProofCode(IdentityProof).ToString
        dt.Tables("applicant").Rows(0)("EBIProofProvided") = IIf(IsSignedBI, "true", "false")
        dt.Tables("applicant").Rows(0)("MICRCodeFromECSMandate") = MicrCode
        dt.Tables("applicant").Rows(0)("pinCode") = PinCode
        dt.Tables("applicant").Rows(0)("htWtAndMedQuesSubmitted") = IIf(IsHtWtSubmitted, "true", "false")
        dt.Tables("applicant").Rows(0)("nomineeAppointeeProposerDetailsChecked") = IIf(IsNomPropAppointee, "true", "false")
        dt.Tables("applicant").Rows(0)("gender") = Gender
        dt.Tables("applicant").Rows(0)("firstName") = FirstName
        dt.Tables("applicant").Rows(0)("lastName") = LastName
        dt.Tables("applicant").Rows(0)("dateOfBirth") = DateOfBirth
        dt.Tables("applicant").Rows(0)("currentAge") = Age
        dt.Tables("applicant").Rows(0)("Staff") = Staff.ToString.ToLower
        dt.Tables("applicant").Rows(0)("MaritalStatus") = MaritalStatus
        ' PAN takes priority over Form 60, and Form 60 over NRI. If none applies, the existing
        ' column value is left unchanged.
        If IsPan = True Then
            dt.Tables("applicant").Rows(0)("additionalDocumentRequired") = "PAN"
        ElseIf IsForm60 = True Then
            dt.Tables("applicant").Rows(0)("additionalDocumentRequired") = "FORM60/61"
        ElseIf chkNRI.Checked = True Then
            dt.Tables("applicant").Rows(0)("additionalDocumentRequired") = "LIEU_PAN"
        End If
        ' Only changes to the applicant table are accepted here.
        dt.Tables("applicant").AcceptChanges()
    End Sub

    Public Overrides Sub WriteProductData(ByRef dt As DataSet, ByVal ProductID As Integer, Optional ByVal ComboSeqNo As Integer = 1)
        'Products Table for Base Product
        Dim newRow As DataRow
        ' ProductID 0 overwrites the first products row. Any other ID appends a new row with
        ' Application_Id 0 and products_Id set to that ID.
        If ProductID = 0 Then
            dt.Tables("products").Rows(0)("productCode") = strProductCode
            dt.Tables("products").Rows(0)("productName") = StrProductName
            dt.Tables("products").Rows(0)("productSubName") = ""
            dt.Tables("products").Rows(0)("basePlanSumAssured") = txtPODSumAssured.Text
            dt.Tables("products").Rows(0)("basePremium") = txtPODModalPremium.Text
            ' All premium totals, with and without XRT, are copied from the modal premium box.
            dt.Tables("products").Rows(0)("totalPremiumWOXRT") = txtPODModalPremium.Text
            dt.Tables("products").Rows(0)("totalPremiumXRT") = txtPODModalPremium.Text
            dt.Tables("products").Rows(0)("modeOfPayment") = cmbPODPaymentMode.Text
            dt.Tables("products").Rows(0)("modeOfPaymentFPD") = PayModeFPD
            dt.Tables("products").Rows(0)("totalFirstPremiumWOXRT") = txtPODTotalFirstpremium.Text
            dt.Tables("products").Rows(0)("totalFirstPremiumXRT") = txtPODTotalFirstpremium.Text
            dt.Tables("products").Rows(0)("collectedProductFPD") = TotalFPD
            dt.Tables("products").Rows(0)("singlePremium") = ""
            dt.Tables("products").Rows(0)("comboSeqNo") = ComboSeqNo
            dt.Tables("products").Rows(0)("productTerm") = txtPODTerm.Text
            ' Integer.Parse throws if the term box is empty or not numeric.
            dt.Tables("products").Rows(0)("productMaturityAge") = Age + Integer.Parse(txtPODTerm.Text)
            dt.Tables("products").Rows(0)("productVestingAge") = ""
            dt.Tables("products").Rows(0)("modalPremium") = txtPODModalPremium.Text
            dt.Tables("products").Rows(0)("productFPD") = IIf(Common.AgeProofType(AgeProof) = True, txtPODModalPremium.Text, txtPODModalPremium.Text)
        Else
            newRow = dt.Tables("products").NewRow
            newRow("Application_Id") = 0
            newRow("products_Id") = ProductID
            newRow("productCode") = strProductCode
            newRow("productName") = StrProductName
            newRow("productSubName") = ""
            newRow("basePlanSumAssured") = txtPODSumAssured.Text
            newRow("basePremium") = txtPODModalPremium.Text
            newRow("totalPremiumWOXRT") = txtPODModalPremium.Text
            newRow("totalPremiumXRT") = txtPODModalPremium.Text
            newRow("modeOfPayment") = cmbPODPaymentMode.Text
            newRow("modeOfPaymentFPD") = PayModeFPD
            newRow("totalFirstPremiumWOXRT") = txtPODTotalFirstpremium.Text
            newRow("totalFirstPremiumXRT") = txtPODTotalFirstpremium.Text
            newRow("collectedProductFPD") = TotalFPD
            newRow("singlePremium") = ""
            newRow("comboSeqNo") = ComboSeqNo
            newRow("productTerm") = txtPODTerm.Text
            newRow("productMaturityAge") = Age + Integer.Parse(txtPODTerm.Text)
            newRow("productVestingAge") = ""
            newRow("modalPremium") = txtPODModalPremium.Text
            ' The new row is filled with the same values as the ProductID 0 branch.
            newRow("productFPD") = IIf(Common.AgeProofType(AgeProof) = True, txtPODModalPremium.Text, txtPODModalPremium.Text)
            dt.Tables("products").Rows.Add(newRow)
        End If
        ' Accepts the updated or appended products rows, so they are left in the Unchanged state.
        dt.Tables("products").AcceptChanges()
    End Sub

#End Region

End Class
