' Writes this product's quote figures into a DataSet after recalculating the modal premium. When
' ProductID is zero it overwrites the first existing row of the products table. Otherwise it
' appends a new products row, plus one placeholder row each in riders, ruleDecisions and
' finalProductDecision, all keyed by that ProductID. Values come from the premium fields and from
' the sum assured, payment mode and term combo boxes.
Partial Public Class DiabetesActive
    Inherits LAProducts.Product

    ''' <summary>
    ''' ComboSeqNo defaults to 1 and is stored unchanged in comboSeqNo.
    ''' </summary>
    Public Overrides Sub WriteProductData(ByRef dt As DataSet, ByVal ProductID As Integer, Optional ByVal ComboSeqNo As Integer = 1)
        ' Runs before any premium field is read, so the dBasePremium1 and total and first-premium
        ' values copied below come after this calculation.
        CalcModalPremium(True)

        Dim dr As DataRow
        ' A zero ProductID means products must already hold at least one row, because Rows(0) on
        ' an empty table throws IndexOutOfRangeException.
        If ProductID = 0 Then
            dt.Tables("products").Rows(0)("productCode") = strProductCode
            dt.Tables("products").Rows(0)("productName") = strProductName
            dt.Tables("products").Rows(0)("productSubName") = ""
            ' Double.Parse throws FormatException if the sum assured text is not a number, and
            ' nothing is written after that point.
            dt.Tables("products").Rows(0)("basePlanSumAssured") = Double.Parse(cmbPODSumAssured.Text)
            dt.Tables("products").Rows(0)("basePremium") = dBasePremium1
            dt.Tables("products").Rows(0)("totalPremiumWOXRT") = dTotalPremiumWOXRT
            dt.Tables("products").Rows(0)("totalPremiumXRT") = dTotalPremiumXRT
            dt.Tables("products").Rows(0)("modeOfPayment") = cmbPODPaymentMode.Text
            dt.Tables("products").Rows(0)("modeOfPaymentFPD") = PayModeFPD
            dt.Tables("products").Rows(0)("totalFirstPremiumWOXRT") = dTotalFirstPremWOXRT
            dt.Tables("products").Rows(0)("totalFirstPremiumXRT") = dTotalFirstPremXRT
            dt.Tables("products").Rows(0)("collectedProductFPD") = TotalFPD
            dt.Tables("products").Rows(0)("comboSeqNo") = ComboSeqNo
            dt.Tables("products").Rows(0)("productTerm") = cmbPODTermofIllustration.Text
            ' Maturity age is the entry age plus the chosen term, so Age 40 with a term of "15"
            ' gives 55; a non-numeric term throws here.
            dt.Tables("products").Rows(0)("productMaturityAge") = Age + Integer.Parse(cmbPODTermofIllustration.Text)
            dt.Tables("products").Rows(0)("productVestingAge") = ""
            dt.Tables("products").Rows(0)("modalPremium") = dBasePremium1
            ' Uses the XRT first premium when Common.AgeProofType returns True for the age proof,
            ' and the WOXRT figure otherwise.
            dt.Tables("products").Rows(0)("productFPD") = IIf(Common.AgeProofType(CStr(AgeProof)), dTotalFirstPremXRT, dTotalFirstPremWOXRT)
        Else
            ' The new row carries Application_Id 0 and the caller's ProductID, which the
            ' child-table rows below reuse to point back to it.
            dr = dt.Tables("products").NewRow
            dr("Application_Id") = 0
            dr("products_Id") = ProductID
            dr("productCode") = strProductCode
            dr("productName") = strProductName
            dr("productSubName") = ""
            dr("basePlanSumAssured") = Double.Parse(cmbPODSumAssured.Text)
            dr("basePremium") = dBasePremium1
            dr("totalPremiumWOXRT") = dTotalPremiumWOXRT
            dr("totalPremiumXRT") = dTotalPremiumXRT
            dr("modeOfPayment") = cmbPODPaymentMode.Text
            dr("modeOfPaymentFPD") = PayModeFPD
            dr("totalFirstPremiumWOXRT") = dTotalFirstPremWOXRT
            dr("totalFirstPremiumXRT") = dTotalFirstPremXRT
            dr("collectedProductFPD") = TotalFPD
            dr("comboSeqNo") = ComboSeqNo
            dr("productTerm") = cmbPODTermofIllustration.Text
            dr("productMaturityAge") = Age + Integer.Parse(cmbPODTermofIllustration.Text)
            dr("productVestingAge") = ""
            dr("modalPremium") = dBasePremium1
            dr("productFPD") = IIf(Common.AgeProofType(CStr(AgeProof)), dTotalFirstPremXRT, dTotalFirstPremWOXRT)
            ' Columns this product supplies no value for are set to empty strings.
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
            dr("productFPD") = IIf(Common.AgeProofType(CStr(AgeProof)), dTotalFirstPremXRT, dTotalFirstPremWOXRT)
            dr("productAmountRequired") = ""
            dr("singlePremium") = ""
            dr("modeOfPaymentFrequency") = ""
            dr("productRatingFactor") = ""
            dr("sustainabilityFactor") = ""
            dr("sustainabilitySumAssured") = ""
            dr("applicationNumber") = ""
            dt.Tables("products").Rows.Add(dr)
            dt.Tables("products").AcceptChanges()

            ' Adds one blank rider row for this product so the riders table has an entry under the
            ' same products_Id.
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

            ' The final decision row uses the same four blank fields as the rule decision row
            ' above.
            dr = dt.Tables("finalProductDecision").NewRow
            dr("products_Id") = ProductID
            dr("ruleName") = ""
            dr("decision") = ""
            dr("comment") = ""
            dr("requirement") = ""
            dt.Tables("finalProductDecision").Rows.Add(dr)
            dt.Tables("finalProductDecision").AcceptChanges()
        End If

        ' The zero-ProductID branch never calls AcceptChanges itself, so this call commits its
        ' in-place edits and marks the products rows as Unchanged.
        dt.Tables("products").AcceptChanges()
    End Sub

End Class
