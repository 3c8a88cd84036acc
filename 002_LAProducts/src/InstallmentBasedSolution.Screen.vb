' Drives the entry form for an installment product with a fixed 10-year term. On load it fills the
' sales channel, payment mode, proof and spouse birth date dropdowns, sets entry-age limits, and
' offers a single term. Changing the payment mode sets the modal-to-annual multipliers, recomputes
' the annual premium through ValidatePremium and reloads the premium amounts allowed for that
' mode. ValidateInputData runs its checks in a fixed order, and WriteApplicantData and
' WriteProductData copy the form's values into row 0 of a DataSet's tables. LoadComplete is False
' for most of the load, so AgeorPCDChange and ValidateInputData do nothing until the controls are
' filled.
#Region " Imports "

Imports System.Data.SqlClient
#End Region

Partial Public Class InstallmentBasedSolution
    Inherits Product

#Region " InstallmentBasedSolution Form Code"

    ''' <summary>
    ''' LoadComplete is cleared first so that handlers which test it skip their work while the
    ''' dropdowns below are still being filled.
    ''' </summary>
    Private Sub Control_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.LoadComplete = False


        ' The same blnShowDeleteButton flag is also passed to PopulatePayModeRP for the payment
        ' mode list, and it is checked again in cmbPaymentMode_Validated.
        btnDelete.Visible = blnShowDeleteButton

        ' objParameterToRead exists only while the load runs and is set back to Nothing in the
        ' last step.
        objParameterToRead = New EBIParameters

        ' UpdateLASection runs only when blnSetData is set, and it runs before any dropdown on
        ' this form is filled.
        If blnSetData Then UpdateLASection()

        ' Setting range of Entries Age, Amount and Term
        iMaxAge = 54
        ' ValidateInputData enforces this entry-age range of 20 to 54 inclusive. An age of 55, for
        ' example, is rejected with the "Maximum Age" message.
        iMinAge = 20
        intMinAP = 65000


        'Sales Channel dropdown
        '----------------------
        cmbSalesChannel.Items.Clear()

        ' B_OBTERO_SaleChannel chooses which of two channel lists is shown. In both cases the
        ' first entry becomes the default.
        If B_OBTERO_SaleChannel = False Then
            cmbSalesChannel.Items.AddRange(New Object() {"Proprietary", "Agency", "CA, Brokers & Others"})
        Else
            cmbSalesChannel.Items.AddRange(New Object() {"OBTERO Bank", "Bluechip", "OBTERO Securities", "Brokers", "Bajaj Capital"})
        End If

        cmbSalesChannel.SelectedIndex = 0

        cmbPolicyTerm.Enabled = True

        ' The annual premium is never typed in. ValidatePremium writes it as the modal premium
        ' times intAPMultiplier.
        txtAnnualPremium.Enabled = False

        '----------------
        'Mode of Payment
        '----------------
        PopulatePayModeRP(cmbPaymentMode, DropDownName.PayModeRP, blnShowDeleteButton)

        'Added for non rider 
        cmbPaymentMode.Enabled = True
        ' If this changes the index, cmbPaymentMode_SelectedIndexChanged runs first. That handler
        ' sets the multipliers and reloads cmbPremiumAmount before the next line copies its text.
        cmbPaymentMode.SelectedIndex = 0

        ' The modal premium starts as whatever premium amount is currently selected.
        txtModalPremium.Text = cmbPremiumAmount.Text

        '-----------------------
        ' Set Payment Mode FPD
        '-----------------------
        PopulatePayModeRP(cmbLAPayModeFPD, DropDownName.PayModeFPD, True)

        ' The ECS city list is filled here but stays hidden until ValidatePremium finds the mode
        ' "Monthly-ECS".
        PopulatePayModeRP(cmbPODECSCity, DropDownName.ECS, True)

        '----------------------
        ' Populate Income Proofs 
        '----------------------
        PopulatePayModeRP(cmbLAIncomeProof, DropDownName.IncomeProof, True)

        '----------------------
        ' Populate Address Proofs 
        '----------------------
        PopulatePayModeRP(cmbLAAddressProof, DropDownName.AddressProof, True)

        '----------------------
        ' Populate Identity Proofs 
        '----------------------
        PopulatePayModeRP(cmbLAIdentityProof, DropDownName.IdentityProof, True)


        'Spouse Maximum and Minimum age setting 
        iMaxSpouseAge = 99
        ' A spouse age range of 0 to 99 makes the year list run from the current year minus 99 up
        ' to the current year, which is 100 entries.
        iMinSpouseAge = 0

        '----------------------------------------------------------
        'Nominee/Appointee/Proposer Details Started
        ' Setting the Date --- Start
        ' Populating the Day Combo
        '----------------------------------------------------------

        cmbPODSPDay.SelectedIndex = DatePart("d", Now) - 1
        ' Day and month default to today's values, converted to zero-based indexes by subtracting
        ' 1.
        cmbPODSPMonth.SelectedIndex = DatePart("M", Format(Now, "dd/MMMM/yyyy")) - 1

        ' Populating the Year Combo
        Dim iYear As Integer
        ' DatePart returns a number, so Int32.Parse works on its string form.
        Dim iYearFrom As Integer = Int32.Parse(DatePart(DateInterval.Year, Now)) - iMaxSpouseAge
        Dim iYearTo As Integer = Int32.Parse(DatePart(DateInterval.Year, Now)) - iMinSpouseAge

        ' Loop For Populating the Year Combo 
        For iYear = iYearFrom To iYearTo

            'Add to Year Combo
            cmbPODSPYear.Items.Add(iYear)

        Next iYear

        'Select the 1st Index in the Year Combo
        cmbPODSPYear.SelectedIndex = 0
        ' Index 0 is the earliest year, the current year minus 99. The day is clamped to that
        ' month's length: on 29 February, index 28 becomes 27 when that earlier year is not a leap
        ' year.
        cmbPODSPDay.SelectedIndex = Math.Min(cmbPODSPDay.SelectedIndex, DateTime.DaysInMonth(Integer.Parse(cmbPODSPYear.Text), cmbPODSPMonth.SelectedIndex + 1) - 1)
        'Show the Age of the Spouse in Non Editable Text Box.

        txtPODSpouseAge.Text = Common.ageCalculation(New Date(Integer.Parse(cmbPODSPYear.Text), Integer.Parse(cmbPODSPMonth.Text), Integer.Parse(cmbPODSPDay.Text))).ToString

        MaritalChange()

        ' The fund allocation panel is shown whenever RdbFundAllc is already checked when the form
        ' loads.
        If RdbFundAllc.Checked = True Then
            PnlFundAllc.Visible = True
        End If

        If RdbFundAllc.Checked = True Then
            PnlFundAllc.Visible = True
        End If

        '-------------------------
        'Set First Item as Default
        '-------------------------

        cmbPolicyTerm.Items.Clear()
        ' Only a 10-year term is offered, which matches the payment term of 10 fixed in
        ' PopulateTerm.
        cmbPolicyTerm.Items.Add(10)

        cmbPolicyTerm.SelectedIndex = 0

        ' LoadComplete must be True before AgeorPCDChange is called, otherwise that method's body
        ' is skipped.
        Me.LoadComplete = True

        LoadCounter = 1
        AgeorPCDChange()

        objParameterToRead = Nothing

    End Sub

    ''' <summary>
    ''' Reads the modal premium, with empty text treated as 0, and sets the multipliers from the
    ''' exact payment mode text. Yearly gives 1 and 1, Half-Yearly gives 1 and 2, and the four named
    ''' monthly modes give 4 and 12. Any other text, "Monthly-ECS" included, gives 2 and 12.
    ''' </summary>
    Private Sub PremiumSTCalc()
        Dim P, Q, RO As Double
        Dim temp As Double = 0
        RO = 0
        Q = 0.03  '3
        P = 1.03  '1+3


        ' Empty text is replaced with 0 so that the Convert calls below do not fail on "".
        If txtModalPremium.Text = "" Then txtModalPremium.Text = 0
        iTerm = Convert.ToInt32(txtModalPremium.Text)

        'IF THE ANNUAL INCOME IN GREATER THEN 0 ONLY THEN GO FOR THE CALCULATION
        If txtModalPremium.Text.Length > 0 Then

            dSNPPremDouble = Convert.ToDouble(txtModalPremium.Text)

            'reset premium amount to idenity annual factor default
            If cmbPaymentMode.Text = "Yearly" Then
                iPremMultiplyFactor = 1
                intAPMultiplier = 1
            ElseIf cmbPaymentMode.Text = "Half-Yearly" Then
                iPremMultiplyFactor = 1
                intAPMultiplier = 2
            ElseIf cmbPaymentMode.Text = "Monthly-Cash" Or cmbPaymentMode.Text = "Monthly-Cheque" Or cmbPaymentMode.Text = "Monthly-Demand Draft" Or cmbPaymentMode.Text = "Monthly-PDC" Then
                iPremMultiplyFactor = 4
                intAPMultiplier = 12
            Else
                iPremMultiplyFactor = 2
                intAPMultiplier = 12
            End If

        End If

    End Sub

#End Region

#Region "Code Added For Checking For Only Numeric Input "

    ''' <summary>
    ''' Not attached to any control with Handles in this file. When onlynumber returns True, Handled
    ''' is set and the keystroke is discarded.
    ''' </summary>
    Private Sub txtNumeric_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)

        Dim KeyAscii As Integer = Microsoft.VisualBasic.Asc(e.KeyChar)
        e.Handled = onlynumber(KeyAscii)

    End Sub

    Private Sub txtNumeric_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs)

        ' sender is late-bound here, which relies on Option Strict being Off. Setting the text to
        ' "0" raises TextChanged again, but the text is no longer empty, so the handler stops
        ' there.
        If Object.Equals(sender.Text, String.Empty) Then
            sender.Text = 0
        End If

    End Sub

#End Region

#Region "  Event handling and other codes Added by EBI Team"

    ''' <summary>
    ''' The payment term is fixed at 10 and locked against editing.
    ''' </summary>
    Public Overrides Sub PopulateTerm()

        txtPPT.Text = 10

        txtPPT.ReadOnly = True

    End Sub

    ''' <summary>
    ''' Rebuilds the term list with its only entry, "10", but only once the load has finished.
    ''' </summary>
    Public Overrides Sub AgeorPCDChange()

        If LoadComplete Then

            cmbPolicyTerm.Items.Clear()
            cmbPolicyTerm.Items.AddRange(New Object() {"10"})

            ' Select the First Plan Term in the list
            cmbPolicyTerm.SelectedIndex = 0
        End If
    End Sub

    ''' <summary>
    ''' Matches the mode by upper-case substring. "HALF" must be tested before "YEARLY" because
    ''' "HALF-YEARLY" also contains "YEARLY". Monthly modes give 4 and 12, and any mode matching
    ''' none of the three gives 2 and 12.
    ''' </summary>
    Private Sub cmbPaymentMode_SelectedIndexChanged( _
            ByVal sender As System.Object, _
            ByVal e As System.EventArgs) Handles cmbPaymentMode.SelectedIndexChanged

        If cmbPaymentMode.Text.ToUpper.Contains("HALF") Then
            iPremMultiplyFactor = 1
            intAPMultiplier = 2
        ElseIf cmbPaymentMode.Text.ToUpper.Contains("YEARLY") Then
            iPremMultiplyFactor = 1
            intAPMultiplier = 1
        ElseIf cmbPaymentMode.Text.ToUpper.Contains("MONTHLY") Then
            iPremMultiplyFactor = 4
            intAPMultiplier = 12
        Else
            iPremMultiplyFactor = 2
            intAPMultiplier = 12
        End If
        ' ValidatePremium uses the intAPMultiplier just set to compute the annual premium, so 5000
        ' monthly becomes 60000. It then reassigns both multipliers from the exact mode text.
        ValidatePremium()
        ' Each mode gets its own premium list, and the entries line up to the same annual figures.
        ' For example, 2500 × 12, 15000 × 2 and 30000 × 1 all give 30000, and the largest entries
        ' all give 240000.
        If cmbPaymentMode.Text.ToUpper.Contains("MONTHLY") Then
            cmbPremiumAmount.Items.Clear()
            cmbPremiumAmount.Items.AddRange(New Object() {"2500", "5000", "10000", "15000", "20000"})
            ' The term is reset to its only entry, and the first premium amount of the new list is
            ' selected.
            cmbPolicyTerm.SelectedIndex = 0
            cmbPremiumAmount.SelectedIndex = 0
        ElseIf cmbPaymentMode.Text.ToUpper.Contains("HALF") Then
            cmbPremiumAmount.Items.Clear()
            cmbPremiumAmount.Items.AddRange(New Object() {"15000", "30000", "60000", "90000", "120000"})
            cmbPolicyTerm.SelectedIndex = 0
            cmbPremiumAmount.SelectedIndex = 0
        ElseIf cmbPaymentMode.Text.ToUpper.Contains("YEARLY") Then
            cmbPremiumAmount.Items.Clear()
            cmbPremiumAmount.Items.AddRange(New Object() {"30000", "60000", "120000", "180000", "240000"})
            cmbPolicyTerm.SelectedIndex = 0
            cmbPremiumAmount.SelectedIndex = 0
        End If

    End Sub

    ''' <summary>
    ''' Once focus leaves the mode combo, objFrmProduct.UpdatePayMode is told about it, but only
    ''' when the delete button is hidden.
    ''' </summary>
    Private Sub cmbPaymentMode_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbPaymentMode.Validated

        If blnShowDeleteButton = False Then
            objFrmProduct.UpdatePayMode()
        End If

    End Sub

    ''' <summary>
    ''' Writes the annual premium, sets the multipliers from the exact mode text, and shows the ECS
    ''' city controls only for "Monthly-ECS".
    ''' </summary>
    Private Function ValidatePremium() As Boolean
        Dim iSS, p, aggAPREM As Double
        Dim sSS As Short = 0
        iSS = 0
        p = 0
        aggAPREM = 0
        ValidatePremium = True

        If txtModalPremium.Text = "" Then
            txtModalPremium.Text = 0
        End If

        ' The annual premium uses the multiplier in effect before the reassignment below. For
        ' example, 10000 with Half-Yearly (multiplier 2) gives 20000.
        txtAnnualPremium.Text = Convert.ToDouble(txtModalPremium.Text) * intAPMultiplier

        aggAPREM = Convert.ToDouble(txtAnnualPremium.Text)
        p = Convert.ToDouble(txtModalPremium.Text)
        If cmbPaymentMode.Text = "Yearly" Then
            iPremMultiplyFactor = 1
            intAPMultiplier = 1
        ElseIf cmbPaymentMode.Text = "Half-Yearly" Then
            iPremMultiplyFactor = 1
            intAPMultiplier = 2
        ElseIf cmbPaymentMode.Text = "Monthly-Cash" Or cmbPaymentMode.Text = "Monthly-Cheque" Or cmbPaymentMode.Text = "Monthly-Demand Draft" Or cmbPaymentMode.Text = "Monthly-PDC" Then
            iPremMultiplyFactor = 4
            intAPMultiplier = 12
        Else
            iPremMultiplyFactor = 2
            intAPMultiplier = 12
        End If
        ' The ECS city combo is shown only for "Monthly-ECS". If nothing is selected it defaults
        ' to the first city, so the ECS city check in ValidateInputData sees a value.
        If cmbPaymentMode.Text = "Monthly-ECS" Then

            lblPODECSCity.Visible = True
            cmbPODECSCity.Visible = True
            If cmbPODECSCity.SelectedIndex = -1 Then
                cmbPODECSCity.SelectedIndex = 0
            End If
        Else
            lblPODECSCity.Visible = False
            cmbPODECSCity.Visible = False
        End If

    End Function

#End Region

#Region " Writing the data into the app All DataTable "

    ''' <summary>
    ''' Writes into row 0 of the "Application" and "applicant" tables, so that row must already
    ''' exist. Boolean values are written as the strings "true" and "false".
    ''' </summary>
    Public Overrides Sub WriteApplicantData(ByRef dt As DataSet)

        dt.Tables("Application").Rows(0)("applicationFormNumber") = AppNo

        ' Applicant Details
        dt.Tables("applicant").Rows(0)("ageProofDescription") = AgeProof
        dt.Tables("applicant").Rows(0)("ageAtEntry") = Age
        dt.Tables("applicant").Rows(0)("incomeProofDescription") = IncomeProof

        dt.Tables("applicant").Rows(0)("incomeProofCode") = FindProofCode(IncomeProof).ToString()


        ' A proof counts as provided unless its text is exactly "Not Submitted". The matching code
        ' comes from FindProofCode.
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

        dt.Tables("applicant").Rows(0)("Staff") = Staff.ToString().ToLower

        dt.Tables("applicant").Rows(0)("MaritalStatus") = MaritalStatus

        ' When AgeProofType returns True for the chosen proof, the type is "Non Standard";
        ' otherwise it is "Standard".
        dt.Tables("applicant").Rows(0)("ageProofType") = IIf(AgeProofType(AgeProof), "Non Standard", "Standard")


        ' PAN takes priority over Form 60/61, which takes priority over the NRI declaration. If
        ' none is set, the column keeps its existing value.
        If IsPan = True Then
            dt.Tables("applicant").Rows(0)("additionalDocumentRequired") = "PAN"
        ElseIf IsForm60 = True Then
            dt.Tables("applicant").Rows(0)("additionalDocumentRequired") = "FORM60/61"
        ElseIf IsPanDeclarationNRI = True Then
            dt.Tables("applicant").Rows(0)("additionalDocumentRequired") = "LIEU_PAN"
        End If


        ' AcceptChanges marks the edits to the applicant row as committed.
        dt.Tables("applicant").AcceptChanges()

    End Sub

    ''' <summary>
    ''' CalculateComboPremium and generateInput must run first, because the dblProduct, strProduct
    ''' and tax fields read below come from them. The rows are filled only when ProductID is 0.
    ''' </summary>
    Public Overrides Sub WriteProductData(ByRef dt As DataSet, ByVal ProductID As Integer, Optional ByVal ComboSeqNo As Integer = 1)


        CalculateComboPremium()
        generateInput()  ' Changing the Input and premium into string 
        ' Data Filling
        ' Filling the Product Table
        If ProductID = 0 Then

            Dim dr As DataRow

            '------------------------
            ' Product 1  Filling 
            '------------------------

            dr = dt.Tables("products").NewRow

            dt.Tables("products").Rows(0).Item("productCode") = strProductCode
            dt.Tables("products").Rows(0).Item("productName") = StrProductName

            dt.Tables("products").Rows(0).Item("productSubName") = strProduct1Code

            dt.Tables("products").Rows(0).Item("basePlanSumAssured") = dblProduct1SumAssured
            dt.Tables("products").Rows(0).Item("basePremium") = dblProduct1Premium

            ' For the first product, the total and first-premium fields hold the sum of both
            ' products' total premiums.
            dt.Tables("products").Rows(0).Item("totalPremiumWOXRT") = dblProduct1TotalPremium + dblProduct2TotalPremium
            dt.Tables("products").Rows(0).Item("totalPremiumXRT") = dblProduct1TotalPremium + dblProduct2TotalPremium

            dt.Tables("products").Rows(0).Item("modeOfPayment") = strModeOfPayment

            dt.Tables("products").Rows(0).Item("annualPremium") = dblProduct1AnnualPremium

            dt.Tables("products").Rows(0).Item("multiplyingFactor") = saMult

            dt.Tables("products").Rows(0).Item("modeOfPaymentFPD") = PayModeFPD

            dt.Tables("products").Rows(0).Item("totalFirstPremiumWOXRT") = dblProduct1TotalPremium + dblProduct2TotalPremium
            dt.Tables("products").Rows(0).Item("totalFirstPremiumXRT") = dblProduct1TotalPremium + dblProduct2TotalPremium
            dt.Tables("products").Rows(0).Item("collectedProductFPD") = TotalFPD

            dt.Tables("products").Rows(0).Item("comboSeqNo") = ComboSeqNo

            ' New Fields adding for the stp Files

            dt.Tables("products").Rows(0).Item("productTerm") = dblProduct1Term
            ' The maturity age is the entry age plus the selected term, so an entry age of 30 with
            ' a 10-year term gives 40. The vesting age and product first premium deposit are
            ' written as 0.
            dt.Tables("products").Rows(0).Item("productMaturityAge") = Age + Integer.Parse(cmbPolicyTerm.Text)
            dt.Tables("products").Rows(0).Item("productVestingAge") = 0
            dt.Tables("products").Rows(0).Item("paymentTerm") = dblProduct1PPT
            dt.Tables("products").Rows(0).Item("premiumInstallment") = dblProduct1TotalPremium
            dt.Tables("products").Rows(0).Item("eduCess") = dblEduCess1
            dt.Tables("products").Rows(0).Item("serviceTax") = dblServiceTax1

            dt.Tables("products").Rows(0).Item("stAndEduCessArrears") = dblTotalTax1
            dt.Tables("products").Rows(0).Item("modalPremium") = dblProduct1Premium
            dt.Tables("products").Rows(0).Item("productFPD") = 0

            dt.Tables("products").AcceptChanges()

            '------------------------
            ' Product 2  Filling 
            '------------------------

            dr = dt.Tables("products").NewRow

            dt.Tables("products").Rows(0).Item("productCode") = strProductCode
            dt.Tables("products").Rows(0).Item("productName") = StrProductName
            ' This block writes the second product's sub-code, sum assured, premiums, term and
            ' taxes, and its totals cover only the second product.
            dt.Tables("products").Rows(0).Item("productSubName") = strProduct2Code

            dt.Tables("products").Rows(0).Item("basePlanSumAssured") = dblProduct2SumAssured
            dt.Tables("products").Rows(0).Item("basePremium") = dblProduct2Premium

            dt.Tables("products").Rows(0).Item("totalPremiumWOXRT") = dblProduct2TotalPremium
            dt.Tables("products").Rows(0).Item("totalPremiumXRT") = dblProduct2TotalPremium

            dt.Tables("products").Rows(0).Item("modeOfPayment") = strModeOfPayment

            dt.Tables("products").Rows(0).Item("annualPremium") = dblProduct2AnnualPremium

            dt.Tables("products").Rows(0).Item("multiplyingFactor") = saMult

            dt.Tables("products").Rows(0).Item("modeOfPaymentFPD") = PayModeFPD

            dt.Tables("products").Rows(0).Item("totalFirstPremiumWOXRT") = dblProduct2TotalPremium
            dt.Tables("products").Rows(0).Item("totalFirstPremiumXRT") = dblProduct2TotalPremium
            dt.Tables("products").Rows(0).Item("collectedProductFPD") = TotalFPD


            dt.Tables("products").Rows(0).Item("comboSeqNo") = ComboSeqNo

            dt.Tables("products").Rows(0).Item("productTerm") = dblProduct2Term
            dt.Tables("products").Rows(0).Item("productMaturityAge") = Age + Integer.Parse(cmbPolicyTerm.Text)
            dt.Tables("products").Rows(0).Item("productVestingAge") = 0
            dt.Tables("products").Rows(0).Item("paymentTerm") = dblProduct2PPT
            dt.Tables("products").Rows(0).Item("premiumInstallment") = dblProduct2TotalPremium
            dt.Tables("products").Rows(0).Item("eduCess") = dblEduCess2
            dt.Tables("products").Rows(0).Item("serviceTax") = dblServiceTax2

            dt.Tables("products").Rows(0).Item("stAndEduCessArrears") = dblTotalTax2
            dt.Tables("products").Rows(0).Item("modalPremium") = dblProduct2Premium
            dt.Tables("products").Rows(0).Item("productFPD") = 0

            dt.Tables("products").AcceptChanges()

        End If

        dt.Tables("products").AcceptChanges()

    End Sub

#End Region

    ''' <summary>
    ''' The checks run in this order, and the first one that fails returns False. A True result from
    ''' objFrmProduct.ValidateBasicInput is treated as a failure. The age messages show the limits
    ''' set in Control_Load.
    ''' </summary>
    Public Overrides Function ValidateInputData() As Boolean

        If Me.LoadComplete Then

            If objFrmProduct.ValidateBasicInput() Then
                Return False
            ElseIf Age < iMinAge Then
                MessageBox.Show("Minimum Age is " & CStr(iMinAge), StrProductName, MessageBoxButtons.OK)
                Return False


            ElseIf Age > iMaxAge Then
                MessageBox.Show("Maximum Age is " & CStr(iMaxAge), StrProductName, MessageBoxButtons.OK)
                Return False

            ElseIf cmbPaymentMode.SelectedIndex = -1 Then

                MessageBox.Show("Please select Mode of Payment", StrProductName, MessageBoxButtons.OK)
                cmbPaymentMode.Focus()
                Return False

            ElseIf (cmbPODECSCity.Text = "" Or cmbPODECSCity.Text = "Select") And cmbPODECSCity.Visible = True Then
                MessageBox.Show("Please Select the ECS City", StrProductName)
                cmbPODECSCity.Focus()
                Return False


            ElseIf ValidatePremium() = False Then
                Return False

            ElseIf RdbFundAllc.Checked Then

                ' With fund allocation chosen, the result depends entirely on ValidateNewFunds16
                ' applied to the two sets of fund boxes.
                If Not ValidateNewFunds16(txtFRDRICH, txtFRDGrowth, txtFRDMultiplier, txtFRDBalance, txtFRDProtecter, txtFRDPreserver, txtFRDFlexiBal, txtFRDRGFFund5, txtFRDRGFFund10, txtFRDMaxV, StrProductName, 1, txtFRDBalance2, txtFRDFlexiBal2, txtFRDGrowth2, txtFRDMultiplier2, txtFRDPreserver2, txtFRDProtecter2, txtFRDRICH2, txtFRDMaxV2) Then



                    Return False

                Else
                    Return True
                End If

            ElseIf RdbATPATS.Checked Then


                ' With ATP/ATS chosen, the fund, transfer month and funds combos must all be
                ' non-empty.
                If CmbAtpFund.Text = "" Or CmbTransferMonth.Text = "" Or cmbFunds.Text = "" Then
                    MessageBox.Show("Please Enter ATP/ATS Fund Value", StrProductName, MessageBoxButtons.OK)
                    Return False
                Else
                    Return True
                End If

            Else
                Return True
            End If
        End If
    End Function


End Class
