' Copies the EliteAdvantage quote from the form's text boxes, payment-mode combo and the inherited
' Age, PayModeFPD, TotalFPD and AgeProof values into the "products" table of the given DataSet. A
' ProductID of zero means the first row is rewritten in place, while any other ID appends a new
' row keyed by that ID. Both paths fill the same columns, and the table's changes are then
' accepted.
Partial Public Class EliteAdvantage
    Inherits Product

    Public Overrides Sub WriteProductData(ByRef dt As DataSet, ByVal ProductID As Integer, Optional ByVal ComboSeqNo As Integer = 1)
        ' The zero-ID path assumes the products table already holds at least one row, since
        ' indexing Rows(0) on an empty table throws.
        If ProductID = 0 Then
            dt.Tables("products").Rows(0).Item("productCode") = strProductCode
            dt.Tables("products").Rows(0).Item("productName") = StrProductName
            dt.Tables("products").Rows(0).Item("productSubName") = ""
            dt.Tables("products").Rows(0).Item("basePlanSumAssured") = txtPODSumAssured.Text
            dt.Tables("products").Rows(0).Item("basePremium") = txtPODModalPremium.Text
            dt.Tables("products").Rows(0).Item("totalPremiumWOXRT") = txtPODModalPremium.Text
            dt.Tables("products").Rows(0).Item("totalPremiumXRT") = txtPODModalPremium.Text
            dt.Tables("products").Rows(0).Item("modeOfPayment") = cmbPODPaymentMode.Text
            dt.Tables("products").Rows(0).Item("modeOfPaymentFPD") = PayModeFPD
            dt.Tables("products").Rows(0).Item("totalFirstPremiumWOXRT") = txtPODTotalFirstpremium.Text
            dt.Tables("products").Rows(0).Item("totalFirstPremiumXRT") = txtPODTotalFirstpremium.Text
            dt.Tables("products").Rows(0).Item("collectedProductFPD") = TotalFPD
            dt.Tables("products").Rows(0).Item("singlePremium") = ""
            dt.Tables("products").Rows(0).Item("comboSeqNo") = ComboSeqNo
            dt.Tables("products").Rows(0).Item("productTerm") = txtPODTerm.Text
            ' Maturity age is the current Age plus the term, e.g. Age 35 with term "20" gives 55.
            ' Integer.Parse throws if the term box is empty or not a whole number.
            dt.Tables("products").Rows(0).Item("productMaturityAge") = Age + Integer.Parse(txtPODTerm.Text)
            dt.Tables("products").Rows(0).Item("productVestingAge") = ""
            dt.Tables("products").Rows(0).Item("modalPremium") = txtPODModalPremium.Text
            dt.Tables("products").Rows(0).Item("productFPD") = IIf(Common.AgeProofType(CStr(AgeProof)), txtPODModalPremium.Text, txtPODModalPremium.Text)
        Else
            ' Appended rows carry an Application_Id of 0 and the caller's ProductID, so ComboSeqNo
            ' is what tells combined products apart.
            Dim dtRow As DataRow = dt.Tables("products").NewRow()
            dtRow.Item("Application_Id") = 0
            dtRow.Item("products_Id") = ProductID
            dtRow.Item("productCode") = strProductCode
            dtRow.Item("productName") = StrProductName
            dtRow.Item("productSubName") = ""
            dtRow.Item("basePlanSumAssured") = txtPODSumAssured.Text
            dtRow.Item("basePremium") = txtPODModalPremium.Text
            dtRow.Item("totalPremiumWOXRT") = txtPODModalPremium.Text
            dtRow.Item("totalPremiumXRT") = txtPODModalPremium.Text
            dtRow.Item("modeOfPayment") = cmbPODPaymentMode.Text
            dtRow.Item("modeOfPaymentFPD") = PayModeFPD
            dtRow.Item("totalFirstPremiumWOXRT") = txtPODTotalFirstpremium.Text
            dtRow.Item("totalFirstPremiumXRT") = txtPODTotalFirstpremium.Text
            dtRow.Item("collectedProductFPD") = TotalFPD
            dtRow.Item("singlePremium") = ""
            dtRow.Item("comboSeqNo") = ComboSeqNo
            dtRow.Item("productTerm") = txtPODTerm.Text
            dtRow.Item("productMaturityAge") = Age + Integer.Parse(txtPODTerm.Text)
            dtRow.Item("productVestingAge") = ""
            dtRow.Item("modalPremium") = txtPODModalPremium.Text
            dtRow.Item("productFPD") = IIf(Common.AgeProofType(CStr(AgeProof)), txtPODModalPremium.Text, txtPODModalPremium.Text)
            dt.Tables("products").Rows.Add(dtRow)
        End If
        ' AcceptChanges marks every row of the table Unchanged, so later code cannot find the
        ' rewritten or appended row by its RowState.
        dt.Tables("products").AcceptChanges()
    End Sub

End Class
