' Handles premium entry, payment mode and policy term choices on a Windows Forms product screen,
' and writes the results into the applicant and products tables of a shared DataSet. The payment
' mode sets two shared multipliers, iPremMultiplyFactor and intAPMultiplier. ValidatePremium uses
' intAPMultiplier to turn the modal amount into the annual amount, then checks the minimum and the
' multiple-of-1000 rule. ValidateInputData runs the base form check, age limits, payment mode, ECS
' city, premium and fund allocation in that order, and stops at the first failure.
' WriteProductData runs CalculateComboPremium and generateInput first, then fills row 0 or row 1
' of the products table depending on ProductID.
Partial Public Class GrandParentGiftingSolutionModerate
    Inherits Product

    ''' <summary>
    ''' Sets the two mode multipliers from the exact payment mode text and keeps the modal amount as
    ''' a Double. Yearly gives 1 and 1, Half-Yearly gives 1 and 2, and the four listed monthly modes
    ''' give 4 and 12.
    ''' </summary>
    Private Sub PremiumSTCalc()
        Dim dblSTPrem As Double = 0
        Dim dblEduCess As Double = 0
        Dim ServiceTaxPercent As Double = 0.03
        Dim EduCessPercent As Double = 1.03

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
    ''' Passes the character code to Common.onlynumber and uses its result as Handled, so a True
    ''' result stops the keystroke from reaching the box.
    ''' </summary>
    Private Sub txtNumeric_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs)
        Dim KeyAscii As Integer = Asc(e.KeyChar)
        e.Handled = Common.onlynumber(KeyAscii)
    End Sub

    ''' <summary>
    ''' Late-bound, so sender must expose Text at run time. An emptied box is set back to 0, so
    ''' later conversions of its text get a number rather than an empty string.
    ''' </summary>
    Private Sub txtNumeric_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        If Object.Equals(sender.Text, String.Empty) Then
            sender.Text = 0
        End If
    End Sub

    ''' <summary>
    ''' Policy term choices for this product are filled in AgeorPCDChange instead.
    ''' </summary>
    Public Overrides Sub PopulateTerm()

    End Sub

    ''' <summary>
    ''' Runs only after loading completes and rebuilds the term list from Age, selecting the first
    ''' entry. Ages 0 to 2 get 10 only, 3 to 39 get 5 and 10, and 40 to 54 get 5 only. For example,
    ''' age 30 offers 5 and 10 with 5 selected. Any age outside 0 to 54 leaves the list unchanged.
    ''' </summary>
    Public Overrides Sub AgeorPCDChange()
        If Me.LoadComplete Then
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
    ''' Matches on the upper-cased text, and the HALF test must come first because "HALF-YEARLY"
    ''' also contains "YEARLY". Any mode containing MONTHLY, including Monthly-ECS, gets 4 and 12
    ''' here, but ValidatePremium later reassigns both values from the exact mode text.
    ''' </summary>
    Private Sub cmbPaymentMode_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbPaymentMode.SelectedIndexChanged

        If cmbPaymentMode.Text.ToUpper().Contains("HALF") Then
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

    ''' <summary>
    ''' Unless blnShowDeleteButton is set, tells the owning form about the new mode. The cast to
    ''' Object makes UpdatePayMode resolve at run time, so objFrmProduct's actual type must provide
    ''' that method.
    ''' </summary>
    Private Sub cmbPaymentMode_Validated(ByVal sender As Object, ByVal e As EventArgs) Handles cmbPaymentMode.Validated

        If Not blnShowDeleteButton Then
            Call CType(objFrmProduct, Object).UpdatePayMode()
        End If

    End Sub

    'Premium calculation and validation
    Private Function ValidatePremium() As Boolean
        Dim iCount As Short = 0
        Dim isloading As Double = 0
        Dim dblAnnualPremium As Double = 0
        Dim dblPremium As Double = 0
        Dim Remainder As Double

        Dim valid As Boolean = True
        ' An empty modal amount becomes 0 so the conversions below have a number to parse.
        If txtModalPremium.Text = "" Then
            txtModalPremium.Text = 0
        End If

        ' Uses intAPMultiplier as it stood before this call, because the multipliers are
        ' re-derived only further down. For example, 42000 with multiplier 2 gives an annual
        ' amount of 84000.
        txtAnnualPremium.Text = Convert.ToDouble(txtModalPremium.Text) * intAPMultiplier

        dblAnnualPremium = Convert.ToDouble(txtAnnualPremium.Text)
        dblPremium = Convert.ToDouble(txtModalPremium.Text)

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

        ' The ECS city controls are shown only for Monthly-ECS. If no city is chosen, the first
        ' entry is selected. ValidateInputData checks the city only while these controls are
        ' visible.
        If (cmbPaymentMode.Text = "Monthly-ECS") Then
            lblPODECSCity.Visible = True
            cmbPODECSCity.Visible = True
            If cmbPODECSCity.SelectedIndex = -1 Then
                cmbPODECSCity.SelectedIndex = 0
            End If
        Else
            lblPODECSCity.Visible = False
            cmbPODECSCity.Visible = False
        End If

        ' The minimum check runs only while loadCounter is above zero. The floor is the larger of
        ' 42000 and intMinAP divided by intAPMultiplier, rounded. For example, intMinAP 120000
        ' with multiplier 2 gives max(42000, 60000) = 60000. A lower amount is replaced by the
        ' floor, and the method returns False at once, skipping the multiple check.
        If loadCounter > 0 Then
            If dblPremium < (Math.Round(Math.Max(42000, intMinAP / intAPMultiplier))) Then
                valid = False
                MessageBox.Show("Modal Investment Amount should not be less than Rs." & (Math.Round(Math.Max(42000, intMinAP / intAPMultiplier))), StrProductName)
                txtModalPremium.Text = Math.Round(Math.Max(42000, intMinAP / intAPMultiplier))
                txtModalPremium.Focus()
                Return valid
            End If
        End If

        ' IEEERemainder subtracts 1000 times the nearest whole quotient, so the result falls
        ' between -500 and 500 and is 0 only for exact multiples.
        Remainder = System.Math.IEEERemainder(Double.Parse(txtModalPremium.Text), 1000.0)
        If Remainder > 0 Then
            MessageBox.Show("Modal Investment Amount should be in multiples of 1000", StrProductName)
            ' A positive remainder moves the amount up to the next thousand. For example, 42300
            ' gives a remainder of 300, and the text becomes 42300 + 700 = 43000. The + adds
            ' numerically here because the text is converted to a number.
            txtModalPremium.Text = (txtModalPremium.Text) + (1000 - Remainder)
            txtModalPremium.Focus()
            valid = False
        ElseIf Remainder <> 0 Then
            MessageBox.Show("Modal Investment Amount should be in multiples of 1000", StrProductName)
            ' A negative remainder moves the amount down. For example, 42700 gives a remainder of
            ' -300, its Mod 1000 is 700, and the text becomes 42000.
            txtModalPremium.Text = (txtModalPremium.Text) - Double.Parse(txtModalPremium.Text) Mod 1000
            txtModalPremium.Focus()
            valid = False
        Else
        End If
        Return valid
    End Function

    ''' <summary>
    ''' Copies the applicant's properties into row 0 of the Application and applicant tables, so
    ''' both tables must already hold a row. Proof flags are stored as the strings "true" or
    ''' "false", and a proof equal to "Not Submitted" gives "false".
    ''' </summary>
    Public Overrides Sub WriteApplicantData(ByRef dt As DataSet)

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
        ' Stores "Non Standard" when Common.AgeProofType returns True for the age proof, and
        ' "Standard" otherwise.
        dt.Tables("applicant").Rows(0).Item("ageProofType") = IIf(Common.AgeProofType(AgeProof), "Non Standard", "Standard")
        ' The first set flag wins, in the order PAN, Form 60/61, then NRI declaration. If none is
        ' set, the column keeps its earlier value.
        If IsPan = True Then
            dt.Tables("applicant").Rows(0).Item("additionalDocumentRequired") = "PAN"
        ElseIf IsForm60 = True Then
            dt.Tables("applicant").Rows(0).Item("additionalDocumentRequired") = "FORM60/61"
        ElseIf IsPanDeclarationNRI = True Then
            dt.Tables("applicant").Rows(0).Item("additionalDocumentRequired") = "LIEU_PAN"
        End If
        ' Commits the applicant table's edits, so its rows read as unchanged afterwards.
        dt.Tables("applicant").AcceptChanges()

    End Sub

    ''' <summary>
    ''' Recomputes the combo figures before reading them. ProductID 0 fills row 0 with product 1's
    ''' figures, and its total fields hold the sum of both products' totals. Any other ProductID
    ''' fills row 1 with product 2's figures alone, so the table must already hold two rows in that
    ''' case.
    ''' </summary>
    Public Overrides Sub WriteProductData(ByRef dt As DataSet, ByVal ProductID As Integer, Optional ByVal ComboSeqNo As Integer = 1)
        CalculateComboPremium()
        generateInput()
        If ProductID = 0 Then
            Dim productrow As DataRow = dt.Tables("products").NewRow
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
            ' Maturity age is the current age plus the selected term, for example 30 + 10 = 40.
            ' Integer.Parse throws if the term box does not hold an integer.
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
            ' The second product's totals are written without the first product's share, because
            ' row 0 already carries the combined amount.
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
    ''' Returns False whenever loading is not complete. Otherwise each check shows its own message
    ''' on failure and returns False, and the later checks are skipped.
    ''' </summary>
    Public Overrides Function ValidateInputData() As Boolean

        If Me.LoadComplete Then
            Dim blnChecked As Boolean

            ' A True result from the owning form's ValidateBasicInput counts as a failure here.
            If objFrmProduct.ValidateBasicInput() Then
                Return False
            End If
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

            ' Whether these controls are visible depends on the last ValidatePremium run, which
            ' happens before the one called below.
            If (cmbPODECSCity.Text = "" Or cmbPODECSCity.Text = "Select") And cmbPODECSCity.Visible = True Then
                MessageBox.Show("Please Select the ECS City", StrProductName)
                cmbPODECSCity.Focus()
                Return False
            End If

            ' May rewrite the modal amount to the minimum or to a multiple of 1000 before
            ' returning False.
            If ValidatePremium() = False Then
                Return False
            End If

            ' With fund allocation chosen, the result depends entirely on ValidateNewFunds16,
            ' which receives both sets of fund text boxes.
            If RdbFundAllc.Checked = True Then
                blnChecked = ValidateNewFunds16(txtFRDRICH, txtFRDGrowth, txtFRDMultiplier, txtFRDBalance, txtFRDProtecter, txtFRDPreserver, txtFRDFlexiBal, txtFRDRGFFund5, txtFRDRGFFund10, txtFRDMaxV, StrProductName, 1, _
                                           txtFRDBalance2, txtFRDFlexiBal2, txtFRDGrowth2, txtFRDMultiplier2, txtFRDPreserver2, txtFRDProtecter2, txtFRDRICH2, txtFRDMaxV2)
                If blnChecked = False Then
                    Return False
                End If
                Return True
            ElseIf RdbATPATS.Checked = True Then
                ' ATP/ATS needs all three of the ATP fund, transfer month and fund combo boxes to
                ' be non-empty.
                blnChecked = (CmbAtpFund.Text = "" Or CmbTransferMonth.Text = "" Or cmbFunds.Text = "")
                If blnChecked = True Then
                    MessageBox.Show("Please Enter ATP/ATS Fund Value", StrProductName, MessageBoxButtons.OK)
                    Return False
                End If
                Return True
            End If
            ' Reached when neither allocation option is checked, so the input passes.
            Return True
        End If
        Return False

    End Function

End Class
