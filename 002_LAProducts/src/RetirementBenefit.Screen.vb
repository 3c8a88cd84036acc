' Sets up and checks the entry screen for a retirement product sold together with a protection
' supplement, then writes the application into a DataSet. On load it fixes the age and
' minimum-premium limits, fills the dropdowns, builds the spouse birth-year list from parameters
' and derives the spouse age. LoadComplete stays False during setup, so the term and PCD handlers
' skip their upfront recalculation until load ends. ValidateInputData runs its checks in order and
' stops at the first failure. WriteProductData first refreshes combo premiums, then writes or
' appends one product row, and always ends by calling WriteProductData1, which adds a second
' product row and one placeholder decision row in each of two decision tables.
Imports DocumentFormat.OpenXml
Imports DocumentFormat.OpenXml.Packaging
Imports DocumentFormat.OpenXml.Wordprocessing

Partial Public Class RetirementBenefit
    Inherits Product

    Private Sub GSIP_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The handlers for term and PCD changes test LoadComplete, so setting the combos below
        ' does not start PopulateUpfront before the screen is complete.
        LoadComplete = False
        btnDelete.Visible = blnShowDeleteButton
        ' The parameter reader lives only during load: it is used for the spouse age limits and
        ' set to Nothing at the end of this method.
        objParameterToRead = New EBIParameters()

        If blnSetData Then
            UpdateLASection()
        End If

        Dim iYear, iIYear, eYear As Integer

        ' ValidateInputData checks the entry age against iMinAge and iMaxAge. ValidatePremium
        ' compares the annualised premium with intMinAP.
        iMaxVestingAge = 75     'Set in Deferrment Period in Sales Mode
        iMaxAge = 60
        iMinAge = 35
        intMinAP = 76000
        cmbSalesChannel.Items.Clear()
        ' The flag decides which of the two channel lists is shown. Either way the first entry is
        ' selected.
        If B_OBTERO_SaleChannel = False Then
            cmbSalesChannel.Items.AddRange(New Object() {"Proprietary", "Agency", "CA, Brokers & Others"})
        Else
            cmbSalesChannel.Items.AddRange(New Object() {"OBTERO Bank", "Bluechip", "OBTERO Securities", "Brokers", "Bajaj Capital"})
        End If
        cmbSalesChannel.SelectedIndex = 0
        cmbPODPPT.SelectedIndex = 0


        ' The default modal premium equals intMinAP, so it meets the minimum whenever the mode
        ' annualises it by a factor of 1.
        txtPODModalPremium.Text = 76000

        PopulatePayModeRP(cmbPODPaymentMode, DropDownName.PayModeRP, blnShowDeleteButton)
        ' The payment mode list is filled and its first entry selected, but the user cannot change
        ' it here. UpdateMode refills it later.
        cmbPODPaymentMode.Enabled = False
        cmbPODPaymentMode.SelectedIndex = 0
        PopulatePayModeRP(cmbLAPayModeFPD, DropDownName.PayModeFPD, True)

        PopulatePayModeRP(cmbLAIncomeProof, DropDownName.IncomeProof, True)
        PopulatePayModeRP(cmbLAAddressProof, DropDownName.AddressProof, True)
        PopulatePayModeRP(cmbLAIdentityProof, DropDownName.IdentityProof, True)

        cmbPortfolio.SelectedIndex = 1
        cmbRiskType.SelectedIndex = 0


        'Populating  Spouse Dates and Ages.

        iMinSpouseAge = Math.Round(objParameterToRead.getValueForSArray("LTI_MinSpouseAge", 0))
        iMaxSpouseAge = Math.Round(objParameterToRead.getValueForSArray("LTI_MaxSpouseAge", 0))

        ' Combo indexes are zero-based, so index i stands for day or month i + 1. Here they start
        ' at today's day and month.
        cmbPODSPDay.SelectedIndex = DatePart("d", Now) - 1
        ' Now is formatted to text and DatePart reads the month back from that text, giving 1 to
        ' 12.
        cmbPODSPMonth.SelectedIndex = DateAndTime.DatePart("M", Format(Now, "dd/MMMM/yyyy")) - 1

        ' The year list runs from the current year minus the maximum spouse age up to the current
        ' year minus the minimum, inclusive. It holds (max − min + 1) entries, oldest first. The
        ' maximum must be at least the minimum, or the list is empty when index 0 is selected.
        iIYear = Integer.Parse(DatePart(DateInterval.Year, Now)) - iMaxSpouseAge
        eYear = Integer.Parse(DatePart(DateInterval.Year, Now)) - iMinSpouseAge

        For iYear = iIYear To eYear
            cmbPODSPYear.Items.Add(iYear)
        Next
        ' Index 0 selects the oldest year, which matches the largest allowed spouse age.
        cmbPODSPYear.SelectedIndex = 0
        ' Clamps the day to the length of the chosen month. For example, day 31 with April
        ' selected drops to index 29 (day 30), and day 29 in a non-leap February drops to day 28.
        cmbPODSPDay.SelectedIndex = Math.Min(cmbPODSPDay.SelectedIndex, DateTime.DaysInMonth(Integer.Parse(cmbPODSPYear.Text), cmbPODSPMonth.SelectedIndex + 1) - 1)

        ' The date text is built month first and read by DateTime.Parse with the invariant culture.
        ' The selected day must also exist in that month and year.
        txtPODSpouseAge.Text = ageCalculation(DateTime.Parse(cmbPODSPMonth.Text + "/" + cmbPODSPDay.Text + "/" + cmbPODSPYear.Text, System.Globalization.CultureInfo.InvariantCulture)).ToString

        MaritalChange()
        ' Convert.ToInt32 throws if the term text is not a whole number. The term box must hold
        ' one before load finishes.
        iTerm = Convert.ToInt32(txtPODTerm.Text)
        Set_AnnualPremium()
        LoadComplete = True

        objParameterToRead = Nothing

    End Sub

    ''' <summary>
    ''' Reads the term and the modal premium into shared fields and picks payment and PPT factors
    ''' from the mode text. Yearly gives 1 and 1, Half-Yearly gives 1 and 2, the four Monthly
    ''' variants give 4 and 12, and any other text gives 2 and 12.
    ''' </summary>
    Private Sub PremiumSTCalc()
        Dim dblST As Double
        Dim dblEC As Double
        Dim dblSHEC As Double

        Dim dblTotalPrem As Double, dblSNP As Double
        dblST = 0.03
        dblSHEC = 0.0
        dblEC = 0.0
        Dim dblSTEC As Double
        Dim iPaymentFactor As Integer
        Dim iPPTFactor As Integer

        iPaymentFactor = 1
        iPPTFactor = 1
        dblST = 0.03
        dblSTEC = 1.03

        iTerm = Convert.ToInt32(txtPODTerm.Text)

        ' If the premium box is empty, parsing and factor selection are skipped, and
        ' dSNPPremDouble keeps its previous value.
        If txtPODModalPremium.Text.Length > 0 Then


            dSNPPremDouble = Convert.ToDouble(txtPODModalPremium.Text)

            If cmbPODPaymentMode.Text = "Yearly" Then
                iPaymentFactor = 1
                iPPTFactor = 1
            ElseIf cmbPODPaymentMode.Text = "Half-Yearly" Then
                iPaymentFactor = 1
                iPPTFactor = 2
            ElseIf cmbPODPaymentMode.Text = "Monthly-Cash" Or cmbPODPaymentMode.Text = "Monthly-Cheque" Or cmbPODPaymentMode.Text = "Monthly-Demand Draft" Or cmbPODPaymentMode.Text = "Monthly-PDC" Then
                iPaymentFactor = 4
                iPPTFactor = 12
            Else
                iPaymentFactor = 2
                iPPTFactor = 12
            End If

        End If

    End Sub
    Private Sub PoPulateRiderTerms()

        Dim PPT As Integer

    End Sub
    Private Function ExtendedTerm() As Integer

    End Function

    Private Sub EDRiders()

    End Sub

    Private Sub txtFRDRiderSATotal_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs)

        PoPulateRiderTerms()

    End Sub

    Private Function ValidateSA(ByVal txtBox As TextBox) As Boolean

        ValidateSA = True


    End Function

    ''' <summary>
    ''' Setting e.Handled to True discards the key, so onlynumber's result for the character code
    ''' decides which keys are rejected.
    ''' </summary>
    Private Sub txtNumeric_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim Ch As Integer

        Ch = Asc(e.KeyChar)
        e.Handled = onlynumber(Ch)
    End Sub
    ''' <summary>
    ''' An emptied box is reset to 0 so later numeric parsing never sees empty text. The reset
    ''' raises TextChanged again, but then the text is no longer empty, so it stops there.
    ''' </summary>
    Private Sub txtNumeric_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If Object.Equals(sender.Text, String.Empty) Then
            sender.Text = 0
        End If
    End Sub
    Public Overrides Sub PopulateTerm()
    End Sub

    Public Sub btnGenerateQPE_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        QPE(objFrmProduct, "QPE\QPE_TRAD.rpt")
    End Sub
    ''' <summary>
    ''' Rider terms are refreshed on every change. Upfront values are rebuilt and allocated only
    ''' after load, and only when Product.LoadEXE is set.
    ''' </summary>
    Private Sub txtPODTerm_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

        PoPulateRiderTerms()
        If LoadComplete And Product.LoadEXE Then
            PopulateUpfront()

            AllocateUpfrontValues()
        End If

    End Sub

    ''' <summary>
    ''' AgeorPCDChange runs on every change, even during load. PopulateUpfront waits for
    ''' LoadComplete and Product.LoadEXE.
    ''' </summary>
    Private Sub cmbPODPCD_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        AgeorPCDChange()


        If LoadComplete And Product.LoadEXE Then
            PopulateUpfront()
        End If

    End Sub

    Public Overrides Sub AgeorPCDChange()

    End Sub
    Private Sub cmbPODPaymentMode_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbPODPaymentMode.Validated
        ' The product form's pay mode is updated only when the delete button is hidden.
        If Not blnShowDeleteButton Then
            objFrmProduct.UpdatePayMode()
        End If
    End Sub
    ''' <summary>
    ''' Saves the current index before refilling the list, then maps it through SetPayModeIndex so a
    ''' matching entry stays selected in the new list.
    ''' </summary>
    Public Sub UpdateMode()
        Dim iPayModeIndex As Short
        iPayModeIndex = cmbPODPaymentMode.SelectedIndex
        PopulatePayModeRP(cmbPODPaymentMode, DropDownName.PayModeRP, blnShowDeleteButton)
        cmbPODPaymentMode.SelectedIndex = SetPayModeIndex(iPayModeIndex)
    End Sub
    Private Function ValidatePremium() As Boolean

        ValidatePremium = False
        Dim PayCode As Short = 0
        Dim dTempPremium As Double = 0
        Dim dTempAnnualPrem As Double = 0
        ValidatePremium = True

        iTerm = Integer.Parse(txtPODTerm.Text)
        ' Integer.Parse throws on empty or non-numeric term or PPT text. Both boxes must hold
        ' whole numbers before validation.
        PayCode = Integer.Parse(cmbPODPPT.Text)

        ' Annualises the modal premium: Yearly ×1, Half-Yearly ×2, any other mode ×12.
        ' dTempPremium multiplies that by the PPT years. For example, 6500 monthly gives 78000 a
        ' year, which passes the 76000 minimum, and 780000 over a PPT of 10.
        If cmbPODPaymentMode.Text.ToUpper = "YEARLY" Then
            dTempPremium = PayCode * (Double.Parse(txtPODModalPremium.Text))
            dTempAnnualPrem = (Double.Parse(txtPODModalPremium.Text))
        ElseIf cmbPODPaymentMode.Text.ToUpper = "HALF-YEARLY" Then
            dTempPremium = PayCode * (Double.Parse(txtPODModalPremium.Text)) * 2
            dTempAnnualPrem = (Double.Parse(txtPODModalPremium.Text)) * 2
        Else
            dTempPremium = PayCode * (Double.Parse(txtPODModalPremium.Text)) * 12
            dTempAnnualPrem = (Double.Parse(txtPODModalPremium.Text)) * 12
        End If

        ' The annual premium is refreshed before the limit check, so it is updated whether or not
        ' validation passes.
        Set_AnnualPremium()

        ' The minimum is enforced only for a PPT of 10 or 7. Any other PPT passes this check
        ' whatever the premium.
        If PayCode = 10 And dTempAnnualPrem < intMinAP Then
            ValidatePremium = False
            MessageBox.Show("Minimum Annual Premium Should be Rs." & intMinAP, StrProductName)
        ElseIf PayCode = 7 And dTempAnnualPrem < intMinAP Then
            MessageBox.Show("Minimum Annual Premium Should be Rs." & intMinAP, StrProductName)
            ValidatePremium = False
        End If


    End Function
    ''' <summary>
    ''' Uses the same mode factors as ValidatePremium. No return type is declared, so the result
    ''' comes back as Object. For example, 6500 Half-Yearly returns 13000. Integer multiplication
    ''' throws OverflowException if intprem × 12 exceeds Integer.MaxValue.
    ''' </summary>
    Public Function CalcAnnualPremium(ByVal intprem As Integer)
        If cmbPODPaymentMode.Text.ToUpper = "YEARLY" Then
            Return (intprem)
        ElseIf cmbPODPaymentMode.Text.ToUpper = "HALF-YEARLY" Then
            Return (intprem * 2)
        Else
            Return (intprem * 12)
        End If
    End Function

    ''' <summary>
    ''' Writes into row 0 of the Application and applicant tables, so those rows must already exist.
    ''' Flags are stored as lowercase "true"/"false" strings.
    ''' </summary>
    Public Overrides Sub WriteApplicantData(ByRef dt As DataSet)
        dt.Tables("Application").Rows(0).Item("applicationFormNumber") = AppNo
        dt.Tables("applicant").Rows(0).Item("ageProofDescription") = AgeProof
        dt.Tables("applicant").Rows(0).Item("ageAtEntry") = Age
        dt.Tables("applicant").Rows(0).Item("incomeProofDescription") = IncomeProof
        dt.Tables("applicant").Rows(0).Item("incomeProofCode") = FindProofCode(IncomeProof).ToString
        ' A proof counts as provided unless its description is exactly "Not Submitted". Any other
        ' text, even empty, gives "true".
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
        ' AgeProofType returning True marks the age proof as "Non Standard".
        dt.Tables("applicant").Rows(0).Item("ageProofType") = IIf(AgeProofType(AgeProof), "Non Standard", "Standard")

        ' Only the first true flag in the order PAN, Form 60, NRI declaration is written. If none
        ' is set, the column keeps whatever value it already had.
        If IsPan = True Then
            dt.Tables("applicant").Rows(0).Item("additionalDocumentRequired") = "PAN"
        ElseIf IsForm60 = True Then
            dt.Tables("applicant").Rows(0).Item("additionalDocumentRequired") = "FORM60/61"
        ElseIf IsPanDeclarationNRI = True Then
            dt.Tables("applicant").Rows(0).Item("additionalDocumentRequired") = "LIEU_PAN"
        End If

        ' AcceptChanges commits the edits, so the applicant rows read as Unchanged afterwards.
        dt.Tables("applicant").AcceptChanges()

    End Sub

    Public Overrides Sub WriteProductData(ByRef dt As DataSet, ByVal ProductID As Integer, Optional ByVal ComboSeqNo As Integer = 1)

        'Calculated By This Method The Combo Premium Only
        'Called By WriteProductData Method
        Call CalculateComboPremium()

        ' ProductID 0 overwrites the existing first product row as the AGG base plan. Any other ID
        ' appends a new AGP row that uses strProductCode.
        If ProductID = 0 Then

            'For Guaranteed Income
            dt.Tables("products").Rows(0)("productCode") = "AG"
            dt.Tables("products").Rows(0)("productName") = StrProductName
            dt.Tables("products").Rows(0)("productSubName") = "AGG"
            dt.Tables("products").Rows(0)("basePlanSumAssured") = GSIP_SumAssured
            dt.Tables("products").Rows(0)("basePremium") = GSIP_Premium
            dt.Tables("products").Rows(0)("totalPremiumWOXRT") = dTotalPremiumWOXRT_GSIP
            dt.Tables("products").Rows(0)("totalPremiumXRT") = dTotalPremiumWOXRT_GSIP
            dt.Tables("products").Rows(0)("modeOfPayment") = cmbPODPaymentMode.Text
            dt.Tables("products").Rows(0)("annualPremium") = GSIP_Premium
            dt.Tables("products").Rows(0)("modeOfPaymentFPD") = PayModeFPD
            dt.Tables("products").Rows(0)("totalFirstPremiumWOXRT") = dTotalPremiumWOXRT_GSIP
            dt.Tables("products").Rows(0)("totalFirstPremiumXRT") = dTotalPremiumWOXRT_GSIP
            dt.Tables("products").Rows(0)("collectedProductFPD") = TotalFPD
            dt.Tables("products").Rows(0)("comboSeqNo") = ComboSeqNo
            ' The base plan is written with a 15-year term and maturity at Age + 15. The
            ' supplement rows use 10 and Age + 10.
            dt.Tables("products").Rows(0)("productTerm") = 15
            dt.Tables("products").Rows(0)("productMaturityAge") = Age + 15
            dt.Tables("products").Rows(0)("productVestingAge") = 0
            dt.Tables("products").Rows(0)("modalPremium") = GSIP_Premium
            ' Math.Round rounds halves to even by default. For example, a sum of 12345.5 gives
            ' 12346, but 12344.5 gives 12344.
            dt.Tables("products").Rows(0)("productFPD") = Math.Round(PinSup_Premium + GSIP_Premium + dServiceTax + dEduCess)

            dt.Tables("products").AcceptChanges()

        Else

            Dim row1 As DataRow = dt.Tables("products").NewRow()

            'For Protection Supplimentary
            row1("Application_Id") = 0
            row1("products_Id") = ProductID
            row1("productCode") = strProductCode
            row1("productName") = StrProductName
            row1("productSubName") = "AGP"
            row1("basePlanSumAssured") = PinSup_SumAssured
            row1("basePremium") = PinSup_Premium
            row1("totalPremiumWOXRT") = PinSup_Premium
            row1("totalPremiumXRT") = 0
            row1("modeOfPayment") = cmbPODPaymentMode.Text
            row1("modeOfPaymentFPD") = PayModeFPD
            row1("totalFirstPremiumWOXRT") = PinSup_Premium + GSIP_Premium
            row1("totalFirstPremiumXRT") = 0
            row1("collectedProductFPD") = TotalFPD
            row1("comboSeqNo") = ComboSeqNo
            row1("productTerm") = 10
            row1("productMaturityAge") = Age + 10
            row1("productVestingAge") = ""
            row1("modalPremium") = PinSup_Premium
            row1("productFPD") = Math.Round(PinSup_Premium + GSIP_Premium + dServiceTax + dEduCess)
            dt.Tables("products").Rows.Add(row1)
        End If
        dt.Tables("products").AcceptChanges()


        ' Runs on every call. After ProductID 0, the table therefore holds the base row plus an
        ' appended AGP row with comboSeqNo 2.
        WriteProductData1(dt, 1, 2)
    End Sub
    ''' <summary>
    ''' The appended product row always gets products_Id 1, whatever ProductID is. The two decision
    ''' rows below use the ProductID argument.
    ''' </summary>
    Public Sub WriteProductData1(ByRef dt As DataSet, ByVal ProductID As Integer, Optional ByVal ComboSeqNo As Integer = 1)


        Dim row1 As DataRow = dt.Tables("products").NewRow()

        'For Protection Supplimentary
        row1("Application_Id") = 0
        row1("products_Id") = 1
        row1("productCode") = "AG"
        row1("productName") = StrProductName
        row1("productSubName") = "AGP"
        row1("basePlanSumAssured") = PinSup_SumAssured
        row1("basePremium") = PinSup_Premium
        row1("totalPremiumWOXRT") = PinSup_Premium
        row1("totalPremiumXRT") = PinSup_Premium
        row1("modeOfPayment") = cmbPODPaymentMode.Text
        row1("annualPremium") = PinSup_Premium
        row1("modeOfPaymentFPD") = PayModeFPD
        row1("totalFirstPremiumWOXRT") = PinSup_Premium
        row1("totalFirstPremiumXRT") = PinSup_Premium
        row1("collectedProductFPD") = TotalFPD
        row1("comboSeqNo") = ComboSeqNo
        row1("productTerm") = 10
        row1("productMaturityAge") = Age + 10
        row1("productVestingAge") = 0
        row1("modalPremium") = PinSup_Premium
        row1("productFPD") = Math.Round(PinSup_Premium + GSIP_Premium + dServiceTax + dEduCess)
        dt.Tables("products").Rows.Add(row1)

        dt.Tables("products").AcceptChanges()

        ' Each decision table gets one row with empty rule, decision, comment and requirement,
        ' tied to ProductID.
        Dim row3 As DataRow = dt.Tables("ruleDecisions").NewRow
        row3("products_Id") = ProductID
        row3("ruleName") = ""
        row3("decision") = ""
        row3("comment") = ""
        row3("requirement") = ""
        dt.Tables("ruleDecisions").Rows.Add(row3)
        dt.Tables("ruleDecisions").AcceptChanges()

        Dim row2 As DataRow = dt.Tables("finalProductDecision").NewRow
        row2("products_Id") = ProductID
        row2("ruleName") = ""
        row2("decision") = ""
        row2("comment") = ""
        row2("requirement") = ""
        dt.Tables("finalProductDecision").Rows.Add(row2)
        dt.Tables("finalProductDecision").AcceptChanges()

        dt.Tables("products").AcceptChanges()
    End Sub
    Public Overrides Function ValidateInputData() As Boolean
        ' Here a True result from ValidateBasicInput counts as failure and stops validation.
        If objFrmProduct.ValidateBasicInput() Then
            Return False
        End If

        If Age < iMinAge Then
            MessageBox.Show("Minimum Age is " & iMinAge, StrProductName, MessageBoxButtons.OK)
            Return False
        End If

        If Age > iMaxAge Then
            MessageBox.Show("Maximum Age is " & iMaxAge, StrProductName, MessageBoxButtons.OK)
            Return False
        End If

        If cmbPODPaymentMode.SelectedIndex = -1 Then
            MessageBox.Show("Please select Mode of Payment", StrProductName, MessageBoxButtons.OK)
            cmbPODPaymentMode.Focus()
            Return False
        End If

        ' Age plus term must reach iMinVestingAge. For example, Age 40 with term 10 gives 50,
        ' which fails if iMinVestingAge is above 50. Integer.Parse throws on a non-numeric term.
        If (Integer.Parse(txtPODTerm.Text) + Integer.Parse(Age)) < iMinVestingAge Then
            MessageBox.Show("(Age + Term) should be greater than  " & iMinVestingAge, StrProductName)
            txtPODTerm.Focus()
            Return False
        End If


        ' ValidatePremium shows its own message before returning False, so none is shown here.
        If Not (ValidatePremium()) Then
            Return False
        End If


        ' The fund boxes are checked as two sets, the second ending in "2", together with the
        ' selected portfolio index converted to Short.
        If Not ValidateNewFunds15(txtFRDBalance, txtFRDFlexiBal, txtFRDGrowth, txtFRDMultiplier, txtFRDPreserver, txtFRDProtecter, txtFRDRICH, _
                                       txtFRDNAVA, txtFRDNAVB, txtFRDNAVC, txtFRDRGFFund5, txtFRDRGFFund10, txtFRDMaxV, StrProductName, _
                                       CShort(cmbPortfolio.SelectedIndex), txtFRDBalance2, txtFRDFlexiBal2, txtFRDGrowth2, _
                                       txtFRDMultiplier2, txtFRDPreserver2, txtFRDProtecter2, txtFRDRICH2, txtFRDMaxV2) Then
            Return False
        End If

        Return True

    End Function


End Class
