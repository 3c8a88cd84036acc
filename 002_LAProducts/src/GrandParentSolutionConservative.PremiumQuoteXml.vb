' Handles premium entry and validation for a combo of two products, and writes quote data out to a
' DataSet. The chosen payment mode sets two shared multipliers, iPremMultiplyFactor and
' intAPMultiplier. ValidatePremium uses intAPMultiplier to turn the modal premium into an annual
' premium and checks it against intMinAP. ValidateInputData runs the age, mode, ECS city and
' premium checks in a fixed order, once loading is complete. WriteApplicantData and
' WriteProductData copy the class's fields into the "Application", "applicant" and "products"
' tables, and WriteProductData first runs the combo premium calculation.
Imports iTextSharp.text
Imports iTextSharp.text.pdf
Imports CrystalDecisions.Shared
Imports CrystalDecisions.CrystalReports.Engine
Partial Public Class GrandParentSolutionConservative
    Inherits Product

    ''' <summary>
    ''' Sets the multipliers by exact payment-mode text, and only when the modal premium box is not
    ''' empty.
    ''' </summary>
    Private Sub PremiumSTCalc()
        Dim PremWithoutST As Double = 0
        Dim dservicetax As Double = 0
        Dim dservicetaxMax As Double = 0.03
        Dim dEduCessMax As Double = 1.03
        iTerm = Convert.ToInt32(txtModalPremium.Text)
        If txtModalPremium.Text.Length > 0 Then
            dSNPPremDouble = Convert.ToDouble(txtModalPremium.Text)
            ' Only the four named Monthly texts get factor 4. Any other text, such as
            ' "Monthly-ECS", falls to the Else branch and gets factor 2 with multiplier 12.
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

        Else
            Exit Sub
        End If
    End Sub
    ''' <summary>
    ''' When onlynumber returns True for the character code, setting Handled suppresses the
    ''' keystroke.
    ''' </summary>
    Private Sub txtNumeric_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim KeyAscii As Integer = Asc(e.KeyChar)
        e.Handled = onlynumber(KeyAscii)
    End Sub
    Private Sub txtNumeric_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        ' The sender is late-bound, so this works for any control with a Text property. An emptied
        ' box is set back to 0, which keeps later numeric conversions from meeting an empty
        ' string.
        If Equals(sender.Text, String.Empty) Then
            sender.Text = 0
        End If
    End Sub
    Public Overrides Sub PopulateTerm()

    End Sub
    ''' <summary>
    ''' After load, the term list is rebuilt to the single value 10, so the policy term read in
    ''' WriteProductData is always 10 here.
    ''' </summary>
    Public Overrides Sub AgeorPCDChange()
        If LoadComplete = True Then
            cmbPolicyTerm.Items.Clear()
            cmbPolicyTerm.Items.Add(10)
            cmbPolicyTerm.SelectedIndex = 0
        End If
    End Sub
    Private Sub cmbPaymentMode_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbPaymentMode.SelectedIndexChanged
        ' "HALF" must be tested before "YEARLY", because "HALF-YEARLY" also contains "YEARLY" and
        ' would otherwise get multiplier 1. Unlike PremiumSTCalc, any mode containing "MONTHLY",
        ' "Monthly-ECS" included, gets factor 4.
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
        ' Recomputes the annual premium with the new multiplier, so it follows each mode change.
        ValidatePremium()
    End Sub

    Private Sub cmbPaymentMode_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbPaymentMode.Validated
        ' Lets the owning form update the payment mode, except when blnShowDeleteButton is set.
        If blnShowDeleteButton = False Then
            objFrmProduct.UpdatePayMode()
        End If
    End Sub
    ''' <summary>
    ''' Returns True unless the annual premium falls below intMinAP after load. It also shows or
    ''' hides the ECS city picker as a side effect.
    ''' </summary>
    Private Function ValidatePremium() As Boolean
        Dim intCode As Short = 0
        Dim dblAnnualPremium As Double = 0
        Dim dblPremMin As Double = 0
        ValidatePremium = True
        ' The annual premium is the modal premium times intAPMultiplier. For example, 2000 paid
        ' monthly gives 2000 × 12 = 24000. The value is written to the text box and read back for
        ' the minimum check.
        txtAnnualPremium.Text = Convert.ToDouble(txtModalPremium.Text) * intAPMultiplier
        dblPremMin = Convert.ToDouble(txtAnnualPremium.Text)
        ' Only the exact text "Monthly-ECS" shows the city picker. If no city is selected yet, the
        ' first entry is preselected.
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
        ' While loadCounter is 0 the minimum is not enforced, so no message appears during
        ' loading.
        If loadCounter > 0 Then
            If dblPremMin < intMinAP Then
                ValidatePremium = False
                MessageBox.Show("Minimum Annual Premium Should be Rs." & intMinAP, StrProductName)
                ' The modal premium box is set to intMinAP itself, not to intMinAP divided by the
                ' multiplier.
                txtModalPremium.Text = intMinAP
            End If
        End If
    End Function
    ''' <summary>
    ''' Fills row 0 of "Application" and "applicant", which must already exist. Flags are stored as
    ''' the lowercase strings "true" or "false".
    ''' </summary>
    Public Overrides Sub WriteApplicantData(ByRef dt As DataSet)
        dt.Tables("Application").Rows(0)("applicationFormNumber") = AppNo
        dt.Tables("applicant").Rows(0)("ageProofDescription") = AgeProof
        dt.Tables("applicant").Rows(0)("ageAtEntry") = Age
        dt.Tables("applicant").Rows(0)("incomeProofDescription") = IncomeProof
        dt.Tables("applicant").Rows(0)("incomeProofCode") = FindProofCode(IncomeProof).ToString
        ' A proof counts as provided for any value other than the exact text "Not Submitted".
        dt.Tables("applicant").Rows(0)("addressAndPhotoProvided") = IIf(AddressPhotoProof = "Not Submitted", "false", "true")
        dt.Tables("applicant").Rows(0)("addressProofDescription") = AddressPhotoProof
        dt.Tables("applicant").Rows(0)("addressProofCode") = FindProofCode(AddressPhotoProof).ToString
        dt.Tables("applicant").Rows(0)("identityProofProvided") = IIf(IdentityProof = "Not Submitted", "false", "true")
        dt.Tables("applicant").Rows(0)("identityProofDescription") = IdentityProof
        dt.Tables("applicant").Rows(0)("identityProofCode") = FindProofCode(IdentityProof).ToString
        dt.Tables("applicant").Rows(0)("EBIProofProvided") = IIf(IsSignedBI, "true", "false")
        dt.Tables("applicant").Rows(0)("MICRCodeFromECSMandate") = MicrCode
        dt.Tables("applicant").Rows(0)("pinCode") = PinCode
        dt.Tables("applicant").Rows(0)("htWtAndMedQuesSubmitted") = IIf(IsHtWtSubmitted, "true", "false")
        dt.Tables("applicant").Rows(0)("nomineeAppointeeProposerDetailsChecked") = IIf(IsNomPropAppointee, "true", "false")
        dt.Tables("applicant").Rows(0)("gender") = Gender
        dt.Tables("applicant").Rows(0)("firstName") = FirstName
        dt.Tables("applicant").Rows(0)("lastName") = LastName
        dt.Tables("applicant").Rows(0)("dateOfBirth") = DateOfBirth
        dt.Tables("applicant").Rows(0)("currentAge") = Age
        dt.Tables("applicant").Rows(0)("Staff") = Staff.ToString.ToLower
        dt.Tables("applicant").Rows(0)("MaritalStatus") = MaritalStatus
        dt.Tables("applicant").Rows(0)("ageProofType") = IIf(AgeProofType(AgeProof), "Non Standard", "Standard")
        ' PAN takes precedence over FORM60/61, which takes precedence over LIEU_PAN. If none is
        ' set, the column keeps its existing value.
        If IsPan = True Then
            dt.Tables("applicant").Rows(0)("additionalDocumentRequired") = "PAN"
        ElseIf IsForm60 = True Then
            dt.Tables("applicant").Rows(0)("additionalDocumentRequired") = "FORM60/61"
        ElseIf IsPanDeclarationNRI = True Then
            dt.Tables("applicant").Rows(0)("additionalDocumentRequired") = "LIEU_PAN"
        End If
        ' Commits the row changes on "applicant" only; "Application" is not committed here.
        dt.Tables("applicant").AcceptChanges()
    End Sub
    ''' <summary>
    ''' Writes product data to row 0 when ProductID is 0, and to row 1 otherwise, so the products
    ''' table must already hold those rows.
    ''' </summary>
    Public Overrides Sub WriteProductData(ByRef dt As DataSet, ByVal ProductID As Integer, Optional ByVal ComboSeqNo As Integer = 1)
        ' These two calls run before any product field is copied below.
        CalculateComboPremium()
        generateInput()
        ' Row 0 carries the sums of both products. For example, premiums of 5000 and 3000 give a
        ' basePremium of 8000. The XRT and WOXRT totals get the same value.
        If ProductID = 0 Then
            Dim NewRow As DataRow = dt.Tables("products").NewRow
            dt.Tables("products").Rows(0)("productCode") = strProductCode
            dt.Tables("products").Rows(0)("productName") = StrProductName
            dt.Tables("products").Rows(0)("productSubName") = strProduct1Code
            dt.Tables("products").Rows(0)("basePlanSumAssured") = dblProduct1SumAssured + dblProduct2SumAssured
            dt.Tables("products").Rows(0)("basePremium") = dblProduct1Premium + dblProduct2Premium
            dt.Tables("products").Rows(0)("totalPremiumWOXRT") = dblProduct1TotalPremium + dblProduct2TotalPremium
            dt.Tables("products").Rows(0)("totalPremiumXRT") = dblProduct1TotalPremium + dblProduct2TotalPremium
            dt.Tables("products").Rows(0)("modeOfPayment") = strModeOfPayment
            ' annualPremium is the one sum field in row 0 that takes product 1 alone.
            dt.Tables("products").Rows(0)("annualPremium") = dblProduct1AnnualPremium
            dt.Tables("products").Rows(0)("multiplyingFactor") = saMult
            dt.Tables("products").Rows(0)("modeOfPaymentFPD") = PayModeFPD
            dt.Tables("products").Rows(0)("totalFirstPremiumWOXRT") = dblProduct1TotalPremium + dblProduct2TotalPremium
            dt.Tables("products").Rows(0)("totalFirstPremiumXRT") = dblProduct1TotalPremium + dblProduct2TotalPremium
            dt.Tables("products").Rows(0)("collectedProductFPD") = TotalFPD
            dt.Tables("products").Rows(0)("comboSeqNo") = ComboSeqNo
            dt.Tables("products").Rows(0)("productTerm") = dblProduct1Term
            ' Maturity and vesting ages are entry age plus term. For example, age 60 with term 10
            ' gives 70.
            dt.Tables("products").Rows(0)("productMaturityAge") = Age + Integer.Parse(cmbPolicyTerm.Text)
            dt.Tables("products").Rows(0)("productVestingAge") = Age + Integer.Parse(cmbPolicyTerm.Text)
            dt.Tables("products").Rows(0)("paymentTerm") = dblProduct1PPT
            dt.Tables("products").Rows(0)("premiumInstallment") = dblProduct1TotalPremium + dblProduct2TotalPremium
            dt.Tables("products").Rows(0)("eduCess") = dblEduCess1 + dblEduCess2
            dt.Tables("products").Rows(0)("serviceTax") = dblServiceTax1 + dblServiceTax2
            dt.Tables("products").Rows(0)("stAndEduCessArrears") = dblTotalTax1 + dblTotalTax2

            dt.Tables("products").Rows(0)("modalPremium") = dblProduct1Premium + dblProduct2Premium
            dt.Tables("products").Rows(0)("productFPD") = 0
            dt.Tables("products").AcceptChanges()
        Else
            ' Row 1 holds product 2's figures alone.
            dt.Tables("products").Rows(1)("productCode") = strProductCode
            dt.Tables("products").Rows(1)("productName") = StrProductName
            dt.Tables("products").Rows(1)("productSubName") = strProduct2Code
            dt.Tables("products").Rows(1)("basePlanSumAssured") = dblProduct2SumAssured
            dt.Tables("products").Rows(1)("basePremium") = dblProduct2Premium
            dt.Tables("products").Rows(1)("totalPremiumWOXRT") = dblProduct2TotalPremium
            dt.Tables("products").Rows(1)("totalPremiumXRT") = dblProduct2TotalPremium
            dt.Tables("products").Rows(1)("modeOfPayment") = strModeOfPayment
            dt.Tables("products").Rows(1)("annualPremium") = dblProduct2AnnualPremium
            dt.Tables("products").Rows(1)("multiplyingFactor") = saMult
            dt.Tables("products").Rows(1)("modeOfPaymentFPD") = PayModeFPD
            dt.Tables("products").Rows(1)("totalFirstPremiumWOXRT") = dblProduct2TotalPremium
            dt.Tables("products").Rows(1)("totalFirstPremiumXRT") = dblProduct2TotalPremium
            dt.Tables("products").Rows(1)("collectedProductFPD") = TotalFPD
            dt.Tables("products").Rows(1)("comboSeqNo") = ComboSeqNo
            dt.Tables("products").Rows(1)("productTerm") = dblProduct2Term
            dt.Tables("products").Rows(1)("productMaturityAge") = Age + Integer.Parse(cmbPolicyTerm.Text)
            dt.Tables("products").Rows(1)("productVestingAge") = Age + Integer.Parse(cmbPolicyTerm.Text)
            dt.Tables("products").Rows(1)("paymentTerm") = dblProduct2PPT
            dt.Tables("products").Rows(1)("premiumInstallment") = dblProduct2TotalPremium
            dt.Tables("products").Rows(1)("eduCess") = dblEduCess2
            dt.Tables("products").Rows(1)("serviceTax") = dblServiceTax2
            dt.Tables("products").Rows(1)("stAndEduCessArrears") = dblTotalTax2

            dt.Tables("products").Rows(1)("modalPremium") = dblProduct2Premium
            dt.Tables("products").Rows(1)("productFPD") = 0
            dt.Tables("products").AcceptChanges()
        End If




        ' This commits the table again after the commit made in each branch.
        dt.Tables("products").AcceptChanges()
    End Sub
    ''' <summary>
    ''' Returns False unless loading is done, LoadEXE is set and the checks below all pass. The
    ''' first failing check shows its message and ends the chain.
    ''' </summary>
    Public Overrides Function ValidateInputData() As Boolean
        If LoadComplete = True And LoadEXE Then
            ' counterValidation starts its count from the calls made after load. The first two
            ' calls skip the checks and return the default False.
            If counterValidation > 1 Then
                ' A True result from ValidateBasicInput means the basic input failed.
                If objFrmProduct.ValidateBasicInput Then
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
                    ElseIf (cmbPODECSCity.Text = "" Or cmbPODECSCity.Text = "Select") And cmbPODECSCity.Visible = True Then
                        MessageBox.Show("Please Select the ECS City", StrProductName)
                        cmbPODECSCity.Focus()
                        ValidateInputData = False
                    ElseIf ValidatePremium() = False Then
                        ValidateInputData = False
                    Else
                        ValidateInputData = True
                    End If
                End If
            End If
            ' The counter is advanced on every call made after load, whatever the result.
            counterValidation += 1


        End If
    End Function
End Class
