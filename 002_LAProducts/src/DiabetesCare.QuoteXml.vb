' Fills a quote-style DataSet with this product's applicant and product values. WriteApplicantData
' writes into the existing first row of the "Application" and "applicant" tables. WriteProductData
' first calls CalcModalPremium(True). It then either overwrites the first "products" row, when
' ProductID is 0, or appends a new product row. When it appends, it also adds one placeholder row
' each to riders, ruleDecisions and finalProductDecision, all carrying the same products_Id. Both
' methods expect the named tables and columns to exist, and the ProductID 0 path needs row 0
' already present; each method commits its edits with AcceptChanges.
Partial Public Class DiabetesCare
    Inherits LAProducts.Product

    Public Overrides Sub WriteApplicantData(ByRef dt As DataSet)
        With dt.Tables("Application").Rows(0)
            .Item("applicationFormNumber") = AppNo
        End With
        With dt.Tables("applicant").Rows(0)
            .Item("ageProofDescription") = AgeProof
            .Item("ageAtEntry") = Age
            .Item("incomeProofDescription") = IncomeProof
            ' FindProofCode's result is stored as text, so the code column holds its ToString
            ' form.
            .Item("incomeProofCode") = FindProofCode(IncomeProof).ToString
            ' The flag is "false" only when the description is exactly "Not Submitted"; any other
            ' text, including an empty one, gives "true". Flags here are written as the lowercase
            ' strings "true"/"false", not Booleans.
            .Item("addressAndPhotoProvided") = IIf(AddressPhotoProof = "Not Submitted", "false", "true")
            .Item("addressProofDescription") = AddressPhotoProof
            .Item("addressProofCode") = FindProofCode(AddressPhotoProof).ToString
            .Item("identityProofProvided") = IIf(IdentityProof = "Not Submitted", "false", "true")
            .Item("identityProofDescription") = IdentityProof
            .Item("identityProofCode") = FindProofCode(IdentityProof).ToString
            .Item("EBIProofProvided") = IIf(IsSignedBI, "true", "false")
            .Item("MICRCodeFromECSMandate") = MicrCode
            .Item("pinCode") = PinCode
            .Item("htWtAndMedQuesSubmitted") = IIf(IsHtWtSubmitted, "true", "false")
            .Item("nomineeAppointeeProposerDetailsChecked") = IIf(IsNomPropAppointee, "true", "false")
            .Item("gender") = Gender
            .Item("firstName") = FirstName
            .Item("lastName") = LastName
            .Item("dateOfBirth") = DateOfBirth
            .Item("currentAge") = Age
            ' Lowercasing Staff's text form keeps it in the same casing as the IIf-built flags
            ' above.
            .Item("Staff") = Staff.ToString.ToLower()
            .Item("MaritalStatus") = MaritalStatus
        End With
        ' Marks the applicant row's edits as committed, so they no longer count as pending changes
        ' in the DataSet.
        dt.Tables("applicant").AcceptChanges()
    End Sub

    Public Overrides Sub WriteProductData(ByRef dt As DataSet, ByVal ProductID As Integer, Optional ByVal ComboSeqNo As Integer = 1)
        ' CalcModalPremium runs before any of the premium fields below is copied into a row.
        CalcModalPremium(True)
        ' ProductID 0 means the first product, written into the existing row 0; any other ID
        ' appends a fresh row with that ID.
        If ProductID = 0 Then
            With dt.Tables("products").Rows(0)
                .Item("productCode") = strProductCode
                .Item("productName") = strProductName
                ' Sum assured is shown in lakhs. For example, 500000 / 100000 = 5 gives "5L", and
                ' 250000 gives "2.5L". Long.Parse throws if the combo text is not a whole number.
                .Item("productSubName") = (Long.Parse(cmbPODSumAssured.Text) / 100000).ToString.Trim & "L"
                .Item("basePlanSumAssured") = Double.Parse(cmbPODSumAssured.Text)
                .Item("basePremium") = dBasePremium1
                .Item("totalPremiumWOXRT") = dTotalPremiumWOXRT
                .Item("totalPremiumXRT") = dTotalPremiumXRT
                .Item("modeOfPayment") = cmbPODPaymentMode.Text
                .Item("modeOfPaymentFPD") = PayModeFPD
                .Item("totalFirstPremiumWOXRT") = dTotalFirstPremWOXRT
                .Item("totalFirstPremiumXRT") = dTotalFirstPremXRT
                .Item("collectedProductFPD") = TotalFPD
                .Item("comboSeqNo") = ComboSeqNo
                .Item("productTerm") = cmbPODTermofIllustration.Text
                ' Maturity age is entry age plus the term, for example 45 + 15 = 60. Integer.Parse
                ' throws on non-integer term text.
                .Item("productMaturityAge") = Age + Integer.Parse(cmbPODTermofIllustration.Text)
                .Item("productVestingAge") = ""
                .Item("modalPremium") = dBasePremium1
            End With

        Else
            Dim prodRow As DataRow
            prodRow = dt.Tables("products").NewRow
            With prodRow
                .Item("Application_Id") = 0
                ' products_Id is the key that the rider and decision rows added below reuse, tying
                ' them to this product.
                .Item("products_Id") = ProductID
                .Item("productCode") = strProductCode
                .Item("productName") = strProductName
                .Item("productSubName") = (Long.Parse(cmbPODSumAssured.Text) / 100000).ToString.Trim & "L"
                .Item("basePlanSumAssured") = Double.Parse(cmbPODSumAssured.Text)
                .Item("basePremium") = dBasePremium1
                .Item("totalPremiumWOXRT") = dTotalPremiumWOXRT
                .Item("totalPremiumXRT") = dTotalPremiumXRT
                .Item("modeOfPayment") = cmbPODPaymentMode.Text
                .Item("modeOfPaymentFPD") = PayModeFPD
                .Item("totalFirstPremiumWOXRT") = dTotalFirstPremWOXRT
                .Item("totalFirstPremiumXRT") = dTotalFirstPremXRT
                .Item("collectedProductFPD") = TotalFPD
                .Item("comboSeqNo") = ComboSeqNo
                .Item("productTerm") = cmbPODTermofIllustration.Text
                .Item("productMaturityAge") = Age + Integer.Parse(cmbPODTermofIllustration.Text)
                .Item("productVestingAge") = ""
                .Item("modalPremium") = dBasePremium1
                ' Columns with no value for this product are filled with empty strings rather than
                ' left unset.
                .Item("NSAPAllowed") = ""
                .Item("productCategory") = ""
                .Item("productType") = ""
                .Item("productSubType") = ""
                .Item("totalRiderPremium") = ""
                .Item("accidentBenefitRidersSA") = ""
                .Item("medicalRequirementsList") = ""
                .Item("totalPremium") = ""
                .Item("frequency") = ""
                .Item("annualPremium") = ""
                .Item("annualPremiumEquivalent") = ""
                .Item("multiplyingFactor") = ""
                .Item("productFPD") = ""
                .Item("productAmountRequired") = ""
                .Item("singlePremium") = ""
                .Item("modeOfPaymentFrequency") = ""
                .Item("productRatingFactor") = ""
                .Item("sustainabilityFactor") = ""
                .Item("sustainabilitySumAssured") = ""
                .Item("applicationNumber") = ""

            End With
            dt.Tables("products").Rows.Add(prodRow)
            dt.Tables("products").AcceptChanges()

            ' Each child table gets exactly one placeholder row for this product, with blank
            ' fields, so every product has a matching entry in it. The Row variable is reused for
            ' all three tables.
            Dim Row As DataRow
            Row = dt.Tables("riders").NewRow
            With Row
                .Item("products_Id") = ProductID
                .Item("riderCode") = ""
                .Item("riderName") = ""
                .Item("riderSumAssured") = ""
                .Item("riderPremium") = ""
                .Item("riderTerm") = ""
                .Item("riderMaturityAge") = ""
                .Item("riderVestingAge") = ""
            End With
            dt.Tables("riders").Rows.Add(Row)
            dt.Tables("riders").AcceptChanges()

            Row = dt.Tables("ruleDecisions").NewRow
            With Row
                .Item("products_Id") = ProductID
                .Item("ruleName") = ""
                .Item("decision") = ""
                .Item("comment") = ""
                .Item("requirement") = ""
            End With
            dt.Tables("ruleDecisions").Rows.Add(Row)
            dt.Tables("ruleDecisions").AcceptChanges()

            Row = dt.Tables("finalProductDecision").NewRow
            With Row
                .Item("products_Id") = ProductID
                .Item("ruleName") = ""
                .Item("decision") = ""
                .Item("comment") = ""
                .Item("requirement") = ""
            End With
            dt.Tables("finalProductDecision").Rows.Add(Row)
            dt.Tables("finalProductDecision").AcceptChanges()


        End If
        ' Runs on both paths, so the in-place edits to row 0 in the first branch are committed
        ' too.
        dt.Tables("products").AcceptChanges()

    End Sub
End Class
