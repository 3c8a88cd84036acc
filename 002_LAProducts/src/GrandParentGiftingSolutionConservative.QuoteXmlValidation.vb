' Writes this combo product's computed premiums into a shared quote DataSet and checks the form's
' inputs before a quote is produced. WriteProductData recalculates the combo premium and
' regenerates input from the form before filling a row, so the values it writes reflect the
' current controls. Each of the two combo components has its own fixed row in the products table,
' chosen by ProductID. ValidateInputData reads the same controls and returns True only when every
' check on the chosen path passes.
Imports System.windows.Forms
Partial Public Class GrandParentGiftingSolutionConservative
    Inherits Product

    ''' <summary>
    ''' Fills row 0 when ProductID is 0 and row 1 otherwise; both rows must already exist, since
    ''' values are assigned into them by index. Row 0 carries the first component's figures, but its
    ''' premium totals add both components, while row 1 carries only the second component's totals.
    ''' </summary>
    Public Overrides Sub WriteProductData(ByRef dt As DataSet, ByVal ProductID As Integer,
                                          Optional ByVal ComboSeqNo As Integer = 1)
        ' Recomputed before anything is read, so the fields written below match the current
        ' selections.
        CalculateComboPremium()

        Dim dr As DataRow
        Dim dblInterest As Double
        ' The flag passed to generateInput follows whether backdating is chosen; the match ignores
        ' case and accepts any text containing YES.
        If cmbBackDation.Text.ToUpper.Contains("YES") Then
            dblInterest = Math.Round(calcBackDateInterest())
            generateInput(True)
        Else
            generateInput(False)
        End If

        If ProductID = 0 Then
            dr = dt.Tables("products").NewRow
            dt.Tables("products").Rows(0).Item("productCode") = strProductCode
            dt.Tables("products").Rows(0).Item("productName") = StrProductName
            dt.Tables("products").Rows(0).Item("productSubName") = strProduct1Code
            dt.Tables("products").Rows(0).Item("basePlanSumAssured") = dblProduct1SumAssured
            dt.Tables("products").Rows(0).Item("basePremium") = dblProduct1Premium
            dt.Tables("products").Rows(0).Item("totalPremiumWOXRT") = dblProduct1TotalPremium + dblProduct2TotalPremium
            dt.Tables("products").Rows(0).Item("totalPremiumXRT") = dblProduct1TotalPremium + dblProduct2TotalPremium
            dt.Tables("products").Rows(0).Item("modeOfPayment") = strModeOfPayment
            dt.Tables("products").Rows(0).Item("annualPremium") = dblProduct1AnnualPremium
            dt.Tables("products").Rows(0).Item("multiplyingFactor") = saMult
            dt.Tables("products").Rows(0).Item("modeOfPaymentFPD") = PayModeFPD
            dt.Tables("products").Rows(0).Item("totalFirstPremiumWOXRT") = dblProduct1TotalPremium + dblProduct2TotalPremium
            dt.Tables("products").Rows(0).Item("totalFirstPremiumXRT") = dblProduct1TotalPremium + dblProduct2TotalPremium
            dt.Tables("products").Rows(0).Item("collectedProductFPD") = TotalFPD
            dt.Tables("products").Rows(0).Item("comboSeqNo") = ComboSeqNo
            dt.Tables("products").Rows(0).Item("productTerm") = dblProduct1Term
            ' Maturity age is the entry age plus the selected policy term, e.g. age 30 with term
            ' 15 gives 45; Integer.Parse throws if the term box does not hold a whole number.
            dt.Tables("products").Rows(0).Item("productMaturityAge") = Age + Integer.Parse(cmbPolicyTerm.Text)
            dt.Tables("products").Rows(0).Item("productVestingAge") = 0
            dt.Tables("products").Rows(0).Item("paymentTerm") = dblProduct1PPT
            dt.Tables("products").Rows(0).Item("premiumInstallment") = dblProduct1TotalPremium
            dt.Tables("products").Rows(0).Item("eduCess") = dblEduCess1
            dt.Tables("products").Rows(0).Item("serviceTax") = dblServiceTax1
            dt.Tables("products").Rows(0).Item("stAndEduCessArrears") = dblTotalTax1
            dt.Tables("products").Rows(0).Item("modalPremium") = dblProduct1Premium
            dt.Tables("products").Rows(0).Item("productFPD") = 0
            ' AcceptChanges marks the edited row as unchanged, so later change tracking on this
            ' DataSet does not treat these assignments as pending edits.
            dt.Tables("products").AcceptChanges()
        Else

            dt.Tables("products").Rows(1).Item("productCode") = strProductCode
            dt.Tables("products").Rows(1).Item("productName") = StrProductName
            dt.Tables("products").Rows(1).Item("productSubName") = strProduct2Code
            dt.Tables("products").Rows(1).Item("basePlanSumAssured") = dblProduct2SumAssured
            dt.Tables("products").Rows(1).Item("basePremium") = dblProduct2Premium
            dt.Tables("products").Rows(1).Item("totalPremiumWOXRT") = dblProduct2TotalPremium
            dt.Tables("products").Rows(1).Item("totalPremiumXRT") = dblProduct2TotalPremium
            dt.Tables("products").Rows(1).Item("modeOfPayment") = strModeOfPayment
            dt.Tables("products").Rows(1).Item("annualPremium") = dblProduct2AnnualPremium
            dt.Tables("products").Rows(1).Item("multiplyingFactor") = saMult
            dt.Tables("products").Rows(1).Item("modeOfPaymentFPD") = PayModeFPD
            dt.Tables("products").Rows(1).Item("totalFirstPremiumWOXRT") = dblProduct2TotalPremium
            dt.Tables("products").Rows(1).Item("totalFirstPremiumXRT") = dblProduct2TotalPremium
            dt.Tables("products").Rows(1).Item("collectedProductFPD") = TotalFPD
            dt.Tables("products").Rows(1).Item("comboSeqNo") = ComboSeqNo
            dt.Tables("products").Rows(1).Item("productTerm") = dblProduct2Term
            ' Same maturity-age rule as row 0, so both components report the same maturity age.
            dt.Tables("products").Rows(1).Item("productMaturityAge") = Age + Integer.Parse(cmbPolicyTerm.Text)
            dt.Tables("products").Rows(1).Item("productVestingAge") = 0
            dt.Tables("products").Rows(1).Item("paymentTerm") = dblProduct2PPT
            dt.Tables("products").Rows(1).Item("premiumInstallment") = dblProduct2TotalPremium
            dt.Tables("products").Rows(1).Item("eduCess") = dblEduCess2
            dt.Tables("products").Rows(1).Item("serviceTax") = dblServiceTax2
            dt.Tables("products").Rows(1).Item("stAndEduCessArrears") = dblTotalTax2
            dt.Tables("products").Rows(1).Item("modalPremium") = dblProduct2Premium
            dt.Tables("products").Rows(1).Item("productFPD") = 0
            dt.Tables("products").AcceptChanges()
        End If
        dt.Tables("products").AcceptChanges()
    End Sub

    ''' <summary>
    ''' Returns False until the form has finished loading, so no check runs and no message appears
    ''' during setup. Checks run in a fixed order and stop at the first failure, showing one message
    ''' and usually moving focus to the offending control.
    ''' </summary>
    Public Overrides Function ValidateInputData() As Boolean
        If LoadComplete Then
            ' A True result from the basic check ends validation with False before any
            ' product-specific rule runs.
            If objFrmProduct.ValidateBasicInput Then
                Return False
            End If

            ' Both bounds are inclusive: an age equal to iMinAge or iMaxAge passes.
            If Age < iMinAge Then
                MessageBox.Show("Minimum Age is " & iMinAge, StrProductName, MessageBoxButtons.OK)
                Return False
            End If

            If Age > iMaxAge Then
                MessageBox.Show("Maximum Age is " & iMaxAge, StrProductName, MessageBoxButtons.OK)
                Return False
            End If

            If cmbPaymentMode.SelectedIndex = -1 Then
                MessageBox.Show("Please select Mode of Payment", StrProductName, MessageBoxButtons.OK)
                cmbPaymentMode.Focus()
                Return False
            End If

            ' The ECS city is required only while its combo is visible; blank text and the Select
            ' placeholder both count as not chosen.
            If (cmbPODECSCity.Text = "" Or cmbPODECSCity.Text = "Select") And cmbPODECSCity.Visible = True Then
                MessageBox.Show("Please Select the ECS City", StrProductName)
                cmbPODECSCity.Focus()
                Return False
            End If

            ' A backdated quote is settled by the date check alone and skips ValidatePremium,
            ' while the non-backdated path depends on ValidatePremium's result.
            If cmbBackDation.Text.ToUpper().Contains("YES") Then
                ' The backdated date must fall on or after the cutoff, and dates before it are
                ' rejected. The cutoff is April 1 that starts the current financial year: run in
                ' May 2024 it is 1 April 2024, run in February 2024 it is 1 April 2023.
                If Common.dtBackDatedDate(cmbPODPCDay.Text, cmbPODPCMonth.Text, cmbPODPCYear.Text) < New Date(DatePart("yyyy", Now.AddMonths(-3)), 4, 1) Then
                    MsgBox("The BackDated Policy should not beyond Financial Year")
                    cmbPODPCYear.Focus()
                    Return False
                Else
                    Return True
                End If
            Else
                If Not ValidatePremium() Then
                    Return False
                Else
                    Return True
                End If

            End If

        End If

        ' Reached only when LoadComplete is False, since every path inside the loaded branch
        ' returns.
        Return False
    End Function
End Class
