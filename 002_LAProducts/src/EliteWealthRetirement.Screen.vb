' Drives the entry screen for a retirement product and turns its inputs into application data. The
' load handler sets the age and premium limits, fills the drop-downs, and fills in a default
' spouse birth date, term and premium. It then sets LoadComplete, the flag that lets
' Fill_PlannedAge and Calculate_modal_prem act. The chosen planned age sets the term, and age and
' term pick the premium factor that links annual income to modal premium. ValidatePremium enforces
' the minimums using the shared Prem_factor, and the Write methods copy the screen values into
' rows of a DataSet.
Option Strict Off
Option Explicit On

Partial Public Class EliteWealthRetirement
    Inherits LAProducts.Product

    Private Sub GSIP_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' Keeps Fill_PlannedAge and Calculate_modal_prem inert until setup ends, so the control
        ' changes below do not trigger recalculation early.
        LoadComplete = False
        btnDelete.Visible = blnShowDeleteButton

        objParameterToRead = New EBIParameters

        If blnSetData = True Then

            UpdateLASection()

        End If

        ' These limits are read later: iMaxAge and iMinAge gate the factor lookup, and intMinAP
        ' and iMinAnnuty are the floors checked in ValidatePremium.
        iMaxVestingAge = 75
        iMaxAge = 65
        iMinAge = 15

        intMinAP = 500000
        iMinAnnuty = 500000
        cmbSalesChannel.Items.Clear()
        ' The flag chooses which of the two sales channel lists is shown, and the first entry of
        ' that list is then selected.
        If B_OBTERO_SaleChannel = False Then
            cmbSalesChannel.Items.AddRange(New Object() {"Proprietary", "Agency", "CA, Brokers & Others"})
        Else
            cmbSalesChannel.Items.AddRange(New Object() {"OBTERO Bank", "Bluechip", "OBTERO Securities", "Brokers", "Bajaj Capital"})
        End If


        cmbSalesChannel.SelectedIndex = 0


        PopulatePayModeRP(cmbPODPaymentMode, Product.DropDownName.PayModeRP, blnShowDeleteButton)
        ' The payment mode is filled from the shared list but locked to its first entry on this
        ' screen.
        cmbPODPaymentMode.Enabled = False
        cmbPODPaymentMode.SelectedIndex = 0

        PopulatePayModeRP(cmbLAPayModeFPD, Product.DropDownName.PayModeFPD, True)
        PopulatePayModeRP(cmbLAIncomeProof, Product.DropDownName.IncomeProof, True)
        PopulatePayModeRP(cmbLAAddressProof, Product.DropDownName.AddressProof, True)
        PopulatePayModeRP(cmbLAIdentityProof, Product.DropDownName.IdentityProof, True)
        cmbPortfolio.SelectedIndex = 1

        iMinSpouseAge = objParameterToRead.getValueForSArray("LTI_MinSpouseAge", 0)
        iMaxSpouseAge = objParameterToRead.getValueForSArray("LTI_MaxSpouseAge", 0)

        Dim i, j As Integer
        ' The day list is zero-based, so today's day number minus one selects it; for example, the
        ' 14th selects index 13.
        cmbPODSPDay.SelectedIndex = DatePart("d", Now) - 1
        ' The current date is formatted to a string and the month number is read back from it,
        ' then made zero-based.
        cmbPODSPMonth.SelectedIndex = DatePart("M", Format(Now, "dd/MMMM/yyyy")) - 1

        ' The year list runs from the current year minus the maximum spouse age up to the current
        ' year minus the minimum. With limits 18 and 60 it holds Y-60 to Y-18, oldest first. If
        ' the maximum is below the minimum, the loop adds nothing and selecting index 0 below
        ' throws.
        i = Integer.Parse(DatePart(DateInterval.Year, Now)) - iMaxSpouseAge
        j = Integer.Parse(DatePart(DateInterval.Year, Now)) - iMinSpouseAge
        For i = i To j
            cmbPODSPYear.Items.Add(i)

        Next
        ' Selects the earliest year, which gives the oldest spouse age allowed.
        cmbPODSPYear.SelectedIndex = 0
        ' Clamps the day to the last day of the chosen month and year. For example, day 31 in
        ' April becomes index 29 (the 30th), and 29 February in a non-leap year becomes the 28th.
        cmbPODSPDay.SelectedIndex = Math.Min(cmbPODSPDay.SelectedIndex, DateTime.DaysInMonth(Integer.Parse(cmbPODSPYear.Text), cmbPODSPMonth.SelectedIndex + 1) - 1)
        ' The date string is built month first and is read month first, whatever the machine's
        ' date order.
        txtPODSpouseAge.Text = (ageCalculation(DateTime.Parse(cmbPODSPMonth.Text & "/" & cmbPODSPDay.Text & "/" & cmbPODSPYear.Text, System.Globalization.CultureInfo.InvariantCulture))).ToString()
        MaritalChange()

        ' The default term is 10, and iTerm mirrors the text box for the calculations that read
        ' it.
        txtPODTerm.Text = 10
        iTerm = Convert.ToInt32(txtPODTerm.Text)
        txtPODModalPremium.Text = 500000
        ' LoadComplete is still False here, so this call returns without filling the list; the
        ' call after LoadComplete is set does the filling.
        Fill_PlannedAge()
        ' With the modal option checked, the premium is typed directly and the annual income box
        ' stays disabled at 0, so Calculate_modal_prem will not overwrite the premium.
        RDModal.Checked = True
        chkAnnualincome.Checked = False
        txtPODModalPremium.Enabled = True
        txtAnnualIncome.Enabled = False
        txtAnnualIncome.Text = 0
        txtPODModalPremium.Text = 500000
        LoadComplete = True
        Fill_PlannedAge()
        ' The reader is only needed during load; Calculate_modal_prem creates its own
        ' EBIParameters when it runs.
        objParameterToRead = Nothing
    End Sub

    ''' <summary>
    ''' Lists planned retirement ages from max(45, Age+10) to min(75, Age+30). Age 30 gives 45 to
    ''' 60, age 50 gives 60 to 75, and age 65 gives only 75. Above 65 the start passes 75 and the
    ''' list stays empty, so nothing is selected. The list is cleared first so repeated calls do not
    ''' add duplicates.
    ''' </summary>
    Public Sub Fill_PlannedAge()
        Dim Minterm As Long
        If LoadComplete Then
            Dim i As Long
            cmbPlannedAge.Items.Clear()
            i = Math.Max(45, Age + 10)
            Minterm = Math.Min(75, Age + 30)
            For i = i To Minterm
                cmbPlannedAge.Items.Add(i)

            Next

            ' Guards the selection, because setting index 0 on an empty list would throw.
            If cmbPlannedAge.Items.Count > 0 Then
                cmbPlannedAge.SelectedIndex = 0
            End If
        End If
    End Sub

    ''' <summary>
    ''' Only iTerm and dSNPPremDouble outlive this call. The frequency and term pair worked out per
    ''' payment mode stays local: Yearly is 1/1, Half-Yearly is 1/2, the four monthly modes are
    ''' 4/12, and any other mode is 2/12. An empty term box makes Convert.ToInt32 throw.
    ''' </summary>
    Private Sub PremiumSTCalc()
        Dim PeriodPer, PeriodPerST, TempPart As Double
        Dim PeriodFreq, PeriodTerm As Integer
        PeriodPer = 0
        TempPart = 0
        PeriodFreq = 1
        PeriodTerm = 1
        PeriodPer = 0.03
        PeriodPerST = 1.03
        iTerm = Convert.ToInt32(txtPODTerm.Text)
        If txtPODModalPremium.Text.Length > 0 Then

            dSNPPremDouble = Convert.ToDouble(txtPODModalPremium.Text)

            If cmbPODPaymentMode.Text = "Yearly" Then
                PeriodFreq = 1
                PeriodTerm = 1
            ElseIf cmbPODPaymentMode.Text = "Half-Yearly" Then
                PeriodFreq = 1
                PeriodTerm = 2

            ElseIf cmbPODPaymentMode.Text = "Monthly-Cash" Or cmbPODPaymentMode.Text = "Monthly-Cheque" Or cmbPODPaymentMode.Text = "Monthly-Demand Draft" Or cmbPODPaymentMode.Text = "Monthly-PDC" Then
                PeriodFreq = 4
                PeriodTerm = 12
            Else
                PeriodFreq = 2
                PeriodTerm = 12

            End If
        End If

    End Sub


    Private Sub PoPulateRiderTerms()

    End Sub

    ''' <summary>
    ''' The term is the planned age minus the current age; for example, planned age 60 at age 35
    ''' gives 25. When no planned age is chosen, the term falls back to the age itself. The result
    ''' is also stored in iTerm.
    ''' </summary>
    Private Function ExtendedTerm() As Integer
        If cmbPlannedAge.Text = "" Then
            iTerm = Age
        Else
            iTerm = Int32.Parse(cmbPlannedAge.Text) - Age
        End If
        Return iTerm
    End Function

    Private Sub EDRiders()

    End Sub

    Private Sub txtFRDRiderSATotal_Validated(ByVal sender As Object, ByVal e As System.EventArgs)
        PoPulateRiderTerms()
    End Sub

    Private Function ValidateSA(ByVal txtBox As TextBox) As Boolean
        Return True
    End Function

    'Default Value for the textbox - null
    Private Sub txtNumeric_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        ' With Option Strict Off, the late-bound Text is set to "0". That raises TextChanged
        ' again, but the second pass sees "0" and stops, so later Parse calls always get a number.
        If Equals(sender.Text, String.Empty) Then sender.Text = 0
    End Sub

    Public Overrides Sub PopulateTerm()
    End Sub

    Public Sub btnGenerateQPE_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        QPE(objFrmProduct, "QPE\QPE_TRAD.rpt")


    End Sub

    Private Sub txtPODTerm_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        PoPulateRiderTerms()
        ' Upfront values are refreshed only after the load has finished and when LoadEXE is set.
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
    ''' Refilling the planned ages selects the first one, so the term is reset from it. At age 30
    ''' the first planned age is 45, giving a term of 15. The premium is then recalculated for the
    ''' new age and term.
    ''' </summary>
    Public Overrides Sub AgeorPCDChange()

        Fill_PlannedAge()
        If cmbPlannedAge.Text = "" Then
            txtPODTerm.Text = Age

        Else
            txtPODTerm.Text = Int32.Parse(cmbPlannedAge.Text) - Age

        End If
        Calculate_modal_prem()

    End Sub
    ''' <summary>
    ''' Looks up Prem_factor in a two-dimensional parameter table, with the row at Age-15 and the
    ''' column at term-9. Age 15 with term 10 reads row 0, column 1. Outside ages 15 to 65 no lookup
    ''' is done, and Prem_factor keeps its previous value.
    ''' </summary>
    Public Sub Calculate_modal_prem()
        If LoadComplete Then
            Dim OBJ As New EBIParameters
            If Age <= iMaxAge And Age >= iMinAge Then
                Prem_factor = OBJ.getValueForDArray("EL_Wealth_Retirment_factor", Age - 15, Int32.Parse(txtPODTerm.Text) - 9)


            End If

            ' Only in income mode is the premium derived. Income is multiplied by the factor and
            ' then rounded by Convert.ToInt64, which rounds halves to even; for example, 600000 ×
            ' 0.9 gives 540000.
            If RDModal.Checked = False Then
                txtPODModalPremium.Text = Convert.ToInt64(Convert.ToInt64(txtAnnualIncome.Text) * (Prem_factor))
            End If


        End If
    End Sub

    Private Sub cmbPODPaymentMode_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbPODPaymentMode.Validated
        ' The parent product form is told of the new pay mode only when the delete button is
        ' hidden.
        If Not (blnShowDeleteButton) Then
            objFrmProduct.UpdatePayMode()
        End If
    End Sub

    ''' <summary>
    ''' Repopulating the list resets its items, so the old index is remembered and mapped through
    ''' SetPayModeIndex to restore the selection.
    ''' </summary>
    Public Sub UpdateMode()
        Dim iIndex As Int16

        iIndex = cmbPODPaymentMode.SelectedIndex

        PopulatePayModeRP(cmbPODPaymentMode, Product.DropDownName.PayModeRP, blnShowDeleteButton)
        cmbPODPaymentMode.SelectedIndex = SetPayModeIndex(iIndex)
    End Sub

    Private Function ValidatePremium() As Boolean

        Dim intMod As Integer
        Dim iTempVar As Short
        Dim dOSPremium, dTotPremium As Double

        iTempVar = 0
        dTotPremium = 0
        dOSPremium = 0
        ValidatePremium = True

        iTerm = Integer.Parse(txtPODTerm.Text)


        ' dOSPremium annualises the modal premium: ×1 for Yearly, ×2 for Half-Yearly, ×12 for any
        ' other mode. For example, 50000 monthly becomes 600000, which clears the 500000 floor.
        If cmbPODPaymentMode.Text.ToUpper = "YEARLY" Then
            dTotPremium = iTempVar * Double.Parse(txtPODModalPremium.Text)
            dOSPremium = Double.Parse(txtPODModalPremium.Text)
        ElseIf cmbPODPaymentMode.Text.ToUpper = "HALF-YEARLY" Then
            dTotPremium = iTempVar * Double.Parse(txtPODModalPremium.Text) * 2
            dOSPremium = Double.Parse(txtPODModalPremium.Text) * 2
        Else
            dTotPremium = iTempVar * Double.Parse(txtPODModalPremium.Text) * 12
            dOSPremium = Double.Parse(txtPODModalPremium.Text) * 12

        End If

        ' In income mode, an income below the floor fails validation and is reset to the minimum.
        ' The premium check below still runs, so both messages can appear.
        If chkAnnualincome.Checked = True Then
            If Double.Parse(txtAnnualIncome.Text) < iMinAnnuty Then
                ValidatePremium = False
                MessageBox.Show("Minimum Annual Income Should be Rs." & iMinAnnuty, StrProductName)
                txtAnnualIncome.Text = iMinAnnuty

            End If
        End If


        If dOSPremium < intMinAP Then
            ValidatePremium = False
            MessageBox.Show("Minimum Annual Premium Should be Rs." & intMinAP, StrProductName)
            If chkAnnualincome.Checked = True Then
                ' Back-solves the income from the minimum premium and rounds the income, then the
                ' premium, up to the next 1000. With factor 0.7, 500000/0.7 gives 714285.7, which
                ' Math.Round turns into 714286 and which rounds up to 715000. The premium is then
                ' 715000 × 0.7 = 500500, which rounds up to 501000. This needs a nonzero
                ' Prem_factor from Calculate_modal_prem.
                txtAnnualIncome.Text = Math.Round(intMinAP / Prem_factor)

                intMod = CInt(Double.Parse(txtAnnualIncome.Text) Mod 1000)
                If intMod > 0 Then
                    txtAnnualIncome.Text = Double.Parse(txtAnnualIncome.Text) - intMod + 1000

                End If
                txtPODModalPremium.Text = Convert.ToInt64(Double.Parse(txtAnnualIncome.Text) * (Prem_factor))
                intMod = CInt(Double.Parse(txtPODModalPremium.Text) Mod 1000)
                If intMod > 0 Then
                    txtPODModalPremium.Text = Double.Parse(txtPODModalPremium.Text) - intMod + 1000

                End If
            End If
        End If
    End Function


    ''' <summary>
    ''' Uses the same multipliers as ValidatePremium, but in Integer arithmetic, so a large monthly
    ''' premium times 12 can overflow. With no declared return type, the result comes back as
    ''' Object.
    ''' </summary>
    Public Function CalcAnnualPremium(ByVal intprem As Integer)
        If cmbPODPaymentMode.Text.ToUpper = "YEARLY" Then
            Return intprem
        ElseIf cmbPODPaymentMode.Text.ToUpper = "HALF-YEARLY" Then
            Return intprem * 2
        Else
            Return intprem * 12
        End If

    End Function

    ''' <summary>
    ''' Writes into row 0 of the Application and applicant tables, so both rows must already exist.
    ''' Boolean facts are stored as the lowercase strings "true" and "false".
    ''' </summary>
    Public Overrides Sub WriteApplicantData(ByRef dt As DataSet)
        dt.Tables("Application").Rows(0).Item("applicationFormNumber") = AppNo
        dt.Tables("applicant").Rows(0).Item("ageProofDescription") = AgeProof
        dt.Tables("applicant").Rows(0).Item("ageAtEntry") = Age
        dt.Tables("applicant").Rows(0).Item("incomeProofDescription") = IncomeProof
        dt.Tables("applicant").Rows(0).Item("incomeProofCode") = FindProofCode(IncomeProof).ToString
        ' A proof counts as provided unless its description is exactly "Not Submitted".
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
        dt.Tables("applicant").Rows(0).Item("ageProofType") = IIf(AgeProofType(AgeProof), "Non Standard", "Standard")

        ' Only one additional document is recorded, in the order PAN, then Form 60/61, then lieu
        ' declaration. If none applies, the column keeps whatever it held.
        If IsPan = True Then
            dt.Tables("applicant").Rows(0).Item("additionalDocumentRequired") = "PAN"
        ElseIf IsForm60 = True Then
            dt.Tables("applicant").Rows(0).Item("additionalDocumentRequired") = "FORM60/61"
        ElseIf IsPanDeclarationNRI = True Then
            dt.Tables("applicant").Rows(0).Item("additionalDocumentRequired") = "LIEU_PAN"
        End If
        ' AcceptChanges marks the edited rows as unchanged, so a later data adapter update would
        ' not treat these values as modifications.
        dt.Tables("applicant").AcceptChanges()

    End Sub


    ''' <summary>
    ''' ProductID 0 overwrites the first products row; any other ID appends a new row carrying that
    ''' ID. The premium text is copied unchanged into every premium column. The maturity age is Age
    ''' plus the term; for example, 35 + 25 gives 60.
    ''' </summary>
    Public Overrides Sub WriteProductData(ByRef dt As DataSet, ByVal ProductID As Integer, Optional ByVal ComboSeqNo As Integer = 1)

        If ProductID = 0 Then
            dt.Tables("products").Rows(0).Item("productCode") = strProductCode
            dt.Tables("products").Rows(0).Item("productName") = StrProductName
            dt.Tables("products").Rows(0).Item("productSubName") = "ERS1"
            dt.Tables("products").Rows(0).Item("basePlanSumAssured") = dSumAssured
            dt.Tables("products").Rows(0).Item("basePremium") = txtPODModalPremium.Text
            dt.Tables("products").Rows(0).Item("totalPremiumWOXRT") = txtPODModalPremium.Text
            dt.Tables("products").Rows(0).Item("totalPremiumXRT") = txtPODModalPremium.Text
            dt.Tables("products").Rows(0).Item("modeOfPayment") = cmbPODPaymentMode.Text
            dt.Tables("products").Rows(0).Item("modeOfPaymentFPD") = PayModeFPD
            dt.Tables("products").Rows(0).Item("totalFirstPremiumWOXRT") = txtPODModalPremium.Text
            dt.Tables("products").Rows(0).Item("totalFirstPremiumXRT") = txtPODModalPremium.Text
            dt.Tables("products").Rows(0).Item("collectedProductFPD") = TotalFPD
            dt.Tables("products").Rows(0).Item("singlePremium") = ""
            dt.Tables("products").Rows(0).Item("comboSeqNo") = ComboSeqNo
            dt.Tables("products").Rows(0).Item("productTerm") = txtPODTerm.Text
            dt.Tables("products").Rows(0).Item("productMaturityAge") = Age + Int32.Parse(txtPODTerm.Text)
            dt.Tables("products").Rows(0).Item("productVestingAge") = ""
            dt.Tables("products").Rows(0).Item("modalPremium") = txtPODModalPremium.Text
            ' Both branches give the modal premium, so the FPD is the same whatever the age proof
            ' type.
            dt.Tables("products").Rows(0).Item("productFPD") = IIf(AgeProofType(AgeProof), txtPODModalPremium.Text, txtPODModalPremium.Text)
        Else
            Dim ProductData1 As DataRow
            ProductData1 = dt.Tables("products").NewRow
            ProductData1("Application_Id") = 0
            ProductData1("products_Id") = ProductID
            ProductData1("productCode") = strProductCode
            ProductData1("productName") = StrProductName
            ProductData1("productSubName") = "ERS1"
            ProductData1("basePlanSumAssured") = dSumAssured
            ProductData1("basePremium") = txtPODModalPremium.Text
            ProductData1("totalPremiumWOXRT") = txtPODModalPremium.Text
            ProductData1("totalPremiumXRT") = txtPODModalPremium.Text
            ProductData1("modeOfPayment") = cmbPODPaymentMode.Text
            ProductData1("modeOfPaymentFPD") = PayModeFPD
            ProductData1("totalFirstPremiumWOXRT") = txtPODModalPremium.Text
            ProductData1("totalFirstPremiumXRT") = txtPODModalPremium.Text
            ProductData1("collectedProductFPD") = TotalFPD
            ProductData1("singlePremium") = ""
            ProductData1("comboSeqNo") = ComboSeqNo
            ProductData1("productTerm") = txtPODTerm.Text
            ProductData1("productMaturityAge") = Age + Int32.Parse(txtPODTerm.Text)
            ProductData1("productVestingAge") = ""
            ProductData1("modalPremium") = txtPODModalPremium.Text
            ProductData1("productFPD") = IIf(AgeProofType(AgeProof), txtPODModalPremium.Text, txtPODModalPremium.Text)
            dt.Tables("products").Rows.Add(ProductData1)

        End If
        dt.Tables("products").AcceptChanges()
    End Sub

    ''' <summary>
    ''' Appends a products row with a fixed code, products_Id 1, a 10-year term and maturity at
    ''' Age+10, all priced from PinSup_Premium. The ruleDecisions and finalProductDecision rows
    ''' appended after it take the ProductID argument, with empty rule fields.
    ''' </summary>
    Public Sub WriteProductData1(ByRef dt As DataSet, ByVal ProductID As Integer, Optional ByVal ComboSeqNo As Integer = 1)

        Dim ProductData As DataRow
        ProductData = dt.Tables("products").NewRow

        ProductData("Application_Id") = 0
        ProductData("products_Id") = 1
        ProductData("productCode") = "AG"
        ProductData("productName") = StrProductName
        ProductData("productSubName") = "AGP"
        ProductData("basePlanSumAssured") = PinSup_SumAssured
        ProductData("basePremium") = PinSup_Premium
        ProductData("totalPremiumWOXRT") = PinSup_Premium
        ProductData("totalPremiumXRT") = PinSup_Premium
        ProductData("modeOfPayment") = cmbPODPaymentMode.Text
        ProductData("annualPremium") = PinSup_Premium
        ProductData("modeOfPaymentFPD") = PayModeFPD
        ProductData("totalFirstPremiumWOXRT") = PinSup_Premium
        ProductData("totalFirstPremiumXRT") = PinSup_Premium
        ProductData("collectedProductFPD") = TotalFPD
        ProductData("comboSeqNo") = ComboSeqNo
        ' The term and maturity age here are fixed and do not read the term box, unlike
        ' WriteProductData.
        ProductData("productTerm") = 10
        ProductData("productMaturityAge") = Age + 10
        ProductData("productVestingAge") = 0
        ProductData("modalPremium") = PinSup_Premium
        ProductData("productFPD") = PinSup_Premium
        dt.Tables("products").Rows.Add(ProductData)
        dt.Tables("products").AcceptChanges()

        Dim RuleData41 As DataRow
        RuleData41 = dt.Tables("ruleDecisions").NewRow
        RuleData41("products_Id") = ProductID
        RuleData41("ruleName") = ""
        RuleData41("decision") = ""
        RuleData41("comment") = ""
        RuleData41("requirement") = ""
        dt.Tables("ruleDecisions").Rows.Add(RuleData41)
        dt.Tables("ruleDecisions").AcceptChanges()

        Dim FinalProductDecision As DataRow
        FinalProductDecision = dt.Tables("finalProductDecision").NewRow
        FinalProductDecision("products_Id") = ProductID
        FinalProductDecision("ruleName") = ""
        FinalProductDecision("decision") = ""
        FinalProductDecision("comment") = ""
        FinalProductDecision("requirement") = ""
        dt.Tables("finalProductDecision").Rows.Add(FinalProductDecision)
        dt.Tables("finalProductDecision").AcceptChanges()

        dt.Tables("products").AcceptChanges()

    End Sub
End Class
