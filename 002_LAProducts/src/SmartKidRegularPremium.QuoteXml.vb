' Copies the quote currently entered on the form into a DataSet that holds a "products" table and
' a "riders" table, ready for the quote document. WriteProductData writes one product row, then
' one riders row for each ticked rider checkbox, in the order ADBR, ABR, IBR. Values come from
' form controls and premium fields held on the class. The instance flag blnIsFirstRiderDataFilled
' decides whether a rider reuses the existing first riders row or appends a new one. Because that
' flag is never cleared here, the reuse happens at most once across repeated calls until other
' code resets it.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Partial Public Class SmartKidRegularPremium
	Inherits Product

   'Product Constant Details


	'Premium Details
    Private dTotalFirstPremium As Object

''' <summary>
''' ProductID selects the mode: zero overwrites the existing first product row, and any other value
''' appends a new row with that id. ComboSeqNo is stored on the product row as given and defaults to
''' 1.
''' </summary>
Public Overrides Sub WriteProductData(ByRef dt As DataSet, ByVal ProductID As Integer, Optional ByVal ComboSeqNo As Integer = 1)
        Dim row As System.Data.DataRow
        Dim riderrow As System.Data.DataRow
        Dim abrrow As System.Data.DataRow
        Dim ibrrow As System.Data.DataRow

        ' This branch needs the "products" table to already contain a row at index 0. It only
        ' fills that row in place and does not add one.
        If ProductID = 0 Then
            dt.Tables("products").Rows(0).Item("productCode") = strProductCode
            dt.Tables("products").Rows(0).Item("productName") = StrProductName
            dt.Tables("products").Rows(0).Item("productSubName") = ""
            dt.Tables("products").Rows(0).Item("basePlanSumAssured") = txtPODSumAssured.Text
            dt.Tables("products").Rows(0).Item("basePremium") = dPremiumAmount
            dt.Tables("products").Rows(0).Item("totalPremiumWOXRT") = dTotalPremiumWOXRT
            dt.Tables("products").Rows(0).Item("totalPremiumXRT") = dTotalPremiumXRT
            dt.Tables("products").Rows(0).Item("modeOfPayment") = cmbPODPaymentMode.Text
            dt.Tables("products").Rows(0).Item("modeOfPaymentFPD") = PayModeFPD
            dt.Tables("products").Rows(0).Item("totalFirstPremiumWOXRT") = dTotalFirstPremWOXRT
            dt.Tables("products").Rows(0).Item("totalFirstPremiumXRT") = dTotalFirstPremXRT
            dt.Tables("products").Rows(0).Item("collectedProductFPD") = TotalFPD
            dt.Tables("products").Rows(0).Item("comboSeqNo") = ComboSeqNo
            dt.Tables("products").Rows(0).Item("singlePremium") = ""
            dt.Tables("products").Rows(0).Item("productTerm") = txtPODTermofIllustration.Text
            ' Maturity age is the entered age plus the illustration term, so Age 5 with a term of
            ' "20" gives 25. Integer.Parse throws if the term box is empty or not a whole number,
            ' which stops the method before any rider is written.
            dt.Tables("products").Rows(0).Item("productMaturityAge") = Age + Integer.Parse(txtPODTermofIllustration.Text)
            dt.Tables("products").Rows(0).Item("productVestingAge") = ""
            dt.Tables("products").Rows(0).Item("modalPremium") = dPremiumAmount
            ' IIf evaluates both premium arguments before choosing one. The first-premium figure
            ' with XRT is used when Common.AgeProofType accepts AgeProof; otherwise the figure
            ' without XRT is used.
            dt.Tables("products").Rows(0).Item("productFPD") = VB.IIf(Common.AgeProofType(AgeProof), dTotalFirstPremXRT, dTotalFirstPremWOXRT)

        Else
            ' New product rows get Application_Id 0 and carry ProductID so that the rider rows
            ' written below can point back to them through products_Id.
            row = dt.Tables("products").NewRow
            row.Item("Application_Id") = 0
            row.Item("products_Id") = ProductID
            row.Item("productCode") = strProductCode
            row.Item("productName") = StrProductName
            row.Item("productSubName") = ""
            row.Item("basePlanSumAssured") = txtPODSumAssured.Text
            row.Item("basePremium") = dPremiumAmount
            row.Item("totalPremiumWOXRT") = dTotalPremiumWOXRT
            row.Item("totalPremiumXRT") = dTotalPremiumXRT
            row.Item("modeOfPayment") = cmbPODPaymentMode.Text
            row.Item("modeOfPaymentFPD") = PayModeFPD
            row.Item("totalFirstPremiumWOXRT") = dTotalFirstPremWOXRT
            row.Item("totalFirstPremiumXRT") = dTotalFirstPremium
            row.Item("collectedProductFPD") = TotalFPD
            row.Item("singlePremium") = ""
            row.Item("comboSeqNo") = ComboSeqNo
            row.Item("productTerm") = txtPODTermofIllustration.Text
            row.Item("productMaturityAge") = Age + Integer.Parse(txtPODTermofIllustration.Text)
            row.Item("productVestingAge") = ""
            row.Item("modalPremium") = dPremiumAmount
            row.Item("productFPD") = VB.IIf(Common.AgeProofType(AgeProof), dTotalFirstPremXRT, dTotalFirstPremWOXRT)

            ' The row joins the table only here, after every column is set. A column name missing
            ' from the table schema would throw before the Add.
            dt.Tables("products").Rows.Add(row)
        End If
        ' AcceptChanges sets every row in the table to Unchanged. Any later code that looks for
        ' Added or Modified row states will therefore find none.
        dt.Tables("products").AcceptChanges()

        ' Each ticked rider follows the same pattern: fill riders row 0 if it is still unused,
        ' otherwise append a new row. Unticked riders write nothing.
        If chkFRDRider2.Checked = True Then
            ' The first ticked rider reuses riders row 0, so that table also needs an existing
            ' first row. Setting the flag makes every later rider append instead, even in later
            ' calls.
            If Not (blnIsFirstRiderDataFilled) Then
                dt.Tables("riders").Rows(0).Item("products_Id") = ProductID
                dt.Tables("riders").Rows(0).Item("riderCode") = "ADBR"
                dt.Tables("riders").Rows(0).Item("riderName") = chkFRDRider2.Text
                dt.Tables("riders").Rows(0).Item("riderSumAssured") = txtFRDRiderSumAssured2.Text
                dt.Tables("riders").Rows(0).Item("riderPremium") = dAdbrAmount
                dt.Tables("riders").Rows(0).Item("riderTerm") = txtFRDRiderCoverageTerm2.Text
                ' Rider maturity and vesting age both use the product's illustration term, not the
                ' rider's own coverage term box. With Age 5 and a term of 20, both are 25.
                dt.Tables("riders").Rows(0).Item("riderMaturityAge") = Age + Integer.Parse(txtPODTermofIllustration.Text)
                dt.Tables("riders").Rows(0).Item("riderVestingAge") = Age + Integer.Parse(txtPODTermofIllustration.Text)
                blnIsFirstRiderDataFilled = True
                dt.Tables("riders").AcceptChanges()
            Else
                ' Appending keeps the rider in row 0 intact. If ADBR and ABR are both ticked, ADBR
                ' takes row 0 and ABR becomes a new row.
                riderrow = dt.Tables("riders").NewRow
                riderrow.Item("products_Id") = ProductID
                riderrow.Item("riderCode") = "ADBR"
                riderrow.Item("riderName") = chkFRDRider2.Text
                riderrow.Item("riderSumAssured") = txtFRDRiderSumAssured2.Text
                riderrow.Item("riderPremium") = dAdbrAmount
                riderrow.Item("riderTerm") = txtFRDRiderCoverageTerm2.Text
                riderrow.Item("riderMaturityAge") = Age + Integer.Parse(txtPODTermofIllustration.Text)
                riderrow.Item("riderVestingAge") = Age + Integer.Parse(txtPODTermofIllustration.Text)
                dt.Tables("riders").Rows.Add(riderrow)
                dt.Tables("riders").AcceptChanges()
            End If
        End If
        ' The ABR rider reads its sum assured and term from the third rider controls and its
        ' premium from dAbrAmount.
        If chkFRDRider3.Checked = True Then
            If Not (blnIsFirstRiderDataFilled) Then
                dt.Tables("riders").Rows(0).Item("products_Id") = ProductID
                dt.Tables("riders").Rows(0).Item("riderCode") = "ABR"
                dt.Tables("riders").Rows(0).Item("riderName") = chkFRDRider3.Text
                dt.Tables("riders").Rows(0).Item("riderSumAssured") = txtFRDRiderSumAssured3.Text
                dt.Tables("riders").Rows(0).Item("riderPremium") = dAbrAmount
                dt.Tables("riders").Rows(0).Item("riderTerm") = txtFRDRiderCoverageTerm3.Text
                dt.Tables("riders").Rows(0).Item("riderMaturityAge") = Age + Integer.Parse(txtPODTermofIllustration.Text)
                dt.Tables("riders").Rows(0).Item("riderVestingAge") = Age + Integer.Parse(txtPODTermofIllustration.Text)
                blnIsFirstRiderDataFilled = True
                dt.Tables("riders").AcceptChanges()
            Else
                abrrow = dt.Tables("riders").NewRow
                abrrow.Item("products_Id") = ProductID
                abrrow.Item("riderCode") = "ABR"
                abrrow.Item("riderName") = chkFRDRider3.Text
                abrrow.Item("riderSumAssured") = txtFRDRiderSumAssured3.Text
                abrrow.Item("riderPremium") = dAbrAmount
                abrrow.Item("riderTerm") = txtFRDRiderCoverageTerm3.Text
                abrrow.Item("riderMaturityAge") = Age + Integer.Parse(txtPODTermofIllustration.Text)
                abrrow.Item("riderVestingAge") = Age + Integer.Parse(txtPODTermofIllustration.Text)
                dt.Tables("riders").Rows.Add(abrrow)
                dt.Tables("riders").AcceptChanges()
            End If
        End If
        ' The IBR rider uses the fourth rider controls and dIbrAmount. It lands in row 0 only when
        ' neither earlier rider was ticked and no earlier call has filled that row.
        If chkFRDRider4.Checked = True Then
            If Not (blnIsFirstRiderDataFilled) Then
                dt.Tables("riders").Rows(0).Item("products_Id") = ProductID
                dt.Tables("riders").Rows(0).Item("riderCode") = "IBR"
                dt.Tables("riders").Rows(0).Item("riderName") = chkFRDRider4.Text
                dt.Tables("riders").Rows(0).Item("riderSumAssured") = txtFRDRiderSumAssured4.Text
                dt.Tables("riders").Rows(0).Item("riderPremium") = dIbrAmount
                dt.Tables("riders").Rows(0).Item("riderTerm") = txtFRDRiderCoverageTerm4.Text
                dt.Tables("riders").Rows(0).Item("riderMaturityAge") = Age + Integer.Parse(txtPODTermofIllustration.Text)
                dt.Tables("riders").Rows(0).Item("riderVestingAge") = Age + Integer.Parse(txtPODTermofIllustration.Text)
                blnIsFirstRiderDataFilled = True
                dt.Tables("riders").AcceptChanges()
            Else
                ibrrow = dt.Tables("riders").NewRow
                ibrrow.Item("products_Id") = ProductID
                ibrrow.Item("riderCode") = "IBR"
                ibrrow.Item("riderName") = chkFRDRider4.Text
                ibrrow.Item("riderSumAssured") = txtFRDRiderSumAssured4.Text
                ibrrow.Item("riderPremium") = dIbrAmount
                ibrrow.Item("riderTerm") = txtFRDRiderCoverageTerm4.Text
                ibrrow.Item("riderMaturityAge") = Age + Integer.Parse(txtPODTermofIllustration.Text)
                ibrrow.Item("riderVestingAge") = Age + Integer.Parse(txtPODTermofIllustration.Text)
                dt.Tables("riders").Rows.Add(ibrrow)
                dt.Tables("riders").AcceptChanges()
            End If
        End If
        ' The products table is committed again after the rider work, leaving both tables with no
        ' pending row changes when the method returns.
        dt.Tables("products").AcceptChanges()
    End Sub
End Class
