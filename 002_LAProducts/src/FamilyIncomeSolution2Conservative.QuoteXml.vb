' Builds the input screen and data export for a two-part product. Age picks the allowed policy
' terms, and the payment mode sets two shared multipliers, iPremMultiplyFactor and
' intAPMultiplier. ValidatePremium derives the annual premium from the modal premium and enforces
' a minimum modal amount, and ValidateInputData chains the screen checks before it.
' WriteApplicantData and WriteProductData copy field values into fixed rows of named DataSet
' tables that are later written as XML. WriteProductData first recalculates the combined premium,
' then fills row 0 from the first product's values or row 1 from the second's.
Imports System.Math

Partial Public Class FamilyIncomeSolution2Conservative
    Inherits LAProducts.Product

    Private Const iRowsPerPage_GSIP As Integer = 30


    ''' <summary>
    ''' Reads the modal premium into dSNPPremDouble and sets both multipliers from the exact
    ''' payment-mode text, using the same mapping as ValidatePremium.
    ''' </summary>
    Private Sub PremiumSTCalc()

        Dim dblTotalPremium As Double = 0
        Dim dblTotalTax As Double = 0
        Dim dblServiceTax As Double = 0.03
        Dim dblEduCess As Double = 1.03
        iTerm = Convert.ToInt32(txtModalPremium.Text)
        If txtModalPremium.Text.Length > 0 Then

            dSNPPremDouble = Convert.ToDouble(txtModalPremium.Text)

            ' Only the four listed monthly names get 4 and 12; any other mode text, such as
            ' "Monthly-ECS", falls to the last branch and gets 2 and 12.
            If cmbPaymentMode.Text = "Yearly" Then
                iPremMultiplyFactor = 1
                intAPMultiplier = 1
            ElseIf cmbPaymentMode.Text = "Half-Yearly" Then
                iPremMultiplyFactor = 1
                intAPMultiplier = 2
            ElseIf cmbPaymentMode.Text = "Monthly-Cash" Or cmbPaymentMode.Text = "Monthly-Cheque" Or cmbPaymentMode.Text = "Monthly-Demand Draft" Or cmbPaymentMode.Text = "Monthly-PDC" Then
                iPremMultiplyFactor = 4
                intAPMultiplier = 12
            Else
                iPremMultiplyFactor = 2
                intAPMultiplier = 12
            End If
        End If
    End Sub

    ''' <summary>
    ''' Passes the key code to onlynumber; when it returns True the keystroke is marked handled and
    ''' never reaches the text box.
    ''' </summary>
    Private Sub txtNumeric_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim keyascii As Integer
        keyascii = Asc(e.KeyChar)
        e.Handled = onlynumber(keyascii)
    End Sub

    Private Sub txtNumeric_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        If Object.Equals(sender.Text, String.Empty) Then
            sender.Text = 0
        End If
    End Sub

    ''' <summary>
    ''' Left empty; the term list for this product is built in AgeorPCDChange.
    ''' </summary>
    Public Overrides Sub PopulateTerm()

    End Sub

    ''' <summary>
    ''' Rebuilds the policy-term list from five-year age bands once loading is complete and
    ''' preselects the shortest term. For example, age 37 offers 10, 15, 20 and 25 and selects 10.
    ''' Ages outside 25 to 54 leave the list as it was.
    ''' </summary>
    Public Overrides Sub AgeorPCDChange()
        If LoadComplete = True Then
            If Age >= 25 And Age <= 29 Then
                cmbPolicyTerm.Items.Clear()
                cmbPolicyTerm.Items.AddRange(New Object() {"20", "25", "30"})
                cmbPolicyTerm.SelectedIndex = 0
            ElseIf Age >= 30 And Age <= 34 Then
                cmbPolicyTerm.Items.Clear()
                cmbPolicyTerm.Items.AddRange(New Object() {"15", "20", "25", "30"})
                cmbPolicyTerm.SelectedIndex = 0
            ElseIf Age >= 35 And Age <= 39 Then
                cmbPolicyTerm.Items.Clear()
                cmbPolicyTerm.Items.AddRange(New Object() {"10", "15", "20", "25"})
                cmbPolicyTerm.SelectedIndex = 0
            ElseIf Age >= 40 And Age <= 44 Then
                cmbPolicyTerm.Items.Clear()
                cmbPolicyTerm.Items.AddRange(New Object() {"10", "15", "20"})
                cmbPolicyTerm.SelectedIndex = 0
            ElseIf Age >= 45 And Age <= 49 Then
                cmbPolicyTerm.Items.Clear()
                cmbPolicyTerm.Items.AddRange(New Object() {"10", "15"})
                cmbPolicyTerm.SelectedIndex = 0
            ElseIf Age >= 50 And Age <= 54 Then
                cmbPolicyTerm.Items.Clear()
                cmbPolicyTerm.Items.AddRange(New Object() {"10"})
                cmbPolicyTerm.SelectedIndex = 0
            End If
        End If

    End Sub

    Private Sub cmbPaymentMode_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbPaymentMode.SelectedIndexChanged
        ' "HALF" is tested before "YEARLY" because "Half-Yearly" also contains "YEARLY" and would
        ' otherwise get the yearly multipliers.
        If cmbPaymentMode.Text.ToUpper.Contains("HALF") Then
            iPremMultiplyFactor = 1
            intAPMultiplier = 2
        ElseIf cmbPaymentMode.Text.ToUpper.Contains("YEARLY") Then
            iPremMultiplyFactor = 1
            intAPMultiplier = 1
        ElseIf cmbPaymentMode.Text.ToUpper.Contains("MONTHLY") Then
            iPremMultiplyFactor = 4
            intAPMultiplier = 12
        Else
            iPremMultiplyFactor = 2
            intAPMultiplier = 12
        End If

        ValidatePremium()
        ValidatePremium()
    End Sub

    Private Sub cmbPaymentMode_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbPaymentMode.Validated
        ' The pay mode is pushed to the parent form only when the delete button is not being
        ' shown.
        If blnShowDeleteButton Then

        Else
            objFrmProduct.UpdatePayMode()
        End If

    End Sub

    ''' <summary>
    ''' Returns False only when the modal premium is below the minimum. It also toggles the ECS city
    ''' controls and re-derives the multipliers from the mode name.
    ''' </summary>
    Private Function ValidatePremium() As Boolean
        Dim iNoOfMonths As Short = 0
        Dim dblMonthlyCalcPremium As Double = 0
        Dim dblAPDifference As Double = 0
        Dim dblForcedAP As Double = 0

        ValidatePremium = True
        ' The annual premium uses intAPMultiplier as it stands on entry, which the mode-change
        ' handler has normally set already. For example, a modal premium of 1000 with a
        ' half-yearly multiplier of 2 gives an annual premium of 2000.
        txtAnnualPremium.Text = Convert.ToDouble(txtModalPremium.Text) * intAPMultiplier
        dblForcedAP = Convert.ToDouble(txtAnnualPremium.Text)
        dblMonthlyCalcPremium = Convert.ToDouble(txtModalPremium.Text)

        If cmbPaymentMode.Text = "Yearly" Then
            iPremMultiplyFactor = 1
            intAPMultiplier = 1
        ElseIf cmbPaymentMode.Text = "Half-Yearly" Then
            iPremMultiplyFactor = 1
            intAPMultiplier = 2
        ElseIf cmbPaymentMode.Text = "Monthly-Cash" Or cmbPaymentMode.Text = "Monthly-Cheque" Or cmbPaymentMode.Text = "Monthly-Demand Draft" Or cmbPaymentMode.Text = "Monthly-PDC" Then
            iPremMultiplyFactor = 4
            intAPMultiplier = 12
        Else
            iPremMultiplyFactor = 2
            intAPMultiplier = 12
        End If

        ' The ECS city picker appears only for Monthly-ECS. Its first entry is selected when
        ' nothing is chosen, which needs the list to hold at least one item.
        If cmbPaymentMode.Text = "Monthly-ECS" Then
            lblPODECSCity.Visible = True
            cmbPODECSCity.Visible = True

            If cmbPODECSCity.SelectedIndex = -1 Then
                cmbPODECSCity.SelectedIndex = 0
            End If
        Else
            lblPODECSCity.Visible = False
            cmbPODECSCity.Visible = False
        End If

        ' The minimum check is skipped while loadCounter is 0.
        If loadCounter > 0 Then

            ' The minimum modal premium is intMinAP divided by the annual multiplier, rounded. For
            ' example, if intMinAP were 12000 with a multiplier of 12, an entry of 800 fails
            ' against 1000, shows the message and is reset to 1000.
            If dblMonthlyCalcPremium < Math.Round(intMinAP / intAPMultiplier) Then
                ValidatePremium = False
                MessageBox.Show("Modal Investment Amount should not be less than Rs." & Math.Round(intMinAP / intAPMultiplier), StrProductName)
                txtModalPremium.Text = Math.Round(intMinAP / intAPMultiplier)
            End If

        End If

    End Function

    Public Overrides Sub WriteApplicantData(ByRef dt As System.Data.DataSet)
        'OBJECTIVE         : Writing the Applicant information in DataSet to written to XML later
        'PARAMETERS        : ByRef dt As Dataset : Dataset which will hold the values
        dt.Tables("Application").Rows(0).Item("applicationFormNumber") = AppNo
        ' Every applicant value goes into row 0 of the "applicant" table, so that row must already
        ' exist.
        dt.Tables("applicant").Rows(0).Item("ageProofDescription") = AgeProof
        dt.Tables("applicant").Rows(0).Item("ageAtEntry") = Age
        dt.Tables("applicant").Rows(0).Item("incomeProofDescription") = IncomeProof
        dt.Tables("applicant").Rows(0).Item("incomeProofCode") = FindProofCode(IncomeProof).ToString()
        ' Provided flags are written as the strings "false" or "true". A proof counts as provided
        ' unless its description is exactly "Not Submitted".
        dt.Tables("applicant").Rows(0).Item("addressAndPhotoProvided") = IIf(AddressPhotoProof = "Not Submitted", "false", "true")
        dt.Tables("applicant").Rows(0).Item("addressProofDescription") = AddressPhotoProof
        dt.Tables("applicant").Rows(0).Item("addressProofCode") = FindProofCode(AddressPhotoProof).ToString()

        dt.Tables("applicant").Rows(0).Item("identityProofProvided") = IIf(IdentityProof = "Not Submitted", "false", "true")
        dt.Tables("applicant").Rows(0).Item("identityProofDescription") = IdentityProof
        dt.Tables("applicant").Rows(0).Item("identityProofCode") = FindProofCode(IdentityProof).ToString()
        dt.Tables("applicant").Rows(0).Item("EBIProofProvided") = IIf(IsSignedBI, "true", "false")
        dt.Tables("applicant").Rows(0).Item("MICRCodeFromECSMandate") = MicrCode
        dt.Tables("applicant").Rows(0).Item("pinCode") = PinCode
        dt.Tables("applicant").Rows(0).Item("htWtAndMedQuesSubmitted") = IIf(IsHtWtSubmitted, "true", "false")
        dt.Tables("applicant").Rows(0).Item("nomineeAppointeeProposerDetailsChecked") = IIf(IsNomPropAppointee, "true", "false")
        dt.Tables("applicant").Rows(0).Item("gender") = Gender
        dt.Tables("applicant").Rows(0).Item("firstName") = FirstName
        dt.Tables("applicant").Rows(0).Item("lastName") = LastName
        dt.Tables("applicant").Rows(0).Item("dateOfBirth") = DateOfBirth
        dt.Tables("applicant").Rows(0).Item("currentAge") = Age
        dt.Tables("applicant").Rows(0).Item("Staff") = Staff.ToString().ToLower()
        dt.Tables("applicant").Rows(0).Item("MaritalStatus") = MaritalStatus
        ' AgeProofType returning True marks the age proof as "Non Standard".
        dt.Tables("applicant").Rows(0).Item("ageProofType") = IIf(AgeProofType(AgeProof) = True, "Non Standard", "Standard")
        ' PAN takes priority over Form 60/61, which takes priority over the NRI declaration. When
        ' none is set, additionalDocumentRequired keeps whatever value it already had.
        If IsPan = True Then
            dt.Tables("applicant").Rows(0).Item("additionalDocumentRequired") = "PAN"
        ElseIf IsForm60 = True Then
            dt.Tables("applicant").Rows(0).Item("additionalDocumentRequired") = "FORM60/61"


        ElseIf IsPanDeclarationNRI = True Then
            dt.Tables("applicant").Rows(0).Item("additionalDocumentRequired") = "LIEU_PAN"
        End If
        ' Commits the edits so the rows are no longer marked as modified when the DataSet is
        ' serialized.
        dt.Tables("applicant").AcceptChanges()
    End Sub

    ''' <summary>
    ''' ProductID 0 writes the first product into products row 0; any other value writes the second
    ''' product into row 1. Both rows must already exist in the table.
    ''' </summary>
    Public Overrides Sub WriteProductData(ByRef dt As System.Data.DataSet, ByVal ProductID As Integer, Optional ByVal ComboSeqNo As Integer = 1)
        'OBJECTIVE         : Writing the Prooduct information in DataSet to written to XML later
        'PARAMETERS        : ByRef dt As Dataset : Dataset which will hold the values
        Dim dtrProduct As DataRow

        ' The premium fields read below are recalculated first, so they reflect the current screen
        ' values.
        CalculateComboPremium()
        generateInput()
        If ProductID = 0 Then
            dtrProduct = dt.Tables("products").NewRow()            'Getting a new row for products table 
            dt.Tables("products").Rows(0).Item("productCode") = strProductCode
            dt.Tables("products").Rows(0).Item("productName") = StrProductName
            dt.Tables("products").Rows(0).Item("productSubName") = strProduct1Code
            dt.Tables("products").Rows(0).Item("basePlanSumAssured") = dblProduct1SumAssured
            dt.Tables("products").Rows(0).Item("basePremium") = dblProduct1Premium
            ' The first row's total and first-premium fields carry the sum of both products'
            ' totals. The second row carries only its own product's total.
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
            ' Maturity age is the current age plus the selected term; for example, age 30 with a
            ' 20-year term gives 50.
            dt.Tables("products").Rows(0).Item("productMaturityAge") = Age + Integer.Parse(cmbPolicyTerm.Text)
            dt.Tables("products").Rows(0).Item("productVestingAge") = 0
            dt.Tables("products").Rows(0).Item("paymentTerm") = dblProduct1PPT
            dt.Tables("products").Rows(0).Item("premiumInstallment") = dblProduct1TotalPremium
            dt.Tables("products").Rows(0).Item("eduCess") = dblEduCess1
            dt.Tables("products").Rows(0).Item("serviceTax") = dblServiceTax1
            dt.Tables("products").Rows(0).Item("stAndEduCessArrears") = dblTotalTax1
            dt.Tables("products").Rows(0).Item("modalPremium") = dblProduct1Premium

            dt.Tables("products").Rows(0).Item("productFPD") = 0


            dt.Tables("products").AcceptChanges()          'All the changes are accepted   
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
            ' The second row also takes its maturity age from the shared policy-term combo, the
            ' same as the first row.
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
    ''' Returns False when loading is not complete, because the Boolean function then ends without a
    ''' return value. It also returns False when objFrmProduct.ValidateBasicInput is True. Otherwise
    ''' it checks age limits, payment mode, ECS city and premium in that order and stops at the
    ''' first failure.
    ''' </summary>
    Public Overrides Function ValidateInputData() As Boolean
        'OBJECTIVE         : Validations requied for the Input Screen

        If LoadComplete Then
            If objFrmProduct.ValidateBasicInput Then
                Return False
            Else
                If Age < iMinAge Then
                    MessageBox.Show("Minimum Age is " & iMinAge, StrProductName, MessageBoxButtons.OK)
                    Return False
                Else
                    If Age > iMaxAge Then
                        MessageBox.Show("Maximum Age is " & iMaxAge, StrProductName, MessageBoxButtons.OK)
                        Return False
                    ElseIf cmbPaymentMode.SelectedIndex = -1 Then
                        MessageBox.Show("Please select Mode of Payment", StrProductName, MessageBoxButtons.OK)
                        cmbPaymentMode.Focus()
                        Return False
                    ElseIf (cmbPODECSCity.Text = "" Or cmbPODECSCity.Text = "Select") And cmbPODECSCity.Visible = True Then
                        MessageBox.Show("Please Select the ECS City", StrProductName)
                        cmbPODECSCity.Focus()
                        Return False

                    ElseIf Not ValidatePremium() Then
                        Return False
                    Else
                        Return True
                    End If
                End If
            End If
        End If
    End Function
End Class
