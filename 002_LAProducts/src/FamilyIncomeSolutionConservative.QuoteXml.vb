' Handles the premium-entry side of a conservative family-income product screen and copies its
' values into a shared application DataSet. The payment-mode logic sets two shared fields,
' iPremMultiplyFactor and intAPMultiplier. ValidatePremium then uses intAPMultiplier to turn the
' modal premium into the annual premium shown on screen. ValidateInputData runs the form's basic
' checks first, then age, mode, ECS city and premium checks, in that order. WriteApplicantData and
' WriteProductData fill fixed rows of the "applicant" and "products" tables, and each commits its
' table with AcceptChanges.
Imports System.Data
Imports iTextSharp.text
Imports iTextSharp.text.pdf

Partial Public Class FamilyIncomeSolutionConservative
    Inherits Product


    ''' <summary>
    ''' Maps the payment mode to the premium factor and the annual multiplier by exact text. The
    ''' listed monthly modes get 4 and 12. Yearly gets 1 and 1, and Half-Yearly gets 1 and 2. Any
    ''' other mode, Monthly-ECS included, falls to the Else branch and gets 2 and 12.
    ''' </summary>
    Private Sub PremiumSTCalc()
        iTerm = Convert.ToInt32(txtModalPremium.Text)

        If txtModalPremium.Text.Length > 0 Then
            dSNPPremDouble = Convert.ToDouble(txtModalPremium.Text)
            If Me.cmbPaymentMode.Text = "Yearly" Then
                iPremMultiplyFactor = 1
                intAPMultiplier = 1
            ElseIf Me.cmbPaymentMode.Text = "Half-Yearly" Then
                iPremMultiplyFactor = 1
                intAPMultiplier = 2
            ElseIf Me.cmbPaymentMode.Text = "Monthly-Cash" Or Me.cmbPaymentMode.Text = "Monthly-Cheque" Or Me.cmbPaymentMode.Text = "Monthly-Demand Draft" Or Me.cmbPaymentMode.Text = "Monthly-PDC" Then
                iPremMultiplyFactor = 4
                intAPMultiplier = 12
            Else
                iPremMultiplyFactor = 2
                intAPMultiplier = 12
            End If

        End If

    End Sub

#Region "Allow Numeric values only in textbox"
    Private Sub txtNumeric_KeyPress(ByVal sender As Object, _
    ByVal e As System.Windows.Forms.KeyPressEventArgs)

        ' The key's character code is passed to onlynumber. A True result marks the keypress as
        ' handled, so the character never reaches the textbox.
        Dim intKeyChar As Integer = Asc(e.KeyChar)
        e.Handled = onlynumber(intKeyChar) 'returns the value whether to allow the keypress for textbox

    End Sub

#End Region

#Region "Replace Null Value with Blank Value"

    Private Sub txtNumeric_TextChanged(ByVal sender As Object, _
    ByVal e As System.EventArgs)
        If Object.Equals(sender.Text, String.Empty) Then sender.Text = 0
    End Sub

#End Region

    ''' <summary>
    ''' Left empty because the term list is built in AgeorPCDChange instead.
    ''' </summary>
    Public Overrides Sub PopulateTerm()
    End Sub

    ''' <summary>
    ''' Nothing happens until loading has finished. After that, the term list always holds the
    ''' single value 10, and it is selected. WriteProductData parses this text for the maturity age.
    ''' </summary>
    Public Overrides Sub AgeorPCDChange()
        If LoadComplete = True Then
            cmbPolicyTerm.Items.Clear()
            cmbPolicyTerm.Items.Add(10)
            cmbPolicyTerm.SelectedIndex = 0
        End If
    End Sub

    Private Sub cmbPaymentMode_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbPaymentMode.SelectedIndexChanged

        ' The "HALF" test must come before "YEARLY", because "HALF-YEARLY" also contains "YEARLY"
        ' and would otherwise get multiplier 1. Matching is by substring here, so every mode
        ' containing "MONTHLY", Monthly-ECS included, gets 4 and 12.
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

        ' Re-validating right away keeps the annual premium box in step with the new multiplier.
        Call ValidatePremium()
    End Sub

    Private Sub cmbPaymentMode_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbPaymentMode.Validated

        ' The form-level pay-mode update runs only while blnShowDeleteButton is False.
        If blnShowDeleteButton = False Then
            objFrmProduct.UpdatePayMode()
        End If

    End Sub

    Private Function ValidatePremium() As Boolean
        Dim dblEnteredAP As Double = 0
        ValidatePremium = True

        ' The annual premium is the modal premium times intAPMultiplier, so it depends on the
        ' payment mode being set first. For example, a modal premium of 2000 in a monthly mode
        ' gives 2000 × 12 = 24000.
        txtAnnualPremium.Text = Convert.ToDouble(Me.txtModalPremium.Text) * intAPMultiplier
        dblEnteredAP = Convert.ToDouble(Me.txtAnnualPremium.Text)

        ' The ECS city controls are shown only for the exact mode "Monthly-ECS". When shown with
        ' nothing selected, the first entry is picked, and ValidateInputData then rejects it if
        ' that entry is blank or "Select".
        If cmbPaymentMode.Text = "Monthly-ECS" Then
            Me.lblPODECSCity.Visible = True
            Me.cmbPODECSCity.Visible = True
            If (Me.cmbPODECSCity.SelectedIndex = -1) Then Me.cmbPODECSCity.SelectedIndex = 0
        Else
            Me.lblPODECSCity.Visible = False
            Me.cmbPODECSCity.Visible = False
        End If

        ' The minimum check runs only once loadCounter is above zero. When the annual premium is
        ' below intMinAP, the user is warned, intMinAP is written into the modal premium box, and
        ' the function returns False.
        If loadCounter > 0 Then
            If dblEnteredAP < intMinAP Then
                ValidatePremium = False
                MessageBox.Show("Minimum Annual Premium Should be Rs." & CStr(intMinAP), StrProductName)
                txtModalPremium.Text = CStr(intMinAP)
            End If
        End If

    End Function

    ''' <summary>
    ''' Writes into row 0 of the "Application" and "applicant" tables, so those rows must already
    ''' exist. Boolean answers are stored as the lowercase strings "true" and "false". A proof
    ''' described as "Not Submitted" is recorded as not provided.
    ''' </summary>
    Public Overrides Sub WriteApplicantData(ByRef dt As DataSet)
        dt.Tables("Application").Rows(0).Item("applicationFormNumber") = AppNo
        dt.Tables("applicant").Rows(0).Item("ageProofDescription") = AgeProof
        dt.Tables("applicant").Rows(0).Item("ageAtEntry") = Age
        dt.Tables("applicant").Rows(0).Item("incomeProofDescription") = IncomeProof
        dt.Tables("applicant").Rows(0).Item("incomeProofCode") = FindProofCode(IncomeProof).ToString()
        dt.Tables("applicant").Rows(0).Item("addressAndPhotoProvided") = IIf((AddressPhotoProof = "Not Submitted"), "false", "true")
        dt.Tables("applicant").Rows(0).Item("addressProofDescription") = AddressPhotoProof
        dt.Tables("applicant").Rows(0).Item("addressProofCode") = FindProofCode(AddressPhotoProof).ToString()
        dt.Tables("applicant").Rows(0).Item("identityProofProvided") = IIf((IdentityProof = "Not Submitted"), "false", "true")
        dt.Tables("applicant").Rows(0).Item("identityProofDescription") = IdentityProof
        dt.Tables("applicant").Rows(0).Item("identityProofCode") = FindProofCode(IdentityProof).ToString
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
        dt.Tables("applicant").Rows(0).Item("Staff") = Staff.ToString().ToLower
        dt.Tables("applicant").Rows(0).Item("MaritalStatus") = MaritalStatus
        dt.Tables("applicant").Rows(0).Item("ageProofType") = IIf(AgeProofType(AgeProof), "Non Standard", "Standard")
        ' Precedence is PAN, then FORM60/61, then LIEU_PAN. If none of the three flags is set, the
        ' column keeps whatever value it already held.
        If IsPan = True Then
            dt.Tables("applicant").Rows(0).Item("additionalDocumentRequired") = "PAN"
        ElseIf IsForm60 = True Then
            dt.Tables("applicant").Rows(0).Item("additionalDocumentRequired") = "FORM60/61"
        ElseIf IsPanDeclarationNRI = True Then
            dt.Tables("applicant").Rows(0).Item("additionalDocumentRequired") = "LIEU_PAN"
        End If
        dt.Tables("applicant").AcceptChanges()

    End Sub

    ''' <summary>
    ''' ProductID 0 fills row 0 from the Product1 fields. Any other ID fills row 1 from the Product2
    ''' fields, so the "products" table must already hold both rows when the second product is
    ''' written.
    ''' </summary>
    Public Overrides Sub WriteProductData(ByRef dt As DataSet, ByVal ProductID As Integer, Optional ByVal ComboSeqNo As Integer = 1)
        'Collect the input and calculates the annual premium and other premium vaules 
        CalculateComboPremium()
        generateInput()

        If ProductID = 0 Then
            Dim drapplicant As DataRow = dt.Tables("products").NewRow
            dt.Tables("products").Rows(0).Item("productCode") = strProductCode
            dt.Tables("products").Rows(0).Item("productName") = StrProductName
            dt.Tables("products").Rows(0).Item("productSubName") = strProduct1Code
            dt.Tables("products").Rows(0).Item("basePlanSumAssured") = dblProduct1SumAssured
            dt.Tables("products").Rows(0).Item("basePremium") = dblProduct1Premium
            ' The totals with and without XRT, and both first-premium totals, all receive the same
            ' total premium value.
            dt.Tables("products").Rows(0).Item("totalPremiumWOXRT") = dblProduct1TotalPremium
            dt.Tables("products").Rows(0).Item("totalPremiumXRT") = dblProduct1TotalPremium
            dt.Tables("products").Rows(0).Item("modeOfPayment") = strModeOfPayment
            dt.Tables("products").Rows(0).Item("annualPremium") = dblProduct1AnnualPremium
            dt.Tables("products").Rows(0).Item("multiplyingFactor") = saMult
            dt.Tables("products").Rows(0).Item("modeOfPaymentFPD") = PayModeFPD
            dt.Tables("products").Rows(0).Item("totalFirstPremiumWOXRT") = dblProduct1TotalPremium
            dt.Tables("products").Rows(0).Item("totalFirstPremiumXRT") = dblProduct1TotalPremium
            dt.Tables("products").Rows(0).Item("collectedProductFPD") = TotalFPD
            dt.Tables("products").Rows(0).Item("comboSeqNo") = ComboSeqNo
            dt.Tables("products").Rows(0).Item("productTerm") = dblProduct1Term
            ' The maturity age is the entry age plus the selected policy term. With the fixed term
            ' of 10, an entry age of 35 gives 45.
            dt.Tables("products").Rows(0).Item("productMaturityAge") = Age + Integer.Parse(cmbPolicyTerm.Text)
            dt.Tables("products").Rows(0).Item("productVestingAge") = 0
            dt.Tables("products").Rows(0).Item("paymentTerm") = dblProduct1PPT
            dt.Tables("products").Rows(0).Item("premiumInstallment") = dblProduct1TotalPremium
            dt.Tables("products").Rows(0).Item("eduCess") = dblEduCess1
            dt.Tables("products").Rows(0).Item("serviceTax") = dblServiceTax1
            dt.Tables("products").Rows(0).Item("stAndEduCessArrears") = dblTotalTax1
            dt.Tables("products").Rows(0).Item("modalPremium") = dblProduct1Premium
            dt.Tables("products").Rows(0).Item("productFPD") = 0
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
            ' This uses the same single policy-term combo as row 0, so both rows get the same
            ' maturity age.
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
    ''' No assignment happens while LoadComplete is False, so the function returns the Boolean
    ''' default, False. Checks stop at the first failure, and each failure shows its own message
    ''' before returning.
    ''' </summary>
    Public Overrides Function ValidateInputData() As Boolean
        If Me.LoadComplete = True Then

            ' When ValidateBasicInput returns True, the result is False and none of the
            ' product-specific checks run.
            If objFrmProduct.ValidateBasicInput() Then
                ValidateInputData = False
            Else
                If Age < iMinAge Then
                    MessageBox.Show("Minimum Age is " & iMinAge, StrProductName, MessageBoxButtons.OK)
                    ValidateInputData = False
                ElseIf Age > iMaxAge Then
                    MessageBox.Show("Maximum Age is " & iMaxAge, StrProductName, MessageBoxButtons.OK)
                    ValidateInputData = False
                ElseIf cmbPaymentMode.SelectedIndex = -1 Then
                    MessageBox.Show("Please select Mode of Payment", StrProductName, MessageBoxButtons.OK)
                    cmbPaymentMode.Focus()
                    ValidateInputData = False
                ElseIf (Me.cmbPODECSCity.Text = "" Or Me.cmbPODECSCity.Text = "Select") And Me.cmbPODECSCity.Visible = True Then
                    MessageBox.Show("Please Select the ECS City", StrProductName)
                    Me.cmbPODECSCity.Focus()
                    ValidateInputData = False
                ElseIf Not ValidatePremium() Then
                    ValidateInputData = False
                Else
                    ValidateInputData = True
                End If
            End If
        End If
    End Function

End Class
