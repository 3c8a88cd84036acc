' Handles the payment-mode and premium logic of a product entry form and copies the entered
' applicant and product values into a shared DataSet. Picking a payment mode sets the two
' multipliers that ValidatePremium uses to derive the annual premium from the modal premium, and
' shows or hides the ECS city controls. ValidateInputData runs basic, age, payment-mode, ECS-city,
' premium and fund checks in that order and stops at the first failure. WriteProductData
' recalculates premiums before filling the first or second "products" row, and WriteApplicantData
' fills the first "applicant" row; both expect those rows to exist already.
Imports iTextSharp.text
Imports iTextSharp.text.pdf
Partial Public Class FamilyIncomeSolutionAggressive
    Inherits Product




    ''' <summary>
    ''' The pay mode is pushed back to the parent form only when blnShowDeleteButton is False.
    ''' </summary>
    Private Sub cmbPaymentMode_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbPaymentMode.Validated
        If Not blnShowDeleteButton Then
            objFrmProduct.UpdatePayMode()
        End If

    End Sub

    ''' <summary>
    ''' Order of the tests matters: "HALF" is checked before "YEARLY", so a text such as
    ''' "Half-Yearly" gets an annual multiplier of 2, not 1. Any text containing none of the three
    ''' words falls to the last branch (factor 2, multiplier 12).
    ''' </summary>
    Private Sub cmbPaymentMode_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbPaymentMode.SelectedIndexChanged

        ' ToUpper makes the match case-insensitive, so "Monthly-ECS" also lands in the MONTHLY
        ' branch with factor 4 and multiplier 12.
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

        ' If the first call finds the annual premium below the minimum, it writes intMinAP into
        ' the modal premium box. The second call then recomputes the annual premium from that new
        ' value, so a second message can appear if intMinAP times the multiplier is still below
        ' the minimum.
        ValidatePremium()
        ValidatePremium()
    End Sub

    ''' <summary>
    ''' The result is True unless the annual premium is below intMinAP. It also keeps the ECS city
    ''' controls in step with the current payment mode.
    ''' </summary>
    Private Function ValidatePremium() As Boolean
        Dim dblPremium As Double
        Dim intMsgCount As Short
        Dim dblAnnualPremium As Double
        ValidatePremium = True
        intMsgCount = 0
        dblPremium = 0 : dblAnnualPremium = 0

        txtAnnualPremium.Text = Convert.ToDouble(txtModalPremium.Text) * intAPMultiplier
        dblAnnualPremium = Convert.ToDouble(txtAnnualPremium.Text)


        ' Unlike the Contains tests, this is an exact, case-sensitive comparison. When the city
        ' list is shown with nothing chosen, its first entry is selected.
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

        ' The minimum-premium check is skipped while loadCounter is zero or negative.
        If Not loadCounter <= 0 Then

            If dblAnnualPremium < intMinAP Then
                ValidatePremium = False
                MessageBox.Show("Minimum Annual Premium Should be Rs." & intMinAP, StrProductName)
                ' On failure, a message is shown and the modal premium box is set to intMinAP
                ' itself.
                txtModalPremium.Text = intMinAP
            End If
        End If

    End Function

    ''' <summary>
    ''' Writes into row 0 of the "Application" and "applicant" tables, so both rows must already
    ''' exist.
    ''' </summary>
    Public Overrides Sub WriteApplicantData(ByRef dt As DataSet)

        dt.Tables("Application").Rows(0).Item("applicationFormNumber") = AppNo
        dt.Tables("applicant").Rows(0).Item("ageProofDescription") = AgeProof
        dt.Tables("applicant").Rows(0).Item("ageAtEntry") = Age
        dt.Tables("applicant").Rows(0).Item("incomeProofDescription") = IncomeProof
        dt.Tables("applicant").Rows(0).Item("incomeProofCode") = FindProofCode(IncomeProof).ToString()
        ' Proof flags are stored as the strings "true" and "false"; only the exact text "Not
        ' Submitted" counts as not provided.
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
        dt.Tables("applicant").Rows(0).Item("Staff") = Staff.ToString.ToLower
        dt.Tables("applicant").Rows(0).Item("MaritalStatus") = MaritalStatus
        ' A True result from AgeProofType is stored as "Non Standard".
        dt.Tables("applicant").Rows(0).Item("ageProofType") = IIf(AgeProofType(AgeProof), "Non Standard", "Standard")

        ' PAN takes precedence over Form 60/61, which takes precedence over the NRI declaration.
        ' If none is set, the column keeps its earlier value.
        If IsPan = True Then
            dt.Tables("applicant").Rows(0).Item("additionalDocumentRequired") = "PAN"
        ElseIf IsForm60 = True Then
            dt.Tables("applicant").Rows(0).Item("additionalDocumentRequired") = "FORM60/61"
        ElseIf IsPanDeclarationNRI = True Then
            dt.Tables("applicant").Rows(0).Item("additionalDocumentRequired") = "LIEU_PAN"
        End If

        ' Marks the applicant edits as accepted, so the DataSet no longer reports them as pending
        ' changes.
        dt.Tables("applicant").AcceptChanges()
    End Sub

    ''' <summary>
    ''' ProductID 0 writes the first "products" row and any other value writes the second.
    ''' ComboSeqNo defaults to 1. Both premium routines run before any field is copied.
    ''' </summary>
    Public Overrides Sub WriteProductData(ByRef dt As DataSet, ByVal ProductID As Integer, Optional ByVal ComboSeqNo As Integer = 1)

        Call CalculateComboPremium()
        generateInput()

        If ProductID = 0 Then
            Dim dr As DataRow = dt.Tables("products").NewRow

            dt.Tables("products").Rows(0).Item("productCode") = strProductCode
            dt.Tables("products").Rows(0).Item("productName") = StrProductName
            dt.Tables("products").Rows(0).Item("productSubName") = strProduct1Code
            dt.Tables("products").Rows(0).Item("basePlanSumAssured") = dblProduct1SumAssured
            dt.Tables("products").Rows(0).Item("basePremium") = dblProduct1Premium
            dt.Tables("products").Rows(0).Item("totalPremiumWOXRT") = dblProduct1TotalPremium
            ' The with-XRT and without-XRT totals, and the first-premium totals below, all receive
            ' the same value.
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
            ' Maturity age is the current age plus the selected policy term, e.g. 35 + 20 = 55.
            ' Integer.Parse throws if the term text is not an integer.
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
            ' The second row takes the Product2 fields and needs at least two rows in the table.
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
    ''' When LoadComplete is False, nothing is assigned and the function returns False. A True
    ''' result from ValidateBasicInput is treated as a failure.
    ''' </summary>
    Public Overrides Function ValidateInputData() As Boolean
        If LoadComplete Then
            If objFrmProduct.ValidateBasicInput Then
                ValidateInputData = False
                Exit Function
            End If

            If Age < iMinAge Then
                MessageBox.Show("Minimum Age is " & iMinAge, StrProductName, MessageBoxButtons.OK)
                ValidateInputData = False
                Exit Function
            ElseIf Age > iMaxAge Then
                MessageBox.Show("Maximum Age is " & iMaxAge, StrProductName, MessageBoxButtons.OK)
                ValidateInputData = False
                Exit Function
            End If
            If cmbPaymentMode.SelectedIndex = -1 Then
                MessageBox.Show("Please select Mode of Payment", StrProductName, MessageBoxButtons.OK)
                cmbPaymentMode.Focus()
                ValidateInputData = False
                Exit Function
            End If
            ' The ECS city is required only while its combo is visible, which ValidatePremium ties
            ' to the "Monthly-ECS" mode. An empty text or the "Select" placeholder both fail.
            If ((cmbPODECSCity.Text = "" Or cmbPODECSCity.Text = "Select") And cmbPODECSCity.Visible = True) Then
                MessageBox.Show("Please Select the ECS City", StrProductName)
                cmbPODECSCity.Focus()
                ValidateInputData = False
                Exit Function
            End If


            ' ValidatePremium may show its own message and reset the modal premium before this
            ' returns False.
            If ValidatePremium() = False Then
                ValidateInputData = False
                Exit Function
            End If

            ' Exactly one of three outcomes applies: fund allocation percentages are checked,
            ' ATP/ATS fields are checked, or, with neither option chosen, the input is accepted.
            If RdbFundAllc.Checked Then
                If (ValidateNewFunds16(txtFRDRICH, txtFRDGrowth, txtFRDMultiplier, txtFRDBalance, txtFRDProtecter, txtFRDPreserver,
                                        txtFRDFlexiBal, txtFRDRGFFund5, txtFRDRGFFund10, txtFRDMaxV, StrProductName, 1,
                                        txtFRDBalance2, txtFRDFlexiBal2, txtFRDGrowth2, txtFRDMultiplier2, txtFRDPreserver2, txtFRDProtecter2,
                                        txtFRDRICH2, txtFRDMaxV2) = False) Then

                    ValidateInputData = False
                    Exit Function
                Else
                    ValidateInputData = True
                End If
            ElseIf RdbATPATS.Checked Then
                ' The check fails if any one of the three ATP/ATS combos is empty.
                If (CmbAtpFund.Text = "" Or CmbTransferMonth.Text = "" Or cmbFunds.Text = "") Then
                    MessageBox.Show("Please Enter ATP/ATS Fund Value", StrProductName, MessageBoxButtons.OK)
                    ValidateInputData = False
                    Exit Function
                Else
                    ValidateInputData = True
                End If
            Else
                ValidateInputData = True
            End If

        End If

    End Function

End Class
