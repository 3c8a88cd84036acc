' Handles payment-mode, term and premium validation for this product's form, and copies the
' applicant's and product's values into the shared DataSet tables. Choosing a payment mode sets
' two fields: iPremMultiplyFactor, and intAPMultiplier, the number of installments a year.
' ValidatePremium then multiplies the modal premium by intAPMultiplier to get the annual premium
' and checks it against intMinAP. ValidateInputData runs its checks in a fixed order and calls
' ValidatePremium last. WriteProductData recalculates the premiums before it writes row 0 or row 1
' of "products", and WriteApplicantData overwrites row 0 of "applicant".
Imports System.Drawing.Color
Imports System.Windows.Forms.Application

Partial Public Class FamilyIncomeSolutionModerate
    Inherits Product

#Region " Windows Form Designer generated code "

#End Region



#Region "Premium Calucation"

    ''' <summary>
    ''' Stores the modal premium in dSNPPremDouble and sets the multiplier pair from exact
    ''' payment-mode text. A mode not listed here, such as "Monthly-ECS", falls to the last branch
    ''' and gets factor 2 with 12 installments.
    ''' </summary>
    Private Sub PremiumSTCalc()
        Dim dblBasicProductPremium As Double = 0
        Dim dblHigherPremiumST As Double = 0
        Dim stTaxRate As Double = 0.03
        Dim stEduRate As Double = 1.03


        iTerm = Convert.ToInt32(txtModalPremium.Text)
        If (txtModalPremium.Text.Length > 0) Then
            dSNPPremDouble = Convert.ToDouble(txtModalPremium.Text)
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

#End Region

#Region "Validations"

    ''' <summary>
    ''' Passes the typed character's code to Common.onlynumber and uses its result as e.Handled, so
    ''' a True result drops the key.
    ''' </summary>
    Private Sub txtNumeric_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim keypressed As Int32 = Asc(e.KeyChar)
        e.Handled = LAProducts.Common.onlynumber(keypressed)
    End Sub
    Private Sub txtNumeric_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        If Equals(sender.Text, String.Empty) Then
            'Set value to 0 every time a textbox value is cleared
            sender.Text = 0
        End If
    End Sub

    ''' <summary>
    ''' The term list is built in AgeorPCDChange, so this override adds nothing.
    ''' </summary>
    Public Overrides Sub PopulateTerm()

    End Sub


    ''' <summary>
    ''' Runs only after loading finishes. It leaves exactly one term, 10, and selects it, so
    ''' WriteProductData's maturity age is Age + 10.
    ''' </summary>
    Public Overrides Sub AgeorPCDChange()
        If (LoadComplete) Then
            cmbPolicyTerm.Items.Clear()
            cmbPolicyTerm.Items.Add(10)
            cmbPolicyTerm.SelectedIndex = 0
        End If
    End Sub


    Private Sub cmbPaymentMode_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbPaymentMode.SelectedIndexChanged

        ' HALF must be tested before YEARLY because "HALF-YEARLY" contains "YEARLY". With the
        ' order swapped, half-yearly would get multiplier 1. Here any text containing MONTHLY,
        ' Monthly-ECS included, gets 4 and 12.
        If (cmbPaymentMode.Text.ToUpper.Contains("HALF")) Then
            iPremMultiplyFactor = 1
            intAPMultiplier = 2
        ElseIf (cmbPaymentMode.Text.ToUpper.Contains("YEARLY")) Then
            iPremMultiplyFactor = 1
            intAPMultiplier = 1
        ElseIf (cmbPaymentMode.Text.ToUpper.Contains("MONTHLY")) Then
            iPremMultiplyFactor = 4
            intAPMultiplier = 12
        Else
            iPremMultiplyFactor = 2
            intAPMultiplier = 12
        End If

        ' Recomputes the annual premium with the new multiplier and shows or hides the ECS city
        ' controls for the new mode.
        ValidatePremium()
    End Sub
    Private Sub cmbPaymentMode_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbPaymentMode.Validated
        ' The form is told about the new pay mode only while the delete button is not shown.
        If Not (blnShowDeleteButton) Then
            objFrmProduct.UpdatePayMode()
        End If
    End Sub

    ''' <summary>
    ''' Returns True unless the annual premium is below the minimum once loading has finished.
    ''' </summary>
    Private Function ValidatePremium() As Boolean
        Dim shtError As Int16 = 0
        ValidatePremium = True
        Dim pMode As String
        Dim _dPremium As Double = 0
        Dim _dPremiumWOTax As Double = 0
        ' Annual premium is the modal premium times installments a year. For example, 2,000 on a
        ' monthly mode gives 24,000, and on half-yearly gives 4,000.
        txtAnnualPremium.Text = Convert.ToDouble(txtModalPremium.Text) * (intAPMultiplier)

        _dPremiumWOTax = Convert.ToDouble(txtAnnualPremium.Text)
        ' ECS city is asked for only on the exact "Monthly-ECS" mode. If nothing is selected, the
        ' first entry is picked. ValidateInputData still rejects a blank or "Select" city while
        ' the box is visible.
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
        ' While loadCounter is 0 the minimum check is skipped, so no message box appears while the
        ' form is being filled.
        If (loadCounter > 0) Then

            ' On failure, the minimum is written back into the modal premium box and the function
            ' returns False.
            If (_dPremiumWOTax < intMinAP) Then
                ValidatePremium = False
                MessageBox.Show("Minimum Annual Premium Should be Rs." & intMinAP, StrProductName)
                txtModalPremium.Text = intMinAP

            End If
        End If
    End Function

#End Region


    ''' <summary>
    ''' Expects row 0 to exist in both "Application" and "applicant". Yes/no flags are written as
    ''' the strings "true" and "false".
    ''' </summary>
    Public Overrides Sub WriteApplicantData(ByRef dt As DataSet)
        dt.Tables("Application").Rows(0)("applicationFormNumber") = AppNo

        dt.Tables("applicant").Rows(0)("ageProofDescription") = AgeProof
        dt.Tables("applicant").Rows(0)("ageAtEntry") = Age
        dt.Tables("applicant").Rows(0)("incomeProofDescription") = IncomeProof
        dt.Tables("applicant").Rows(0)("incomeProofCode") = FindProofCode(IncomeProof).ToString
        ' Any proof text other than exactly "Not Submitted" counts as provided.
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
        ' A True result from Common.AgeProofType marks the proof "Non Standard".
        dt.Tables("applicant").Rows(0)("ageProofType") = IIf(Common.AgeProofType(AgeProof), "Non Standard", "Standard")
        ' PAN wins over Form 60/61, which wins over the NRI declaration. If no flag is set, the
        ' column keeps its earlier value.
        If IsPan = True Then
            dt.Tables("applicant").Rows(0)("additionalDocumentRequired") = "PAN"
        ElseIf IsForm60 = True Then
            dt.Tables("applicant").Rows(0)("additionalDocumentRequired") = "FORM60/61"
        ElseIf IsPanDeclarationNRI = True Then
            dt.Tables("applicant").Rows(0)("additionalDocumentRequired") = "LIEU_PAN"
        End If
        ' Marks the written values as unchanged rows.
        dt.Tables("applicant").AcceptChanges()
    End Sub
    ''' <summary>
    ''' CalculateComboPremium and generateInput run first so the dblProduct fields hold current
    ''' figures. ProductID 0 writes product 1's values into row 0, and any other ID writes product
    ''' 2's values into row 1. Both rows must already exist.
    ''' </summary>
    Public Overrides Sub WriteProductData(ByRef dt As DataSet, ByVal ProductID As Integer, Optional ByVal ComboSeqNo As Integer = 1)
        CalculateComboPremium()
        generateInput()

        If ProductID = 0 Then

            Dim dtproduct As DataRow = dt.Tables("products").NewRow()
            dt.Tables("products").Rows(0)("productCode") = strProductCode
            dt.Tables("products").Rows(0)("productName") = StrProductName
            dt.Tables("products").Rows(0)("productSubName") = strProduct1Code
            dt.Tables("products").Rows(0)("basePlanSumAssured") = dblProduct1SumAssured
            dt.Tables("products").Rows(0)("basePremium") = dblProduct1Premium
            dt.Tables("products").Rows(0)("totalPremiumWOXRT") = dblProduct1TotalPremium
            dt.Tables("products").Rows(0)("totalPremiumXRT") = dblProduct1TotalPremium
            dt.Tables("products").Rows(0)("modeOfPayment") = strModeOfPayment
            dt.Tables("products").Rows(0)("annualPremium") = dblProduct1AnnualPremium
            dt.Tables("products").Rows(0)("multiplyingFactor") = saMult
            dt.Tables("products").Rows(0)("modeOfPaymentFPD") = PayModeFPD
            dt.Tables("products").Rows(0)("totalFirstPremiumWOXRT") = dblProduct1TotalPremium
            dt.Tables("products").Rows(0)("totalFirstPremiumXRT") = dblProduct1TotalPremium
            dt.Tables("products").Rows(0)("collectedProductFPD") = TotalFPD
            dt.Tables("products").Rows(0)("comboSeqNo") = ComboSeqNo
            dt.Tables("products").Rows(0)("productTerm") = dblProduct1Term
            ' Maturity age is entry age plus the selected term. For example, age 30 with term 10
            ' gives 40. Int32.Parse needs a term to be selected.
            dt.Tables("products").Rows(0)("productMaturityAge") = Age + Int32.Parse(cmbPolicyTerm.Text)
            dt.Tables("products").Rows(0)("productVestingAge") = 0

            dt.Tables("products").Rows(0)("paymentTerm") = dblProduct1PPT
            dt.Tables("products").Rows(0)("premiumInstallment") = dblProduct1TotalPremium
            dt.Tables("products").Rows(0)("eduCess") = dblEduCess1
            dt.Tables("products").Rows(0)("serviceTax") = dblServiceTax1
            dt.Tables("products").Rows(0)("stAndEduCessArrears") = dblTotalTax1
            dt.Tables("products").Rows(0)("modalPremium") = dblProduct1Premium
            ' productFPD is written as 0, while collectedProductFPD carries TotalFPD.
            dt.Tables("products").Rows(0)("productFPD") = 0


            dt.Tables("products").AcceptChanges()

        Else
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
            dt.Tables("products").Rows(1)("productMaturityAge") = Age + Int32.Parse(cmbPolicyTerm.Text)
            dt.Tables("products").Rows(1)("productVestingAge") = 0

            dt.Tables("products").Rows(1)("paymentTerm") = dblProduct2PPT
            dt.Tables("products").Rows(1)("premiumInstallment") = dblProduct2TotalPremium
            dt.Tables("products").Rows(1)("eduCess") = dblEduCess2
            dt.Tables("products").Rows(1)("serviceTax") = dblServiceTax2
            dt.Tables("products").Rows(1)("stAndEduCessArrears") = dblTotalTax2
            dt.Tables("products").Rows(1)("modalPremium") = dblProduct2Premium
            dt.Tables("products").Rows(1)("productFPD") = 0

            dt.Tables("products").AcceptChanges()
        End If

        dt.Tables("products").AcceptChanges()
    End Sub
    ''' <summary>
    ''' Each check runs only if the earlier ones passed; the first failure shows its message and
    ''' returns False. A True from ValidateBasicInput counts as a failure here. Before LoadComplete,
    ''' nothing is assigned, so the function returns the Boolean default, False.
    ''' </summary>
    Public Overrides Function ValidateInputData() As Boolean
        If (LoadComplete) Then
            If (objFrmProduct.ValidateBasicInput()) Then
                ValidateInputData = False
            ElseIf Age < iMinAge Then
                MessageBox.Show("Minimum Age is " & iMinAge, StrProductName, MessageBoxButtons.OK)
                ValidateInputData = False
            ElseIf Age > iMaxAge Then
                MessageBox.Show("Maximum Age is " & iMaxAge, StrProductName, MessageBoxButtons.OK)
                ValidateInputData = False
            ElseIf cmbPaymentMode.SelectedIndex = -1 Then
                MessageBox.Show("Please select Mode of Payment", StrProductName, MessageBoxButtons.OK)
                cmbPaymentMode.Focus()
                ValidateInputData = False
            ElseIf ((cmbPODECSCity.Text = "" Or cmbPODECSCity.Text = "Select") And cmbPODECSCity.Visible = True) Then
                MessageBox.Show("Please Select the ECS City", StrProductName)
                cmbPODECSCity.Focus()
                ValidateInputData = False
            ElseIf Not ValidatePremium() Then
                ValidateInputData = False
            Else
                ValidateInputData = True
            End If
        End If
    End Function

End Class
