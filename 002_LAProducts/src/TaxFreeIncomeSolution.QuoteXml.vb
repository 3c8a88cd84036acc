' Fills the quote DataSet's products, ruleDecisions and finalProductDecision tables and validates
' the form for an income plan that is split into several products whose terms step by five years.
' WriteProductData, WriteProductData1 and InsertApplicantData each derive the same figures from
' the income start and end ages and Age: the years until income starts, the income span in years,
' and the last stepped term. Each stepped term picks a row of dt_payout by the index term / 5 - 2,
' so dt_payout must already hold one row per five-year term, starting at index 0 for a term of 10,
' before any of these methods runs. ValidateInputData runs its checks in a fixed order and stops
' at the first one that fails.
Imports System.Data.SqlClient
Partial Public Class TaxFreeIncomeSolution
    Inherits LAProducts.Product

#Region "Variable Declaration"

#End Region

    Public Overrides Sub WriteProductData(ByRef dt As DataSet, ByVal ProductID As Integer, Optional ByVal ComboSeqNo As Integer = 1)
        Dim iBaseprodTerm As Integer
        Dim iBaseProdEndAge, iBaseProdStartAge As Integer
        Dim iNoOfProducts As Integer
        Dim drProduct As DataRow
        ' Years until income begins. Example: Age 40, income start age 50 and end age 69 give a
        ' start of 10, a term of 20, an end of 10 and a last stepped term of 25.
        iBaseProdStartAge = Integer.Parse(cmbincomestartAge.Text) - Age
        iBaseprodTerm = Integer.Parse(cmbincomeEndAge.Text) - Integer.Parse(cmbincomestartAge.Text) + 1
        iBaseProdEndAge = iBaseProdStartAge
        ' Despite its name, this holds the last stepped term rather than a count of products: 10 +
        ' 20 - 5 = 25 in the example.
        iNoOfProducts = iBaseProdStartAge + iBaseprodTerm - 5
        ' VB "/" yields a Double, and assigning it to an Integer rounds it. Start 10 gives index
        ' 0, 15 gives 1, and 13 gives 0.6, which rounds to 1.
        Dim payout_i As Integer = iBaseProdEndAge / 5 - 2
        ' ProductID 0 overwrites row 0 of products, so that row must already exist. Any other ID
        ' appends a new row instead.
        If ProductID = 0 Then
            dt.Tables("products").Rows(0).Item("productCode") = strProductCode
            dt.Tables("products").Rows(0).Item("productName") = StrProductName
            ' Span 20 gives "AO04". A span that is not a multiple of 5 would append a decimal,
            ' such as "AO03.6".
            dt.Tables("products").Rows(0).Item("productSubName") = "AO0" & iBaseprodTerm / 5
            dt.Tables("products").Rows(0).Item("basePlanSumAssured") = dt_payout.Rows(payout_i).Item("Final_SA")
            dt.Tables("products").Rows(0).Item("basePremium") = dt_payout.Rows(payout_i).Item("Final_premium")
            dt.Tables("products").Rows(0).Item("totalPremiumWOXRT") = dt_payout.Rows(payout_i).Item("Final_premium")
            dt.Tables("products").Rows(0).Item("totalPremiumXRT") = dt_payout.Rows(payout_i).Item("Final_premium")
            dt.Tables("products").Rows(0).Item("modeOfPayment") = cmbPODPaymentMode.Text
            dt.Tables("products").Rows(0).Item("modeOfPaymentFPD") = PayModeFPD
            dt.Tables("products").Rows(0).Item("totalFirstPremiumWOXRT") = dt_payout.Rows(payout_i).Item("Final_premium")
            dt.Tables("products").Rows(0).Item("totalFirstPremiumXRT") = dt_payout.Rows(payout_i).Item("Final_premium")
            dt.Tables("products").Rows(0).Item("collectedProductFPD") = TotalFPD
            dt.Tables("products").Rows(0).Item("singlePremium") = ""
            dt.Tables("products").Rows(0).Item("comboSeqNo") = ComboSeqNo
            dt.Tables("products").Rows(0).Item("productTerm") = Integer.Parse(dt_payout.Rows(payout_i).Item("Term"))
            dt.Tables("products").Rows(0).Item("productMaturityAge") = Age + dt_payout.Rows(payout_i).Item("Term")
            dt.Tables("products").Rows(0).Item("productVestingAge") = ""
            dt.Tables("products").Rows(0).Item("modalPremium") = dt_payout.Rows(payout_i).Item("Final_premium")
            dt.Tables("products").Rows(0).Item("productFPD") = dt_payout.Rows(payout_i).Item("Final_premium")
            dt.Tables("products").Rows(0).Item("totalPremium") = dt_payout.Rows(payout_i).Item("Final_premium")
            dt.Tables("products").Rows(0).Item("annualPremium") = dt_payout.Rows(payout_i).Item("Final_premium")
            dt.Tables("products").Rows(0).Item("frequency") = cmbPODPaymentMode.Text
        Else
            ' Unlike the ProductID 0 branch, this branch takes the base premium and term from the
            ' text boxes rather than from dt_payout.
            drProduct = dt.Tables("products").NewRow
            drProduct("Application_Id") = 0
            drProduct("products_Id") = ProductID
            drProduct("productCode") = strProductCode
            drProduct("productName") = StrProductName
            drProduct("productSubName") = ""
            drProduct("basePlanSumAssured") = dt_payout.Rows(payout_i).Item("Final_SA")
            drProduct("basePremium") = txtPODModalPremium.Text
            drProduct("totalPremiumWOXRT") = txtPODModalPremium.Text
            drProduct("totalPremiumXRT") = txtPODModalPremium.Text
            drProduct("modeOfPayment") = cmbPODPaymentMode.Text
            drProduct("modeOfPaymentFPD") = PayModeFPD
            drProduct("totalFirstPremiumWOXRT") = dt_payout.Rows(payout_i).Item("Final_premium")
            drProduct("totalFirstPremiumXRT") = dt_payout.Rows(payout_i).Item("Final_premium")
            drProduct("collectedProductFPD") = TotalFPD
            drProduct("singlePremium") = ""
            drProduct("comboSeqNo") = ComboSeqNo
            drProduct("productTerm") = txtPODTerm.Text
            drProduct("productMaturityAge") = Age + Integer.Parse(dt_payout.Rows(payout_i).Item("Term"))
            drProduct("productVestingAge") = ""
            drProduct("modalPremium") = dt_payout.Rows(payout_i).Item("Final_premium")
            drProduct("totalPremium") = dt_payout.Rows(payout_i).Item("Final_premium")
            drProduct("annualPremium") = dt_payout.Rows(payout_i).Item("Final_premium")
            drProduct("frequency") = cmbPODPaymentMode.Text
            drProduct("productFPD") = IIf(Common.AgeProofType(AgeProof), txtPODModalPremium.Text, txtPODModalPremium.Text)
            dt.Tables("products").Rows.Add(drProduct)
        End If
        ' Marks the new or edited rows as unchanged, so they will not show up as pending changes
        ' in the DataSet.
        dt.Tables("products").AcceptChanges()

        Dim y As Integer = 0
        ' Adds one further product for each later five-year term. In the example, x runs 15, 20,
        ' 25, hitting dt_payout rows 1 to 3 for four products in total. If the last term is below
        ' start + 5, no extra product is added.
        For x As Long = iBaseProdEndAge + 5 To iNoOfProducts Step 5
            payout_i = x / 5 - 2
            y = y + 1
            ' The extra products get IDs 1, 2, 3… and combo sequence numbers 2, 3, 4…. These
            ' follow the base product's sequence number 1 only when it keeps the default.
            WriteProductData1(dt, y, dt_payout.Rows(payout_i).Item("Term"), dt_payout.Rows(payout_i).Item("Final_SA"), dt_payout.Rows(payout_i).Item("Final_premium"), y + 1)
        Next x
    End Sub

    ''' <summary>
    ''' Appends one products row filled from the given term, sum assured and premium. It also adds
    ''' empty placeholder rows with the same products_Id to ruleDecisions and finalProductDecision,
    ''' so each product has a matching entry in both tables.
    ''' </summary>
    Public Sub WriteProductData1(ByRef dt As DataSet, ByVal ProductID As Integer, ByVal term As Integer, ByVal SA As Double, ByVal Prem As Double, Optional ByVal ComboSeqNo As Integer = 1)

        Dim iBaseprodTerm As Integer
        Dim iBaseProdEndAge, iBaseProdStartAge As Integer
        Dim iNoOfProducts As Integer
        iBaseProdStartAge = Integer.Parse(cmbincomestartAge.Text) - Age
        iBaseprodTerm = Integer.Parse(cmbincomeEndAge.Text) - Integer.Parse(cmbincomestartAge.Text) + 1
        iBaseProdEndAge = iBaseProdStartAge
        iNoOfProducts = iBaseProdStartAge + iBaseprodTerm - 5
        Dim drProduct As DataRow
        drProduct = dt.Tables("products").NewRow
        drProduct("Application_Id") = 0
        drProduct("products_Id") = ProductID
        drProduct("productCode") = strProductCode
        drProduct("productName") = StrProductName
        ' The sub-name comes from the whole income span, not from this product's term, so every
        ' stepped product gets the same sub-name.
        drProduct("productSubName") = "AO0" & iBaseprodTerm / 5
        drProduct("basePlanSumAssured") = SA
        drProduct("basePremium") = Prem
        drProduct("totalPremiumWOXRT") = Prem
        drProduct("totalPremiumXRT") = Prem
        drProduct("modeOfPayment") = cmbPODPaymentMode.Text
        drProduct("annualPremium") = Prem
        drProduct("modeOfPaymentFPD") = PayModeFPD
        drProduct("totalFirstPremiumWOXRT") = Prem
        drProduct("totalFirstPremiumXRT") = Prem
        drProduct("collectedProductFPD") = TotalFPD
        drProduct("comboSeqNo") = ComboSeqNo
        drProduct("productTerm") = term
        ' Maturity age is Age plus the term passed in. In the example, term 15 gives 55.
        drProduct("productMaturityAge") = Age + term
        drProduct("productVestingAge") = 0
        drProduct("modalPremium") = Prem
        ' Math.Round uses banker's rounding here, so 1234.5 becomes 1234, while the other premium
        ' columns keep the unrounded value.
        drProduct("productFPD") = Math.Round(Prem)
        drProduct("modalPremium") = Prem
        drProduct("totalPremium") = Prem
        drProduct("annualPremium") = Prem
        drProduct("frequency") = cmbPODPaymentMode.Text
        dt.Tables("products").Rows.Add(drProduct)
        dt.Tables("products").AcceptChanges()

        Dim drRuleDecision As DataRow
        drRuleDecision = dt.Tables("ruleDecisions").NewRow
        drRuleDecision("products_Id") = ProductID
        drRuleDecision("ruleName") = ""
        drRuleDecision("decision") = ""
        drRuleDecision("comment") = ""
        drRuleDecision("requirement") = ""
        dt.Tables("ruleDecisions").Rows.Add(drRuleDecision)
        dt.Tables("ruleDecisions").AcceptChanges()

        Dim drFinalDecision As DataRow
        drFinalDecision = dt.Tables("finalProductDecision").NewRow
        drFinalDecision("products_Id") = ProductID
        drFinalDecision("ruleName") = ""
        drFinalDecision("decision") = ""
        drFinalDecision("comment") = ""
        drFinalDecision("requirement") = ""
        dt.Tables("finalProductDecision").Rows.Add(drFinalDecision)
        dt.Tables("finalProductDecision").AcceptChanges()

        dt.Tables("products").AcceptChanges()

        dt.Tables("products").AcceptChanges()

    End Sub

    ''' <summary>
    ''' Returns True only when every check passes. Each failing check shows a message, usually moves
    ''' focus to the offending control, and returns False.
    ''' </summary>
    Public Overrides Function ValidateInputData() As Boolean
        ' A True result from the basic form check ends validation with False, before any
        ' product-specific check runs.
        If objFrmProduct.ValidateBasicInput() Then
            Return False
        Else
            If Age < iMinAge Then
                MessageBox.Show("Minimum Age is " & iMinAge, StrProductName, MessageBoxButtons.OK)
                Return False
            ElseIf Age > iMaxAge Then
                MessageBox.Show("Maximum Age is " & iMaxAge, StrProductName, MessageBoxButtons.OK)
                Return False
            ElseIf cmbPODPaymentMode.SelectedIndex = -1 Then
                MessageBox.Show("Please select Mode of Payment", StrProductName, MessageBoxButtons.OK)
                cmbPODPaymentMode.Focus()
                Return False
            ElseIf Integer.Parse(txtPODTerm.Text) + Integer.Parse(Age) < iMinVestingAge Then
                MessageBox.Show("(Age + Term) should be greater than  " & iMinVestingAge, StrProductName)
                txtPODTerm.Focus()
                Return False
            ElseIf Not SumAssuredSustability(Integer.Parse(txtPODTerm.Text)) Then
                Return False
            ElseIf chkAnnualincome.Checked And Convert.ToInt64(txtAnnualIncome.Text) > Convert.ToInt64(txtMaxIncome.Text) Then
                MessageBox.Show("Maximum Annual income allowed is Rs " & txtMaxIncome.Text, StrProductName)
                txtAnnualIncome.Focus()
                ' Out-of-range income is replaced with the bound it broke, so a second validation
                ' pass would accept it.
                txtAnnualIncome.Text = txtMaxIncome.Text
                Return False
            ElseIf chkAnnualincome.Checked And Convert.ToInt64(txtAnnualIncome.Text) < Convert.ToInt64(txtMinIncome.Text) Then
                MessageBox.Show("Minimum Annual income allowed is Rs " & txtMinIncome.Text, StrProductName)
                txtAnnualIncome.Focus()
                txtAnnualIncome.Text = txtMinIncome.Text
                Return False
            ElseIf RDModal.Checked And Convert.ToInt64(txtPODModalPremium.Text) > Convert.ToInt64(txtMaxIncome.Text) Then
                MessageBox.Show("Maximum Annual Premium amount allowed is Rs " & txtMaxIncome.Text, StrProductName)
                txtPODModalPremium.Focus()
                txtPODModalPremium.Text = txtMaxIncome.Text
                Return False
            ElseIf RDModal.Checked And Convert.ToInt64(txtPODModalPremium.Text) < Convert.ToInt64(txtMinIncome.Text) Then
                MessageBox.Show("Minimum Annual Premium amount allowed is Rs " & txtMinIncome.Text, StrProductName)
                txtPODModalPremium.Focus()
                txtPODModalPremium.Text = txtMinIncome.Text
                Return False
            Else
                Return True
            End If
        End If
    End Function
    ''' <summary>
    ''' Makes one InsertApplicantData1 call for each stepped term, from the start term to the last
    ''' one. It uses the same dt_payout indexing as WriteProductData, so both methods cover the same
    ''' set of products.
    ''' </summary>
    Public Overrides Sub InsertApplicantData(ByVal QPEorPQS As String, Optional ByVal ProdSeq As Integer = 1)
        Dim iBaseprodTerm As Integer
        Dim iBaseProdEndAge, iBaseProdStartAge As Integer
        Dim iNoOfProducts As Integer
        iBaseProdStartAge = Integer.Parse(cmbincomestartAge.Text) - Age
        iBaseprodTerm = Integer.Parse(cmbincomeEndAge.Text) - Integer.Parse(cmbincomestartAge.Text) + 1
        iBaseProdEndAge = iBaseProdStartAge
        iNoOfProducts = iBaseProdStartAge + iBaseprodTerm - 5
        Dim ComboSeqNo As Integer = 0
        ' Stores the number of products in the shared Common.ProdCount. In the example, (25 - 10)
        ' / 5 + 1 = 4.
        Common.ProdCount = (iNoOfProducts - iBaseProdEndAge) / 5 + 1
        Dim strPOScheme As String = "Tax Free Income Solution"
        ' Two products give suffix "II" and three give "III". Every other count, including 1 and
        ' anything above 4, falls to "IV".
        If Common.ProdCount = 2 Then
            strPOScheme = strPOScheme + " II"
        ElseIf Common.ProdCount = 3 Then
            strPOScheme = strPOScheme + " III"
        Else
            strPOScheme = strPOScheme + " IV"
        End If
        Dim payout_i As Integer
        ' Unlike the loop in WriteProductData, this one starts at the base term itself. ComboSeqNo
        ' runs 1, 2, 3… in step with the product sequence there.
        For x As Long = iBaseProdEndAge To iNoOfProducts Step 5
            ComboSeqNo = ComboSeqNo + 1
            payout_i = x / 5 - 2
            InsertApplicantData1(QPEorPQS, dt_payout.Rows(payout_i).Item("Term"), dt_payout.Rows(payout_i).Item("Final_SA"), dt_payout.Rows(payout_i).Item("Final_premium"), strPOScheme, ComboSeqNo)
        Next x
    End Sub
End Class
