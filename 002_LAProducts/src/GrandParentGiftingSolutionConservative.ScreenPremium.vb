' Sets up and checks an entry screen for one product. On load it fills the drop-downs, fixes the
' age and premium limits and builds the date pickers. Afterwards it keeps the payment-term list
' and the premium boxes in step as age and payment mode change. The payment-mode handlers set two
' shared multipliers, iPremMultiplyFactor and intAPMultiplier, which ValidatePremium uses to
' derive the annual premium and the minimum modal amount. Validate_LA checks the applicant fields
' and stops at the first failure, and WriteApplicantData copies the entries into row 0 of two
' tables in a DataSet the caller supplies.
Partial Public Class GrandParentGiftingSolutionConservative
    Inherits Product


    ''' <summary>
    ''' Checks run as one ElseIf chain, so only the first failing field is reported and the user
    ''' fixes one problem per attempt.
    ''' </summary>
    Public Overrides Function Validate_LA() As Boolean
        Dim valid As Boolean = True
        If AppNo = "" Then
            MessageBox.Show("Please Enter the Application Number", StrProductName)
            valid = False

        ElseIf AppNo.Length < 6 Or AppNo.Length > 15 Then
            MessageBox.Show("Application Form Number Should Not Be Less than 6 Digits or Greater than 15 Digits", StrProductName)
            valid = False

        ElseIf (MicrCode.Trim <> "" And (MicrCode.StartsWith("0") Or MicrCode.Length <> 9)) Then
            MessageBox.Show("MICR code should be of 9 characters and should not start with 0", StrProductName)
            valid = False
        ElseIf PinCode = "" Then
            MessageBox.Show("Please Enter the PinCode", StrProductName)
            valid = False
        ElseIf (PinCode.StartsWith("0") Or PinCode.Length <> 6) Then
            MessageBox.Show("Pincode should be of 6 characters and should not start with 0", StrProductName)
            valid = False
        ElseIf TotalFPD = "" Then
            MessageBox.Show("Please Enter the Collected First Premium Deposit", StrProductName)
            valid = False

        ElseIf cmbLAAddressProof.SelectedIndex = -1 Then
            MessageBox.Show("Please Select Address/Photo Proof ", StrProductName)
            valid = False
        ElseIf cmbLAIdentityProof.SelectedIndex = -1 Then
            MessageBox.Show("Please Select Identity Proof ", StrProductName)
            valid = False
        ElseIf cmbLAIncomeProof.SelectedIndex = -1 Then
            MessageBox.Show("Please Select Income Proof ", strProductName)
            valid = False
        ElseIf cmbLAPayModeFPD.SelectedIndex = -1 Then
            MessageBox.Show("Please Select Mode of Payment FPD", strProductName)
            valid = False
        Else
            ' Rounding is checked only after every field passes. For example, 42050 gives
            ' remainder 50, so the offer is (42050 - 50) + 100 = 42100, the next hundred up.
            If Double.Parse(txtModalPremium.Text) Mod 100 > 0 Then
                ' CInt rounds the fractional remainder, so a value like 42000.3 gives remainder 0
                ' and passes without the prompt.
                Dim remainder As Integer = CInt(Double.Parse(txtModalPremium.Text) Mod 100)

                If remainder > 0 Then

                    If MessageBox.Show("Your Modal Premium has been rounded off to Rs. " & CStr((Double.Parse(txtModalPremium.Text) - remainder) + 100) & " Click OK to accept or Cancel to modify.", StrProductName, MessageBoxButtons.OKCancel) = Windows.Forms.DialogResult.OK Then
                        txtModalPremium.Text = (Double.Parse(txtModalPremium.Text) - remainder) + 100
                    Else
                        txtModalPremium.Focus()
                    End If

                    ' Validation fails whether the user accepts or cancels, so the caller must
                    ' validate again to proceed with the rounded figure.
                    valid = False
                End If
            End If
        End If

        Return valid
    End Function

    ''' <summary>
    ''' onlynumber receives the character code, and its result becomes Handled; True stops the key
    ''' from reaching the box.
    ''' </summary>
    Private Sub txtLA_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtLACollectedFirstPremium.KeyPress, txtLAPinCode.KeyPress, txtLAApplicationNo.KeyPress, txtLAMICRCode.KeyPress
        Dim iAsciiValue As Integer
        iAsciiValue = Asc(e.KeyChar)
        e.Handled = onlynumber(iAsciiValue)
    End Sub

    Private Sub btnDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDelete.Click
        ' Passes this control's Name so the parent form can reset its controls for this product.
        objFrmProduct.SetControlsAfterDeleteButton(Me.Name)
    End Sub

    Private Sub txtLAApplicationNo_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtLAApplicationNo.TextChanged
        ' Keeps the report copy of the application number current on every keystroke before the
        ' section is flagged as changed.
        strApplicationNumber_ForPQSReport = CStr(AppNo)
        ChangeInLASection()
    End Sub

    Private Sub txtLAApplicationNo_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtLACollectedFirstPremium.KeyPress, txtLAPinCode.KeyPress, txtLAApplicationNo.KeyPress, txtLAMICRCode.KeyPress
        Dim iAsciiValue As Integer
        iAsciiValue = Asc(e.KeyChar)
        e.Handled = onlynumber(iAsciiValue)
    End Sub

    Private Sub Control_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim counter As Integer
        ' While LoadComplete is False, AgeorPCDChange does nothing, so selections made during
        ' setup do not rebuild the PPT list.
        LoadComplete = False
        btnDelete.Visible = blnShowDeleteButton
        objParameterToRead = New LAProducts.EBIParameters()

        If blnSetData = True Then
            UpdateLASection()
        End If

        ' iMaxAge of 54 matches the highest age band in AgeorPCDChange.
        iMaxAge = 54
        iMinAge = 3
        ' intMinAP is the annual minimum behind the modal minimum in ValidatePremium, and it also
        ' seeds the modal premium box below.
        intMinAP = 500000
        '**************************
        'check for CC here only
        '**************************
        cmbSalesChannel.Items.Clear()
        If B_OBTERO_SaleChannel = False Then
            cmbSalesChannel.Items.AddRange(New Object() {"Proprietary", "Agency", "CA, Brokers & Others"})
        Else
            cmbSalesChannel.Items.AddRange(New Object() {"OBTERO Bank", "Bluechip", "OBTERO Securities", "Brokers", "Bajaj Capital"})
        End If

        cmbSalesChannel.SelectedIndex = 0

        cmbPolicyTerm.Enabled = False
        cmbPPT.Enabled = True
        txtAnnualPremium.Enabled = False


        PopulatePayModeRP(cmbPaymentMode, DropDownName.PayModeRP, blnShowDeleteButton)
        cmbPaymentMode.Enabled = True
        ' Selecting index 0 can raise SelectedIndexChanged, which sets the multipliers and runs
        ' ValidatePremium.
        cmbPaymentMode.SelectedIndex = 0

        PopulatePayModeRP(cmbLAPayModeFPD, DropDownName.PayModeFPD, True)
        PopulatePayModeRP(cmbPODECSCity, DropDownName.ECS, True)
        PopulatePayModeRP(cmbLAIncomeProof, DropDownName.IncomeProof, True)
        PopulatePayModeRP(cmbLAAddressProof, DropDownName.AddressProof, True)
        PopulatePayModeRP(cmbLAIdentityProof, DropDownName.IdentityProof, True)

        iMaxSpouseAge = 99
        iMinSpouseAge = 0

        cmbPODPCDay.SelectedIndex = 0
        cmbPODPCMonth.SelectedIndex = 0

        ' From April onward only the current year is offered; in January to March the previous
        ' year is offered as well.
        If DatePart("m", Now) >= 4 Then
            cmbPODPCYear.Items.Add(DatePart("yyyy", Now))
            cmbPODPCYear.SelectedIndex = 0
        Else
            cmbPODPCYear.Items.Add(DatePart("yyyy", Now))
            cmbPODPCYear.Items.Add(DatePart("yyyy", Now) - 1)
            cmbPODPCYear.SelectedIndex = 0
        End If

        cmbCashBenefitMode.SelectedIndex = 0
        cmbBackDation.SelectedIndex = 0

        cmbPODSPDay.SelectedIndex = DatePart("d", Now) - 1
        cmbPODSPMonth.SelectedIndex = DatePart("M", Format(Now, "dd/MMMM/yyyy")) - 1

        ' Years run from (current year - 99) to the current year, so index 0 is the oldest year.
        For counter = Integer.Parse(DatePart(DateInterval.Year, Now)) - iMaxSpouseAge To Integer.Parse(DatePart(DateInterval.Year, Now)) - iMinSpouseAge
            cmbPODSPYear.Items.Add(counter)
        Next counter

        cmbPODSPYear.SelectedIndex = 0
        ' Clamps the day to the chosen month's length, e.g. day 31 with a 30-day month becomes
        ' index 29, so that the New Date call below does not fail.
        cmbPODSPDay.SelectedIndex = Math.Min(cmbPODSPDay.SelectedIndex, DateTime.DaysInMonth(Integer.Parse(cmbPODSPYear.Text), cmbPODSPMonth.SelectedIndex + 1) - 1)

        txtPODSpouseAge.Text = Common.ageCalculation(New Date(Integer.Parse(cmbPODSPYear.Text), Integer.Parse(cmbPODSPMonth.Text), Integer.Parse(cmbPODSPDay.Text))).ToString

        ' The spouse date-of-birth and age controls are filled but kept hidden on this screen.
        lblPODSpouseDataofBirth.Visible = False
        cmbPODSPMonth.Visible = False
        cmbPODSPDay.Visible = False
        cmbPODSPYear.Visible = False
        txtPODSpouseAge.Visible = False
        lblSpouseAGe.Visible = False

        txtModalPremium.Text = intMinAP
        cmbCashBenefitMode.Enabled = True

        cmbPolicyTerm.Items.Clear()
        ' The policy term is fixed at 10, and the combo box is disabled above.
        cmbPolicyTerm.Items.Add(10)
        cmbPolicyTerm.SelectedIndex = 0

        LoadComplete = True
        ' Setting loadCounter above zero turns on the minimum-premium check in ValidatePremium.
        loadCounter = 1
        ' Runs once LoadComplete is True, so the PPT list is built for the current Age.
        AgeorPCDChange()
        cmbPPT.SelectedIndex = 0
        cmbPPT.Enabled = True
        objParameterToRead = Nothing
    End Sub

    ''' <summary>
    ''' Fills an empty premium box with 0, stores the premium in iTerm and dSNPPremDouble, then sets
    ''' the multipliers by exact payment-mode text.
    ''' </summary>
    Private Sub PremiumSTCalc()
        Dim dServiceTax As Double
        Dim dEduCess As Double
        Dim dHighEduCess As Double
        Dim i As Double

        dServiceTax = 0
        dEduCess = 0
        i = 0.03
        dHighEduCess = 1.03


        If txtModalPremium.Text = "" Then
            txtModalPremium.Text = 0
        End If

        iTerm = Convert.ToInt32(txtModalPremium.Text)

        If txtModalPremium.Text.Length > 0 Then

            dSNPPremDouble = Convert.ToDouble(Me.txtModalPremium.Text)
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

    Private Sub txtNumeric_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim iAsciiValue As Integer
        iAsciiValue = Asc(e.KeyChar)
        e.Handled = onlynumber(iAsciiValue)
    End Sub

    Private Sub txtNumeric_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        ' sender is typed as Object, so Text is resolved at run time, and an empty box is reset to
        ' 0.
        If Object.Equals(sender.Text, String.Empty) Then
            sender.Text = 0
        End If
    End Sub

    Public Overrides Sub PopulateTerm()

    End Sub

    ''' <summary>
    ''' Rebuilds the premium-payment-term choices by age band and always selects the shortest term;
    ''' an Age outside 3 to 54 leaves the list unchanged.
    ''' </summary>
    Public Overrides Sub AgeorPCDChange()

        If LoadComplete = True Then
            If Age >= 3 And Age <= 50 Then
                cmbPPT.Items.Clear()
                cmbPPT.Items.AddRange(New Object() {"5", "7", "10"})
                cmbPPT.SelectedIndex = 0
            ElseIf Age >= 51 And Age <= 53 Then
                cmbPPT.Items.Clear()
                cmbPPT.Items.AddRange(New Object() {"5", "7"})
                cmbPPT.SelectedIndex = 0
            ElseIf Age = 54 Then
                cmbPPT.Items.Clear()
                cmbPPT.Items.AddRange(New Object() {"5"})
                cmbPPT.SelectedIndex = 0
            End If
        End If

    End Sub
    Private Sub cmbPaymentMode_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbPaymentMode.SelectedIndexChanged
        ' HALF must be tested before YEARLY because "HALF-YEARLY" also contains "YEARLY"; a mode
        ' matching none of the words gets factors 2 and 12.
        If cmbPaymentMode.Text.ToUpper().Contains("HALF") Then
            iPremMultiplyFactor = 1
            intAPMultiplier = 2
        ElseIf cmbPaymentMode.Text.ToUpper().Contains("YEARLY") Then
            iPremMultiplyFactor = 1
            intAPMultiplier = 1
        ElseIf cmbPaymentMode.Text.ToUpper().Contains("MONTHLY") Then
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
        'this is not call for Mdrt and savings plus since
        'because button is invisible 
        'no need to update pay mode 
        If blnShowDeleteButton = False Then
            objFrmProduct.UpdatePayMode()
        End If
    End Sub

    ''' <summary>
    ''' Returns False and rewrites the box when the modal premium is below the minimum or not a
    ''' multiple of 1000; it also shows or hides the ECS city field.
    ''' </summary>
    Private Function ValidatePremium() As Boolean
        Dim dModalPremium As Double
        Dim iAddServiceTax As Short
        Dim dEduCess, dAnnualPremium As Double
        Dim intAdd As Double
        Dim validPremium As Boolean
        validPremium = True
        iAddServiceTax = 0
        dEduCess = 0
        dAnnualPremium = 0
        dModalPremium = 0

        If txtModalPremium.Text = "" Then
            txtModalPremium.Text = 0
        End If

        ' The annual premium uses the intAPMultiplier already held when this runs, which is set
        ' before the exact-text ladder below runs again.
        txtAnnualPremium.Text = Convert.ToDouble(txtModalPremium.Text) * intAPMultiplier

        dAnnualPremium = Convert.ToDouble(txtAnnualPremium.Text)
        dModalPremium = Convert.ToDouble(txtModalPremium.Text)

        ' Unlike the Contains tests in the SelectedIndexChanged handler, this ladder needs exact
        ' text, so "Monthly-ECS" falls to the final branch with factors 2 and 12.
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

        If cmbPaymentMode.Text = "Monthly-ECS" Then
            lblPODECSCity.Visible = True
            cmbPODECSCity.Visible = True
            ' An ECS city is picked by default so the visible field is never left empty.
            If cmbPODECSCity.SelectedIndex = -1 Then
                cmbPODECSCity.SelectedIndex = 0
            End If
        Else

            lblPODECSCity.Visible = False
            cmbPODECSCity.Visible = False

        End If

        If loadCounter > 0 Then
            ' The minimum is the larger of 42000 and the annual minimum over the multiplier. With
            ' intMinAP at 500000: yearly 500000, half-yearly 250000, monthly 41666.67 rounded to
            ' 42000.
            If dModalPremium < Math.Round(Math.Max(42000, intMinAP / intAPMultiplier)) Then
                validPremium = False
                MessageBox.Show("Modal Investment Amount should not be less than Rs." & Math.Round(Math.Max(42000, intMinAP / intAPMultiplier)), strProductName)
                txtModalPremium.Text = Math.Round(Math.Max(42000, intMinAP / intAPMultiplier))
                txtModalPremium.Focus()
                ' Returns at once, so the multiple-of-1000 check is skipped until the raised value
                ' is validated again.
                Return validPremium
            End If
        End If

        ' IEEERemainder rounds the quotient to the nearest whole number, so the result lies
        ' between -500 and 500 and either sign is treated as not a multiple.
        intAdd = Math.IEEERemainder(Double.Parse(txtModalPremium.Text), 1000)
        If intAdd > 0 Then
            MessageBox.Show("Modal Investment Amount should be in multiples of 1000", strProductName)
            txtModalPremium.Text = CDbl(txtModalPremium.Text) + (1000 - intAdd)
            txtModalPremium.Focus()
            validPremium = False
        ElseIf intAdd <> 0 Then
            MessageBox.Show("Modal Investment Amount should be in multiples of 1000", strProductName)
            txtModalPremium.Text = CDbl(txtModalPremium.Text) - Double.Parse(txtModalPremium.Text) Mod 1000
            txtModalPremium.Focus()
            validPremium = False
        End If
        Return validPremium
    End Function

    ''' <summary>
    ''' Both tables must already hold a row at index 0; the method only overwrites fields there.
    ''' </summary>
    Public Overrides Sub WriteApplicantData(ByRef dt As System.Data.DataSet)

        dt.Tables("Application").Rows(0)("applicationFormNumber") = AppNo
        dt.Tables("applicant").Rows(0)("ageProofDescription") = AgeProof
        dt.Tables("applicant").Rows(0)("ageAtEntry") = Age
        dt.Tables("applicant").Rows(0)("incomeProofDescription") = IncomeProof
        dt.Tables("applicant").Rows(0)("incomeProofCode") = FindProofCode(IncomeProof).ToString
        ' A proof counts as provided unless its text is exactly "Not Submitted"; flags are stored
        ' as the strings "true" or "false".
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

        ' Only one additional document is recorded, with PAN taking precedence over FORM60/61 and
        ' then LIEU_PAN; if none applies, the field keeps its prior value.
        If IsPan = True Then
            dt.Tables("applicant").Rows(0)("additionalDocumentRequired") = "PAN"
        ElseIf IsForm60 = True Then
            dt.Tables("applicant").Rows(0)("additionalDocumentRequired") = "FORM60/61"
        ElseIf IsPanDeclarationNRI = True Then
            dt.Tables("applicant").Rows(0)("additionalDocumentRequired") = "LIEU_PAN"
        End If
        ' AcceptChanges marks the applicant rows as unchanged, so these edits no longer show as
        ' pending modifications; the Application table is not touched.
        dt.Tables("applicant").AcceptChanges()

    End Sub

End Class
