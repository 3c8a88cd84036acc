' Runs the entry screen for a retirement product. The load handler fills the dropdowns, sets the
' age and premium limits and seeds the defaults. Later change events recompute the term from the
' planned age, and recompute the premium from factor tables looked up by entry age and term.
' ValidatePremium annualises the entered premium by payment mode and forces it back inside the
' configured bounds. WriteApplicantData and WriteProductData copy the screen's values into the
' application DataSet. The LoadComplete flag gates recalculation, so events raised while the form
' is still being populated skip the table lookups.
Imports System.Math
Partial Public Class SystematicRetirementSolutionI
    Inherits Product

#Region "  Form Events"
    Private Sub GSIP_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' LoadComplete stays False until the end of this handler. Calculate_modal_prem therefore
        ' does nothing while the combos below receive their default selections, and the handlers
        ' that check LoadComplete skip the upfront refresh.
        LoadComplete = False
        btnDelete.Visible = blnShowDeleteButton
        objParameterToRead = New EBIParameters
        If blnSetData Then
            UpdateLASection()
        End If
        ' These limits are read later. AgeorPCDChange checks the maturity age against 75.
        ' Calculate_modal_prem only looks up factors for entry ages 15 to 65. ValidatePremium
        ' keeps the annualised premium between 50,000 and 300,000. The minimum age of 15 matches
        ' the Age - 15 row offset used in the factor lookups.
        iMaxVestingAge = 75

        intMaxAgeAtMaturity = 75
        iMaxAge = 65
        iMinAge = 15
        intMinAP = 50000
        intMaxAP = 300000
        cmbSalesChannel.Items.Clear()

        ' Two different sales channel lists are offered depending on the flag. In both cases the
        ' first entry becomes the selection.
        If Not B_OBTERO_SaleChannel Then
            cmbSalesChannel.Items.AddRange(New Object() {"Proprietary", "Agency", "CA, Brokers & Others"})
        Else
            cmbSalesChannel.Items.AddRange(New Object() {"OBTERO Bank", "Bluechip", "OBTERO Securities", "Brokers", "Bajaj Capital"})
        End If
        cmbSalesChannel.SelectedIndex = 0

        ' The payment mode combo is filled, locked and set to its first entry. The branches in
        ' ValidatePremium and CalcAnnualPremium then follow that entry unless UpdateMode
        ' repopulates the list.
        PopulatePayModeRP(cmbPODPaymentMode, DropDownName.PayModeRP, blnShowDeleteButton)
        cmbPODPaymentMode.Enabled = False
        cmbPODPaymentMode.SelectedIndex = 0
        PopulatePayModeRP(cmbLAPayModeFPD, DropDownName.PayModeFPD, True)

        PopulatePayModeRP(cmbLAIncomeProof, DropDownName.IncomeProof, True)

        PopulatePayModeRP(cmbLAAddressProof, DropDownName.AddressProof, True)

        PopulatePayModeRP(cmbLAIdentityProof, DropDownName.IdentityProof, True)

        ' The spouse age bounds come from the parameter store. They decide which birth years the
        ' year combo offers.
        iMinSpouseAge = objParameterToRead.getValueForSArray("LTI_MinSpouseAge", 0)
        iMaxSpouseAge = objParameterToRead.getValueForSArray("LTI_MaxSpouseAge", 0)

        ' Day and month start at today's date. The day index is zero-based, so the 5th is index 4.
        cmbPODSPDay.SelectedIndex = DatePart("d", Now) - 1
        cmbPODSPMonth.SelectedIndex = DatePart("M", Format(Now, "dd/MMMM/yyyy")) - 1
        Dim iYear, i, j As Integer
        ' The year list runs from the current year minus the maximum spouse age up to the current
        ' year minus the minimum spouse age. For example, bounds of 18 and 60 give 43 years,
        ' oldest first.
        i = Integer.Parse(DatePart(DateInterval.Year, Now)) - iMaxSpouseAge
        j = Integer.Parse(DatePart(DateInterval.Year, Now)) - iMinSpouseAge
        For iYear = i To j
            cmbPODSPYear.Items.Add(iYear)
        Next
        ' Index 0 is the earliest year, so the default spouse is the oldest allowed.
        cmbPODSPYear.SelectedIndex = 0
        ' The day is clamped so it exists in the chosen month and year. For example, day 29 of
        ' February in a non-leap year gives DaysInMonth 28, so the index becomes Min(28, 27) = 27,
        ' which is the 28th.
        cmbPODSPDay.SelectedIndex = Math.Min(cmbPODSPDay.SelectedIndex, DateTime.DaysInMonth(Integer.Parse(cmbPODSPYear.Text), cmbPODSPMonth.SelectedIndex + 1) - 1)
        ' The date string is parsed with the invariant culture so the order of its parts does not
        ' depend on the machine's locale. The resulting age is then displayed.
        txtPODSpouseAge.Text = Common.ageCalculation(Date.Parse(cmbPODSPMonth.Text & "/" & cmbPODSPDay.Text & "/" & cmbPODSPYear.Text, System.Globalization.CultureInfo.InvariantCulture)).ToString()

        MaritalChange()

        ' The default term is 10 years, and it is copied into the shared iTerm field.
        txtPODTerm.Text = 10
        iTerm = Convert.ToInt32(txtPODTerm.Text)
        cmbFunds.SelectedIndex = 0
        Fill_PlannedAge()
        CmbPPT.SelectedIndex = 0
        CmbTransferMonth.SelectedIndex = 0
        CmbAtpFund.SelectedIndex = 0
        Set_AnnualPremium()
        ' The form starts in modal-premium mode: the premium box is editable and the income box is
        ' disabled. The default premium of 50,000 equals intMinAP.
        RDModal.Checked = True
        chkAnnualincome.Checked = False
        txtPODModalPremium.Enabled = True
        txtAnnualIncome.Enabled = False
        txtPODModalPremium.Text = 50000
        txtAnnualIncome.Text = 0
        LoadComplete = True
        ' The load-time parameter reader is released here. Later code builds its own, as
        ' Calculate_modal_prem does.
        objParameterToRead = Nothing
    End Sub
#End Region

    Private Sub PremiumSTCalc()
        Dim PremFactor, PayFactor, ST As Double
        Dim dblPremium As Double = 0
        ST = 0
        Dim x, y As Integer
        x = 1
        y = 1
        PremFactor = 0.03
        PayFactor = 1.03
        ' Term and premium are read into the shared iTerm and dSNPPremDouble fields. A pair of
        ' factors is then chosen by payment mode: yearly 1 and 1, half-yearly 1 and 2, the four
        ' monthly variants 4 and 12, and anything else 2 and 12.
        iTerm = Convert.ToInt32(txtPODTerm.Text)
        If txtPODModalPremium.Text.Length > 0 Then
            dSNPPremDouble = Convert.ToDouble(txtPODModalPremium.Text)
            If cmbPODPaymentMode.Text = "Yearly" Then
                x = 1
                y = 1
            ElseIf cmbPODPaymentMode.Text = "Half-Yearly" Then
                x = 1
                y = 2
            ElseIf (cmbPODPaymentMode.Text = "Monthly-Cash") Or (cmbPODPaymentMode.Text = "Monthly-Cheque") Or (cmbPODPaymentMode.Text = "Monthly-Demand Draft") Or (cmbPODPaymentMode.Text = "Monthly-PDC") Then
                x = 4
                y = 12
            Else
                x = 2
                y = 12
            End If
        End If
    End Sub
    Private Sub PoPulateRiderTerms()

        Dim intTerm As Integer


    End Sub

    ''' <summary>
    ''' Sets iTerm to the planned age minus the current age. When no planned age is chosen, iTerm is
    ''' set to the age itself.
    ''' </summary>
    Private Function ExtendedTerm() As Integer
        If cmbPlannedAge.Text = "" Then
            iTerm = Age
        Else
            iTerm = Integer.Parse(cmbPlannedAge.Text) - Age
        End If
    End Function
    Private Sub EDRiders()

    End Sub

    Private Sub txtFRDRiderSATotal_Validated(ByVal sender As Object, ByVal e As System.EventArgs)
        PoPulateRiderTerms()
    End Sub


    Private Function ValidateSA(ByVal txtBox As TextBox) As Boolean

        Return 1

    End Function

    ''' <summary>
    ''' Whatever onlynumber returns becomes Handled, so a True result suppresses the keystroke.
    ''' </summary>
    Private Sub txtNumeric_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim KeyPress As Integer = Asc(e.KeyChar)
        e.Handled = onlynumber(KeyPress)
    End Sub

    Private Sub txtNumeric_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        ' An emptied box is refilled with 0, so the field never stays blank for later numeric
        ' parsing.
        If sender.Text = String.Empty Then sender.Text = 0
    End Sub

    Public Overrides Sub PopulateTerm()

    End Sub


    Public Sub btnGenerateQPE_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' Produces the quotation report from the QPE_TRAD report file, passing the owning product
        ' form.
        QPE(objFrmProduct, "QPE\QPE_TRAD.rpt")
    End Sub

    Private Sub txtPODTerm_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs)

        PoPulateRiderTerms()
        ' Upfront values are refreshed only after loading has finished and when LoadEXE is set.
        If LoadComplete And LoadEXE Then
            PopulateUpfront()
            AllocateUpfrontValues()
        End If


    End Sub

    Private Sub cmbPODPCD_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        AgeorPCDChange()
        If LoadComplete And LoadEXE Then
            PopulateUpfront()
        End If


    End Sub


    ''' <summary>
    ''' Recomputes the term from the planned age, refreshes the premium and, after load, checks the
    ''' maturity age. For example, age 40 with planned age 60 gives a term of 20.
    ''' </summary>
    Public Overrides Sub AgeorPCDChange()
        Fill_PlannedAge()
        Dim iAge As Integer


        If cmbPlannedAge.Text = "" Then
            txtPODTerm.Text = Age
        Else
            txtPODTerm.Text = Integer.Parse(cmbPlannedAge.Text) - Age
        End If
        Calculate_modal_prem()

        If LoadComplete And LoadEXE Then

            If ValidateInputData() Then
                If txtPODTerm.Text <> "" Then
                    iAge = 0
                    iAge = Convert.ToInt32(txtPODTerm.Text)

                    ' Age plus term must not exceed intMaxAgeAtMaturity. For example, age 40 with
                    ' a term of 40 gives 80, which is over 75, so a message is shown and
                    ' SumAssuredSustability is skipped.
                    If Age + iAge > intMaxAgeAtMaturity Then
                        MessageBox.Show("Invalid Maturity Age, Max maturity allowed age is " & intMaxAgeAtMaturity.ToString() & " yrs", StrProductName)
                        Exit Sub
                    End If
                    SumAssuredSustability(iAge)
                End If
            End If
        End If
    End Sub

    Private Sub cmbPODPaymentMode_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbPODPaymentMode.Validated

        ' A changed mode is passed to the product form only when the delete button is hidden.
        If Not blnShowDeleteButton Then objFrmProduct.UpdatePayMode()

    End Sub

    Public Sub UpdateMode()

        ' The old index is captured before repopulating, because refilling the list resets it.
        ' SetPayModeIndex then maps the old index onto the rebuilt list.
        Dim iOldPaymentModeIndex As Short = cmbPODPaymentMode.SelectedIndex
        PopulatePayModeRP(cmbPODPaymentMode, DropDownName.PayModeRP, blnShowDeleteButton)

        cmbPODPaymentMode.SelectedIndex = SetPayModeIndex(iOldPaymentModeIndex)


    End Sub


    ''' <summary>
    ''' Looks up three factors from two-dimensional parameter tables. The row is Age - 15, so age 15
    ''' is row 0. The column is term / 5 - 1, so term 10 gives column 1 and term 20 gives column 3.
    ''' The division is floating-point and CShort rounds the result, so term 12 gives 1.4, which
    ''' becomes 1.
    ''' </summary>
    Public Sub Calculate_modal_prem()

        If LoadComplete Then
            Dim PR As New EBIParameters 'Parameters with all the premium rates for calculations.
            If Age <= iMaxAge And Age >= iMinAge Then
                ' A premium paying term of "5" selects the _5 tables. Every other value selects
                ' the _10 tables.
                If CmbPPT.Text = "5" Then
                    Prem_factor = PR.getValueForDArray("SRS_Retirment_Prem_factor_5", CShort(Age - 15), CShort(Integer.Parse(txtPODTerm.Text) / 5 - 1))
                    WB_Min_Income_factor = PR.getValueForDArray("SRS_Min_Income_5", CShort(Age - 15), CShort(Integer.Parse(txtPODTerm.Text) / 5 - 1))
                    WB_Max_Income_factor = PR.getValueForDArray("SRS_Max_Income_5", CShort(Age - 15), CShort(Integer.Parse(txtPODTerm.Text) / 5 - 1))
                Else
                    Prem_factor = PR.getValueForDArray("SRS_Retirment_Prem_factor_10", CShort(Age - 15), CShort(Integer.Parse(txtPODTerm.Text) / 5 - 1))
                    WB_Min_Income_factor = PR.getValueForDArray("SRS_Min_Income_10", CShort(Age - 15), CShort(Integer.Parse(txtPODTerm.Text) / 5 - 1))
                    WB_Max_Income_factor = PR.getValueForDArray("SRS_Max_Income_10", CShort(Age - 15), CShort(Integer.Parse(txtPODTerm.Text) / 5 - 1))
                End If

                ' The minimum and maximum income factors are shown rounded to whole numbers.
                txtMinIncome.Text = Math.Round(WB_Min_Income_factor)
                txtMaxIncome.Text = Math.Round(WB_Max_Income_factor)

            End If
            ' In income mode the premium is derived from the income using whatever Prem_factor
            ' currently holds. For example, an income of 100,000 with a factor of 2.5 gives
            ' 250,000.
            If Not (RDModal.Checked = True) Then
                txtPODModalPremium.Text = Convert.ToInt64(Convert.ToInt64(txtAnnualIncome.Text) * Prem_factor)
            End If
        End If
    End Sub
    ''' <summary>
    ''' UAP holds the premium paying term. ModalPrem is the premium annualised by mode: ×1 yearly,
    ''' ×2 half-yearly, ×12 otherwise.
    ''' </summary>
    Private Function ValidatePremium() As Boolean

        Dim UAP As Short = 0
        Dim AP As Double = 0
        Dim ModalPrem As Double = 0
        Dim returncode As Boolean = True
        iTerm = Integer.Parse(txtPODTerm.Text)
        UAP = Integer.Parse(CmbPPT.Text)

        If cmbPODPaymentMode.Text.ToUpper = "YEARLY" Then
            AP = UAP * Double.Parse(txtPODModalPremium.Text)
            ModalPrem = Double.Parse(txtPODModalPremium.Text)
        ElseIf cmbPODPaymentMode.Text.ToUpper = "HALF-YEARLY" Then
            AP = UAP * Double.Parse(txtPODModalPremium.Text) * 2
            ModalPrem = Double.Parse(txtPODModalPremium.Text) * 2
        Else
            AP = UAP * Double.Parse(txtPODModalPremium.Text) * 12
            ModalPrem = Double.Parse(txtPODModalPremium.Text) * 12
        End If
        Set_AnnualPremium()
        ' Only paying terms of 5 or 10 are checked. An out-of-range premium shows a message, is
        ' reset to the violated bound and makes the function return False. For example, 4,000
        ' monthly is 48,000 a year, so it is reset to 50,000.
        If UAP = 10 And ModalPrem < intMinAP Then
            returncode = False
            MessageBox.Show("Minimum Annual Premium Should be Rs." & intMinAP, StrProductName)
            txtPODModalPremium.Text = intMinAP
        ElseIf UAP = 5 And ModalPrem < intMinAP Then
            MessageBox.Show("Minimum Annual Premium Should be Rs." & intMinAP, StrProductName)
            returncode = False
            txtPODModalPremium.Text = intMinAP
        ElseIf UAP = 10 And ModalPrem > intMaxAP Then
            returncode = False
            MessageBox.Show("Maximum Annual Premium Should be Rs." & intMaxAP, StrProductName)
            txtPODModalPremium.Text = intMaxAP
        ElseIf UAP = 5 And ModalPrem > intMaxAP Then
            MessageBox.Show("Maximum Annual Premium Should be Rs." & intMaxAP, StrProductName)
            returncode = False
            txtPODModalPremium.Text = intMaxAP
        End If

        Return (returncode)
    End Function


    ''' <summary>
    ''' Uses the same mode multipliers as ValidatePremium and returns the result as Object. For
    ''' example, 5,000 monthly returns 60,000.
    ''' </summary>
    Public Function CalcAnnualPremium(ByVal intprem As Integer) As Object
        If cmbPODPaymentMode.Text.ToUpper = "YEARLY" Then
            Return intprem
        ElseIf cmbPODPaymentMode.Text.ToUpper = "HALF-YEARLY" Then
            Return intprem * 2
        Else
            Return intprem * 12
        End If
    End Function
    ''' <summary>
    ''' Writes into row 0 of the applicant and Application tables, so those rows must already exist.
    ''' </summary>
    Public Overrides Sub WriteApplicantData(ByRef dt As DataSet)
        dt.Tables("Application").Rows(0)("applicationFormNumber") = AppNo
        dt.Tables("applicant").Rows(0)("ageProofDescription") = AgeProof
        dt.Tables("applicant").Rows(0)("ageAtEntry") = Age
        dt.Tables("applicant").Rows(0)("incomeProofDescription") = IncomeProof
        dt.Tables("applicant").Rows(0)("incomeProofCode") = FindProofCode(IncomeProof).ToString()
        ' A proof counts as provided unless its description is exactly "Not Submitted".
        dt.Tables("applicant").Rows(0)("addressAndPhotoProvided") = IIf(AddressPhotoProof = "Not Submitted", "false", "true")
        dt.Tables("applicant").Rows(0)("addressProofDescription") = AddressPhotoProof
        dt.Tables("applicant").Rows(0)("addressProofCode") = FindProofCode(AddressPhotoProof).ToString()
        dt.Tables("applicant").Rows(0)("identityProofProvided") = IIf(IdentityProof = "Not Submitted", "false", "true")
        dt.Tables("applicant").Rows(0)("identityProofDescription") = IdentityProof
        dt.Tables("applicant").Rows(0)("identityProofCode") = FindProofCode(IdentityProof).ToString()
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
        ' The first true flag wins, in the order PAN, then Form 60/61, then the NRI declaration.
        ' If none is set, the column is left as it was.
        If IsPan = True Then
            dt.Tables("applicant").Rows(0)("additionalDocumentRequired") = "PAN"
        ElseIf IsForm60 = True Then
            dt.Tables("applicant").Rows(0)("additionalDocumentRequired") = "FORM60/61"
        ElseIf IsPanDeclarationNRI = True Then
            dt.Tables("applicant").Rows(0)("additionalDocumentRequired") = "LIEU_PAN"
        End If

        ' AcceptChanges marks the written rows as unchanged.
        dt.Tables("applicant").AcceptChanges()
    End Sub

    ''' <summary>
    ''' CalculateComboPremium runs before anything is written. ProductID 0 overwrites row 0 with a
    ''' fixed code and name. Any other ID appends a new row that uses the class's product code and
    ''' name.
    ''' </summary>
    Public Overrides Sub WriteProductData(ByRef dt As DataSet, ByVal ProductID As Integer, Optional ByVal ComboSeqNo As Integer = 1)

        CalculateComboPremium()
        If ProductID = 0 Then
            dt.Tables("products").Rows(0)("productCode") = "AP"
            dt.Tables("products").Rows(0)("productName") = "Systematic Retirement Solution"
            dt.Tables("products").Rows(0)("productSubName") = "AP"
            dt.Tables("products").Rows(0)("basePlanSumAssured") = txtPODSumAssured.Text
            ' Every premium column, including annual and first-premium figures, takes the modal
            ' premium text as entered.
            dt.Tables("products").Rows(0)("basePremium") = (txtPODModalPremium.Text)
            dt.Tables("products").Rows(0)("totalPremiumWOXRT") = (txtPODModalPremium.Text)
            dt.Tables("products").Rows(0)("totalPremiumXRT") = txtPODModalPremium.Text
            dt.Tables("products").Rows(0)("modeOfPayment") = cmbPODPaymentMode.Text
            dt.Tables("products").Rows(0)("annualPremium") = txtPODModalPremium.Text

            dt.Tables("products").Rows(0)("modeOfPaymentFPD") = PayModeFPD
            dt.Tables("products").Rows(0)("totalFirstPremiumWOXRT") = (txtPODModalPremium.Text)
            dt.Tables("products").Rows(0)("totalFirstPremiumXRT") = (txtPODModalPremium.Text)
            dt.Tables("products").Rows(0)("collectedProductFPD") = TotalFPD
            dt.Tables("products").Rows(0)("comboSeqNo") = ComboSeqNo
            dt.Tables("products").Rows(0)("productTerm") = txtPODTerm.Text

            ' The maturity age is the entry age plus the term. For example, 40 plus 20 gives 60.
            dt.Tables("products").Rows(0)("productMaturityAge") = Age + Integer.Parse(txtPODTerm.Text)
            dt.Tables("products").Rows(0)("productVestingAge") = 0
            dt.Tables("products").Rows(0)("modalPremium") = txtPODModalPremium.Text
            dt.Tables("products").Rows(0)("productFPD") = txtPODModalPremium.Text
            dt.Tables("products").AcceptChanges()
        Else
            Dim dRow As DataRow = dt.Tables("products").NewRow()
            dRow("Application_Id") = 0
            dRow("products_Id") = ProductID
            dRow("productCode") = strProductCode
            dRow("productName") = StrProductName
            dRow("productSubName") = ""
            dRow("basePlanSumAssured") = txtPODSumAssured.Text
            dRow("basePremium") = (txtPODModalPremium.Text)
            dRow("totalPremiumWOXRT") = (txtPODModalPremium.Text)
            dRow("totalPremiumXRT") = (txtPODModalPremium.Text)
            dRow("modeOfPayment") = cmbPODPaymentMode.Text
            dRow("modeOfPaymentFPD") = PayModeFPD
            dRow("totalFirstPremiumWOXRT") = (txtPODModalPremium.Text)
            dRow("totalFirstPremiumXRT") = (txtPODModalPremium.Text)
            dRow("collectedProductFPD") = TotalFPD
            dRow("comboSeqNo") = ComboSeqNo
            dRow("productTerm") = txtPODTerm.Text
            dRow("productMaturityAge") = Age + Integer.Parse(txtPODTerm.Text)
            dRow("productVestingAge") = ""
            dRow("modalPremium") = txtPODModalPremium.Text
            dRow("productFPD") = txtPODModalPremium.Text
            dt.Tables("products").Rows.Add(dRow)
        End If
        dt.Tables("products").AcceptChanges()
    End Sub

End Class
