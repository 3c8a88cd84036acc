' Handles the quote screen for this product. It reacts to changes in age, policy date and payment
' mode, checks the life cover typed into txtAnnualPremium, and copies applicant and product values
' into rows of a DataSet. When the payment mode changes, the premium multipliers are set and
' ValidatePremium runs. ValidateInputData runs its checks in a fixed order and calls
' ValidatePremium last. WriteProductData first refreshes premiums through CalculateComboPremium
' and generateInput, then fills an existing row of the "products" table. The methods share
' inherited state such as LoadComplete, loadCounter, Age and the intMinAP/intMaxAP bounds.
Partial Public Class ProtectPlus
    Inherits Product


    ''' <summary>
    ''' Before LoadComplete this does nothing; afterwards the policy term list is rebuilt with 12 as
    ''' its only choice, so later code that parses cmbPolicyTerm.Text gets 12.
    ''' </summary>
    Public Overrides Sub AgeorPCDChange()
        If LoadComplete Then
            cmbPolicyTerm.Items.Clear()
            cmbPolicyTerm.Items.Add(12)
            cmbPolicyTerm.SelectedIndex = 0
        End If

    End Sub

    ''' <summary>
    ''' The mode text is upper-cased and tested in this order: HALF, YEARLY, MONTHLY. "Half-Yearly"
    ''' contains both HALF and YEARLY, so the first branch gives 1 and 2. "Monthly-ECS" gives 4 and
    ''' 12. Any other text, including empty, gives 2 and 12.
    ''' </summary>
    Private Sub cmbPaymentMode_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbPaymentMode.SelectedIndexChanged
        If (cmbPaymentMode.Text.ToUpper).Contains("HALF") Then
            iPremMultiplyFactor = 1
            intAPMultiplier = 2
        ElseIf (cmbPaymentMode.Text.ToUpper).Contains("YEARLY") Then
            iPremMultiplyFactor = 1
            intAPMultiplier = 1
        ElseIf (cmbPaymentMode.Text.ToUpper).Contains("MONTHLY") Then
            iPremMultiplyFactor = 4
            intAPMultiplier = 12
        Else
            iPremMultiplyFactor = 2
            intAPMultiplier = 12
        End If
        ' Running this again makes the ECS city controls follow the new mode; the Boolean result
        ' is ignored here.
        ValidatePremium()
    End Sub

    Private Sub cmbPaymentMode_Validated(sender As Object, e As EventArgs) Handles cmbPaymentMode.Validated
        ' The product form's pay mode is updated only while blnShowDeleteButton is False.
        If blnShowDeleteButton = False Then
            objFrmProduct.UpdatePayMode()
        End If
    End Sub

    Private Function ValidatePremium() As Boolean

        Dim i As Int16
        Dim iLifeCover, timSuccessMode As Double
        i = 0
        timSuccessMode = 0
        iLifeCover = 0
        Dim bValidate As Boolean = True

        iLifeCover = Convert.ToDouble(txtAnnualPremium.Text)

        ' This is an exact, case-sensitive match, unlike the Contains tests on the mode. When the
        ' city combo becomes visible with nothing selected, its first entry is chosen.
        ' ValidateInputData only demands a city while the combo is visible.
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

        ' The bounds apply only once loadCounter is above zero, and both ends are inclusive. With
        ' intMinAP at 50000, an entry of 30000 shows the message, resets the text to 50000 and
        ' returns False.
        If loadCounter > 0 Then
            If iLifeCover < intMinAP Then
                bValidate = False
                MessageBox.Show("Minimum Life Cover Should be Rs." & intMinAP, StrProductName)
                txtAnnualPremium.Text = intMinAP
            ElseIf iLifeCover > intMaxAP Then
                MessageBox.Show("Maximum Life Cover Should be Rs." & intMaxAP, StrProductName)
                bValidate = False
                txtAnnualPremium.Text = intMaxAP
            End If
        End If
        Return bValidate
    End Function

    Public Overrides Sub WriteApplicantData(ByRef dt As DataSet)

        ' Fills only row 0 of "Application" and "applicant", so those rows must already exist.
        ' Boolean facts are stored as the strings "true" and "false".
        dt.Tables("Application").Rows(0)("applicationFormNumber") = AppNo
        dt.Tables("applicant").Rows(0)("ageProofDescription") = AgeProof
        dt.Tables("applicant").Rows(0)("ageAtEntry") = Age
        dt.Tables("applicant").Rows(0)("incomeProofDescription") = IncomeProof
        dt.Tables("applicant").Rows(0)("incomeProofCode") = FindProofCode(IncomeProof).ToString
        ' Any value except the exact text "Not Submitted" is written as "true".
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
        dt.Tables("applicant").Rows(0)("ageProofType") = IIf(AgeProofType(AgeProof) = True, "Non Standard", "Standard")

        ' The first flag that is set wins. If none is set, additionalDocumentRequired keeps
        ' whatever it held before.
        If IsPan = True Then
            dt.Tables("applicant").Rows(0)("additionalDocumentRequired") = "PAN"
        ElseIf IsForm60 = True Then
            dt.Tables("applicant").Rows(0)("additionalDocumentRequired") = "FORM60/61"
        ElseIf IsPanDeclarationNRI = True Then
            dt.Tables("applicant").Rows(0)("additionalDocumentRequired") = "LIEU_PAN"
        End If
        ' AcceptChanges marks the rows as unchanged, so they show no pending edits.
        dt.Tables("applicant").AcceptChanges()

    End Sub

    Public Overrides Sub WriteProductData(ByRef dt As DataSet, ByVal ProductID As Integer, Optional ByVal ComboSeqNo As Integer = 1)

        ' Premium, tax and term fields are recalculated first, so the values copied below are
        ' current.
        CalculateComboPremium()
        generateInput()

        ' ProductID 0 writes the Product1 values into row 0; any other ID writes the Product2
        ' values into row 1. Both rows must already exist in "products".
        If ProductID = 0 Then
            Dim drProduct As DataRow
            drProduct = dt.Tables("products").NewRow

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
            ' Maturity age is the entry age plus the selected term, for example 30 + 12 = 42.
            ' cmbPolicyTerm.Text must parse as an integer.
            dt.Tables("products").Rows(0)("productMaturityAge") = Age + Integer.Parse(cmbPolicyTerm.Text)
            dt.Tables("products").Rows(0)("productVestingAge") = 0
            dt.Tables("products").Rows(0)("paymentTerm") = dblProduct1PPT
            dt.Tables("products").Rows(0)("premiumInstallment") = dblProduct1TotalPremium
            dt.Tables("products").Rows(0)("eduCess") = dblEduCess1
            dt.Tables("products").Rows(0)("serviceTax") = dblServiceTax1
            dt.Tables("products").Rows(0)("stAndEduCessArrears") = dblTotalTax1
            dt.Tables("products").Rows(0)("modalPremium") = dblProduct1Premium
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
            ' Same maturity calculation as row 0, based on the applicant age and the selected
            ' term.
            dt.Tables("products").Rows(1)("productMaturityAge") = Age + Integer.Parse(cmbPolicyTerm.Text)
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
    ''' If LoadComplete is False, no Return is reached, so the function yields the default value
    ''' False.
    ''' </summary>
    Public Overrides Function ValidateInputData() As Boolean
        Dim dblerrCheck As Double

        If LoadComplete = True Then

            ' IEEERemainder rounds the quotient to the nearest integer, so the remainder lies
            ' between -500 and 500. For 12300 the quotient 12.3 rounds to 12, giving a remainder
            ' of 300.
            dblerrCheck = Math.IEEERemainder(Double.Parse(txtAnnualPremium.Text), 1000)

            ' A True result from ValidateBasicInput counts as a failure here.
            If objFrmProduct.ValidateBasicInput() Then
                Return False
            End If

            ' A positive remainder rounds the cover up to the next thousand: 12300 becomes 12300 +
            ' 700 = 13000.
            If dblerrCheck > 0 Then
                MessageBox.Show("Life Cover should be in multiples of 1000", StrProductName)
                txtAnnualPremium.Text = CType(txtAnnualPremium.Text, Double) + (1000 - dblerrCheck)
                txtAnnualPremium.Focus()
                Return False
            End If

            ' A negative remainder rounds the cover down. For 12700 the quotient 12.7 rounds to
            ' 13, giving a remainder of -300, and 12700 Mod 1000 = 700 leaves 12000.
            If dblerrCheck <> 0 Then
                MessageBox.Show("Life Cover should be in multiples of 1000", StrProductName)
                txtAnnualPremium.Text = CType(txtAnnualPremium.Text, Double) - (Double.Parse(txtAnnualPremium.Text) Mod 1000)
                txtAnnualPremium.Focus()
                Return False
            End If

            ' Age must lie between iMinAge and iMaxAge inclusive; each bound has its own message.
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

            ' A city is required only while the combo is visible, which happens for "Monthly-ECS".
            ' An empty text or "Select" both count as no choice.
            If (cmbPODECSCity.Text = "" Or cmbPODECSCity.Text = "Select") And cmbPODECSCity.Visible = True Then
                MessageBox.Show("Please Select the ECS City", StrProductName)
                cmbPODECSCity.Focus()
                Return False
            End If

            ' The range check runs last, so the rounding above can move a value past intMinAP or
            ' intMaxAP before it is bounded.
            If Not ValidatePremium() Then
                Return False
            End If

            Return True
        End If
    End Function

End Class
