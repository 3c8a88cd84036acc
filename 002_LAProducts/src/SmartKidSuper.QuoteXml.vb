' Fills the "products" table of a quote DataSet with this product's figures, taken from form
' controls and inherited fields. WriteProductData first picks a sub-plan name from the payment
' option, the age and the sum-assured percentage. It then either overwrites the first existing
' product row or appends a new combo row, and finally commits the table's changes. Both branches
' write the same premium, sum-assured, payment-mode and first-premium values, so a change to one
' field mapping usually belongs in both.
Imports LAProducts.Common
Partial Public Class SmartKidSuper
    Inherits Product

    ''' <summary>
    ''' ProductID 0 marks the stand-alone product; any other value adds a row keyed by that ID, with
    ''' ComboSeqNo recording its place in a combination.
    ''' </summary>
    Public Overrides Sub WriteProductData(ByRef dt As DataSet, ByVal ProductID As Integer, Optional ByVal ComboSeqNo As Integer = 1)
        ' Any option text other than "Regular Pay" takes the single-pay branch below.
        If (CmbPPo.Text = "Regular Pay") Then
            ' Ages outside 20 to 54 fall to the Else and reuse the 20–49 name.
            If (Age >= 20 And Age <= 49) Then
                strSubName = "SmartLife_RP_2049"

            ElseIf (Age >= 50 And Age <= 52) Then
                strSubName = "SmartLife_RP_5052"
            ElseIf (Age >= 53 And Age <= 54) Then
                strSubName = "SmartLife_RP_5354"
            Else
                strSubName = "SmartLife_RP_2049"
            End If
        Else
            ' Order matters: the 36–54 test also needs percentage 125, and the 29–35 test needs
            ' 1000. For example, age 40 with 1000 or age 32 with 125 matches neither and ends at
            ' the SP_2028 default.
            If ((Age >= 36 And Age <= 54) And cmbPODSAPerc.Text = 125) Then

                strSubName = "SmartLife_SP_3654"

            ElseIf (Age >= 20 And Age <= 28) Then
                strSubName = "SmartLife_SP_2028"
            ElseIf ((Age >= 29 And Age <= 35) And cmbPODSAPerc.Text = 1000) Then
                strSubName = "SmartLife_SP_2935"
            Else
                strSubName = "SmartLife_SP_2028"
            End If
        End If

        ' This path needs a row already at index 0 of "products"; it edits that row in place
        ' instead of adding one.
        If ProductID = 0 Then
            dt.Tables("products").Rows(0).Item("productCode") = strProductCode
            dt.Tables("products").Rows(0).Item("productName") = StrProductName
            dt.Tables("products").Rows(0).Item("productSubName") = strSubName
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
            dt.Tables("products").Rows(0).Item("productTerm") = cmbTerm.Text
            ' Integer.Parse throws if the term text is not a whole number; age 30 with a term of
            ' 20 gives a maturity age of 50.
            dt.Tables("products").Rows(0).Item("productMaturityAge") = Age + Integer.Parse(cmbTerm.Text)
            dt.Tables("products").Rows(0).Item("productVestingAge") = ""
            dt.Tables("products").Rows(0).Item("modalPremium") = txtPODModalPremium.Text
            dt.Tables("products").Rows(0).Item("productFPD") = IIf(AgeProofType(AgeProof), txtPODModalPremium.Text, txtPODModalPremium.Text)
        Else


            ' Combo rows carry the computed productSubName and set no productTerm.
            Dim drProduct As DataRow = dt.Tables("products").NewRow
            ' New rows get Application_Id 0 and the caller's ProductID as products_Id.
            drProduct.Item("Application_Id") = 0
            drProduct.Item("products_Id") = ProductID
            drProduct.Item("productCode") = strProductCode
            drProduct.Item("productName") = StrProductName
            drProduct.Item("productSubName") = strSubName
            drProduct.Item("basePlanSumAssured") = txtPODSumAssured.Text
            drProduct.Item("basePremium") = txtPODModalPremium.Text
            drProduct.Item("totalPremiumWOXRT") = txtPODModalPremium.Text
            drProduct.Item("totalPremiumXRT") = txtPODModalPremium.Text
            drProduct.Item("modeOfPayment") = cmbPODPaymentMode.Text
            drProduct.Item("modeOfPaymentFPD") = PayModeFPD
            drProduct.Item("totalFirstPremiumWOXRT") = txtPODTotalFirstpremium.Text
            drProduct.Item("totalFirstPremiumXRT") = txtPODTotalFirstpremium.Text
            drProduct.Item("collectedProductFPD") = TotalFPD
            drProduct.Item("singlePremium") = ""
            drProduct.Item("comboSeqNo") = ComboSeqNo
            drProduct.Item("productMaturityAge") = Age + Integer.Parse(cmbTerm.Text)
            drProduct.Item("productVestingAge") = ""
            drProduct.Item("modalPremium") = txtPODModalPremium.Text
            drProduct.Item("productFPD") = IIf(AgeProofType(AgeProof), txtPODModalPremium.Text, txtPODModalPremium.Text)
            dt.Tables("products").Rows.Add(drProduct)


        End If
        ' AcceptChanges marks the edited or added rows as Unchanged, so later change tracking on
        ' the table no longer reports them as modified or added.
        dt.Tables("products").AcceptChanges()
    End Sub
End Class
