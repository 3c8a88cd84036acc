' Drives a product entry screen. On Load it reads age, term, vesting-age, rider sum-assured limits
' and a staff discount from parameter tables, fills the combo boxes with defaults, and picks a
' proposal date. Changes to the premium, term, ECS city, payment mode and proposal-date combos run
' GetSA or AgeorPCDChange, and call PopulateUpfront only once both LoadComplete and LoadEXE are
' true. ValidateInputData checks the inputs against the loaded limits before a final GetSA.
' WriteApplicantData and WriteProductData then copy the screen's state into the dataset's
' applicant and products tables.
Partial Public Class SaveNProtectMass
    Inherits Product

    ''' <summary>
    ''' LoadComplete is cleared first because the SelectedIndex assignments below raise the change
    ''' handlers, and those must not call PopulateUpfront until every combo is filled.
    ''' </summary>
    Private Sub SaveNProtectMass_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        LoadComplete = False
        btnDelete.Visible = blnShowDeleteButton
        Dim iRowCount, i As Short
        ' UpdateLASection runs only when Common.blnSetData is set, and it runs before any
        ' parameter or combo is loaded.
        If Common.blnSetData Then UpdateLASection()
        '-------Parameters -----
        objParameterToRead = New EBIParameters
        iMaxVestingAge = objParameterToRead.getValueForSArray("SnPM_MaxVestingAge", 0)
        iMinVestingAge = objParameterToRead.getValueForSArray("SnPM_MinVestingAge", 0)
        iMinAge = objParameterToRead.getValueForSArray("SnPM_MinApplicantAge", 0)
        iMaxAge = objParameterToRead.getValueForSArray("SnPM_MaxApplicantAge", 0)
        iMinTerm = objParameterToRead.getValueForSArray("SnPM_MinTerm", 0)
        iMaxTerm = objParameterToRead.getValueForSArray("SnPM_MaxTerm", 0)
        dStaffDiscount = objParameterToRead.getValueForSArray("SnPM_StaffDiscount", 0)
        ' The field holds one minus the value read, so a parameter of 0.05 is stored as 0.95.
        dStaffDiscount = 1 - dStaffDiscount
        dSNPMMinSA = objParameterToRead.getValueForSArray("SnPM_MinRiderSA", 0)
        dSNPMMaxSA = objParameterToRead.getValueForSArray("SnPM_MaxRiderSA", 0)


        '--- Populate components with default values -----
        cmbPODPCDay.SelectedIndex = DatePart("d", Now) - 1
        ' The date is formatted as text and DatePart reads the month back from it; the index is
        ' that month minus one, so March selects index 2.
        cmbPODPCMonth.SelectedIndex = DatePart("M", Format(Now, "dd/MMMM/yyyy")) - 1

        cmbPODMonthlyPremium.Items.Clear()
        iRowCount = objParameterToRead.getUBoundRow("SnPM_Premiums")
        ' Only rows 0 to 2 are added, so the premium list always holds three entries whatever the
        ' table's size.
        For i = 0 To 2
            cmbPODMonthlyPremium.Items.Add(objParameterToRead.getValueForSArray("SnPM_Premiums", i))
        Next
        cmbPODMonthlyPremium.SelectedIndex = 0

        i = 0
        iRowCount = 0
        iRowCount = objParameterToRead.getUBoundRow("SnPM_PaymentTerms")
        cmbPODTermofIllustration.Items.Clear()

        ' getUBoundRow gives the last row index, so the inclusive loop adds every payment-term
        ' row.
        For i = 0 To iRowCount
            cmbPODTermofIllustration.Items.Add(objParameterToRead.getValueForSArray("SnPM_PaymentTerms", i))
        Next
        If cmbPODTermofIllustration.Items.Count > 0 Then cmbPODTermofIllustration.SelectedIndex = 0

        ' Only the payment-mode list passes blnShowDeleteButton as the third argument; the other
        ' lists pass True.
        PopulatePayModeRP(cmbPODPaymentMode, DropDownName.PayModeRP, blnShowDeleteButton)
        cmbPODPaymentMode.SelectedIndex = 0
        PopulatePayModeRP(cmbLAPayModeFPD, DropDownName.PayModeFPD, True)

        PopulatePayModeRP(cmbPODECSCity, DropDownName.ECS, True)
        PopulatePayModeRP(cmbLAIncomeProof, DropDownName.IncomeProof, True)
        PopulatePayModeRP(cmbLAAddressProof, DropDownName.AddressProof, True)
        PopulatePayModeRP(cmbLAIdentityProof, DropDownName.IdentityProof, True)

        ' From April onwards only the current year is offered. In January to March the previous
        ' year is also listed, second, so in February the list holds two years. Index 0 is always
        ' the current year.
        If DatePart("m", Now) >= 4 Then
            cmbPODPCYear.Items.Add(DatePart("yyyy", Now))
            cmbPODPCYear.SelectedIndex = 0
        Else
            cmbPODPCYear.Items.Add(DatePart("yyyy", Now))
            cmbPODPCYear.Items.Add(DatePart("yyyy", Now) - 1)
            cmbPODPCYear.SelectedIndex = 0
        End If

        ' The handler is called directly so that ECS city visibility and GetSA match the default
        ' mode; PopulateUpfront is skipped here because LoadComplete is still False.
        cmbPODPaymentMode_SelectedIndexChanged(sender, e)
        LoadComplete = True
        objParameterToRead = Nothing
    End Sub

    Private Sub cmbPODECSCity_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbPODECSCity.SelectedIndexChanged
        ' The index is stored only when the delete button is hidden and the mode is Monthly-ECS;
        ' UpdateMode later reapplies it and locks the combo.
        If blnShowDeleteButton = False And cmbPODPaymentMode.Text = "Monthly-ECS" Then
            BaseProdECSCityIndex = cmbPODECSCity.SelectedIndex
        End If
    End Sub

    Private Sub cmbPODPaymentMode_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbPODPaymentMode.SelectedIndexChanged
        If cmbPODPaymentMode.Text = "Monthly-ECS" Then
            lblPODECSCity.Visible = True
            cmbPODECSCity.Visible = True
            ' When the ECS city combo becomes visible with nothing selected, the first city is
            ' chosen so that a value exists.
            If cmbPODECSCity.SelectedIndex = -1 Then cmbPODECSCity.SelectedIndex = 0
        Else
            lblPODECSCity.Visible = False
            cmbPODECSCity.Visible = False
        End If
        ' With the delete button hidden, the chosen mode is kept in BaseProdPaymentMode, which
        ' UpdateMode reads to decide whether to lock the ECS city.
        If blnShowDeleteButton = False Then BaseProdPaymentMode = cmbPODPaymentMode.Text
        GetSA()

        If LoadComplete And LoadEXE Then
            PopulateUpfront()
        End If
    End Sub

    ''' <summary>
    ''' There are three cases. Age 40 with term 30 gives 65-40-30 = -5, so 25 is returned. Age 30
    ''' with term 20 totals 50, which is at most 55, so 20 is returned. Age 30 with term 30 gives 5,
    ''' and 60 is above 55, so 5 is returned.
    ''' </summary>
    Private Function ExtendedTerm() As Integer
        iAge = Age
        iTerm = Integer.Parse(cmbPODTermofIllustration.Text)

        If (65 - iAge - iTerm) < 0 Then
            Return 65 - iAge
        ElseIf (iTerm + iAge) <= 55 Then
            Return iTerm
        Else
            Return 65 - iAge - iTerm
        End If
    End Function

    Private Sub cmbPODTermofIllustration_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbPODTermofIllustration.Validated
        iAge = Age
        ' Integer.Parse throws if the term text is not numeric.
        iTerm = Integer.Parse(cmbPODTermofIllustration.Text)
        Dim iVestedAge As Integer
        iVestedAge = iAge + iTerm
        '-------Parameters -----
        objParameterToRead = New EBIParameters
        ' Age plus term is compared with the vesting limits read again here; age 50 with term 30
        ' gives 80. If it is out of range, focus returns to the term combo with no message.
        If (iVestedAge > objParameterToRead.getValueForSArray("SnPM_MaxVestingAge", 0) Or iVestedAge < objParameterToRead.getValueForSArray("SnPM_MinVestingAge", 0)) Then
            Me.cmbPODTermofIllustration.Focus()
            Exit Sub
        End If
        If Gender.ToUpper() = "FEMALE" Then
            iVestedAge = iVestedAge - 2
        End If
        objParameterToRead = Nothing
    End Sub
    ''' <summary>
    ''' Left empty so that the term list filled in Load is not replaced.
    ''' </summary>
    Public Overrides Sub PopulateTerm()
        'Do not change data,
    End Sub
    ''' <summary>
    ''' Checks run in order, and the first failure returns False, most of them after a message and a
    ''' refocus. GetSA runs only when every check passes.
    ''' </summary>
    Public Overrides Function ValidateInputData() As Boolean

        ' A True result from ValidateBasicInput ends validation with False, and no message is
        ' shown here.
        If objFrmProduct.ValidateBasicInput Then Return False
        If Age < iMinAge Then MessageBox.Show("Invalid Age", StrProductName, MessageBoxButtons.OK) : Return False
        If Age > iMaxAge Then MessageBox.Show("Invalid Age", StrProductName, MessageBoxButtons.OK) : Return False
        If cmbPODPaymentMode.SelectedIndex = -1 Then MessageBox.Show("Please select Mode of Payment", StrProductName, MessageBoxButtons.OK) : cmbPODPaymentMode.Focus() : Return False
        If cmbPODTermofIllustration.SelectedIndex = -1 Then MessageBox.Show("Please select Term", StrProductName, MessageBoxButtons.OK) : cmbPODTermofIllustration.Focus() : Return False
        If Integer.Parse(cmbPODTermofIllustration.Text) < iMinTerm Then MessageBox.Show("Your Term should be at least " & iMinTerm, StrProductName, MessageBoxButtons.OK) : cmbPODTermofIllustration.Focus() : Return False
        If Integer.Parse(cmbPODTermofIllustration.Text) > iMaxTerm Then MessageBox.Show("Your Term should be at most " & iMaxTerm, StrProductName, MessageBoxButtons.OK) : cmbPODTermofIllustration.Focus() : Return False
        If (cmbPODECSCity.Text = "" Or cmbPODECSCity.Text = "Select") And (cmbPODPaymentMode.Text = "Monthly-ECS") Then MessageBox.Show("Please Select the ECS City", StrProductName, MessageBoxButtons.OK) : cmbPODECSCity.Focus() : Return False

        ' For example, age 18 with term 10 fails when the minimum vesting age is 30.
        If Integer.Parse(cmbPODTermofIllustration.Text) + Integer.Parse(Age) < iMinVestingAge Then MessageBox.Show("(Age + Term) should be greater than  " & iMinVestingAge, StrProductName) : cmbPODTermofIllustration.Focus() : Return False
        ' A False result from Common.bvalidBackDate returns False with no message from this
        ' method.
        If Common.bvalidBackDate(cmbPODPCDay.Text, cmbPODPCMonth.Text, cmbPODPCYear.Text) = False Then Return False

        GetSA()
        Return True
    End Function
    Public Sub btnGenerateQPE_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnGenerateQPE.Click
        QPE(objFrmProduct, "QPE\QPE_TRAD.rpt")
    End Sub
    ''' <summary>
    ''' The ECS city combo is also handled by cmbPODECSCity_SelectedIndexChanged, so both handlers
    ''' run for that combo.
    ''' </summary>
    Private Sub cmbPODMonthlyPremium_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbPODMonthlyPremium.SelectedIndexChanged, cmbPODECSCity.SelectedIndexChanged, cmbPODTermofIllustration.SelectedIndexChanged
        GetSA()
        If LoadComplete And LoadEXE Then
            PopulateUpfront()
        End If
    End Sub

    ''' <summary>
    ''' Any change to day, month or year recomputes Age before the upfront values are refreshed.
    ''' </summary>
    Private Sub cmbPODPCD_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbPODPCMonth.SelectedIndexChanged, cmbPODPCYear.SelectedIndexChanged, cmbPODPCDay.SelectedIndexChanged
        AgeorPCDChange()
        If LoadComplete And LoadEXE Then
            PopulateUpfront()
        End If
    End Sub

    Public Overrides Sub AgeorPCDChange()
        ' Nothing happens until all three date combos have a selection.
        If cmbPODPCMonth.SelectedIndex <> -1 And cmbPODPCDay.SelectedIndex <> -1 And cmbPODPCYear.SelectedIndex <> -1 Then
            ' The month text is parsed as an integer. A day that the month lacks, such as 31 in
            ' month 4 (which has 30 days), shows a message and leaves Age unchanged.
            If Date.DaysInMonth(Integer.Parse(cmbPODPCYear.Text), Integer.Parse(cmbPODPCMonth.Text)) < Integer.Parse(cmbPODPCDay.Text) Then
                MessageBox.Show("The Date is not present on this month Please Select Another", StrProductName)
                cmbPODPCDay.Focus()
            Else
                ' The string is built in month/day/year order, and Date.Parse reads it using the
                ' invariant culture.
                Age = GetAgeCalcBD(Date.Parse(cmbPODPCMonth.Text & "/" & cmbPODPCDay.Text & "/" & cmbPODPCYear.Text, System.Globalization.CultureInfo.InvariantCulture).ToString)
            End If
        End If
    End Sub

    Private Sub cmbPODPaymentMode_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbPODPaymentMode.Validated, cmbPODECSCity.Validated
        ' Only when the delete button is hidden is objFrmProduct told about a change of mode or
        ' ECS city.
        If blnShowDeleteButton = False Then objFrmProduct.UpdatePayMode()
    End Sub
    Public Sub UpdateMode()
        ' The current index is kept across repopulation and mapped back through SetPayModeIndex.
        Dim tempMode As Short = cmbPODPaymentMode.SelectedIndex
        PopulatePayModeRP(cmbPODPaymentMode, DropDownName.PayModeRP, blnShowDeleteButton)
        cmbPODPaymentMode.SelectedIndex = SetPayModeIndex(tempMode)
        ' The ECS city is re-enabled first, then locked to the stored index when
        ' BaseProdPaymentMode is Monthly-ECS.
        cmbPODECSCity.Enabled = True
        If BaseProdPaymentMode = "Monthly-ECS" Then
            cmbPODECSCity.SelectedIndex = BaseProdECSCityIndex
            cmbPODECSCity.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Overwrites row 0 of the Application and applicant tables; those rows must already exist.
    ''' </summary>
    Public Overrides Sub WriteApplicantData(ByRef dt As DataSet)

        dt.Tables("Application").Rows(0)("applicationFormNumber") = AppNo
        dt.Tables("applicant").Rows(0)("ageProofDescription") = AgeProof
        dt.Tables("applicant").Rows(0)("ageAtEntry") = Age
        dt.Tables("applicant").Rows(0)("incomeProofDescription") = IncomeProof
        dt.Tables("applicant").Rows(0)("incomeProofCode") = FindProofCode(IncomeProof).ToString
        ' A proof flag is "false" only when its description is exactly "Not Submitted".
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
        ' "Non Standard" is written when Common.AgeProofType returns True for the age proof.
        dt.Tables("applicant").Rows(0)("ageProofType") = IIf(Common.AgeProofType(AgeProof), "Non Standard", "Standard")
        ' PAN takes precedence over FORM60/61, which takes precedence over LIEU_PAN; when all
        ' three flags are false, the column is left unchanged.
        If IsPan = True Then
            dt.Tables("applicant").Rows(0)("additionalDocumentRequired") = "PAN"
        ElseIf IsForm60 = True Then
            dt.Tables("applicant").Rows(0)("additionalDocumentRequired") = "FORM60/61"
        ElseIf IsPanDeclarationNRI = True Then
            dt.Tables("applicant").Rows(0)("additionalDocumentRequired") = "LIEU_PAN"
        End If

        ' AcceptChanges marks the written values as unchanged rows.
        dt.Tables("applicant").AcceptChanges()
    End Sub

    ''' <summary>
    ''' With ProductID 0, row 0 of products is overwritten. Any other ID appends a new row with
    ''' Application_Id 0 and products_Id set to that ID. ComboSeqNo defaults to 1.
    ''' </summary>
    Public Overrides Sub WriteProductData(ByRef dt As DataSet, ByVal ProductID As Integer, Optional ByVal ComboSeqNo As Integer = 1)
        If ProductID = 0 Then
            dt.Tables("products").Rows(0)("productCode") = strProductCode
            dt.Tables("products").Rows(0)("productName") = StrProductName
            dt.Tables("products").Rows(0)("productSubName") = ""
            dt.Tables("products").Rows(0)("basePlanSumAssured") = txtFRDRiderSumAssured1.Text
            dt.Tables("products").Rows(0)("basePremium") = dFinalPremium
            ' In this branch the total premium columns take the first-premium totals.
            dt.Tables("products").Rows(0)("totalPremiumWOXRT") = dTotalFirstPremWOXRT
            dt.Tables("products").Rows(0)("totalPremiumXRT") = dTotalFirstPremXRT
            dt.Tables("products").Rows(0)("modeOfPayment") = cmbPODPaymentMode.Text
            dt.Tables("products").Rows(0)("modeOfPaymentFPD") = PayModeFPD
            dt.Tables("products").Rows(0)("totalFirstPremiumWOXRT") = dTotalFirstPremWOXRT
            dt.Tables("products").Rows(0)("totalFirstPremiumXRT") = dTotalFirstPremXRT
            dt.Tables("products").Rows(0)("collectedProductFPD") = TotalFPD
            dt.Tables("products").Rows(0)("comboSeqNo") = ComboSeqNo
            dt.Tables("products").Rows(0)("productTerm") = cmbPODTermofIllustration.Text
            ' Maturity age is Age plus the term, so age 35 with a term of 15 gives 50.
            dt.Tables("products").Rows(0)("productMaturityAge") = Age + Integer.Parse(cmbPODTermofIllustration.Text)
            dt.Tables("products").Rows(0)("productVestingAge") = ""
            dt.Tables("products").Rows(0)("modalPremium") = dFinalPremium
            ' The XRT total is used when Common.AgeProofType is True, and the WOXRT total
            ' otherwise.
            dt.Tables("products").Rows(0)("productFPD") = IIf(Common.AgeProofType(AgeProof), dTotalFirstPremXRT, dTotalFirstPremWOXRT)
        Else
            Dim dtrProdApp As DataRow
            dtrProdApp = dt.Tables("products").NewRow()
            dtrProdApp("Application_Id") = 0
            dtrProdApp("products_Id") = ProductID
            dtrProdApp("productCode") = strProductCode
            dtrProdApp("productName") = StrProductName
            dtrProdApp("productSubName") = ""
            dtrProdApp("basePlanSumAssured") = txtFRDRiderSumAssured1.Text
            dtrProdApp("basePremium") = dFinalPremium
            ' New rows take dTotalPremiumWOXRT and dTotalPremiumXRT, unlike the row-0 branch.
            dtrProdApp("totalPremiumWOXRT") = dTotalPremiumWOXRT
            dtrProdApp("totalPremiumXRT") = dTotalPremiumXRT
            dtrProdApp("modeOfPayment") = cmbPODPaymentMode.Text
            dtrProdApp("modeOfPaymentFPD") = PayModeFPD
            dtrProdApp("totalFirstPremiumWOXRT") = dTotalFirstPremWOXRT
            dtrProdApp("totalFirstPremiumXRT") = dTotalFirstPremXRT
            dtrProdApp("collectedProductFPD") = TotalFPD
            dtrProdApp("comboSeqNo") = ComboSeqNo
            dtrProdApp("productTerm") = cmbPODTermofIllustration.Text
            dtrProdApp("productMaturityAge") = Age + Integer.Parse(cmbPODTermofIllustration.Text)
            dtrProdApp("productVestingAge") = ""
            dtrProdApp("modalPremium") = dFinalPremium
            dtrProdApp("productFPD") = IIf(Common.AgeProofType(AgeProof), dTotalFirstPremXRT, dTotalFirstPremWOXRT)
            ' The new row is added to the table before AcceptChanges runs, so it is committed
            ' along with row 0's edits.
            dt.Tables("products").Rows.Add(dtrProdApp)
        End If
        dt.Tables("products").AcceptChanges()
    End Sub
End Class
