' Writes a multi-leg income plan into the quote dataset and the application store, one leg per
' 5-year step of the payout schedule held in dt_payout. Each step is found by turning
' years-to-payout into a row index with i / 5 - 2. WriteProductData writes the first leg and then
' calls WriteProductData1 for each later leg; WriteProductData1 also appends blank rule-decision
' rows. InsertApplicantData walks the same steps from the first leg onward and hands each to
' InsertApplicantData1 for saving. All of these read cmbincomestartAge, cmbincomeEndAge, Age and
' dt_payout, and dt_payout must already hold a row at every index the steps reach.
Imports System.Xml.XPath
Imports System.Xml.Serialization
Partial Public Class MultipleWealthBuilder

    Inherits Product

    ''' <summary>
    ''' ProductID 0 overwrites row 0 of the products table; any other value appends a new row. The
    ''' later legs are then always appended through WriteProductData1.
    ''' </summary>
    Public Overrides Sub WriteProductData(ByRef dt As DataSet, ByVal ProductID As Integer, Optional ByVal ComboSeqNo As Integer = 1)
        Dim i As Long
        Dim PayoutMaxAge As Integer
        Dim PayoutMinAge As Integer
        Dim DifferenceAge As Integer
        Dim PayoutTerm As Integer
        ' Worked example: Age 30, start 45, end 64 gives PayoutMinAge 15, DifferenceAge 20 and
        ' PayoutMaxAge 30. These are year offsets from the current age, not ages.
        PayoutMinAge = CInt(Integer.Parse(Me.cmbincomestartAge.Text) - Me.Age)
        DifferenceAge = Integer.Parse(Me.cmbincomeEndAge.Text) - Integer.Parse(Me.cmbincomestartAge.Text) + 1
        PayoutMaxAge = CInt((PayoutMinAge + DifferenceAge) - 5)

        Dim incCounter As Integer
        incCounter = PayoutMinAge
        ' The offset becomes a dt_payout row index: 15 / 5 - 2 = 1. CInt rounds the Double
        ' quotient, so an offset that is not a multiple of 5 lands on the nearest row.
        PayoutTerm = CInt(incCounter / 5 - 2)
        If ProductID = 0 Then
            dt.Tables("products").Rows(0)("productCode") = strProductCode
            dt.Tables("products").Rows(0)("productName") = StrProductName
            ' With DifferenceAge 20 this gives "AO04". The division is floating point, so a span
            ' of 18 would give "AO03.6".
            dt.Tables("products").Rows(0)("productSubName") = "AO0" & CStr(DifferenceAge / 5)
            dt.Tables("products").Rows(0)("basePlanSumAssured") = Me.dt_payout.Rows(PayoutTerm).Item("Final_SA")
            dt.Tables("products").Rows(0)("basePremium") = Me.dt_payout.Rows(PayoutTerm).Item("Final_premium")
            dt.Tables("products").Rows(0)("totalPremiumWOXRT") = Me.dt_payout.Rows(PayoutTerm).Item("Final_premium")
            dt.Tables("products").Rows(0)("totalPremiumXRT") = Me.dt_payout.Rows(PayoutTerm).Item("Final_premium")
            dt.Tables("products").Rows(0)("modeOfPayment") = Me.cmbPODPaymentMode.Text
            dt.Tables("products").Rows(0)("modeOfPaymentFPD") = Me.PayModeFPD
            dt.Tables("products").Rows(0)("totalFirstPremiumWOXRT") = Me.dt_payout.Rows(PayoutTerm).Item("Final_premium")
            dt.Tables("products").Rows(0)("totalFirstPremiumXRT") = Me.dt_payout.Rows(PayoutTerm).Item("Final_premium")
            dt.Tables("products").Rows(0)("collectedProductFPD") = TotalFPD
            dt.Tables("products").Rows(0)("singlePremium") = ""
            dt.Tables("products").Rows(0)("comboSeqNo") = ComboSeqNo
            dt.Tables("products").Rows(0)("productTerm") = Integer.Parse(CStr(Me.dt_payout.Rows(PayoutTerm).Item("Term")))
            ' Maturity age is the current age plus the schedule's Term cell. This branch adds the
            ' raw cell through late binding, while the Else branch parses it first.
            dt.Tables("products").Rows(0)("productMaturityAge") = Me.Age + Me.dt_payout.Rows(PayoutTerm).Item("Term")
            dt.Tables("products").Rows(0)("productVestingAge") = ""
            dt.Tables("products").Rows(0)("modalPremium") = Me.dt_payout.Rows(PayoutTerm).Item("Final_premium")
            dt.Tables("products").Rows(0)("productFPD") = Me.dt_payout.Rows(PayoutTerm).Item("Final_premium")
            dt.Tables("products").Rows(0)("totalPremium") = Me.dt_payout.Rows(PayoutTerm).Item("Final_premium")
            dt.Tables("products").Rows(0)("annualPremium") = Me.dt_payout.Rows(PayoutTerm).Item("Final_premium")
            dt.Tables("products").Rows(0)("frequency") = Me.cmbPODPaymentMode.Text
        Else
            Dim drProducts As DataRow = dt.Tables("products").NewRow

            drProducts("Application_Id") = 0
            drProducts("products_Id") = ProductID
            drProducts("productCode") = strProductCode
            drProducts("productName") = StrProductName
            drProducts("productSubName") = "AO0" & CStr(DifferenceAge / 5)
            drProducts("basePlanSumAssured") = Me.dt_payout.Rows(PayoutTerm).Item("Final_SA")
            ' In this branch the premium fields come from the entered modal premium, while the
            ' first-premium and modal fields still come from the schedule row.
            drProducts("basePremium") = Me.txtPODModalPremium.Text
            drProducts("totalPremiumWOXRT") = Me.txtPODModalPremium.Text
            drProducts("totalPremiumXRT") = Me.txtPODModalPremium.Text
            drProducts("modeOfPayment") = Me.cmbPODPaymentMode.Text
            drProducts("modeOfPaymentFPD") = Me.PayModeFPD
            drProducts("totalFirstPremiumWOXRT") = Me.dt_payout.Rows(PayoutTerm).Item("Final_premium")
            drProducts("totalFirstPremiumXRT") = Me.dt_payout.Rows(PayoutTerm).Item("Final_premium")
            drProducts("collectedProductFPD") = TotalFPD
            drProducts("singlePremium") = ""
            drProducts("comboSeqNo") = ComboSeqNo
            drProducts("productTerm") = Me.txtPODTerm.Text
            drProducts("productMaturityAge") = Me.Age + Integer.Parse(CStr(Me.dt_payout.Rows(PayoutTerm).Item("Term")))
            drProducts("productVestingAge") = ""
            drProducts("modalPremium") = Me.dt_payout.Rows(PayoutTerm).Item("Final_premium")
            drProducts("totalPremium") = Me.dt_payout.Rows(PayoutTerm).Item("Final_premium")
            drProducts("annualPremium") = Me.dt_payout.Rows(PayoutTerm).Item("Final_premium")
            drProducts("frequency") = Me.cmbPODPaymentMode.Text
            drProducts("productFPD") = IIf(AgeProofType(CStr(AgeProof)), txtPODModalPremium.Text, txtPODModalPremium.Text)

            dt.Tables("products").Rows.Add(drProducts)
        End If
        ' AcceptChanges marks the rows as unchanged, so they do not show up later as pending
        ' additions.
        dt.Tables("products").AcceptChanges()


        Dim Incr As Integer = 0

        ' Continuing the example, i takes the values 20, 25 and 30. These map to rows 2, 3 and 4,
        ' with ProductIDs 1 to 3 and comboSeqNo values 2 to 4.
        For i = (PayoutMinAge + 5) To PayoutMaxAge Step 5
            PayoutTerm = CInt(i / 5 - 2)
            Incr = Incr + 1
            WriteProductData1(dt, Incr, CInt(Me.dt_payout.Rows(PayoutTerm).Item("Term")), CDbl(Me.dt_payout.Rows(PayoutTerm).Item("Final_SA")), CDbl(Me.dt_payout.Rows(PayoutTerm).Item("Final_premium")), Incr + 1)
        Next

    End Sub

    ''' <summary>
    ''' Appends one leg built from the given term, sum assured and premium. It also adds a blank
    ''' ruleDecisions row and a blank finalProductDecision row, both keyed by the same ProductID.
    ''' </summary>
    Public Sub WriteProductData1(ByRef dt As DataSet, ByVal ProductID As Integer, ByVal term As Integer, ByVal SA As Double, ByVal Prem As Double, Optional ByVal ComboSeqNo As Integer = 1)
        Dim PayoutMaxAge As Integer
        Dim PayoutMinAge As Integer
        Dim DifferenceAge As Integer
        ' Only DifferenceAge is used below, for the sub-name. It is recomputed from the form, so
        ' it matches the value WriteProductData used.
        PayoutMinAge = CInt(Integer.Parse(Me.cmbincomestartAge.Text) - Me.Age)
        DifferenceAge = Integer.Parse(Me.cmbincomeEndAge.Text) - Integer.Parse(Me.cmbincomestartAge.Text) + 1
        PayoutMaxAge = CInt((PayoutMinAge + DifferenceAge) - 5)
        Dim drProducts As DataRow = dt.Tables("products").NewRow

        drProducts("Application_Id") = 0
        drProducts("products_Id") = ProductID
        drProducts("productCode") = strProductCode
        drProducts("productName") = StrProductName
        drProducts("productSubName") = "AO0" & CStr(DifferenceAge / 5)
        drProducts("basePlanSumAssured") = SA
        drProducts("basePremium") = Prem
        drProducts("totalPremiumWOXRT") = Prem
        drProducts("totalPremiumXRT") = Prem
        drProducts("modeOfPayment") = Me.cmbPODPaymentMode.Text
        drProducts("annualPremium") = Prem
        drProducts("modeOfPaymentFPD") = Me.PayModeFPD
        drProducts("totalFirstPremiumWOXRT") = Prem
        drProducts("totalFirstPremiumXRT") = Prem
        drProducts("collectedProductFPD") = TotalFPD
        drProducts("comboSeqNo") = ComboSeqNo
        drProducts("productTerm") = term
        ' For example, Age 30 with a 25-year term gives a maturity age of 55.
        drProducts("productMaturityAge") = Me.Age + CInt(term)
        drProducts("productVestingAge") = 0
        drProducts("modalPremium") = Prem
        ' Math.Round without a mode uses round-half-to-even, so 1500.5 becomes 1500 and 1501.5
        ' becomes 1502.
        drProducts("productFPD") = Math.Round(Prem)
        drProducts("modalPremium") = Prem
        drProducts("totalPremium") = Prem
        drProducts("annualPremium") = Prem
        drProducts("frequency") = Me.cmbPODPaymentMode.Text

        dt.Tables("products").Rows.Add(drProducts)
        dt.Tables("products").AcceptChanges()

        ' Blank placeholder rows give each appended product matching entries in the decision
        ' tables.
        Dim drRules As DataRow = dt.Tables("ruleDecisions").NewRow

        drRules("products_Id") = ProductID
        drRules("ruleName") = ""
        drRules("decision") = ""
        drRules("comment") = ""
        drRules("requirement") = ""

        dt.Tables("ruleDecisions").Rows.Add(drRules)
        dt.Tables("ruleDecisions").AcceptChanges()

        Dim FinalProdDec As DataRow = dt.Tables("finalProductDecision").NewRow

        FinalProdDec("products_Id") = ProductID
        FinalProdDec("ruleName") = ""
        FinalProdDec("decision") = ""
        FinalProdDec("comment") = ""
        FinalProdDec("requirement") = ""

        dt.Tables("finalProductDecision").Rows.Add(FinalProdDec)
        dt.Tables("finalProductDecision").AcceptChanges()

        dt.Tables("products").AcceptChanges()
        dt.Tables("products").AcceptChanges()

    End Sub

    Public Overrides Function ValidateInputData() As Boolean
        Dim IsValidBasicInput As Boolean

        IsValidBasicInput = CBool(objFrmProduct.ValidateBasicInput())

        If IsValidBasicInput = True Then
            Return False
        End If

        ' The checks after this one run in order and stop at the first failure, so the user sees
        ' one message at a time and focus moves to the field at fault.
        If Me.Age < iMinAge Then
            MessageBox.Show("Minimum Age is " & iMinAge, StrProductName, MessageBoxButtons.OK)
            Return False
        ElseIf Me.Age > iMaxAge Then
            MessageBox.Show("Maximum Age is " & iMaxAge, StrProductName, MessageBoxButtons.OK)
            Return False

        ElseIf Me.cmbPODPaymentMode.SelectedIndex = -1 Then
            MessageBox.Show("Please select Mode of Payment", StrProductName, MessageBoxButtons.OK)
            Me.cmbPODPaymentMode.Focus()
            Return False
        ElseIf Integer.Parse(Me.txtPODTerm.Text) + Integer.Parse(CStr(Me.Age)) < iMinVestingAge Then
            MessageBox.Show("(Age + Term) should be greater than  " & iMinVestingAge, StrProductName)
            Me.txtPODTerm.Focus()
            Return False
        End If

        ' The sustainability check receives the entered term.
        If SumAssuredSustability(Integer.Parse(txtPODTerm.Text)) = False Then
            Return False
        End If

        ' Because And evaluates both operands, the income texts are converted even when the box is
        ' unchecked. Non-numeric text therefore throws here.
        If chkAnnualincome.Checked = True And Convert.ToInt64(txtAnnualIncome.Text) > Convert.ToInt64(txtMaxIncome.Text) Then
            MessageBox.Show("Maximum Annual income allowed is Rs " & txtMaxIncome.Text, Me.StrProductName)
            txtAnnualIncome.Focus()
            ' The field is reset to the limit before returning False, so resubmitting without
            ' changes passes this bound.
            txtAnnualIncome.Text = txtMaxIncome.Text
            Return False
        End If

        If chkAnnualincome.Checked = True And Convert.ToInt64(txtAnnualIncome.Text) < Convert.ToInt64(txtMinIncome.Text) Then
            MessageBox.Show("Minimum Annual income allowed is Rs " & txtMinIncome.Text, Me.StrProductName)
            txtAnnualIncome.Focus()
            txtAnnualIncome.Text = txtMinIncome.Text
            Return False
        End If

        ' The premium bounds reuse the same min and max boxes as the income checks, and they apply
        ' only when RDModal is checked.
        If RDModal.Checked = True And Convert.ToInt64(txtPODModalPremium.Text) > Convert.ToInt64(txtMaxIncome.Text) Then
            MessageBox.Show("Maximum Annual Premium amount allowed is Rs " & txtMaxIncome.Text, Me.StrProductName)
            txtPODModalPremium.Focus()
            txtPODModalPremium.Text = txtMaxIncome.Text
            Return False
        End If

        If RDModal.Checked = True And Convert.ToInt64(txtPODModalPremium.Text) < Convert.ToInt64(txtMinIncome.Text) Then
            MessageBox.Show("Minimum Annual Premium amount allowed is Rs " & txtMinIncome.Text, Me.StrProductName)
            txtPODModalPremium.Focus()
            txtPODModalPremium.Text = txtMinIncome.Text
            Return False
        End If

        Return True
    End Function

    ''' <summary>
    ''' Saves every leg, including the first, with ctrIndex as the product sequence. Legs are
    ''' numbered from 1 in payout-step order.
    ''' </summary>
    Public Overrides Sub InsertApplicantData(ByVal QPEorPQS As String, Optional ByVal ProdSeq As Integer = 1)

        Dim PayoutMinAge As Integer
        Dim PayoutMaxAge As Integer
        Dim DifferenceAge As Integer

        PayoutMinAge = CInt(Integer.Parse(Me.cmbincomestartAge.Text) - Me.Age)
        DifferenceAge = Integer.Parse(Me.cmbincomeEndAge.Text) - Integer.Parse(Me.cmbincomestartAge.Text) + 1
        PayoutMaxAge = CInt((PayoutMinAge + DifferenceAge) - 5)
        Dim incCounter As Integer
        Dim ctrIndex As Integer = 0
        ' The leg count follows from the offsets: (30 - 15) / 5 + 1 = 4 in the running example.
        ProdCount = CInt(((PayoutMaxAge - PayoutMinAge) / 5) + 1)
        Dim pname As String = "Systematic Income Solution"
        ' Two legs get suffix II and three get III. Every other count, including 1 and anything
        ' above 4, gets IV.
        If ProdCount = 2 Then
            pname = pname & " II"
        ElseIf ProdCount = 3 Then
            pname = pname & " III"
        Else
            pname = pname & " IV"
        End If
        Dim i As Long
        For i = PayoutMinAge To PayoutMaxAge Step 5
            ctrIndex = ctrIndex + 1
            ' This uses the same index mapping as WriteProductData, so each saved leg matches the
            ' row written to the quote dataset.
            incCounter = CInt(i / 5 - 2)
            InsertApplicantData1(QPEorPQS, CInt(Me.dt_payout.Rows(incCounter).Item("Term")), CDbl(Me.dt_payout.Rows(incCounter).Item("Final_SA")), CDbl(Me.dt_payout.Rows(incCounter).Item("Final_premium")), pname, ctrIndex)
        Next

    End Sub

    ''' <summary>
    ''' One leg of the plan saved as product row ProdSeq of the QPE or PQS application, paying
    ''' its premium for the whole leg term; TOTAL_FIRST_PREMIUM carries the entered premium.
    ''' </summary>
    Public Sub InsertApplicantData1(ByVal QPEorPQS As String, ByVal term As Integer, ByVal SA As Double, ByVal Prem As Double, ByVal strProd_name As String, Optional ByVal ProdSeq As Integer = 1)
        ' Term is passed twice, for both term arguments. Val returns 0 when the modal premium text
        ' does not start with a number.
        SaveProductRows.SaveProductRow(Me, ConnectionString, QPEorPQS, ProdSeq, strProductCode, strProd_name, cmbPODPaymentMode.Text, SA, term, term, Prem, Val(txtPODModalPremium.Text), "", cmbSalesChannel.Text, SaveProductRows.ReadDecisions(QPEorPQS, dsQPE, strFilePath))
    End Sub
End Class
