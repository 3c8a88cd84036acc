' Copies the whole-life quote's entered values and computed premiums into the "products" and
' "riders" tables of a shared DataSet, and checks the form's inputs before a quote is accepted.
' ValidateInputData runs its checks in a fixed order, returning False at the first failure, and
' only at the end calls ValidateAllRidersData and then CalcPrem. WriteProductData reads premium
' fields set outside this file, such as the _Freq totals and dFinalPremium. It also uses the
' class-level flag blnIsFirstRiderDataFilled to decide whether a rider overwrites the first riders
' row or is appended as a new row. The sum-assured Validated handler keeps rider 1's sum assured
' equal to the base plan's.
Option Strict Off
Option Explicit On

Imports System.Math

Imports System.Data.SqlClient
Imports System.Data

Partial Public Class WholeLife
	Inherits Product
	
	' if selected will be used to store the premium for riders
	
	'This variable will store the min vesting age for Product
	
	'to store min and max term and age
	'to store min/max allowed ages

    ' These variables will store the final premiums.
    ' if first premium filled then it will store amount from Frequency Based Modal Premium

    ' if not filled then this variables usefull

    Public Overrides Sub WriteProductData(ByRef dt As DataSet, ByVal ProductID As Integer, Optional ByVal ComboSeqNo As Integer = 1)
        ' Only the Else branch and the rider-append branches use these rows; each holds one
        ' freshly created row that is then added to its table.
        Dim drNewRow1, drNewRow2, drNewRow3, drNewRow4 As DataRow
        ' A ProductID of zero fills the existing first row of "products", so that table must
        ' already hold a row or Rows(0) throws. Any other ID appends a new row carrying that
        ' products_Id and an Application_Id of 0.
        If (ProductID = 0) Then
            dt.Tables("products").Rows(0).Item("productCode") = strProductCode
            dt.Tables("products").Rows(0).Item("productName") = StrProductName
            dt.Tables("products").Rows(0).Item("productSubName") = ""
            dt.Tables("products").Rows(0).Item("basePlanSumAssured") = Me.txtPODSumAssured.Text
            dt.Tables("products").Rows(0).Item("basePremium") = dFinalPremium_Freq
            dt.Tables("products").Rows(0).Item("totalPremiumWOXRT") = dTotalPremiumWOXRT_Freq
            dt.Tables("products").Rows(0).Item("totalPremiumXRT") = dTotalPremiumXRT_Freq
            dt.Tables("products").Rows(0).Item("modeOfPayment") = Me.cmbPODPaymentMode.Text
            dt.Tables("products").Rows(0).Item("modeOfPaymentFPD") = PayModeFPD
            dt.Tables("products").Rows(0).Item("totalFirstPremiumWOXRT") = dTotalFirstPremWOXRT_Freq
            dt.Tables("products").Rows(0).Item("totalFirstPremiumXRT") = dTotalFirstPremXRT_Freq
            dt.Tables("products").Rows(0).Item("collectedProductFPD") = TotalFPD
            dt.Tables("products").Rows(0).Item("comboSeqNo") = ComboSeqNo
            dt.Tables("products").Rows(0).Item("productTerm") = Me.cmbPODTermofIllustration.Text
            ' Maturity age is entry age plus the selected term, e.g. age 30 with term 20 gives 50.
            ' Integer.Parse throws if the term text is not a whole number.
            dt.Tables("products").Rows(0).Item("productMaturityAge") = Age + Integer.Parse(Me.cmbPODTermofIllustration.Text)
            dt.Tables("products").Rows(0).Item("productVestingAge") = ""
            dt.Tables("products").Rows(0).Item("modalPremium") = dFinalPremium
            ' IIf evaluates both premiums before choosing. The XRT first premium is written when
            ' Common.AgeProofType(AgeProof) is true, otherwise the WOXRT one. Note that
            ' modalPremium and productFPD use the non-_Freq values, while the other premium
            ' columns use the _Freq ones.
            dt.Tables("products").Rows(0).Item("productFPD") = IIf(Common.AgeProofType(AgeProof), dTotalFirstPremXRT, dTotalFirstPremWOXRT)
        Else
            drNewRow1 = dt.Tables("products").NewRow
            drNewRow1.Item("Application_Id") = 0
            drNewRow1.Item("products_Id") = ProductID
            drNewRow1.Item("productCode") = strProductCode
            drNewRow1.Item("productName") = StrProductName
            drNewRow1.Item("productSubName") = ""
            drNewRow1.Item("basePlanSumAssured") = Me.txtPODSumAssured.Text
            drNewRow1.Item("basePremium") = dFinalPremium_Freq
            drNewRow1.Item("totalPremiumWOXRT") = dTotalPremiumWOXRT_Freq
            drNewRow1.Item("totalPremiumXRT") = dTotalPremiumXRT_Freq
            drNewRow1.Item("modeOfPayment") = Me.cmbPODPaymentMode.Text
            drNewRow1.Item("modeOfPaymentFPD") = PayModeFPD
            drNewRow1.Item("totalFirstPremiumWOXRT") = dTotalFirstPremWOXRT_Freq
            drNewRow1.Item("totalFirstPremiumXRT") = dTotalFirstPremXRT_Freq
            drNewRow1.Item("collectedProductFPD") = TotalFPD
            drNewRow1.Item("comboSeqNo") = ComboSeqNo
            drNewRow1.Item("productTerm") = Me.cmbPODTermofIllustration.Text
            drNewRow1.Item("productMaturityAge") = Age + Integer.Parse(Me.cmbPODTermofIllustration.Text)
            drNewRow1.Item("productVestingAge") = ""
            drNewRow1.Item("modalPremium") = dFinalPremium
            drNewRow1.Item("productFPD") = IIf(Common.AgeProofType(AgeProof), dTotalFirstPremXRT, dTotalFirstPremWOXRT)
            dt.Tables("products").Rows.Add(drNewRow1)
        End If

        ' Commits the product row so it is marked Unchanged before the rider rows are written.
        dt.Tables("products").AcceptChanges()

        ' Each checked rider yields one riders row. The first rider written while
        ' blnIsFirstRiderDataFilled is False reuses riders row 0, which must already exist; every
        ' later one is appended.
        If (Me.chkFRDRider2.Checked = True) Then

            If (blnIsFirstRiderDataFilled = False) Then

                dt.Tables("riders").Rows(0).Item("products_Id") = ProductID
                dt.Tables("riders").Rows(0).Item("riderCode") = "ADBR"
                dt.Tables("riders").Rows(0).Item("riderName") = Me.chkFRDRider2.Text
                dt.Tables("riders").Rows(0).Item("riderSumAssured") = Me.txtFRDRiderSumAssured2.Text
                dt.Tables("riders").Rows(0).Item("riderPremium") = dADBRPremDouble
                dt.Tables("riders").Rows(0).Item("riderTerm") = Me.txtFRDRiderCoverageTerm2.Text
                ' Both the rider maturity and vesting ages come from the base plan's term, not
                ' from the rider coverage-term box written just above.
                dt.Tables("riders").Rows(0).Item("riderMaturityAge") = Age + Integer.Parse(Me.cmbPODTermofIllustration.Text)
                dt.Tables("riders").Rows(0).Item("riderVestingAge") = Age + Integer.Parse(Me.cmbPODTermofIllustration.Text)

                ' Setting the flag here makes the next checked rider, and riders in any later
                ' call, append instead of overwriting row 0. Nothing in this method resets it.
                blnIsFirstRiderDataFilled = True

                dt.Tables("riders").AcceptChanges()

            Else

                drNewRow2 = dt.Tables("riders").NewRow
                drNewRow2.Item("products_Id") = ProductID
                drNewRow2.Item("riderCode") = "ADBR"
                drNewRow2.Item("riderName") = Me.chkFRDRider2.Text
                drNewRow2.Item("riderSumAssured") = Me.txtFRDRiderSumAssured2.Text
                drNewRow2.Item("riderPremium") = dADBRPremDouble
                drNewRow2.Item("riderTerm") = Me.txtFRDRiderCoverageTerm2.Text
                drNewRow2.Item("riderMaturityAge") = Age + Integer.Parse(Me.cmbPODTermofIllustration.Text)
                drNewRow2.Item("riderVestingAge") = Age + Integer.Parse(Me.cmbPODTermofIllustration.Text)
                dt.Tables("riders").Rows.Add(drNewRow2)

                dt.Tables("riders").AcceptChanges()

            End If

        End If

        ' Same pattern as the ADBR block, with rider code "ABR" and the third rider's controls and
        ' premium.
        If (Me.chkFRDRider3.Checked = True) Then

            If (blnIsFirstRiderDataFilled = False) Then

                dt.Tables("riders").Rows(0).Item("products_Id") = ProductID
                dt.Tables("riders").Rows(0).Item("riderCode") = "ABR"
                dt.Tables("riders").Rows(0).Item("riderName") = Me.chkFRDRider3.Text
                dt.Tables("riders").Rows(0).Item("riderSumAssured") = Me.txtFRDRiderSumAssured3.Text
                dt.Tables("riders").Rows(0).Item("riderPremium") = dABRPremDouble
                dt.Tables("riders").Rows(0).Item("riderTerm") = Me.txtFRDRiderCoverageTerm3.Text
                dt.Tables("riders").Rows(0).Item("riderMaturityAge") = Age + Integer.Parse(Me.cmbPODTermofIllustration.Text)
                dt.Tables("riders").Rows(0).Item("riderVestingAge") = Age + Integer.Parse(Me.cmbPODTermofIllustration.Text)

                blnIsFirstRiderDataFilled = True

                dt.Tables("riders").AcceptChanges()

            Else

                drNewRow3 = dt.Tables("riders").NewRow
                drNewRow3.Item("products_Id") = ProductID
                drNewRow3.Item("riderCode") = "ABR"
                drNewRow3.Item("riderName") = Me.chkFRDRider3.Text
                drNewRow3.Item("riderSumAssured") = Me.txtFRDRiderSumAssured3.Text
                drNewRow3.Item("riderPremium") = dABRPremDouble
                drNewRow3.Item("riderTerm") = Me.txtFRDRiderCoverageTerm3.Text
                drNewRow3.Item("riderMaturityAge") = Age + Integer.Parse(Me.cmbPODTermofIllustration.Text)
                drNewRow3.Item("riderVestingAge") = Age + Integer.Parse(Me.cmbPODTermofIllustration.Text)
                dt.Tables("riders").Rows.Add(drNewRow3)

                dt.Tables("riders").AcceptChanges()

            End If

        End If

        ' Same pattern again, with rider code "CIR" and the fourth rider's controls and premium.
        If (Me.chkFRDRider4.Checked = True) Then

            If (blnIsFirstRiderDataFilled = False) Then

                dt.Tables("riders").Rows(0).Item("products_Id") = ProductID
                dt.Tables("riders").Rows(0).Item("riderCode") = "CIR"
                dt.Tables("riders").Rows(0).Item("riderName") = Me.chkFRDRider4.Text
                dt.Tables("riders").Rows(0).Item("riderSumAssured") = Me.txtFRDRiderSumAssured4.Text
                dt.Tables("riders").Rows(0).Item("riderPremium") = dCIRPremDouble
                dt.Tables("riders").Rows(0).Item("riderTerm") = Me.txtFRDRiderCoverageTerm4.Text
                dt.Tables("riders").Rows(0).Item("riderMaturityAge") = Age + Integer.Parse(Me.cmbPODTermofIllustration.Text)
                dt.Tables("riders").Rows(0).Item("riderVestingAge") = Age + Integer.Parse(Me.cmbPODTermofIllustration.Text)

                blnIsFirstRiderDataFilled = True

                dt.Tables("riders").AcceptChanges()

            Else

                drNewRow4 = dt.Tables("riders").NewRow
                drNewRow4.Item("products_Id") = ProductID
                drNewRow4.Item("riderCode") = "CIR"
                drNewRow4.Item("riderName") = Me.chkFRDRider4.Text
                drNewRow4.Item("riderSumAssured") = Me.txtFRDRiderSumAssured4.Text
                drNewRow4.Item("riderPremium") = dCIRPremDouble
                drNewRow4.Item("riderTerm") = Me.txtFRDRiderCoverageTerm4.Text
                drNewRow4.Item("riderMaturityAge") = Age + Integer.Parse(Me.cmbPODTermofIllustration.Text)
                drNewRow4.Item("riderVestingAge") = Age + Integer.Parse(Me.cmbPODTermofIllustration.Text)
                dt.Tables("riders").Rows.Add(drNewRow4)

                dt.Tables("riders").AcceptChanges()

            End If

        End If

        ' Products were already committed above; this repeats the commit after all rider rows are
        ' in place.
        dt.Tables("products").AcceptChanges()
        Exit Sub
    End Sub

	''' <summary>
	''' Runs after the sum-assured box loses focus and passes validation. It mirrors the base sum
	''' assured into rider 1's box before calling PopulateUpfront, so that call sees the updated
	''' rider value.
	''' </summary>
	Private Sub txtPODSumAssured_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtPODSumAssured.Validated
        txtFRDRiderSumAssured1.Text = txtPODSumAssured.Text
        PopulateUpfront()
    End Sub
	
	''' <summary>
	''' Returns True only when every check passes. Term values are parsed only after the term combo
	''' is confirmed to have a selection, so reordering the checks could let Integer.Parse throw on
	''' an empty selection.
	''' </summary>
	Public Overrides Function ValidateInputData() As Boolean

        ' A True result from ValidateBasicInput is treated as a failure here, so this function
        ' stops at once with no message of its own.
        If objFrmProduct.ValidateBasicInput() Then
            Return False
        End If

        ' Allowed ages run from iMinAge to iMaxAge inclusive; an age equal to either bound passes.
        If Age < iMinAge Then
            MessageBox.Show("Invalid Age", StrProductName, MessageBoxButtons.OK)
            Return False
        End If

        If Age > iMaxAge Then
            MessageBox.Show("Invalid Age", StrProductName, MessageBoxButtons.OK)
            Return False
        End If

        If cmbPODPaymentMode.SelectedIndex = -1 Then
            MessageBox.Show("Please select Mode of Payment", StrProductName, MessageBoxButtons.OK)
            cmbPODPaymentMode.Focus()
            Return False
        End If

        If cmbPODTermofIllustration.SelectedIndex = -1 Then
            MessageBox.Show("Please select Term", StrProductName, MessageBoxButtons.OK)
            cmbPODTermofIllustration.Focus()
            Return False
        End If

        ' The term must lie within iMinTerm..iMaxTerm inclusive. For example, with iMinTerm of 10
        ' a selected term of 5 is rejected with focus returned to the combo.
        If Integer.Parse(Me.cmbPODTermofIllustration.Text) < iMinTerm Then
            MessageBox.Show("Your Term should be at least " & iMinTerm, StrProductName, MessageBoxButtons.OK)
            cmbPODTermofIllustration.Focus()
            Return False
        End If

        If Integer.Parse(Me.cmbPODTermofIllustration.Text) > iMaxTerm Then
            MessageBox.Show("Your Term should be at most " & iMaxTerm, StrProductName, MessageBoxButtons.OK)
            cmbPODTermofIllustration.Focus()
            Return False
        End If

        ' An ECS city is required only when the payment mode text is exactly "Monthly-ECS". Either
        ' an empty value or the placeholder "Select" counts as missing. The non-short-circuit Or
        ' and And evaluate every part, which is harmless here.
        If (((Me.cmbPODECSCity.Text = "") Or (Me.cmbPODECSCity.Text = "Select")) And Me.cmbPODPaymentMode.Text = "Monthly-ECS") Then
            MessageBox.Show("Please Select the ECS City", StrProductName, MessageBoxButtons.OK)
            Me.cmbPODECSCity.Focus()
            Return False
        End If

        ' Only emptiness is checked here; ValidateAllRidersData later passes each checked rider's
        ' sum-assured box to ValidateSA.
        If ((Me.chkFRDRider2.Checked = True) And (Me.txtFRDRiderSumAssured2.Text = "")) Then
            MessageBox.Show("Please Enter the Sum Assured for ADBR", StrProductName)
            Me.txtFRDRiderSumAssured2.Focus()
            Return False
        End If

        If ((Me.chkFRDRider3.Checked = True) And (Me.txtFRDRiderSumAssured3.Text = "")) Then
            MessageBox.Show("Please Enter the Sum Assured for IBR", StrProductName)
            Me.txtFRDRiderSumAssured3.Focus()
            Return False
        End If

        If ((Me.chkFRDRider4.Checked = True) And (Me.txtFRDRiderSumAssured4.Text = "")) Then
            MessageBox.Show("Please Enter the Sum Assured for CIR", StrProductName)
            Me.txtFRDRiderSumAssured4.Focus()
            Return False
        End If

        ' Age plus term must reach at least iMinVestingAge; equality passes. For example, age 40
        ' with term 15 gives 55, which fails only if iMinVestingAge is above 55. Age is converted
        ' to a string for Integer.Parse under Option Strict Off.
        If ((Integer.Parse(Me.cmbPODTermofIllustration.Text) + Integer.Parse(Age)) < iMinVestingAge) Then
            MessageBox.Show("(Age + Term) should be greater than  " & iMinVestingAge, StrProductName)
            Me.cmbPODTermofIllustration.Focus()
            Return False
        End If

        ' Run after the simple field checks, so ValidateSA only sees rider boxes that are checked
        ' and non-empty.
        If ValidateAllRidersData() = False Then
            Return False
        End If

        ' The policy commencement day, month and year combos are checked by Common.bvalidBackDate.
        ' A False result stops validation with no message here.
        If Common.bvalidBackDate(cmbPODPCDay.Text, cmbPODPCMonth.Text, cmbPODPCYear.Text) = False Then
            Return False
        End If

        ' The premium calculation runs last, only once every earlier check has passed. Its False
        ' result makes the whole validation fail.
        If (CalcPrem() = False) Then
            Return False
        End If

        Return True
  
	End Function

    ''' <summary>
    ''' Starts from True and clears the result when any checked rider's sum assured fails
    ''' ValidateSA. There is no early exit, so every checked rider is validated even after one
    ''' fails. Unchecked riders are never examined.
    ''' </summary>
    Private Function ValidateAllRidersData() As Boolean
        ValidateAllRidersData = True

        If Me.chkFRDRider2.Checked = True Then
            If (ValidateSA(Me.txtFRDRiderSumAssured2) = False) Then
                ValidateAllRidersData = False
            End If
        End If

        If Me.chkFRDRider3.Checked = True Then
            If (ValidateSA(Me.txtFRDRiderSumAssured3) = False) Then
                ValidateAllRidersData = False
            End If
        End If

        If Me.chkFRDRider4.Checked = True Then
            If (ValidateSA(Me.txtFRDRiderSumAssured4) = False) Then
                ValidateAllRidersData = False
            End If
        End If
    End Function
End Class
