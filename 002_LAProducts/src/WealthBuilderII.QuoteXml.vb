' Fills the "products" table of a quote DataSet with this plan's values, read from the form's
' controls. WriteProductData first picks a sub-name code from the premium-payment option and the
' age band. It then either overwrites the table's first row or appends a new row, and finally
' accepts the table's changes. The base, total and FPD premium columns reuse the modal premium
' text.
#Region " Imports directives "

#End Region

Partial Public Class WealthBuilderII
    Inherits Product

#Region " Form Designer Code "

#End Region

#Region " Variables "
#End Region

#Region "Write Products"

    ''' <summary>
    ''' Besides this form's controls, reads Age, strProductCode, StrProductName, PayModeFPD and
    ''' TotalFPD, which are declared outside this method. strSubName is also a member, so its new
    ''' value stays set after the call.
    ''' </summary>
    Public Overrides Sub WriteProductData(ByRef dt As DataSet, ByVal ProductID As Integer, Optional ByVal ComboSeqNo As Integer = 1)
        Dim newRow As DataRow

        ' Age bands: up to 39 gives suffix 1, 40 to 54 gives 2, and 55 or above gives 3. For
        ' example, Regular Pay at age 47 yields UA6LP2, and Limited Pay-10 at age 30 yields
        ' UA6RP1.
        If Me.CmbPPo.Text = "Regular Pay" Then
            If Age <= 39 Then
                strSubName = "UA6LP1"
            ElseIf Age >= 40 And Age <= 54 Then
                strSubName = "UA6LP2"
            Else
                strSubName = "UA6LP3"
            End If
        ElseIf Me.CmbPPo.Text = "Limited Pay-5" Or Me.CmbPPo.Text = "Limited Pay-7" Or Me.CmbPPo.Text = "Limited Pay-10" Then
            If Age <= 39 Then
                strSubName = "UA6RP1"
            ElseIf Age >= 40 And Age <= 54 Then
                strSubName = "UA6RP2"
            Else
                strSubName = "UA6RP3"
            End If
        Else
            ' Any other payment option text sets the sub-name to empty rather than keeping an
            ' earlier value.
            strSubName = ""
        End If

        ' A ProductID of zero overwrites the existing first row, so the products table must
        ' already hold at least one row; any other ID appends a row instead.
        If ProductID = 0 Then
            dt.Tables("products").Rows(0)("productCode") = strProductCode
            dt.Tables("products").Rows(0)("productName") = StrProductName
            dt.Tables("products").Rows(0)("productSubName") = strSubName
            dt.Tables("products").Rows(0)("basePlanSumAssured") = Me.txtPODSumAssured.Text
            dt.Tables("products").Rows(0)("basePremium") = Me.txtPODModalPremium.Text
            dt.Tables("products").Rows(0)("totalPremiumWOXRT") = Me.txtPODModalPremium.Text
            dt.Tables("products").Rows(0)("totalPremiumXRT") = Me.txtPODModalPremium.Text
            dt.Tables("products").Rows(0)("modeOfPayment") = Me.cmbPODPaymentMode.Text
            dt.Tables("products").Rows(0)("modeOfPaymentFPD") = PayModeFPD
            dt.Tables("products").Rows(0)("totalFirstPremiumWOXRT") = Me.txtPODTotalFirstpremium.Text
            dt.Tables("products").Rows(0)("totalFirstPremiumXRT") = Me.txtPODTotalFirstpremium.Text
            dt.Tables("products").Rows(0)("collectedProductFPD") = TotalFPD
            dt.Tables("products").Rows(0)("singlePremium") = ""
            dt.Tables("products").Rows(0)("comboSeqNo") = ComboSeqNo
            dt.Tables("products").Rows(0)("productTerm") = Me.cmbTerm.Text
            ' Maturity age is entry age plus term, so age 35 with a term of 20 gives 55.
            ' Int32.Parse throws if the term text is not a whole number, before the remaining
            ' columns are written.
            dt.Tables("products").Rows(0)("productMaturityAge") = Age + Int32.Parse(Me.cmbTerm.Text)
            dt.Tables("products").Rows(0)("productVestingAge") = ""
            dt.Tables("products").Rows(0)("modalPremium") = Me.txtPODModalPremium.Text
            'MRM-908-Changes
            dt.Tables("products").Rows(0)("productFPD") = IIf(AgeProofType(AgeProof), Me.txtPODModalPremium.Text, Me.txtPODModalPremium.Text)
        Else
            ' The appended row takes ProductID as products_Id and an Application_Id of zero.
            newRow = dt.Tables("products").NewRow()
            newRow("Application_Id") = 0
            newRow("products_Id") = ProductID
            newRow("productCode") = strProductCode
            newRow("productName") = StrProductName
            newRow("productSubName") = strSubName
            newRow("basePlanSumAssured") = Me.txtPODSumAssured.Text
            newRow("basePremium") = Me.txtPODModalPremium.Text
            newRow("totalPremiumWOXRT") = Me.txtPODModalPremium.Text
            newRow("totalPremiumXRT") = Me.txtPODModalPremium.Text

            newRow("modeOfPayment") = Me.cmbPODPaymentMode.Text
            newRow("modeOfPaymentFPD") = PayModeFPD
            newRow("totalFirstPremiumWOXRT") = Me.txtPODTotalFirstpremium.Text
            newRow("totalFirstPremiumXRT") = Me.txtPODTotalFirstpremium.Text
            newRow("collectedProductFPD") = TotalFPD
            newRow("singlePremium") = ""
            newRow("comboSeqNo") = ComboSeqNo
            newRow("productTerm") = Me.cmbTerm.Text
            newRow("productMaturityAge") = (Me.Age + Int32.Parse(Me.cmbTerm.Text))
            newRow("productVestingAge") = ""
            newRow("modalPremium") = Me.txtPODModalPremium.Text
            'MRM-908-Changes
            newRow("productFPD") = IIf(AgeProofType(AgeProof), Me.txtPODModalPremium.Text, Me.txtPODModalPremium.Text)

            dt.Tables("products").Rows.Add(newRow)
        End If
        ' AcceptChanges marks the written or added rows as unchanged, so later change tracking on
        ' this table will not report them as modified or added.
        dt.Tables("products").AcceptChanges()
    End Sub

#End Region

End Class
