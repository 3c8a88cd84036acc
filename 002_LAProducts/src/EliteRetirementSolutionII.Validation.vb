' Holds the supplementary product output and the input checks for EliteRetirementSolutionII.
' WriteProductData1 appends one products row, plus one blank ruleDecisions row and one blank
' finalProductDecision row, to a DataSet the caller passes in. ValidateInputData runs its checks
' in a fixed order and stops at the first failure, returning False. It returns True only when
' every check that applies has passed.
Imports System.Math
Imports System.Data.OleDb
Imports BENEFICIARY

Partial Public Class EliteRetirementSolutionII
    Inherits Product
    'EliteRetirementSolutionII

    'Product Supplementaries

    Public Sub WriteProductData1(ByRef dt As DataSet, ByVal ProductID As Integer, Optional ByVal ComboSeqNo As Integer = 1)

        Dim NewRow As DataRow
        NewRow = dt.Tables("products").NewRow()
        ' Application_Id is always 0 and products_Id is always 1 here, whatever ProductID is
        ' passed; only the two decision rows below use ProductID.
        NewRow("Application_Id") = 0
        NewRow("products_Id") = 1
        NewRow("productCode") = "AG"
        NewRow("productName") = StrProductName
        NewRow("productSubName") = "AGP"

        ' Every premium column takes PinSup_Premium, so the base, modal, annual and first-premium
        ' figures are identical, with or without XRT.
        NewRow("basePlanSumAssured") = PinSup_SumAssured

        NewRow("basePremium") = PinSup_Premium
        NewRow("totalPremiumWOXRT") = PinSup_Premium
        NewRow("totalPremiumXRT") = PinSup_Premium
        NewRow("modeOfPayment") = cmbPODPaymentMode.Text
        NewRow("annualPremium") = PinSup_Premium
        NewRow("modeOfPaymentFPD") = PayModeFPD
        NewRow("totalFirstPremiumWOXRT") = PinSup_Premium
        NewRow("totalFirstPremiumXRT") = PinSup_Premium
        NewRow("collectedProductFPD") = TotalFPD

        NewRow("comboSeqNo") = ComboSeqNo

        ' The term is fixed at 10, so the maturity age is Age plus 10. For example, Age 35 gives a
        ' maturity age of 45.
        NewRow("productTerm") = 10
        NewRow("productMaturityAge") = Age + 10
        NewRow("productVestingAge") = 0
        NewRow("modalPremium") = PinSup_Premium
        NewRow("productFPD") = PinSup_Premium
        dt.Tables("products").Rows.Add(NewRow)
        ' AcceptChanges marks the new row Unchanged, so a later GetChanges on this table will not
        ' return it.
        dt.Tables("products").AcceptChanges()

        'add new row with blank values to the ruleDecisions table in the dataset.
        Dim NewRuleDecisionsRow As DataRow
        ' This row has empty rule fields and is keyed by ProductID.
        NewRuleDecisionsRow = dt.Tables("ruleDecisions").NewRow()
        NewRuleDecisionsRow("products_Id") = ProductID
        NewRuleDecisionsRow("ruleName") = ""
        NewRuleDecisionsRow("decision") = ""
        NewRuleDecisionsRow("comment") = ""
        NewRuleDecisionsRow("requirement") = ""
        dt.Tables("ruleDecisions").Rows.Add(NewRuleDecisionsRow)
        dt.Tables("ruleDecisions").AcceptChanges()

        'add new row with blank values to the finalProductDecision table in the dataset.
        Dim NewFinalProductDecisionRow As DataRow
        ' This row is built the same way as the ruleDecisions row, but for the final decision
        ' table.
        NewFinalProductDecisionRow = dt.Tables("finalProductDecision").NewRow()
        NewFinalProductDecisionRow("products_Id") = ProductID
        NewFinalProductDecisionRow("ruleName") = ""
        NewFinalProductDecisionRow("decision") = ""
        NewFinalProductDecisionRow("comment") = ""
        NewFinalProductDecisionRow("requirement") = ""
        dt.Tables("finalProductDecision").Rows.Add(NewFinalProductDecisionRow)
        dt.Tables("finalProductDecision").AcceptChanges()

        dt.Tables("products").AcceptChanges()

    End Sub
    Public Overrides Function ValidateInputData() As Boolean
        Dim bCancel As Boolean


        ' ValidateBasicInput returns True to mean cancel, so True here fails validation before any
        ' product-specific check runs.
        bCancel = objFrmProduct.ValidateBasicInput
        If bCancel = True Then
            ValidateInputData = False
            Exit Function
        End If
        If Age < iMinAge Then
            MessageBox.Show("Minimum Age is " & iMinAge, StrProductName, MessageBoxButtons.OK)
            ValidateInputData = False
            Exit Function
        End If
        If Age > iMaxAge Then
            MessageBox.Show("Maximum Age is " & iMaxAge, StrProductName, MessageBoxButtons.OK)
            ValidateInputData = False
            Exit Function
        End If
        If cmbPODPaymentMode.SelectedIndex = -1 Then
            MessageBox.Show("Please select Mode of Payment", StrProductName, MessageBoxButtons.OK)
            cmbPODPaymentMode.Focus()
            ValidateInputData = False
            Exit Function
        End If
        ' The check fails only when the sum is below iMinVestingAge, so a sum equal to it passes.
        ' For example, Age 40 with Term 15 against a minimum of 55 passes.
        If Integer.Parse(txtPODTerm.Text) + Integer.Parse(Age) < iMinVestingAge Then
            System.Windows.Forms.MessageBox.Show("(Age + Term) should be greater than  " & iMinVestingAge, StrProductName)
            txtPODTerm.Focus()
            ValidateInputData = False
            Exit Function
        End If
        If ValidatePremium() = False Then
            ValidateInputData = False
            Exit Function
        End If
        If RdbFundAllc.Checked = True Then
            ' Fund allocation checks two sets of fund text boxes together with the chosen
            ' portfolio index.
            If ValidateNewFunds16(txtFRDBalance, txtFRDFlexiBal, txtFRDGrowth, txtFRDMultiplier, txtFRDPreserver, txtFRDProtecter, txtFRDRICH, txtFRDRGFFund5, txtFRDRGFFund10, txtFRDMaxV, StrProductName, cmbPortfolio.SelectedIndex, _
                txtFRDBalance2, txtFRDFlexiBal2, txtFRDGrowth2, txtFRDMultiplier2, txtFRDPreserver2, txtFRDProtecter2, txtFRDRICH2, txtFRDMaxV2) = False Then
                ValidateInputData = False
                Exit Function
            End If

        ElseIf RdbATPATS.Checked = True Then
            ' Or evaluates all three tests, and any one empty combo box fails the check.
            If CmbAtpFund.Text = "" Or CmbTransferMonth.Text = "" Or cmbFunds.Text = "" Then
                MessageBox.Show("Please Enter ATP/ATS Fund Value", StrProductName, MessageBoxButtons.OK)
                ValidateInputData = False
                Exit Function
            End If
        Else
            ' When neither fund option is selected, the input passes with no fund checks.
            Return True
        End If
        Return True
    End Function

End Class
