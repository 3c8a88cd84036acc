' Runs the entry screen for this product: Load sets the age and premium limits, fills the
' dropdowns, derives the spouse age from the day, month and year lists, and seeds a term of 10 and
' an annual income of 50,000. The handlers for term, PCD and pay mode work the term out from the
' planned age and Age, refresh ppt through Calculate_modal_prem, and rerun the upfront routines
' only when LoadComplete and LoadEXE are both set. ValidateInputData runs the age, pay-mode,
' age-plus-term, premium and sum-assured checks in turn. WriteApplicantData and WriteProductData
' copy applicant properties and control text into the "applicant" and "products" tables of a
' DataSet. LoadComplete stays False for the whole of Load, so handlers fired by setting selections
' there skip their recalculation.
Imports System.ComponentModel
Imports System.Windows
Imports System.Windows.Forms
Imports LAProducts.Common

Partial Public Class SystematicRetirementSolutionII
    Inherits Product

    ''' <summary>
    ''' objParameterToRead lives only for the span of Load and is set to Nothing at the end, so
    ''' parameter reads belong here and nowhere else.
    ''' </summary>
    Private Sub GSIP_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load

        LoadComplete = False
        btnDelete.Visible = blnShowDeleteButton
        objParameterToRead = New EBIParameters()

        ' UpdateLASection runs only when blnSetData is set, and before any of the lists below are
        ' filled.
        If blnSetData Then
            UpdateLASection()
        End If

        ' These limits drive the later checks: entry age 20 to 62, maturity age at most 75, and a
        ' minimum annual premium of 50,000. ValidateInputData, AgeorPCDChange and ValidatePremium
        ' read them.
        iMaxVestingAge = 75
        intMaxAgeAtMaturity = 75
        iMaxAge = 62
        iMinAge = 20
        intMinAP = 50000
        intMaxAP = 999999999999

        cmbSalesChannel.Items.Clear()
        ' The flag picks one of two fixed sales channel lists, and the first entry is always
        ' selected.
        If B_OBTERO_SaleChannel = False Then
            cmbSalesChannel.Items.AddRange(New Object() {"Proprietary", "Agency", "CA, Brokers & Others"})
        Else
            cmbSalesChannel.Items.AddRange(New Object() {"OBTERO Bank", "Bluechip", "OBTERO Securities", "Brokers", "Bajaj Capital"})
        End If
        cmbSalesChannel.SelectedIndex = 0

        ' The payment-mode list depends on blnShowDeleteButton; it is then locked to its first
        ' entry, so the user cannot change it here.
        PopulatePayModeRP(cmbPODPaymentMode, DropDownName.PayModeRP, blnShowDeleteButton)
        cmbPODPaymentMode.Enabled = False
        cmbPODPaymentMode.SelectedIndex = 0

        PopulatePayModeRP(cmbLAPayModeFPD, DropDownName.PayModeFPD, True)

        PopulatePayModeRP(cmbLAIncomeProof, DropDownName.IncomeProof, True)
        PopulatePayModeRP(cmbLAAddressProof, DropDownName.AddressProof, True)
        PopulatePayModeRP(cmbLAIdentityProof, DropDownName.IdentityProof, True)

        ' The spouse age bounds come from parameters, and the year list below is built from them.
        iMinSpouseAge = objParameterToRead.getValueForSArray("LTI_MinSpouseAge", 0)
        iMaxSpouseAge = objParameterToRead.getValueForSArray("LTI_MaxSpouseAge", 0)

        ' Day and month default to today, and indexes are zero-based, so the 15th of March gives
        ' day index 14 and month index 2.
        cmbPODSPDay.SelectedIndex = DatePart("d", Now) - 1
        cmbPODSPMonth.SelectedIndex = DatePart("M", Format(Now, "dd/MMMM/yyyy")) - 1

        ' Years run from the current year minus the max spouse age up to the current year minus
        ' the min, one entry per year. If the max is 60 and the min is 18, that gives 43 entries.
        ' Selecting index 0 afterwards needs at least one entry.
        Dim iStartYear As Integer = CInt(DatePart(DateInterval.Year, Now)) - iMaxSpouseAge
        Dim iEndYear As Integer = CInt(DatePart(DateInterval.Year, Now)) - iMinSpouseAge
        For iLoopYears As Integer = iStartYear To iEndYear
            cmbPODSPYear.Items.Add(iLoopYears)
        Next
        cmbPODSPYear.SelectedIndex = 0
        ' Caps the day at the length of the chosen month. Day index 30 (the 31st) in February of a
        ' non-leap year becomes Min(30, 28 − 1) = 27, the 28th.
        cmbPODSPDay.SelectedIndex = Math.Min(cmbPODSPDay.SelectedIndex, DateTime.DaysInMonth(Integer.Parse(cmbPODSPYear.Text), cmbPODSPMonth.SelectedIndex + 1) - 1)

        ' This runs only after the day, month and year lists all have a selection. The month text,
        ' day and year are joined with slashes and parsed with the invariant culture.
        txtPODSpouseAge.Text = ageCalculation(Date.Parse(cmbPODSPMonth.Text & "/" & cmbPODSPDay.Text & "/" & cmbPODSPYear.Text, System.Globalization.CultureInfo.InvariantCulture)).ToString

        MaritalChange()

        ' The default term is 10, and iTerm is kept equal to the text box.
        txtPODTerm.Text = 10
        iTerm = Convert.ToInt32(txtPODTerm.Text)


        cmbFunds.SelectedIndex = 0

        ' The planned ages are filled before the PPT, transfer month and fund lists get their
        ' first entry, and before Set_AnnualPremium reads them.
        Fill_PlannedAge()
        CmbPPT.SelectedIndex = 0
        CmbTransferMonth.SelectedIndex = 0
        CmbAtpFund.SelectedIndex = 0
        Set_AnnualPremium()
        RDModal.Checked = False
        chkAnnualincome.Checked = True
        txtPODModalPremium.Enabled = True
        txtAnnualIncome.Enabled = True

        ' The default income is 50,000, which equals intMinAP. The sum assured is ten times that,
        ' 500,000, and the modal premium starts at the same 50,000.
        txtAnnualIncome.Text = 10000 * 5
        txtPODSumAssured.Text = (Convert.ToInt64(txtAnnualIncome.Text) * 10).ToString
        txtPODModalPremium.Text = 10000 * 5

        ' From here on, Calculate_modal_prem does its work, and the handlers that also see LoadEXE
        ' rerun the upfront routines.
        LoadComplete = True
        objParameterToRead = Nothing
    End Sub
    ''' <summary>
    ''' Reads the term and, when present, the modal premium into dSNPPremDouble. It then picks
    ''' multiplicators from the exact mode text: Yearly 1/1, Half-Yearly 1/2, the four Monthly
    ''' variants 4/12, and any other text 2/12. An empty premium leaves both at 1.
    ''' </summary>
    Private Sub PremiumSTCalc()
        Dim dModalFactor As Double = 0.0
        Dim dAnnualFactor As Double = 0.0
        Dim iAnnualMultiplicator, iModalMultiplicator As Int32
        iAnnualMultiplicator = 1
        iModalMultiplicator = 1
        Dim DecRate, InstallRate As Double
        DecRate = 0.03
        InstallRate = 1.03

        iTerm = Convert.ToInt32(txtPODTerm.Text)
        If txtPODModalPremium.Text.Length > 0 Then
            dSNPPremDouble = Convert.ToDouble(txtPODModalPremium.Text)
            If cmbPODPaymentMode.Text = "Yearly" Then
                iAnnualMultiplicator = 1
                iModalMultiplicator = 1
            ElseIf cmbPODPaymentMode.Text = "Half-Yearly" Then
                iAnnualMultiplicator = 1
                iModalMultiplicator = 2
            ElseIf cmbPODPaymentMode.Text = "Monthly-Cash" Or cmbPODPaymentMode.Text = "Monthly-Cheque" Or cmbPODPaymentMode.Text = "Monthly-Demand Draft" Or cmbPODPaymentMode.Text = "Monthly-PDC" Then
                iAnnualMultiplicator = 4
                iModalMultiplicator = 12
            Else
                iAnnualMultiplicator = 2
                iModalMultiplicator = 12
            End If
        End If

    End Sub
    Private Sub PoPulateRiderTerms()
        Dim intTotalRiderTerm As Int32

    End Sub

    ''' <summary>
    ''' Sets iTerm to the planned age minus Age, so a planned age of 60 at age 35 gives 25. With no
    ''' planned age selected, iTerm is set to Age itself.
    ''' </summary>
    Private Function ExtendedTerm() As Int32
        If cmbPlannedAge.Text = "" Then
            iTerm = Age
        Else
            iTerm = Integer.Parse(cmbPlannedAge.Text) - Age
        End If

    End Function

    Private Sub EDRiders()

    End Sub

    Private Sub txtFRDRiderSATotal_Validated(ByVal sender As Object, ByVal e As EventArgs)
        PoPulateRiderTerms()
    End Sub

    Private Function ValidateSA(ByVal txtBox As TextBox) As Boolean
        Return True
    End Function

    ''' <summary>
    ''' The key press is dropped whenever onlynumber returns True for the character code.
    ''' </summary>
    Private Sub txtNumeric_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs)
        Dim intKeyChar As Int32 = Asc(e.KeyChar)
        e.Handled = onlynumber(intKeyChar)
    End Sub

    ''' <summary>
    ''' The call is late-bound on sender. A cleared box is set back to "0", so later parses of that
    ''' field see a number.
    ''' </summary>
    Private Sub txtNumeric_TextChanged(ByVal sender As Object, ByVal e As EventArgs)
        If Object.Equals(sender.Text, String.Empty) Then
            sender.Text = 0
        End If
    End Sub

#Region "Product Implementation"
    Public Overrides Sub PopulateTerm()

    End Sub

    ''' <summary>
    ''' The report path is relative to the working directory.
    ''' </summary>
    Public Sub btnGenerateQPE_Click(ByVal sender As Object, ByVal e As EventArgs)
        QPE(objFrmProduct, "QPE\QPE_TRAD.rpt")
    End Sub


    ''' <summary>
    ''' The rider terms are refreshed on every change, but the upfront values are only rebuilt and
    ''' allocated once loading has finished and LoadEXE is set.
    ''' </summary>
    Private Sub txtPODTerm_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs)

        PoPulateRiderTerms()
        If LoadComplete And LoadEXE Then
            PopulateUpfront()
            AllocateUpfrontValues()
        End If
    End Sub

    Private Sub cmbPODPCD_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        AgeorPCDChange()
        If LoadComplete And LoadEXE Then
            PopulateUpfront()
        End If
    End Sub

    ''' <summary>
    ''' Rebuilds the planned ages, then sets the term so that Age plus term equals the planned age:
    ''' 60 − 35 = 25. With no planned age, the term becomes Age. It then refreshes ppt. After
    ''' loading, it validates the input and either rejects a maturity age over intMaxAgeAtMaturity
    ''' or checks the sum assured against the term.
    ''' </summary>
    Public Overrides Sub AgeorPCDChange()

        Dim intTargetMaturityAge As Int32

        Fill_PlannedAge()

        If cmbPlannedAge.Text = "" Then
            txtPODTerm.Text = Age
        Else
            txtPODTerm.Text = Integer.Parse(cmbPlannedAge.Text) - Age
        End If

        Calculate_modal_prem()

        If LoadComplete And LoadEXE Then
            If ValidateInputData() Then
                If Not (txtPODTerm.Text = "") Then
                    intTargetMaturityAge = 0
                    intTargetMaturityAge = Convert.ToInt32(txtPODTerm.Text)

                    If Age + intTargetMaturityAge > intMaxAgeAtMaturity Then
                        MessageBox.Show("Invalid Maturity Age, Max maturity allowed age is " & intMaxAgeAtMaturity.ToString & " yrs", StrProductName)
                    Else
                        SumAssuredSustability(intTargetMaturityAge)
                    End If
                End If
            End If

        End If
    End Sub


    ''' <summary>
    ''' The parent form is told about the pay mode only when the delete button is hidden.
    ''' </summary>
    Private Sub cmbPODPaymentMode_Validated(ByVal sender As Object, ByVal e As EventArgs) Handles cmbPODPaymentMode.Validated

        If Not blnShowDeleteButton Then
            objFrmProduct.UpdatePayMode()
        End If

    End Sub

    ''' <summary>
    ''' Keeps the old index, refills the list, and maps the old index through SetPayModeIndex, since
    ''' the refilled list can differ from the old one.
    ''' </summary>
    Public Sub UpdateMode()
        Dim siSelectedIndex As Short
        siSelectedIndex = cmbPODPaymentMode.SelectedIndex
        PopulatePayModeRP(cmbPODPaymentMode, DropDownName.PayModeRP, blnShowDeleteButton)
        cmbPODPaymentMode.SelectedIndex = SetPayModeIndex(siSelectedIndex)
    End Sub

    ''' <summary>
    ''' ppt equals the term when the PPT text is "REGULAR PAY" in any case; otherwise it is the
    ''' numeric PPT text. Nothing changes until LoadComplete is True.
    ''' </summary>
    Public Sub Calculate_modal_prem()

        If LoadComplete = True Then
            If CmbPPT.Text.ToUpper = "REGULAR PAY" Then
                ppt = Convert.ToInt64(txtPODTerm.Text)
            Else
                ppt = Convert.ToInt64(CmbPPT.Text)
            End If
        End If

    End Sub

    ''' <summary>
    ''' intAnnPremium holds ppt, not a premium. The annual total is income × 1 for Yearly, × 2 for
    ''' Half-Yearly and × 12 otherwise. Only ppt values 10 and 5 are limit-checked. A failure shows
    ''' a message, writes the bound into the modal premium box and returns False. For example,
    ''' Monthly with income 4,000 gives 48,000, which is below 50,000, so it fails when ppt is 5.
    ''' </summary>
    Private Function ValidatePremium() As Boolean
        Dim intAnnPremium As Int16 = 0
        Dim intAnnualise As Double = 0
        Dim intTotalannualPremium As Double = 0
        ValidatePremium = True
        iTerm = Integer.Parse(txtPODTerm.Text)
        intAnnPremium = Integer.Parse(ppt)

        If cmbPODPaymentMode.Text.ToUpper = "YEARLY" Then
            intAnnualise = intAnnPremium * Double.Parse(txtAnnualIncome.Text)
            intTotalannualPremium = Double.Parse(txtAnnualIncome.Text)
        ElseIf cmbPODPaymentMode.Text.ToUpper = "HALF-YEARLY" Then
            intAnnualise = intAnnPremium * Double.Parse(txtPODModalPremium.Text) * 2
            intTotalannualPremium = Double.Parse(txtAnnualIncome.Text) * 2
        Else
            intAnnualise = intAnnPremium * Double.Parse(txtPODModalPremium.Text) * 12
            intTotalannualPremium = Double.Parse(txtAnnualIncome.Text) * 12
        End If

        Set_AnnualPremium()
        If intAnnPremium = 10 And intTotalannualPremium < intMinAP Then
            ValidatePremium = False
            MessageBox.Show("Minimum Annual Premium Should be Rs." & intMinAP, StrProductName)
            txtPODModalPremium.Text = intMinAP
        ElseIf intAnnPremium = 5 And intTotalannualPremium < intMinAP Then
            MessageBox.Show("Minimum Annual Premium Should be Rs." & intMinAP, StrProductName)
            ValidatePremium = False
            txtPODModalPremium.Text = intMinAP
        ElseIf intAnnPremium = 5 And intTotalannualPremium > intMaxAP Then
            MessageBox.Show("Maximum Annual Premium Should be Rs." & intMaxAP, StrProductName)
            ValidatePremium = False
            txtPODModalPremium.Text = intMaxAP
        End If
    End Function

    ''' <summary>
    ''' Turns a modal premium into an annual amount by mode: 5,000 under a monthly mode gives
    ''' 60,000. Any text other than Yearly or Half-Yearly counts as monthly.
    ''' </summary>
    Function CalcAnnualPremium(ByVal intprem As Int32)
        If cmbPODPaymentMode.Text.ToUpper = "YEARLY" Then
            Return intprem
        ElseIf cmbPODPaymentMode.Text.ToUpper = "HALF-YEARLY" Then
            Return intprem * 2
        Else
            Return intprem * 12
        End If

    End Function

    ''' <summary>
    ''' Writes into row 0 of the applicant table, so that row must already exist. Each proof flag is
    ''' "false" only for the exact text "Not Submitted".
    ''' </summary>
    Public Overrides Sub WriteApplicantData(ByRef dt As DataSet)

        dt.Tables("Application").Rows(0)("applicationFormNumber") = AppNo
        dt.Tables("applicant").Rows(0)("ageProofDescription") = AgeProof
        dt.Tables("applicant").Rows(0)("ageAtEntry") = Age
        dt.Tables("applicant").Rows(0)("incomeProofDescription") = IncomeProof
        dt.Tables("applicant").Rows(0)("incomeProofCode") = FindProofCode(IncomeProof).ToString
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
        dt.Tables("applicant").Rows(0)("ageProofType") = IIf(Common.AgeProofType(AgeProof), "Non Standard", "Standard")

        ' The first set flag wins, in the order PAN, Form 60/61, NRI declaration. If none is set,
        ' the column keeps its prior value.
        If IsPan = True Then
            dt.Tables("applicant").Rows(0)("additionalDocumentRequired") = "PAN"
        ElseIf IsForm60 = True Then
            dt.Tables("applicant").Rows(0)("additionalDocumentRequired") = "FORM60/61"
        ElseIf IsPanDeclarationNRI = True Then
            dt.Tables("applicant").Rows(0)("additionalDocumentRequired") = "LIEU_PAN"
        End If

        dt.Tables("applicant").AcceptChanges()

    End Sub

    ''' <summary>
    ''' CalculateComboPremium runs first. ProductID 0 overwrites row 0 with the fixed code "BA". Any
    ''' other ID appends a new row with Application_Id 0 and the product's own code and name. Every
    ''' premium column takes the modal premium text.
    ''' </summary>
    Public Overrides Sub WriteProductData(ByRef dt As DataSet, ByVal ProductID As Integer, Optional ByVal ComboSeqNo As Integer = 1)

        CalculateComboPremium()

        If ProductID = 0 Then
            dt.Tables("products").Rows(0)("productCode") = "BA"
            dt.Tables("products").Rows(0)("productName") = "Systematic Retirement Solution II"
            dt.Tables("products").Rows(0)("productSubName") = "BA"
            dt.Tables("products").Rows(0)("basePlanSumAssured") = txtPODSumAssured.Text
            dt.Tables("products").Rows(0)("basePremium") = txtPODModalPremium.Text
            dt.Tables("products").Rows(0)("totalPremiumWOXRT") = txtPODModalPremium.Text
            dt.Tables("products").Rows(0)("totalPremiumXRT") = txtPODModalPremium.Text
            dt.Tables("products").Rows(0)("modeOfPayment") = cmbPODPaymentMode.Text
            dt.Tables("products").Rows(0)("annualPremium") = txtPODModalPremium.Text
            dt.Tables("products").Rows(0)("modeOfPaymentFPD") = PayModeFPD
            dt.Tables("products").Rows(0)("totalFirstPremiumWOXRT") = txtPODModalPremium.Text
            dt.Tables("products").Rows(0)("totalFirstPremiumXRT") = txtPODModalPremium.Text
            dt.Tables("products").Rows(0)("collectedProductFPD") = TotalFPD
            dt.Tables("products").Rows(0)("comboSeqNo") = ComboSeqNo
            dt.Tables("products").Rows(0)("productTerm") = txtPODTerm.Text
            ' The maturity age is Age plus the term, so 35 + 25 = 60.
            dt.Tables("products").Rows(0)("productMaturityAge") = Age + Integer.Parse(txtPODTerm.Text)
            dt.Tables("products").Rows(0)("productVestingAge") = 0
            dt.Tables("products").Rows(0)("modalPremium") = txtPODModalPremium.Text
            dt.Tables("products").Rows(0)("productFPD") = txtPODModalPremium.Text

            dt.Tables("products").AcceptChanges()
        Else

            Dim dr As DataRow = dt.Tables("products").NewRow()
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
            dr("totalFirstPremiumWOXRT") = txtPODModalPremium.Text
            dr("totalFirstPremiumXRT") = txtPODModalPremium.Text
            dr("collectedProductFPD") = TotalFPD
            dr("comboSeqNo") = ComboSeqNo
            dr("productTerm") = txtPODTerm.Text
            dr("productMaturityAge") = Age + Integer.Parse(txtPODTerm.Text)
            ' A blank vesting age is written for added rows, where row 0 gets 0.
            dr("productVestingAge") = ""
            dr("modalPremium") = txtPODModalPremium.Text
            dr("productFPD") = txtPODModalPremium.Text

            dt.Tables("products").Rows.Add(dr)
        End If

        dt.Tables("products").AcceptChanges()

    End Sub

    ''' <summary>
    ''' Each check returns False at the first failure, after a message and usually a focus change.
    ''' ValidatePremium can rewrite the premium box before the sum-assured check runs.
    ''' </summary>
    Public Overrides Function ValidateInputData() As Boolean
        If objFrmProduct.ValidateBasicInput Then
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

        If (cmbPODPaymentMode.SelectedIndex = -1) Then
            MessageBox.Show("Please select Mode of Payment", StrProductName, MessageBoxButtons.OK)
            cmbPODPaymentMode.Focus()
            Return False
        End If

        ' Age plus term must reach iMinVestingAge; for example, term 25 plus age 35 gives 60.
        If Integer.Parse(txtPODTerm.Text) + Integer.Parse(Age) < iMinVestingAge Then
            MessageBox.Show("(Age + Term) should be greater than  " & iMinVestingAge, StrProductName)
            txtPODTerm.Focus()
            Return False
        End If

        If ValidatePremium() = False Then
            Return False
        End If

        If SumAssuredSustability(Integer.Parse(txtPODTerm.Text)) = False Then
            Return False
        End If
        Return True
    End Function
#End Region

End Class
