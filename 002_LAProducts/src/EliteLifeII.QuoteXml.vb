' Fills the quote DataSet's products table with this plan's figures, read from the form controls.
' WriteProductData first picks a sub-product code from the payment-plan combo text and the Age
' band. It then either overwrites the first products row when ProductID is 0, or appends a new row
' carrying ProductID, filling the same columns both ways. Finally it accepts the table's changes.
Partial Public Class EliteLifeII
    Inherits LAProducts.Product


    ''' <summary>
    ''' ComboSeqNo defaults to 1 and is stored unchanged in comboSeqNo. ProductID decides between
    ''' updating the existing main row and adding another row.
    ''' </summary>
    Public Overrides Sub WriteProductData(ByRef dt As DataSet, ByVal ProductID As Integer, Optional ByVal ComboSeqNo As Integer = 1)

        Dim dtProduct As DataRow

        'sub-product name
        If CmbPPo.Text.ToUpper = "FIVE PAY" Then
            ' Five pay has two age bands: 43 and under gives UA2FP1, and 44 and over gives UA2FP2.
            ' The plan text is upper-cased first, so letter case in the combo does not matter.
            If Age <= 43 Then
                strSubName = "UA2FP1"
            Else
                strSubName = "UA2FP2"
            End If

        ElseIf CmbPPo.Text.ToUpper = "REGULAR PAY" Then
            ' Regular pay has three bands: up to 43, 44 to 55, and above 55. For example, Age 50
            ' gives UA2RP2 and Age 56 gives UA2RP3.
            If Age <= 43 Then
                strSubName = "UA2RP1"
            ElseIf Age >= 44 And Age <= 55 Then
                strSubName = "UA2RP2"
            Else
                strSubName = "UA2RP3"
            End If
        Else
            ' Any other plan text, including empty, stores an empty sub-name.
            strSubName = ""
        End If

        ' With ProductID 0, products must already hold a row, because row 0 is overwritten in
        ' place rather than added.
        If ProductID = 0 Then
            'product-related data (to be stored in the DB) for MAIN PRODUCT
            dt.Tables("products").Rows(0).Item("productCode") = strProductCode
            dt.Tables("products").Rows(0).Item("productName") = StrProductName
            dt.Tables("products").Rows(0).Item("productSubName") = strSubName

            ' Sum assured, premiums and term are copied as raw control text with no formatting
            ' here. All three premium totals take the modal premium.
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
            ' Maturity age is entry age plus term, so Age 35 with term 20 gives 55. Integer.Parse
            ' throws if the term box is empty or non-numeric.
            dt.Tables("products").Rows(0).Item("productMaturityAge") = Age + Integer.Parse(txtPODTerm.Text)
            dt.Tables("products").Rows(0).Item("productVestingAge") = ""
            dt.Tables("products").Rows(0).Item("modalPremium") = txtPODModalPremium.Text
            dt.Tables("products").Rows(0).Item("productFPD") = IIf(Common.AgeProofType(CStr(AgeProof)), txtPODModalPremium.Text, txtPODModalPremium.Text)


        Else
            'add product-related data for RIDER
            dtProduct = dt.Tables("products").NewRow
            ' The appended row gets Application_Id 0 and products_Id from the caller, while the
            ' main row keeps whatever ids it already holds.
            dtProduct.Item("Application_Id") = 0
            dtProduct.Item("products_Id") = ProductID
            dtProduct.Item("productCode") = strProductCode
            dtProduct.Item("productName") = StrProductName
            ' The appended row carries the same age-band sub-name as the main row.
            dtProduct.Item("productSubName") = strSubName
            dtProduct.Item("basePlanSumAssured") = txtPODSumAssured.Text
            dtProduct.Item("basePremium") = txtPODModalPremium.Text
            dtProduct.Item("totalPremiumWOXRT") = txtPODModalPremium.Text
            dtProduct.Item("totalPremiumXRT") = txtPODModalPremium.Text
            dtProduct.Item("modeOfPayment") = cmbPODPaymentMode.Text
            dtProduct.Item("modeOfPaymentFPD") = PayModeFPD
            dtProduct.Item("totalFirstPremiumWOXRT") = txtPODTotalFirstpremium.Text
            dtProduct.Item("totalFirstPremiumXRT") = txtPODTotalFirstpremium.Text
            dtProduct.Item("collectedProductFPD") = TotalFPD
            dtProduct.Item("singlePremium") = ""
            dtProduct.Item("comboSeqNo") = ComboSeqNo
            dtProduct.Item("productTerm") = txtPODTerm.Text
            ' A non-numeric term throws here, before Rows.Add, so no partial row reaches the
            ' table.
            dtProduct.Item("productMaturityAge") = Age + Integer.Parse(txtPODTerm.Text)
            dtProduct.Item("productVestingAge") = ""
            dtProduct.Item("modalPremium") = txtPODModalPremium.Text
            dtProduct.Item("productFPD") = IIf(Common.AgeProofType(CStr(AgeProof)), txtPODModalPremium.Text, txtPODModalPremium.Text)
            'add new row to product table
            dt.Tables("products").Rows.Add(dtProduct)

        End If
        ' AcceptChanges marks every row in products as unchanged, so a later data adapter update
        ' would not see these writes as pending inserts or edits.
        dt.Tables("products").AcceptChanges()
    End Sub

End Class
