' Data-entry logic for a two-part combo investment product: it limits the policy term by age and
' maps the payment mode to a premium factor and an annual-premium multiplier. It checks and
' corrects the modal amount, then copies applicant and product figures into rows of a shared
' DataSet. Mode changes recompute the multipliers and rerun ValidatePremium, which also shows or
' hides the ECS city picker. ValidateInputData chains the basic, age, mode, ECS city, premium and
' fund checks and stops at the first failure. WriteProductData runs the premium calculations
' before reading the per-product fields it writes.
Partial Public Class GrandParentGiftingSolutionAggressive

    Inherits LAProducts.Product



#Region " Variables & Objects "

#End Region

#Region " Public Function(s)/ Sub(s) "
    ''' <summary>
    ''' Reads the modal amount into dSNPPremDouble and sets the two multipliers with the same
    ''' exact-text mapping as ValidatePremium, so both leave the same pair for a given mode; modes
    ''' outside the listed names fall to factor 2 and multiplier 12.
    ''' </summary>
    Private Sub PremiumSTCalc()
        Dim dblBasicPrem, dblST, dblEduCess, dblPrem, dblTotalST As Double
        dblBasicPrem = 0
        dblTotalST = 0
        dblST = 0.03
        dblEduCess = 1.03
        iTerm = Convert.ToInt32(txtModalPremium.Text)
        If txtModalPremium.Text.Length > 0 Then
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

    ''' <summary>
    ''' Lets onlynumber decide from the key's character code whether the keystroke is swallowed; a
    ''' True result sets Handled and the character never reaches the box.
    ''' </summary>
    Private Sub txtNumeric_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim keyascii As Integer = Asc(e.KeyChar)
        e.Handled = onlynumber(keyascii)
    End Sub

    Private Sub txtNumeric_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

        If Object.Equals(sender.Text, String.Empty) Then
            sender.Text = 0
        End If

    End Sub

    Public Overrides Sub PopulateTerm()
    End Sub

    ''' <summary>
    ''' Runs only after LoadComplete, so loading does not rebuild the list. Ages 0–2 get a 10 year
    ''' term only, 3–39 get 5 or 10 with 5 preselected, and 40–54 get 5 only. Any other age leaves
    ''' the list as it was.
    ''' </summary>
    Public Overrides Sub AgeorPCDChange()
        If LoadComplete Then

            If Age >= 0 And Age <= 2 Then
                cmbPolicyTerm.Items.Clear()
                cmbPolicyTerm.Items.AddRange(New Object() {"10"})
                cmbPolicyTerm.SelectedIndex = 0

            ElseIf Age >= 3 And Age <= 39 Then
                cmbPolicyTerm.Items.Clear()
                cmbPolicyTerm.Items.AddRange(New Object() {"5", "10"})
                cmbPolicyTerm.SelectedIndex = 0


            ElseIf Age >= 40 And Age <= 54 Then
                cmbPolicyTerm.Items.Clear()
                cmbPolicyTerm.Items.AddRange(New Object() {"5"})
                cmbPolicyTerm.SelectedIndex = 0
            End If

        End If
    End Sub

    ''' <summary>
    ''' Matches by substring on upper-cased text. HALF is tested before YEARLY because "HALF-YEARLY"
    ''' also contains "YEARLY" and would otherwise map to multiplier 1. Monthly-ECS contains
    ''' "MONTHLY" and gets factor 4 here, but ValidatePremium then reapplies its exact-name mapping,
    ''' which gives it factor 2.
    ''' </summary>
    Private Sub cmbPaymentMode_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbPaymentMode.SelectedIndexChanged

        If cmbPaymentMode.Text.ToUpper.Contains("HALF") Then
            iPremMultiplyFactor = 1
            intAPMultiplier = 2
        Else
            If cmbPaymentMode.Text.ToUpper.Contains("YEARLY") Then
                iPremMultiplyFactor = 1
                intAPMultiplier = 1
            Else
                If cmbPaymentMode.Text.ToUpper.Contains("MONTHLY") Then
                    iPremMultiplyFactor = 4
                    intAPMultiplier = 12

                Else
                    iPremMultiplyFactor = 2
                    intAPMultiplier = 12
                End If
            End If
        End If


        ValidatePremium()

        ValidatePremium()

    End Sub


    ''' <summary>
    ''' UpdatePayMode on the owning form is called only when blnShowDeleteButton is False.
    ''' </summary>
    Private Sub cmbPaymentMode_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbPaymentMode.Validated

        If Not blnShowDeleteButton Then
            objFrmProduct.UpdatePayMode()
        End If
    End Sub

    ''' <summary>
    ''' Returns False and pushes a corrected value back into the modal box when the amount is below
    ''' the minimum or not a multiple of 1000. Along the way it refreshes the annual premium, both
    ''' multipliers and the ECS city controls.
    ''' </summary>
    Private Function ValidatePremium() As Boolean
        Dim iValue As Short = 0
        Dim splitPrem As Double = 0
        Dim subAP As Double = 0
        Dim totalPrem As Double = 0
        ValidatePremium = True

        If txtModalPremium.Text = "" Then
            txtModalPremium.Text = 0
        End If

        ' Uses intAPMultiplier as it stands on entry, set by the last mode handler or call; the
        ' mode mapping just below refreshes it afterwards. Example: 45000 with multiplier 12 shows
        ' 540000.
        txtAnnualPremium.Text = Convert.ToDouble(txtModalPremium.Text) * intAPMultiplier

        subAP = Convert.ToDouble(txtAnnualPremium.Text)
        totalPrem = Convert.ToDouble(txtModalPremium.Text)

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

        ' The ECS city picker appears only for Monthly-ECS, and index 0 is selected if nothing is
        ' chosen. ValidateInputData relies on this visibility to decide whether a city is
        ' required.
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

        ' The minimum is checked only when loadCounter is above zero. The floor is the larger of
        ' 42000 and intMinAP spread over the installments, rounded. For example, if intMinAP is
        ' 600000 on a monthly mode, 600000 / 12 = 50000 replaces 42000. The box is reset to that
        ' floor and the function exits before the multiple-of-1000 step.
        If loadCounter > 0 Then
            If totalPrem < Math.Round(Math.Max(42000, intMinAP / (intAPMultiplier))) Then
                ValidatePremium = False
                MessageBox.Show("Modal Investment Amount should not be less than Rs." & Math.Round(Math.Max(42000, intMinAP / (intAPMultiplier))), StrProductName)
                txtModalPremium.Text = Math.Round(Math.Max(42000, intMinAP / (intAPMultiplier)))
                txtModalPremium.Focus()
                Exit Function
            End If
        End If

        ' IEEERemainder rounds the quotient to the nearest integer, so the remainder can be
        ' negative. 42300 gives 42.3 → 42 and a remainder of 300, while 42700 gives 42.7 → 43 and
        ' a remainder of −300.
        Dim drem As Double = System.Math.IEEERemainder(Double.Parse(txtModalPremium.Text), 1000)

        ' A positive remainder moves up to the next multiple: 42300 + (1000 − 300) = 43000.
        If drem > 0 Then
            MessageBox.Show("Modal Investment Amount should be in multiples of 1000", StrProductName)
            txtModalPremium.Text = CDbl(txtModalPremium.Text) + (1000 - drem)
            txtModalPremium.Focus()
            ValidatePremium = False
        ElseIf Not drem = 0 Then
            MessageBox.Show("Modal Investment Amount should be in multiples of 1000", StrProductName)
            txtModalPremium.Text = CDbl(txtModalPremium.Text) - (Double.Parse(txtModalPremium.Text) Mod 1000)
            txtModalPremium.Focus()
            ValidatePremium = False
        Else
        End If

        Return ValidatePremium

    End Function

    ''' <summary>
    ''' Fills row 0 of "Application" and "applicant", so both rows must already exist. Flags are
    ''' stored as the strings "true" or "false". A proof counts as provided unless its text is
    ''' exactly "Not Submitted".
    ''' </summary>
    Public Overrides Sub WriteApplicantData(ByRef dt As System.Data.DataSet)

        dt.Tables("Application").Rows(0).Item("applicationFormNumber") = AppNo
        dt.Tables("applicant").Rows(0).Item("ageProofDescription") = AgeProof
        dt.Tables("applicant").Rows(0).Item("ageAtEntry") = Age
        dt.Tables("applicant").Rows(0).Item("incomeProofDescription") = IncomeProof
        dt.Tables("applicant").Rows(0).Item("incomeProofCode") = FindProofCode(IncomeProof).ToString
        dt.Tables("applicant").Rows(0).Item("addressAndPhotoProvided") = IIf(AddressPhotoProof = "Not Submitted", "false", "true")
        dt.Tables("applicant").Rows(0).Item("addressProofDescription") = AddressPhotoProof
        dt.Tables("applicant").Rows(0).Item("addressProofCode") = FindProofCode(AddressPhotoProof).ToString
        dt.Tables("applicant").Rows(0).Item("identityProofProvided") = IIf(IdentityProof = "Not Submitted", "false", "true")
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
        dt.Tables("applicant").Rows(0).Item("Staff") = Staff.ToString.ToLower
        dt.Tables("applicant").Rows(0).Item("MaritalStatus") = MaritalStatus
        ' A True result from AgeProofType is written as "Non Standard".
        dt.Tables("applicant").Rows(0).Item("ageProofType") = IIf(AgeProofType(AgeProof), "Non Standard", "Standard")

        ' PAN wins over FORM60/61, which wins over LIEU_PAN. If none of the three flags is set,
        ' the column keeps its previous value.
        If IsPan = True Then
            dt.Tables("applicant").Rows(0).Item("additionalDocumentRequired") = "PAN"
        ElseIf IsForm60 = True Then
            dt.Tables("applicant").Rows(0).Item("additionalDocumentRequired") = "FORM60/61"
        ElseIf IsPanDeclarationNRI = True Then
            dt.Tables("applicant").Rows(0).Item("additionalDocumentRequired") = "LIEU_PAN"
        End If
        ' Commits the applicant edits so the rows read as unchanged. The Application row's table
        ' is not committed here.
        dt.Tables("applicant").AcceptChanges()
    End Sub

    ''' <summary>
    ''' CalculateComboPremium and generateInput run first because every dblProduct1/dblProduct2 and
    ''' tax field read below is used only after them. ProductID 0 fills row 0 and any other value
    ''' fills row 1, so the "products" table needs two rows before the second call.
    ''' </summary>
    Public Overrides Sub WriteProductData(ByRef dt As System.Data.DataSet, ByVal ProductID As Integer, Optional ByVal ComboSeqNo As Integer = 1)
        CalculateComboPremium()
        generateInput()

        If ProductID = 0 Then
            Dim rowProduct As DataRow
            rowProduct = dt.Tables("products").NewRow
            dt.Tables("products").Rows(0).Item("productCode") = strProductCode
            dt.Tables("products").Rows(0).Item("productName") = StrProductName
            dt.Tables("products").Rows(0).Item("productSubName") = strProduct1Code
            dt.Tables("products").Rows(0).Item("basePlanSumAssured") = dblProduct1SumAssured
            dt.Tables("products").Rows(0).Item("basePremium") = dblProduct1Premium
            ' Row 0 carries the combined total of both parts, while row 1 carries only the second
            ' part's total.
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
            ' The maturity age is entry age plus the selected term, for example 10 + 10 = 20.
            ' Integer.Parse throws if no term is selected.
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
    ''' Returns False at the first failed check, after showing a message. When LoadComplete is False
    ''' nothing is checked and the unassigned function result, False, is returned.
    ''' </summary>
    Public Overrides Function ValidateInputData() As Boolean
        Dim blnInvalid As Boolean
        If LoadComplete Then
            ' A True result from the owning form's basic check is treated as a failure here.
            If objFrmProduct.ValidateBasicInput Then
                Return False
            End If
            If Age < iMinAge Then
                MessageBox.Show("Minimum Age is " & iMinAge, StrProductName, MessageBoxButtons.OK)
                Return (False)
            ElseIf Age > iMaxAge Then
                MessageBox.Show("Maximum Age is " & iMaxAge, StrProductName, MessageBoxButtons.OK)
                Return (False)
            End If

            If Me.cmbPaymentMode.SelectedIndex = -1 Then
                MessageBox.Show("Please select Mode of Payment", StrProductName, MessageBoxButtons.OK)
                cmbPaymentMode.Focus()
                ValidateInputData = False
                Exit Function
            End If


            ' The city is required only while the picker is visible, which depends on the last
            ' ValidatePremium run. An empty value and the "Select" placeholder both fail.
            If (cmbPODECSCity.Text = "" Or cmbPODECSCity.Text = "Select") And cmbPODECSCity.Visible = True Then
                MessageBox.Show("Please Select the ECS City", StrProductName)
                cmbPODECSCity.Focus()
                ValidateInputData = False
                Exit Function
            End If

            ' Runs after the mode check, so the multipliers it refreshes match a selected mode. A
            ' correction it makes counts as a failure for this pass.
            If ValidatePremium() = False Then

                Return (False)
            End If
            ' Fund allocation passes 20 text boxes to ValidateNewFunds16, and its False result
            ' becomes the invalid flag. ATP/ATS only needs the three combos to be non-empty. With
            ' neither option checked, the input passes.
            If RdbFundAllc.Checked = True Then
                blnInvalid = Not (ValidateNewFunds16(txtFRDRICH, txtFRDGrowth, txtFRDMultiplier, txtFRDBalance, txtFRDProtecter, txtFRDPreserver, txtFRDFlexiBal, txtFRDRGFFund5, txtFRDRGFFund10, txtFRDMaxV, StrProductName, 1, txtFRDBalance2, txtFRDFlexiBal2, txtFRDGrowth2, txtFRDMultiplier2, txtFRDPreserver2, txtFRDProtecter2, txtFRDRICH2, txtFRDMaxV2))
                If blnInvalid = True Then
                    ValidateInputData = False
                    Exit Function
                Else
                    Return (True)
                End If
            ElseIf RdbATPATS.Checked = True Then
                blnInvalid = ((CmbAtpFund.Text = "") Or (CmbTransferMonth.Text = "") Or (cmbFunds.Text = ""))
                If blnInvalid = True Then
                    MessageBox.Show("Please Enter ATP/ATS Fund Value", StrProductName, MessageBoxButtons.OK)
                    Return (False)
                Else
                    Return (True)
                End If
            Else
                Return (True)
            End If
        End If
    End Function

#End Region

End Class
