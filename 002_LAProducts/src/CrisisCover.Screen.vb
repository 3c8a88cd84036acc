' Drives the CrisisCover product screen. On load it reads age, sum-assured, term and vesting-age
' limits from EBIParameters, fills the date, term, payment-mode and proof combo boxes, and sets
' defaults. A change to the proposal date recomputes Age through GetAgeCalcBD, and Age in turn
' bounds the term list that PopulateTerm builds. Payment mode and ECS city are shared with the
' base product through BaseProdPaymentMode and BaseProdECSCityIndex: they are written when
' blnShowDeleteButton is False, and read back and locked when it is True. LoadComplete and LoadEXE
' hold back PopulateUpfront and validation until loading ends, after which ValidateInputData and
' the Write methods check the inputs and copy them into the shared DataSet.
Imports System
Imports System.Data
Imports System.Data.OleDb
Imports System.Math
Imports System.Windows.forms


Partial Public Class CrisisCover
    Inherits Product

    ''' <summary>
    ''' One handler serves the year, month and day combos. Age is recalculated on every change, but
    ''' the upfront figures are refreshed only once the screen has finished loading, so the date
    ''' defaults set during load do not trigger PopulateUpfront.
    ''' </summary>
    Private Sub cmbPODPCD_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbPODPCYear.SelectedIndexChanged, cmbPODPCMonth.SelectedIndexChanged, cmbPODPCDay.SelectedIndexChanged
        AgeorPCDChange()
        If LoadComplete And LoadEXE Then
            PopulateUpfront()
        End If
    End Sub
    ''' <summary>
    ''' Age changes only when all three date parts are selected and form a real date. Otherwise Age
    ''' keeps its earlier value.
    ''' </summary>
    Public Overrides Sub AgeorPCDChange()
        '===============================================================================================================================================
        '       Function Name            -AgeorPCDChange
        '       Function Purpose         -This Function is called for calculating the Age
        '   ---------------------------------------------------------------------------------------------------------------------------------------------
        If ((Not cmbPODPCMonth.SelectedIndex = -1) And (Not cmbPODPCDay.SelectedIndex = -1) And (Not cmbPODPCYear.SelectedIndex = -1)) Then

            ' Rejects days past the end of the chosen month. For example, day 31 with month 4
            ' fails because DaysInMonth returns 30, so the user is told and focus returns to the
            ' day combo.
            If DateTime.DaysInMonth(Int32.Parse(cmbPODPCYear.Text), Int32.Parse(cmbPODPCMonth.Text)) < Int32.Parse(cmbPODPCDay.Text) Then
                MessageBox.Show("The Date is not present on this month Please Select Another", StrProductName)
                cmbPODPCDay.Focus()
            Else
                ' The date is built from its year, month and day parts. The result is
                ' passed to GetAgeCalcBD as a string.
                Age = GetAgeCalcBD(New Date(Integer.Parse(cmbPODPCYear.Text), Integer.Parse(cmbPODPCMonth.Text), Integer.Parse(cmbPODPCDay.Text)).ToString)
            End If
        End If
    End Sub

    Private Sub CrisisCover_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        '===============================================================================================================================================
        '   Event Name               -Load
        '   Event Purpose            -This event is called for loading the product limits and the values of the combo boxes
        '   ---------------------------------------------------------------------------------------------------------------------------------------------
        LoadComplete = False
        ' Product limits are read once per load. Each call passes 0 as its second argument.
        objParameterToRead = New EBIParameters()
        btnDelete.Visible = blnShowDeleteButton
        iMinAge = objParameterToRead.getValueForSArray("CRIS_MinApplicantAge", 0)
        iMaxAge = objParameterToRead.getValueForSArray("CRIS_MaxApplicantAge", 0)
        iMinSA = objParameterToRead.getValueForSArray("CRIS_MinSA", 0)
        iMaxSA = objParameterToRead.getValueForSArray("CRIS_MaxSA", 0)
        iMinTerm = objParameterToRead.getValueForSArray("CRIS_MinTerm", 0)
        iMaxTerm = objParameterToRead.getValueForSArray("CRIS_MaxTerm", 0)
        ' iMaxMaturityAge is the upper bound of age plus term that PopulateTerm uses when it trims
        ' the term list.
        iMaxMaturityAge = objParameterToRead.getValueForSArray("CRIS_MaxVestingAge", 0)
        ' Takes Age as it stands before the date defaults below are applied. Selecting the year
        ' later recomputes Age through the date handler.
        iAge = Age

        ' The day and month indexes are today's day and month minus one, which places the first
        ' item of each list at index 0. The year combo is still empty here, so AgeorPCDChange
        ' skips its calculation.
        cmbPODPCDay.SelectedIndex = CInt(DatePart("d", Now)) - 1
        cmbPODPCMonth.SelectedIndex = CInt(DatePart("M", Format(Now, "dd/MMMM/yyyy"))) - 1
        ' From April onward only the current year is offered. Earlier in the year the previous
        ' year is also listed, and index 0 (the current year) is selected in both cases; that
        ' selection completes the date and computes Age.
        If DatePart("m", Now) >= 4 Then
            cmbPODPCYear.Items.Add(DatePart("yyyy", Now))
            cmbPODPCYear.SelectedIndex = 0
        Else
            cmbPODPCYear.Items.Add(DatePart("yyyy", Now))
            cmbPODPCYear.Items.Add(DatePart("yyyy", Now) - 1)
            cmbPODPCYear.SelectedIndex = 0
        End If
        ' The default sum assured is shown as text, and the numeric-only key filter applies only
        ' to typing.
        txtPODSumAssured.Text = "500000"
        PopulatePayModeRP(cmbPODPaymentMode, DropDownName.Health, blnShowDeleteButton)

        ' Built after the age and term limits are loaded, because PopulateTerm reads all of them.
        PopulateTerm()

        PopulatePayModeRP(cmbLAPayModeFPD, DropDownName.PayModeFPD, True)
        PopulatePayModeRP(cmbPODECSCity, DropDownName.ECS, True)
        PopulatePayModeRP(cmbLAIncomeProof, DropDownName.IncomeProof, True)
        PopulatePayModeRP(cmbLAAddressProof, DropDownName.AddressProof, True)
        PopulatePayModeRP(cmbLAIdentityProof, DropDownName.IdentityProof, True)
        cmbPODPaymentMode.SelectedIndex = 0
        ' Called directly because setting index 0 raises no event if the index is already 0. This
        ' makes sure the ECS city visibility and BaseProdPaymentMode match the default mode.
        cmbPODPaymentMode_SelectedIndexChanged(sender, e)
        If blnSetData Then
            UpdateLASection()
        End If

        ' As a secondary product whose base pays by Monthly-ECS, the screen copies the base
        ' product's ECS city and locks it so the two cannot differ.
        If blnShowDeleteButton And (BaseProdPaymentMode = "Monthly-ECS") Then
            cmbPODECSCity.SelectedIndex = BaseProdECSCityIndex
            cmbPODECSCity.Enabled = False
        End If
        ' Only from here on do date changes refresh PopulateUpfront and ValidateInputData do any
        ' checking.
        LoadComplete = True
        LoadEXE = True
    End Sub
    Public Overrides Sub PopulateTerm()
        '===============================================================================================================================================
        '       Function Name            -PopulateTerm
        '   Function Purpose         -This Function Populate Term
        '   ---------------------------------------------------------------------------------------------------------------------------------------------
        Dim i As Integer
        Dim strPrevTerms As String
        strPrevTerms = cmbPODTermofIllustration.Text
        cmbPODTermofIllustration.Items.Clear()
        ' The upper end of the term range depends on Age. For example, with iMinTerm 1, iMaxTerm
        ' 10 and iMaxMaturityAge 65, Age 60 takes the first branch and gives terms 1 to 5, while
        ' Age 30 gives 1 to 10. With iMaxTerm 60, Age 9 takes the second branch because 66 - 9 =
        ' 57 < 60, giving 1 to 56.
        If Age > iMaxTerm Then
            For i = iMinTerm To iMaxMaturityAge - Age
                cmbPODTermofIllustration.Items.Add(i)
            Next
        ElseIf (iMaxMaturityAge + 1 - Age) < iMaxTerm Then
            For i = iMinTerm To (iMaxMaturityAge - Age)
                cmbPODTermofIllustration.Items.Add(i)
            Next
        Else
            For i = iMinTerm To iMaxTerm
                cmbPODTermofIllustration.Items.Add(i)
            Next
        End If
        ' Tries to keep the term chosen before the rebuild selected, using the index
        ' Common.GetComboText returns for the old text. A blank or "Select" previous value falls
        ' back to the first term when the list has any items.
        If Not (strPrevTerms = "") And Not (strPrevTerms = "Select") Then
            cmbPODTermofIllustration.SelectedIndex = Common.GetComboText((strPrevTerms), cmbPODTermofIllustration)
        ElseIf cmbPODTermofIllustration.Items.Count > 0 Then
            cmbPODTermofIllustration.SelectedIndex = 0
        End If
    End Sub

    Private Sub txtPODSumAssured_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtPODSumAssured.KeyPress
        '===============================================================================================================================================
        '   Event Name               - KeyPress
        '   Event Purpose            -This function restricts user to enter numeric value only
        '   ---------------------------------------------------------------------------------------------------------------------------------------------
        Dim keyascii As Integer
        ' Setting e.Handled to True stops the key from reaching the text box, so the result of
        ' onlynumber decides whether the character is accepted.
        keyascii = Asc(e.KeyChar)
        e.Handled = onlynumber(keyascii)

    End Sub

    Private Sub txtPODSumAssured_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtPODSumAssured.TextChanged
        '===============================================================================================================================================
        '   Event Name               -TextChanged
        '   Event Purpose            -This Event sets the Sum Assured to 0 when it is empty
        '   Event Arguments          -sender,ByVal e
        '   ---------------------------------------------------------------------------------------------------------------------------------------------

        If String.Equals(txtPODSumAssured.Text, String.Empty) Then
            ' Assigning 0 sets the text to "0", which raises TextChanged once more; the text is no
            ' longer empty, so the handler stops there.
            txtPODSumAssured.Text = 0
        End If
    End Sub
    Public Sub btnGenerateQPE_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGenerateQPE.Click
        ' Produces the quote report for this product from the given report file, passing the
        ' owning product form.
        QPE(objFrmProduct, "QPE\QPE_CRIC.rpt")
    End Sub
    Public Overrides Function ValidateInputData() As Boolean
        '===============================================================================================================================================
        '   Event Name               -ValidateInputData
        '   Event Purpose            - This Function is used for Validating the Input
        '   ---------------------------------------------------------------------------------------------------------------------------------------------

        Dim blnFlag As Boolean
        Dim blnValidate As Boolean

        ' Returns False, the function's default value, before loading has finished. Every Exit
        ' Function below also returns False, because blnFlag is never assigned to the function's
        ' result.
        If (Not LoadComplete) Or (LoadEXE = False) Then
            Exit Function
        End If
        With objFrmProduct
            blnFlag = True
            ' A True result from ValidateBasicInput ends validation with a False result.
            blnValidate = .ValidateBasicInput()
            If blnValidate = True Then
                blnFlag = False
                Exit Function
            End If
            ' The proposal date must pass the back-date check before any field-level checks run.
            If Not bvalidBackDate(cmbPODPCDay.Text, cmbPODPCMonth.Text, cmbPODPCYear.Text) Then
                blnFlag = False
                Exit Function
            End If
            If cmbPODPaymentMode.SelectedIndex = -1 Then
                MessageBox.Show("Please Select the Payment Mode", StrProductName)
                blnFlag = False
                Exit Function
            End If
            If txtPODSumAssured.Text = "" Then
                MessageBox.Show("Please Enter Sum Assured ", StrProductName)
                blnFlag = False
                Exit Function
            End If
            If cmbPODTermofIllustration.SelectedIndex = -1 Then
                MessageBox.Show("Please Select the Term", StrProductName)
                blnFlag = False
                Exit Function
            End If
            ' An ECS city is required only when the mode is Monthly-ECS. An empty or "Select"
            ' entry fails.
            If ((cmbPODECSCity.Text = "") Or (cmbPODECSCity.Text = "Select")) And (cmbPODPaymentMode.Text = "Monthly-ECS") Then
                MessageBox.Show("Please Select the ECS City", StrProductName, MessageBoxButtons.OK)
                cmbPODECSCity.Focus()
                blnFlag = False
                Exit Function
            End If
            ' The last check computes the premium, so validation fails if CalcModalPremium(True)
            ' reports failure.
            If Not CalcModalPremium(True) Then
                blnFlag = False
                Exit Function
            End If
        End With

        ' Reached only when every check passed, so the result is True.
        Return blnFlag
    End Function

    Private Sub cmbPODECSCity_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbPODECSCity.SelectedIndexChanged
        ' A base product paying by Monthly-ECS records its chosen city so that secondary screens
        ' can copy and lock it.
        If Not blnShowDeleteButton And (cmbPODPaymentMode.Text = "Monthly-ECS") Then
            BaseProdECSCityIndex = cmbPODECSCity.SelectedIndex
        End If
    End Sub

    Private Sub cmbPODPaymentMode_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbPODPaymentMode.SelectedIndexChanged
        '===============================================================================================================================================
        '   Event Name               -PaymentMode
        '   Event Purpose            -This Function is used for ECS City and frequency of premium payment changed
        '   ---------------------------------------------------------------------------------------------------------------------------------------------

        If cmbPODPaymentMode.Text = "Monthly-ECS" Then
            lblPODECSCity.Visible = True
            cmbPODECSCity.Visible = True
            ' When the city combo first appears with nothing selected, its first entry is selected
            ' so a city value is always present.
            If cmbPODECSCity.SelectedIndex = -1 Then
                cmbPODECSCity.SelectedIndex = 0
            End If
        Else
            lblPODECSCity.Visible = False
            cmbPODECSCity.Visible = False
        End If
        ' Only the base product publishes its payment mode. Secondary screens read
        ' BaseProdPaymentMode instead.
        If Not blnShowDeleteButton Then
            BaseProdPaymentMode = cmbPODPaymentMode.Text
        End If
        ' Runs on every mode change, including the direct call during load, before LoadComplete is
        ' set.
        PopulateUpfront()
    End Sub

    Private Sub cmbPODPaymentMode_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbPODPaymentMode.Validated, cmbPODECSCity.Validated
        '===============================================================================================================================================
        '   Event Name               -Validate
        '   Event Purpose            -This Event calls the function UpdatePayMode
        '   Event Arguments          -sender,ByVal e
        '   ---------------------------------------------------------------------------------------------------------------------------------------------
        If blnShowDeleteButton = False Then
            ' Only the base product pushes its mode and city change out through the product form,
            ' once the combo loses focus after validating.
            objFrmProduct.UpdatePayMode()
        End If
    End Sub

    Public Sub UpdateMode()
        Dim i16ModeIndex As Int16
        i16ModeIndex = cmbPODPaymentMode.SelectedIndex
        ' The list is refilled with the Health set, as at load.
        ' SetPayModeIndex maps the old index onto the new list.
        PopulatePayModeRP(cmbPODPaymentMode, DropDownName.Health, blnShowDeleteButton)
        ' The index chosen before the list was refilled goes through SetPayModeIndex to find the
        ' matching position in the new list.
        cmbPODPaymentMode.SelectedIndex = SetPayModeIndex(i16ModeIndex)
        cmbPODECSCity.Enabled = True
        ' The city is unlocked first, then copied from the base product and locked again when the
        ' base pays by Monthly-ECS.
        If BaseProdPaymentMode = "Monthly-ECS" Then
            cmbPODECSCity.SelectedIndex = BaseProdECSCityIndex
            cmbPODECSCity.Enabled = False
        End If
    End Sub
    Public Overrides Sub WriteApplicantData(ByRef dt As DataSet)
        '===============================================================================================================================================
        '   Event Name               -WriteApplicantData
        '   Event Purpose            -This Function writes the applicant data into the dataset
        '   ---------------------------------------------------------------------------------------------------------------------------------------------

        dt.Tables("Application").Rows(0)("applicationFormNumber") = AppNo
        dt.Tables("applicant").Rows(0)("ageProofDescription") = AgeProof
        dt.Tables("applicant").Rows(0)("ageAtEntry") = Age
        dt.Tables("applicant").Rows(0)("incomeProofDescription") = IncomeProof
        dt.Tables("applicant").Rows(0)("incomeProofCode") = FindProofCode(IncomeProof).ToString()
        ' A proof counts as provided unless its description is exactly "Not Submitted". The flags
        ' are stored as the strings "true" and "false".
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
        dt.Tables("applicant").Rows(0)("Staff") = Staff.ToString.ToLower()
        dt.Tables("applicant").Rows(0)("MaritalStatus") = MaritalStatus
        ' PAN takes priority over FORM60/61, which takes priority over LIEU_PAN. If none is set,
        ' the existing column value is left unchanged.
        If (IsPan = True) Then
            dt.Tables("applicant").Rows(0)("additionalDocumentRequired") = "PAN"
        ElseIf (IsForm60 = True) Then
            dt.Tables("applicant").Rows(0)("additionalDocumentRequired") = "FORM60/61"
        ElseIf (IsPanDeclarationNRI = True) Then
            dt.Tables("applicant").Rows(0)("additionalDocumentRequired") = "LIEU_PAN"
        End If

        ' AcceptChanges marks the applicant rows as unchanged, so the values written above count
        ' as the table's current baseline.
        dt.Tables("applicant").AcceptChanges()
    End Sub
    Public Overrides Sub WriteProductData(ByRef dt As DataSet, ByVal ProductID As Integer, Optional ByVal ComboSeqNo As Integer = 1)

        Dim dr As DataRow
        ' Recomputes dFinalPremium, dServiceTax and dEduCess before they are written. The
        ' function's result is not checked here.
        CalcModalPremium(True)
        ' ProductID 0 overwrites the first products row. Any other ID appends a new products row
        ' and a placeholder row in riders, ruleDecisions and finalProductDecision, each keyed by
        ' that ID.
        If ProductID = 0 Then
            dt.Tables("products").Rows(0)("productCode") = strProductCode
            dt.Tables("products").Rows(0)("productName") = StrProductName
            dt.Tables("products").Rows(0)("productSubName") = ""
            dt.Tables("products").Rows(0)("basePlanSumAssured") = Double.Parse(txtPODSumAssured.Text)
            dt.Tables("products").Rows(0)("basePremium") = dFinalPremium
            ' Both total-premium columns hold the same sum. For example, a premium of 1000 with
            ' service tax 100 and cess 2 gives 1102.
            dt.Tables("products").Rows(0)("totalPremiumWOXRT") = dFinalPremium + dServiceTax + dEduCess
            dt.Tables("products").Rows(0)("totalPremiumXRT") = dFinalPremium + dServiceTax + dEduCess
            dt.Tables("products").Rows(0)("modeOfPayment") = cmbPODPaymentMode.Text
            dt.Tables("products").Rows(0)("modeOfPaymentFPD") = PayModeFPD
            dt.Tables("products").Rows(0)("totalFirstPremiumWOXRT") = dTotalFirstPremium
            dt.Tables("products").Rows(0)("totalFirstPremiumXRT") = dTotalFirstPremium
            dt.Tables("products").Rows(0)("collectedProductFPD") = TotalFPD
            dt.Tables("products").Rows(0)("comboSeqNo") = ComboSeqNo
            dt.Tables("products").Rows(0)("productTerm") = cmbPODTermofIllustration.Text()
            ' Maturity age is entry age plus term, so Age 35 with term 10 gives 45. Integer.Parse
            ' throws if the term text is empty or not numeric, and Double.Parse above does the
            ' same for the sum assured.
            dt.Tables("products").Rows(0)("productMaturityAge") = Age + Integer.Parse(cmbPODTermofIllustration.Text())
            dt.Tables("products").Rows(0)("productVestingAge") = ""
            dt.Tables("products").Rows(0)("modalPremium") = dFinalPremium
            ' In both outcomes of AgeProofType, productFPD is the final premium plus service tax
            ' and education cess.
            dt.Tables("products").Rows(0)("productFPD") = IIf(AgeProofType(AgeProof), dFinalPremium + dServiceTax + dEduCess, dFinalPremium + dServiceTax + dEduCess)

        Else
            ' The new row starts with Application_Id 0, and the columns this product does not use
            ' are set to empty strings.
            dr = dt.Tables("products").NewRow
            dr("Application_Id") = 0
            dr("products_Id") = ProductID
            dr("productCode") = strProductCode
            dr("productName") = StrProductName
            dr("productSubName") = ""
            dr("basePlanSumAssured") = Double.Parse(txtPODSumAssured.Text)
            dr("basePremium") = dFinalPremium
            dr("totalPremiumWOXRT") = dFinalPremium + dServiceTax + dEduCess
            dr("totalPremiumXRT") = dFinalPremium + dServiceTax + dEduCess
            dr("modeOfPayment") = cmbPODPaymentMode.Text
            dr("modeOfPaymentFPD") = PayModeFPD
            dr("totalFirstPremiumWOXRT") = dTotalFirstPremium
            dr("totalFirstPremiumXRT") = dTotalFirstPremium
            dr("collectedProductFPD") = TotalFPD
            dr("comboSeqNo") = ComboSeqNo
            dr("productTerm") = cmbPODTermofIllustration.Text()
            dr("productMaturityAge") = Age + Integer.Parse(cmbPODTermofIllustration.Text())
            dr("productVestingAge") = ""
            dr("modalPremium") = dFinalPremium
            dr("productFPD") = IIf(AgeProofType(AgeProof), dFinalPremium + dServiceTax + dEduCess, dFinalPremium + dServiceTax + dEduCess)
            dr("NSAPAllowed") = ""
            dr("productCategory") = ""
            dr("productType") = ""
            dr("productSubType") = ""
            dr("totalRiderPremium") = ""
            dr("accidentBenefitRidersSA") = ""
            dr("medicalRequirementsList") = ""
            dr("totalPremium") = ""
            dr("frequency") = ""
            dr("annualPremium") = ""
            dr("annualPremiumEquivalent") = ""
            dr("multiplyingFactor") = ""
            dr("productFPD") = IIf(AgeProofType(AgeProof), dFinalPremium + dServiceTax + dEduCess, dFinalPremium + dServiceTax + dEduCess)
            dr("productAmountRequired") = ""
            dr("singlePremium") = ""
            dr("modeOfPaymentFrequency") = ""
            dr("productRatingFactor") = ""
            dr("sustainabilityFactor") = ""
            dr("sustainabilitySumAssured") = ""
            dr("applicationNumber") = ""
            dt.Tables("products").Rows.Add(dr)
            dt.Tables("products").AcceptChanges()

            ' Adds one blank riders row for this product ID, keeping the riders table aligned with
            ' the products row just added.
            dr = dt.Tables("riders").NewRow
            dr("products_Id") = ProductID
            dr("riderCode") = ""
            dr("riderName") = ""
            dr("riderSumAssured") = ""
            dr("riderPremium") = ""
            dr("riderTerm") = ""
            dr("riderMaturityAge") = ""
            dr("riderVestingAge") = ""
            dt.Tables("riders").Rows.Add(dr)
            dt.Tables("riders").AcceptChanges()

            dr = dt.Tables("ruleDecisions").NewRow
            dr("products_Id") = ProductID
            dr("ruleName") = ""
            dr("decision") = ""
            dr("comment") = ""
            dr("requirement") = ""
            dt.Tables("ruleDecisions").Rows.Add(dr)
            dt.Tables("ruleDecisions").AcceptChanges()

            dr = dt.Tables("finalProductDecision").NewRow
            dr("products_Id") = ProductID
            dr("ruleName") = ""
            dr("decision") = ""
            dr("comment") = ""
            dr("requirement") = ""
            dt.Tables("finalProductDecision").Rows.Add(dr)
            dt.Tables("finalProductDecision").AcceptChanges()
        End If
        ' Runs on both paths, so the row 0 updates for ProductID 0 are also committed as the
        ' current baseline.
        dt.Tables("products").AcceptChanges()
    End Sub

End Class
