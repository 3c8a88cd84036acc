' Moves a saved hospital-care application between the database, the form's controls and a DataSet
' of application tables. LoadDataonProduct reads the stored product-details row for an application
' number into combo boxes, text boxes and member fields such as AppNo, MicrCode, PinCode, TotalFPD
' and the proof flags. WriteApplicantData and WriteProductData then copy those fields, the control
' values and the premium fields into named tables and rows of the DataSet. The values written are
' whatever the load step, or other code, last left in those fields. WriteProductData overwrites
' the first products row when ProductID is 0. Otherwise it appends a new product row plus one
' blank row each to riders, ruleDecisions and finalProductDecision, all keyed by ProductID.
Partial Public Class HospitalCareII
    Inherits Product

#Region "Functions"

    ''' <summary>
    ''' Reads every row that matches strAppNo, and each row overwrites the same controls and fields,
    ''' so with several matches the last one wins; with none, nothing changes. A Nothing application
    ''' number is sent as an empty string. The Finally block closes the reader, disposes the command
    ''' and closes the connection even when a column conversion throws partway through a row.
    ''' </summary>
    Public Overrides Sub LoadDataonProduct(ByVal strAppNo As String)
        Dim con As New OleDb.OleDbConnection, cmd As New OleDb.OleDbCommand, dt As OleDb.OleDbDataReader = Nothing
        con.ConnectionString = ConnectionString
        Try
        con.Open()
        ' OleDb binds parameters by position to the ? placeholder, so the name given to
        ' AddWithValue is only a label.
        cmd.CommandText = "Select * from PQS_LA_PRODUCT_DETAILS where APPLICATION_NUMBER = ?"
        cmd.Parameters.AddWithValue("@APPLICATION_NUMBER", If(strAppNo, ""))
        cmd.Connection = con
        dt = cmd.ExecuteReader()
        While dt.Read()
            ' The result of Common.GetComboText is used directly as the combo's SelectedIndex, and
            ' the same pattern restores every combo below.
            cmbPODPaymentMode.SelectedIndex = Common.GetComboText(dt("MODEOFPAYMENT").ToString, cmbPODPaymentMode)
            cmbPODTermofIllustration.Text = dt("PRODUCTTERM")
            AppNo = dt("APPLICATION_FORM_NO")
            cmbLAAddressProof.SelectedIndex = Common.GetComboText(dt("ADDRESS_PROOF").ToString, cmbLAAddressProof)
            cmbLAIdentityProof.SelectedIndex = Common.GetComboText(dt("IDENTITY_PROOF").ToString, cmbLAIdentityProof)
            cmbLAIncomeProof.SelectedIndex = Common.GetComboText(dt("INCOME_PROOF").ToString, cmbLAIncomeProof)
            MicrCode = dt("MICR_CODE")
            PinCode = dt("PIN_CODE")

            ' Each flag is True only when the column text is exactly "Submitted", compared
            ' case-sensitively; any other text, including empty, gives False.
            IsSignedBI = IIf(dt("EBI_PROOF").ToString = "Submitted", True, False)
            IsHtWtSubmitted = IIf(dt("HT_WT").ToString = "Submitted", True, False)
            IsNomPropAppointee = IIf(dt("NOM_AP").ToString = "Submitted", True, False)
            TotalFPD = dt("COLLECTEDPRODUCTFPD")
            cmbLAPayModeFPD.SelectedIndex = Common.GetComboText(dt("MODEOFPAYMENTFPD").ToString, cmbLAPayModeFPD)

            ' The ECS city controls are made visible only for a "MONTHLY-ECS" mode, matched
            ' case-insensitively through ToUpper; for other modes their visibility is left as it
            ' was, not hidden.
            If dt("MODEOFPAYMENT").ToString.ToUpper = "MONTHLY-ECS" Then
                lblPODECSCity.Visible = True
                cmbPODECSCity.Visible = True
                cmbPODECSCity.SelectedIndex = Common.GetComboText(dt("ECSCITY_UI").ToString, cmbPODECSCity)
            End If

            ' The checkbox must be set before the three date combos below, because their If
            ' expressions read chkSpouse.Checked to decide whether to convert the stored date of
            ' birth.
            chkSpouse.Checked = dt("MA_SPOUSE")
            txtSpouse.Text = dt("MA_SPOUSENAME")
            cmbSpouseGender.SelectedIndex = Common.GetComboText(dt("MA_SPOUSEGENDER").ToString, cmbSpouseGender)
            ' If evaluates only the chosen branch, so the DOB column is converted only when the
            ' member is checked. The fixed indices apply when unchecked.
            cmbSpouseDay.SelectedIndex = If(chkSpouse.Checked, Common.GetComboText(Convert.ToDateTime(dt("MA_SPOUSEDOB")).Day, cmbSpouseDay), 11)
            cmbSpouseMonth.SelectedIndex = If(chkSpouse.Checked, Common.GetComboText(Convert.ToDateTime(dt("MA_SPOUSEDOB")).Month, cmbSpouseMonth), 4)
            cmbSpouseYear.SelectedIndex = If(chkSpouse.Checked, Common.GetComboText(Convert.ToDateTime(dt("MA_SPOUSEDOB")).Year, cmbSpouseYear), 25)
            ' IIf evaluates both arguments, and an age of 0 is shown as an empty box, so a stored
            ' 34 gives "34" and 0 gives "".
            txtSpouseCurrentAge.Text = IIf(dt("MA_SPOUSEAGE") <> 0, dt("MA_SPOUSEAGE"), "")

            chkChild1.Checked = dt("MA_CHILD1")
            txtChild1.Text = dt("MA_CHILD1NAME")
            cmbChild1Gender.SelectedIndex = Common.GetComboText(dt("MA_CHILD1GENDER").ToString, cmbChild1Gender)
            cmbChild1Day.SelectedIndex = If(chkChild1.Checked, Common.GetComboText(Convert.ToDateTime(dt("MA_CHILD1DOB")).Day, cmbChild1Day), 11)
            cmbChild1Month.SelectedIndex = If(chkChild1.Checked, Common.GetComboText(Convert.ToDateTime(dt("MA_CHILD1DOB")).Month, cmbChild1Month), 4)
            ' When the child is unchecked, the fallback year index is 7 here, 6 for child 2, 5 for
            ' child 3 and 25 for the spouse, while the day and month fallbacks stay 11 and 4.
            cmbChild1Year.SelectedIndex = If(chkChild1.Checked, Common.GetComboText(Convert.ToDateTime(dt("MA_CHILD1DOB")).Year, cmbChild1Year), 7)
            txtChild1CurrentAge.Text = IIf(dt("MA_CHILD1AGE") <> 0, dt("MA_CHILD1AGE"), "")

            chkChild2.Checked = dt("MA_CHILD2")
            txtChild2.Text = dt("MA_CHILD2NAME")
            cmbChild2Gender.SelectedIndex = Common.GetComboText(dt("MA_CHILD2GENDER").ToString, cmbChild2Gender)
            cmbChild2Day.SelectedIndex = If(chkChild2.Checked, Common.GetComboText(Convert.ToDateTime(dt("MA_CHILD2DOB")).Day, cmbChild2Day), 11)
            cmbChild2Month.SelectedIndex = If(chkChild2.Checked, Common.GetComboText(Convert.ToDateTime(dt("MA_CHILD2DOB")).Month, cmbChild2Month), 4)
            cmbChild2Year.SelectedIndex = If(chkChild2.Checked, Common.GetComboText(Convert.ToDateTime(dt("MA_CHILD2DOB")).Year, cmbChild2Year), 6)
            txtChild2CurrentAge.Text = IIf(dt("MA_CHILD2AGE") <> 0, dt("MA_CHILD2AGE"), "")

            chkChild3.Checked = dt("MA_CHILD3")
            txtChild3.Text = dt("MA_CHILD3NAME")
            cmbChild3Gender.SelectedIndex = Common.GetComboText(dt("MA_CHILD3GENDER").ToString, cmbChild3Gender)
            cmbChild3Day.SelectedIndex = If(chkChild3.Checked, Common.GetComboText(Convert.ToDateTime(dt("MA_CHILD3DOB")).Day, cmbChild3Day), 11)
            cmbChild3Month.SelectedIndex = If(chkChild3.Checked, Common.GetComboText(Convert.ToDateTime(dt("MA_CHILD3DOB")).Month, cmbChild3Month), 4)
            cmbChild3Year.SelectedIndex = If(chkChild3.Checked, Common.GetComboText(Convert.ToDateTime(dt("MA_CHILD3DOB")).Year, cmbChild3Year), 5)
            txtChild3CurrentAge.Text = IIf(dt("MA_CHILD3AGE") <> 0, dt("MA_CHILD3AGE"), "")

            ' The zone and plan combos restored here feed WriteProductData, which reads cmbPODPlan
            ' to pick the sum assured.
            cmbPODADHBOption.SelectedIndex = Common.GetComboText(dt("MA_ZONE").ToString, cmbPODADHBOption)
            cmbPODPlan.SelectedIndex = Common.GetComboText(dt("MA_GOLDSILVER").ToString, cmbPODPlan)
            txtFinalPremium.Text = dt("BASEPREMIUM")

            txtADHBPremium.Text = dt("TOTALRIDERPREMIUM")

            txtST.Text = dt("SERVICETAX")
            txtTotalModalPremium.Text = dt("PREMIUM_AMT")
            txtTotalFirstPre.Text = dt("TOTAL_FIRST_PREMIUM")
            ' The PAN column is trimmed and upper-cased, then compared against three texts, so at
            ' most one flag becomes True; " form60/61 " sets IsForm60, and unmatched text leaves
            ' all three False. The NRI text contains a typographic apostrophe, so a stored plain
            ' apostrophe does not match.
            IsPan = IIf(dt("PAN").ToString.Trim.ToUpper = "PAN", True, False)
            IsForm60 = IIf(dt("PAN").ToString.Trim.ToUpper = "FORM60/61", True, False)
            IsPanDeclarationNRI = IIf(dt("PAN").ToString.Trim.ToUpper = "PAN DECLARATION (FOR NRI’S)", True, False)
        End While
        Finally
            If dt IsNot Nothing Then dt.Close()
            cmd.Dispose()
            con.Close()
        End Try
    End Sub
    ''' <summary>
    ''' Writes into row 0 of the "Application" and "applicant" tables, so those rows must already
    ''' exist in the DataSet. Boolean fields are written as the lowercase strings "true" and
    ''' "false".
    ''' </summary>
    Public Overrides Sub WriteApplicantData(ByRef dt As DataSet)
        dt.Tables("Application").Rows(0)("applicationFormNumber") = AppNo
        dt.Tables("Application").Rows(0)("applicationFormNumber") = AppNo
        dt.Tables("applicant").Rows(0)("ageProofDescription") = AgeProof
        dt.Tables("applicant").Rows(0)("ageAtEntry") = Age
        dt.Tables("applicant").Rows(0)("incomeProofDescription") = IncomeProof
        dt.Tables("applicant").Rows(0)("incomeProofCode") = FindProofCode(IncomeProof).ToString
        ' A proof counts as provided unless its description is exactly "Not Submitted", so an
        ' empty description still writes "true".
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
        dt.Tables("applicant").Rows(0)("flexiBoolean1") = IsNRI


        ' The checks run in the order PAN, Form 60/61, then NRI declaration. When none of the
        ' flags is set, additionalDocumentRequired keeps whatever value the row already held.
        If IsPan = True Then
            dt.Tables("applicant").Rows(0)("additionalDocumentRequired") = "PAN"
        ElseIf IsForm60 = True Then
            dt.Tables("applicant").Rows(0)("additionalDocumentRequired") = "FORM60/61"
        ElseIf IsPanDeclarationNRI = True Then
            dt.Tables("applicant").Rows(0)("additionalDocumentRequired") = "LIEU_PAN"
        End If
        ' Only the applicant table is committed here; the Application row change stays pending.
        dt.Tables("applicant").AcceptChanges()
    End Sub
    Public Overrides Sub WriteProductData(ByRef dt As DataSet, ByVal ProductID As Integer, Optional ByVal ComboSeqNo As Integer = 1)
        ' CalcModalPremium is called before any premium field is read below, so the written
        ' amounts come from this call rather than from the text boxes restored during load.
        CalcModalPremium(True)

        'Fill Products table with respective values
        Dim productRow, coverageRow, ruleRow As DataRow
        Dim strPlanCode As Object
        Dim SumAssured As Double = 0.0

        'Find sum assured for selected plan
        If strProductCode = "T22" Then
            strPlanCode = Convert.ToString(cmbPODPlan.SelectedItem).ToUpper
            If strPlanCode = "PLAN A" Then
                SumAssured = 2000000
            ElseIf strPlanCode = "PLAN B" Then
                SumAssured = 4000000
            ElseIf strPlanCode = "PLAN C" Then
                SumAssured = 6000000
            ElseIf strPlanCode = "PLAN D" Then
                SumAssured = 8000000
            End If
        End If
        ' ProductID 0 updates the products row that already exists at index 0, and no riders or
        ' rule rows are added. Any other ID appends a complete new set of rows carrying that ID.
        If ProductID = 0 Then

            dt.Tables("products").Rows(0)("productCode") = strProductCode
            dt.Tables("products").Rows(0)("productName") = Me.StrProductName
            dt.Tables("products").Rows(0)("basePlanSumAssured") = SumAssured
            dt.Tables("products").Rows(0)("basePremium") = dFinalPremium
            ' Totals are base premium plus service tax plus education cess; for example 10000 +
            ' 1200 + 24 writes 11224. The with-XRT and without-XRT columns receive the same value.
            dt.Tables("products").Rows(0)("totalPremiumWOXRT") = dFinalPremium + dServiceTax + dEduCess
            dt.Tables("products").Rows(0)("totalPremiumXRT") = dFinalPremium + dServiceTax + dEduCess
            dt.Tables("products").Rows(0)("modeOfPayment") = cmbPODPaymentMode.Text
            dt.Tables("products").Rows(0)("modeOfPaymentFPD") = PayModeFPD
            dt.Tables("products").Rows(0)("totalFirstPremiumWOXRT") = dTotalFirstPremium
            dt.Tables("products").Rows(0)("totalFirstPremiumXRT") = dTotalFirstPremium
            dt.Tables("products").Rows(0)("collectedProductFPD") = TotalFPD
            dt.Tables("products").Rows(0)("comboSeqNo") = ComboSeqNo
            ' The term is fixed at 10 years, so maturity age is entry age plus 10; for example, an
            ' age of 35 writes 45.
            dt.Tables("products").Rows(0)("productTerm") = 10
            dt.Tables("products").Rows(0)("productMaturityAge") = Age + 10
            dt.Tables("products").Rows(0)("productVestingAge") = ""
            dt.Tables("products").Rows(0)("modalPremium") = dFinalPremium + dServiceTax + dEduCess
            dt.Tables("products").Rows(0)("productFPD") = IIf(Common.AgeProofType(AgeProof), dFinalPremium + dServiceTax + dEduCess, dFinalPremium + dServiceTax + dEduCess)
        Else
            productRow = dt.Tables("products").NewRow

            ' Application_Id is written as 0 and products_Id as ProductID. The rider and rule rows
            ' added below carry the same products_Id, which ties them to this product row.
            productRow("Application_Id") = 0
            productRow("products_Id") = ProductID
            productRow("productCode") = strProductCode
            productRow("productName") = Me.StrProductName
            productRow("basePlanSumAssured") = SumAssured
            productRow("basePremium") = dFinalPremium
            productRow("totalPremiumWOXRT") = dFinalPremium + dServiceTax + dEduCess
            productRow("totalPremiumXRT") = dFinalPremium + dServiceTax + dEduCess
            productRow("modeOfPayment") = cmbPODPaymentMode.Text
            productRow("modeOfPaymentFPD") = PayModeFPD
            productRow("totalFirstPremiumWOXRT") = dTotalFirstPremium
            productRow("totalFirstPremiumXRT") = dTotalFirstPremium
            productRow("collectedProductFPD") = TotalFPD
            productRow("comboSeqNo") = ComboSeqNo
            productRow("productTerm") = 10
            productRow("productMaturityAge") = Age + 10
            productRow("productVestingAge") = ""
            productRow("modalPremium") = dFinalPremium + dServiceTax + dEduCess
            productRow("productFPD") = IIf(Common.AgeProofType(AgeProof), dFinalPremium + dServiceTax + dEduCess, dFinalPremium + dServiceTax + dEduCess)

            ' The remaining columns are filled with empty strings, so the new row carries a value
            ' for each of these listed columns.
            productRow("NSAPAllowed") = ""
            productRow("productCategory") = ""
            productRow("productType") = ""
            productRow("productSubType") = ""
            productRow("totalRiderPremium") = ""
            productRow("accidentBenefitRidersSA") = ""
            productRow("medicalRequirementsList") = ""
            productRow("totalPremium") = ""
            productRow("frequency") = ""
            productRow("annualPremium") = ""
            productRow("annualPremiumEquivalent") = ""
            productRow("multiplyingFactor") = ""
            productRow("productAmountRequired") = ""
            productRow("singlePremium") = ""
            productRow("modeOfPaymentFrequency") = ""
            productRow("productRatingFactor") = ""
            productRow("sustainabilityFactor") = ""
            productRow("sustainabilitySumAssured") = ""
            productRow("applicationNumber") = ""

            dt.Tables("products").Rows.Add(productRow)
            dt.Tables("products").AcceptChanges()

            ' Each appended product gets exactly one rider row, and all of its fields are empty
            ' strings.
            coverageRow = dt.Tables("riders").NewRow

            coverageRow("products_Id") = ProductID

            coverageRow("riderCode") = ""
            coverageRow("riderName") = ""

            coverageRow("riderSumAssured") = ""
            coverageRow("riderPremium") = ""
            coverageRow("riderTerm") = ""
            coverageRow("riderMaturityAge") = ""
            coverageRow("riderVestingAge") = ""
            dt.Tables("riders").Rows.Add(coverageRow)
            dt.Tables("riders").AcceptChanges()

            ruleRow = dt.Tables("ruleDecisions").NewRow

            ruleRow("products_Id") = ProductID

            ruleRow("ruleName") = ""
            ruleRow("decision") = ""
            ruleRow("comment") = ""
            ruleRow("requirement") = ""
            dt.Tables("ruleDecisions").Rows.Add(ruleRow)
            dt.Tables("ruleDecisions").AcceptChanges()
            ' ruleRow is reused for the final-decision table; this is possible because the
            ' ruleDecisions row has already been added and committed above.
            ruleRow = dt.Tables("finalProductDecision").NewRow

            ruleRow("products_Id") = ProductID
            ruleRow("ruleName") = ""
            ruleRow("decision") = ""
            ruleRow("comment") = ""
            ruleRow("requirement") = ""
            dt.Tables("finalProductDecision").Rows.Add(ruleRow)
            dt.Tables("finalProductDecision").AcceptChanges()
        End If
        ' In the ProductID 0 branch this is the only commit of the products table; in the other
        ' branch it repeats the commit already made after the row was added.
        dt.Tables("products").AcceptChanges()
    End Sub
#End Region

End Class
