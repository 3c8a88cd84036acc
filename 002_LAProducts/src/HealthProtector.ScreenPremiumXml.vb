' Runs the entry screen for a five-year plan. On load it sets age, sum-assured and term limits,
' fills the date, payment-mode and proof drop-downs with defaults, and works out the spouse's age.
' Later edits to the commencement date, sum assured or term re-run validation, CalcModalPremium
' and AllocateUpfrontValues. LoadComplete and LoadEXE hold back pricing while controls are still
' being filled. CalcModalPremium fills shared premium and tax fields, and WriteProductData copies
' them into the "products" table while WriteApplicantData fills row 0 of "applicant".
Imports System.Data.OleDb

Partial Public Class HealthProtector
    Inherits Product

    Private Sub HomeProtect_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' LoadComplete stays False until the end of this handler, so the SelectedIndexChanged
        ' handlers raised by the index assignments below reach CalcModalPremium, which returns at
        ' its first check.
        LoadComplete = False
        btnDelete.Visible = blnShowDeleteButton

        ' The life-assured section is refreshed only when the caller asked for data to be set.
        If blnSetData Then
            UpdateLASection()
        End If

        objParameterToRead = New EBIParameters
        iMinAge = 18
        iMaxAge = 60
        iMinSA = 30000000
        iMinAnnualPremium = 2400
        iMinMaturityAge = 23
        iMaxMaturityAge = 65
        iMaxParentAge = 60
        iMinParentAge = 18
        iMaxTerm = 5
        iMinTerm = 5

        cmbPayOption.Enabled = False
        ' DatePart gives the day of the month from 1 to 31, and subtracting 1 turns it into a
        ' zero-based index, so the day list must start at 1.
        cmbPODSPDay.SelectedIndex = DatePart("d", Now) - 1
        cmbPODSPMonth.SelectedIndex = DatePart("M", Format(Now, "dd/MMMM/yyyy")) - 1
        ' For a current year Y, the spouse-year list runs from Y-61 to Y-18, which covers every
        ' birth year within the parent age limits of 18 to 60.
        Dim i As Integer = Integer.Parse(CStr(DatePart(DateInterval.Year, Now))) - iMaxParentAge - 1
        Dim j As Integer = Integer.Parse(CStr(DatePart(DateInterval.Year, Now))) - iMinParentAge
        While i <= (j)
            cmbPODSPYear.Items.Add(i)
            i = i + 1
        End While
        ' Index 0 is the oldest year in the list.
        cmbPODSPYear.SelectedIndex = 0
        ' The day is clamped to the chosen month's length. For example, day index 30 (the 31st) in
        ' a 28-day February becomes index 27.
        cmbPODSPDay.SelectedIndex = Math.Min(cmbPODSPDay.SelectedIndex, DateTime.DaysInMonth(Integer.Parse(cmbPODSPYear.Text), cmbPODSPMonth.SelectedIndex + 1) - 1)

        PopulatePayModeRP(cmbLAPayModeFPD, DropDownName.PayModeFPD, True)
        PopulatePayModeRP(cmbPODECSCity, DropDownName.ECS, True)
        PopulatePayModeRP(cmbLAIncomeProof, DropDownName.IncomeProof, True)
        PopulatePayModeRP(cmbLAAddressProof, DropDownName.AddressProof, True)
        PopulatePayModeRP(cmbLAIdentityProof, DropDownName.IdentityProof, True)
        cmbPODECSCity.SelectedIndex = 0
        cmbPayOption.SelectedIndex = 0

        txtPODSumAssured.Text = 300000
        txtPODSumAssured.ReadOnly = False
        txtModalPremium.Text = 8001
        txtAnnualPremium.Text = txtModalPremium.Text
        cmbPremFreq.SelectedIndex = 0
        ' PopulateTerm leaves a single disabled choice of 5, in line with iMinTerm and iMaxTerm
        ' both being 5.
        PopulateTerm()
        cmbPODTermofIllustration.SelectedIndex = 0
        cmbCoverageOption.SelectedIndex = 0
        If cmbPODTermofIllustration.Items.Count > 0 Then
            cmbPremFreq.SelectedIndex = 0
        End If

        cmbPODPCDay.SelectedIndex = DatePart("d", Now) - 1
        cmbPODPCMonth.SelectedIndex = DatePart("M", Format(Now, "dd/MMMM/yyyy")) - 1
        ' From April onward only the current year can be the commencement year; from January to
        ' March the previous year is also offered.
        If DatePart("m", Now) >= 4 Then
            cmbPODPCYear.Items.Add(DatePart("yyyy", Now))
            cmbPODPCYear.SelectedIndex = 0
        Else
            cmbPODPCYear.Items.Add(DatePart("yyyy", Now))
            cmbPODPCYear.Items.Add(DatePart("yyyy", Now) - 1)
            cmbPODPCYear.SelectedIndex = 0
        End If


        ' The date string is built month first and parsed with the invariant culture, so the
        ' spouse's age does not depend on the machine's regional date order.
        txtPODSpouseAge.Text = ageCalculation(Date.Parse(cmbPODSPMonth.Text & "/" & cmbPODSPDay.Text & "/" & cmbPODSPYear.Text, System.Globalization.CultureInfo.InvariantCulture)).ToString
        ' Convert.ToInt16 throws if the age text is not a whole number in the Int16 range.
        iAge_Parent = Convert.ToInt16(txtPODSpouseAge.Text)
        cmbSalesChannel.SelectedIndex = 0
        txtHolderIBR.Text = 0
        CalcModalPremium()
        AllocateUpfrontValues()
        LoadComplete = True
        objParameterToRead = Nothing
    End Sub

    ''' <summary>
    ''' One handler serves all three commencement-date combos, so a change to day, month or year is
    ''' treated the same way.
    ''' </summary>
    Private Sub cmbPODPCD_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbPODPCDay.SelectedIndexChanged, cmbPODPCMonth.SelectedIndexChanged, cmbPODPCYear.SelectedIndexChanged
        AgeorPCDChange()
        ' Upfront values are repopulated only after loading and only when LoadEXE is set.
        If LoadComplete And LoadEXE Then
            PopulateUpfront()
        End If
    End Sub

    Public Overrides Sub AgeorPCDChange()
        If cmbPODPCMonth.SelectedIndex <> -1 And cmbPODPCDay.SelectedIndex <> -1 And cmbPODPCYear.SelectedIndex <> -1 Then
            ' Here the month text is parsed as a number. For example, day 31 in month 4 gives
            ' DaysInMonth 30, which is less than 31, so the message is shown and focus returns to
            ' the day combo without repricing.
            If (Date.DaysInMonth(Integer.Parse(cmbPODPCYear.Text), Integer.Parse(cmbPODPCMonth.Text)) < Integer.Parse(cmbPODPCDay.Text)) Then
                MessageBox.Show("The Date is not present on this month Please Select Another", StrProductName)
                cmbPODPCDay.Focus()
            Else
                ' iAge is refreshed before validation so the checks and the premium use the age at
                ' the new date.
                iAge = Age
                If ValidateInputData() Then
                    CalcModalPremium()
                    AllocateUpfrontValues()
                End If
            End If
        End If
    End Sub

    Public Overrides Sub PopulateTerm()
        cmbPODTermofIllustration.Items.Clear()
        cmbPODTermofIllustration.Items.Add(5)
        cmbPODTermofIllustration.SelectedIndex = 0
        cmbPODTermofIllustration.Enabled = False
    End Sub

    Private Sub txtPODSumAssured_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtPODSumAssured.Validated
        If (Not LoadComplete) Or LoadEXE = False Then
            Exit Sub
        End If
        If String.Equals(txtPODSumAssured.Text, String.Empty) Then
            txtPODSumAssured.Text = 0
        End If
        SetLabels()
        CalcModalPremium()
        AllocateUpfrontValues()
        ValidateInputData()
    End Sub

    Private Sub txtNumeric_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtPODSumAssured.KeyPress
        Dim intKeyAscii As Integer
        intKeyAscii = Asc(e.KeyChar)
        ' Setting Handled to True discards the key, so the result of onlynumber decides whether
        ' the character reaches the box.
        e.Handled = onlynumber(intKeyAscii)
    End Sub

    Public Sub btnGenerateQPE_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGenerateQPE.Click

        ' popUpCount is reset before the quotation report is produced.
        popUpCount = 0
        QPE(objFrmProduct, "QPE\QPE_HP.rpt")

    End Sub

    Private Sub CashBak_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Disposed

        objParameterToRead = Nothing
    End Sub

    ''' <summary>
    ''' Validation and pricing always run (CalcModalPremium guards itself), but allocation of
    ''' upfront values waits until loading is complete.
    ''' </summary>
    Private Sub cmbPODTermofIllustration_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbPODTermofIllustration.SelectedIndexChanged
        ValidateInputData()
        CalcModalPremium()
        If LoadComplete And LoadEXE Then
            AllocateUpfrontValues()
        End If
    End Sub

    Private Sub txtPaymentMode_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbPODECSCity.Validated
        ' The parent form is asked to refresh the pay mode only when the delete button is hidden.
        If Not blnShowDeleteButton Then
            objFrmProduct.UpdatePayMode()
        End If
    End Sub

    ''' <summary>
    ''' The frequency list is the screen's own (Yearly only), so it is kept; the selection is mapped
    ''' onto the base product's mode through SetPayModeIndex.
    ''' </summary>
    Public Sub UpdateMode()
        Dim iIndex As Short = cmbPremFreq.SelectedIndex
        cmbPremFreq.SelectedIndex = SetPayModeIndex(iIndex)
    End Sub

    ''' <summary>
    ''' Returns True once the premium fields are filled; when the load flags stop it, it returns
    ''' False and leaves every field unchanged.
    ''' </summary>
    Private Function CalcModalPremium() As Boolean


        If (Not LoadComplete) Or LoadEXE = False Then Exit Function

        Dim PremiumCode As String

        ' The three premium fields are zeroed before getPremium is called.
        dBasePremium = 0.0
        dBase_PremAmt = 0.0
        dAnnualPremium = 0.0

        iAge = Age
        objParameterToRead = New EBIParameters

        ' Pay option index 0 gives premium code "S" and any other index gives "R".
        If cmbPayOption.SelectedIndex = 0 Then
            PremiumCode = "S"
        Else
            PremiumCode = "R"
        End If

        dBase_PremAmt = getPremium(cmbSalesChannel.Text, Convert.ToInt32(cmbPODTermofIllustration.Text), _
                                      cmbCoverageOption.Text, cmbPremFreq.Text, PremiumCode, _
                                       Gender, Convert.ToDouble(txtPODSumAssured.Text), Staff, Age)

        ' The modal premium is rounded first and then annualised. For example, a Half-Yearly base
        ' of 4000.4 gives 4000 × 2 = 8000, and a monthly base of 700.6 gives 701 × 12 = 8412 with
        ' a first-premium multiplier of 2.
        If cmbPremFreq.Text = "Annual" Or cmbPremFreq.Text = "Yearly" Then
            dAnnualPremium = Math.Round(dBase_PremAmt, 0)
            totalFirstPremiumMultiplier = 1
        ElseIf cmbPremFreq.Text = "Half-Yearly" Then
            dAnnualPremium = Math.Round(dBase_PremAmt, 0) * 2
            totalFirstPremiumMultiplier = 1
        ElseIf cmbPremFreq.Text = "Monthly-Direct Debit" Or cmbPremFreq.Text.ToUpper.Contains("CC") Then
            dAnnualPremium = Math.Round(dBase_PremAmt, 0) * 12
            totalFirstPremiumMultiplier = 2
        ElseIf cmbPremFreq.Text = "Monthly-ECS" Or cmbPremFreq.Text = "Monthly-Credit Card" Then
            dAnnualPremium = Math.Round(dBase_PremAmt, 0) * 12
            totalFirstPremiumMultiplier = 2
        Else
            ' An unlisted frequency keeps the modal amount as the annual figure and leaves
            ' totalFirstPremiumMultiplier as it was before.
            dAnnualPremium = Math.Round(dBase_PremAmt, 0)
        End If

        If cmbPremFreq.Visible = False Then
            totalFirstPremiumMultiplier = 1
        End If

        'Check Backdated
        Dim blnBackDatedMonth As Integer
        blnBackDatedMonth = BackDatedMonth(cmbPODPCDay.Text, cmbPODPCMonth.Text, cmbPODPCYear.Text)
        ' dNSAPCharges is set to 0 here, so it adds nothing to the tax and total sums below.
        dNSAPCharges = 0

        If NoServiceTax = True Then

            dServiceTax = 0.0
            dEduCess = 0.0
            dServiceTaxOnMP = 0.0
            dEduCessOnMP = 0.0
            txtServiceTax.Text = 0
            txtEduCess.Text = 0

        Else
            ' Tax on the annual figure is rounded at each step, while tax on the modal figure is
            ' kept unrounded for later sums. For an annual premium of 8412, service tax is
            ' Round(1009.44) = 1009 and cess is Round(30.27) = 30. For a modal premium of 701, the
            ' boxes show 84 and 3. Math.Round rounds halves to even.
            dServiceTax = Math.Round((dAnnualPremium + dNSAPCharges) * 0.12)
            dEduCess = Math.Round(0.03 * dServiceTax)
            dServiceTaxOnMP = (dBase_PremAmt + dNSAPCharges) * 0.12
            dEduCessOnMP = 0.03 * ((dBase_PremAmt + dNSAPCharges) * 0.12)
            txtServiceTax.Text = Math.Round(dServiceTaxOnMP)
            txtEduCess.Text = Math.Round(dEduCessOnMP)
        End If
        txtPremInst.Text = Math.Round(dBase_PremAmt)
        dTotalPremiumWOXRT = dAnnualPremium + dServiceTax + dEduCess
        dTotalFirstPremXRT = dAnnualPremium + dNSAPCharges + dServiceTax + dEduCess

        ' With a multiplier of 2 and a modal premium of 701, the total first premium is Round(2 ×
        ' (701 + 84.12 + 2.5236)) = 1575. The two branches differ only by dNSAPCharges.
        If AgeProofType(AgeProof) Then
            txtTotFirstPrem.Text = Math.Round(totalFirstPremiumMultiplier * (dBase_PremAmt + dNSAPCharges + dServiceTaxOnMP + dEduCessOnMP))
        Else
            txtTotFirstPrem.Text = Math.Round(totalFirstPremiumMultiplier * (dBase_PremAmt + dServiceTaxOnMP + dEduCessOnMP))
        End If
        txtStEduCess.Text = Math.Round(dServiceTaxOnMP + dEduCessOnMP)

        ' These rounded values are kept in shared fields for other code to read.
        dSTEduCessArrear = Math.Round(dServiceTax + dEduCess)
        dPremInst = Math.Round(dBase_PremAmt)

        CalcModalPremium = True
        objParameterToRead = Nothing
    End Function

    ''' <summary>
    ''' Writes into row 0 of each table, so those rows must already exist; AcceptChanges then marks
    ''' the applicant row as unchanged.
    ''' </summary>
    Public Overrides Sub WriteApplicantData(ByRef dt As DataSet)
        dt.Tables("Application").Rows(0)("applicationFormNumber") = AppNo
        dt.Tables("applicant").Rows(0)("ageProofDescription") = AgeProof
        dt.Tables("applicant").Rows(0)("ageAtEntry") = Age
        dt.Tables("applicant").Rows(0)("incomeProofDescription") = IncomeProof
        dt.Tables("applicant").Rows(0)("incomeProofCode") = FindProofCode(IncomeProof).ToString
        ' Only the exact text "Not Submitted" gives "false" for a proof flag; any other text gives
        ' "true".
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
        dt.Tables("applicant").Rows(0)("ageProofType") = IIf(AgeProofType(AgeProof), "Non Standard", "Standard")
        ' PAN takes precedence over Form 60/61; if neither is set, the column is left as it was.
        If IsPan = True Then
            dt.Tables("applicant").Rows(0)("additionalDocumentRequired") = "PAN"
        ElseIf IsForm60 = True Then
            dt.Tables("applicant").Rows(0)("additionalDocumentRequired") = "FORM60/61"
        End If
        dt.Tables("applicant").AcceptChanges()

    End Sub

    ''' <summary>
    ''' ProductID 0 overwrites the existing first products row, and any other ID appends a new row
    ''' linked to that ID. The sub-name depends on whether the coverage text contains "OPTION II" in
    ''' any case.
    ''' </summary>
    Public Overrides Sub WriteProductData(ByRef dt As DataSet, ByVal ProductID As Integer, Optional ByVal ComboSeqNo As Integer = 1)
        Dim i As Integer = 0
        Dim newRow As DataRow
        Dim Product_SubName As String
        If cmbCoverageOption.Text.ToUpper.Contains("OPTION II") Then
            Product_SubName = "HP_Option 2"
        Else
            Product_SubName = "HP_Option 1"
        End If

        If ProductID = 0 Then

            dt.Tables("products").Rows(0)("productCode") = strProductCode
            dt.Tables("products").Rows(0)("productName") = StrProductName
            dt.Tables("products").Rows(0)("productSubName") = Product_SubName
            dt.Tables("products").Rows(0)("basePlanSumAssured") = txtPODSumAssured.Text
            dt.Tables("products").Rows(0)("basePremium") = dBase_PremAmt
            dt.Tables("products").Rows(0)("totalPremiumWOXRT") = dTotalPremiumWOXRT
            dt.Tables("products").Rows(0)("totalPremiumXRT") = dTotalPremiumXRT
            dt.Tables("products").Rows(0)("modeOfPayment") = cmbPremFreq.Text
            dt.Tables("products").Rows(0)("modeOfPaymentFPD") = PayModeFPD
            ' Both first-premium columns take the same text from the total first premium box.
            dt.Tables("products").Rows(0)("totalFirstPremiumWOXRT") = txtTotFirstPrem.Text
            dt.Tables("products").Rows(0)("totalFirstPremiumXRT") = txtTotFirstPrem.Text
            dt.Tables("products").Rows(0)("collectedProductFPD") = TotalFPD
            dt.Tables("products").Rows(0)("comboSeqNo") = ComboSeqNo

            ' The term is "LT" only if the term list holds it; with PopulateTerm's single item 5,
            ' an entry age of 30 gives a maturity age of 35.
            If cmbPODTermofIllustration.Text = "LT" Then
                i = Integer.Parse(txtHolderIBR.Text)
            Else
                i = Integer.Parse(cmbPODTermofIllustration.Text)
            End If

            dt.Tables("products").Rows(0)("productTerm") = i

            dt.Tables("products").Rows(0)("productMaturityAge") = Age + i
            dt.Tables("products").Rows(0)("productVestingAge") = ""
            dt.Tables("products").Rows(0)("modalPremium") = dFinalPremium
            dt.Tables("products").Rows(0)("productFPD") = IIf(AgeProofType(AgeProof), dTotalFirstPremXRT, dTotalFirstPremWOXRT)


        Else
            newRow = dt.Tables("products").NewRow
            newRow("Application_Id") = 0
            newRow("products_Id") = ProductID
            newRow("productCode") = strProductCode
            newRow("productName") = StrProductName
            newRow("productSubName") = Product_SubName
            newRow("basePlanSumAssured") = txtPODSumAssured.Text
            newRow("basePremium") = dBase_PremAmt
            newRow("totalPremiumWOXRT") = dTotalPremiumWOXRT
            newRow("totalPremiumXRT") = dTotalPremiumXRT
            newRow("modeOfPayment") = cmbPremFreq.Text
            newRow("modeOfPaymentFPD") = PayModeFPD
            newRow("totalFirstPremiumWOXRT") = txtTotFirstPrem.Text
            newRow("totalFirstPremiumXRT") = txtTotFirstPrem.Text
            newRow("collectedProductFPD") = TotalFPD
            newRow("comboSeqNo") = ComboSeqNo
            newRow("productTerm") = cmbPODTermofIllustration.Text

            ' In an appended row, an "LT" term records the entry age as the maturity age and
            ' stores the raw term text in productTerm.
            If cmbPODTermofIllustration.Text = "LT" Then
                newRow("productMaturityAge") = Age
            Else
                newRow("productMaturityAge") = Age + Integer.Parse(cmbPODTermofIllustration.Text)
            End If

            newRow("productVestingAge") = ""
            newRow("modalPremium") = dFinalPremium
            newRow("productFPD") = IIf(AgeProofType(AgeProof), dTotalFirstPremXRT, dTotalFirstPremWOXRT)
            dt.Tables("products").Rows.Add(newRow)
        End If

        dt.Tables("products").AcceptChanges()
        dt.Tables("products").AcceptChanges()

    End Sub

End Class
