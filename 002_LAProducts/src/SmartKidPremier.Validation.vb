' Validation for a single- or joint-life child plan form, part of a Product subclass.
' ValidateInputData is the entry point: it checks ages, terms, payment mode and premium one after
' another, stops at the first failure, and calls ValidateBaseSA, ValidateAllRidersData (which
' calls ValidateRiders), ValidateModalPremium and CheckSustainability along the way. Those helpers
' store their computed limits in class fields such as intMinSA, intMaxSA, intMinAP and intMaxAP,
' and write corrected values back into the text boxes. The KeyPress and TextChanged handlers keep
' the numeric boxes non-empty, so the many Double.Parse calls get text to parse. The Validated
' handlers rerun rider and premium checks as the user leaves a field.
Imports VB = Microsoft.VisualBasic
Partial Public Class SmartKidPremier
    Inherits Product
#Region "Validations"
    ''' <summary>
    ''' Returns False after showing a message when the base sum assured breaks the minimum,
    ''' thousand-multiple, sustainability maximum, premium or five-times-premium rule. On success it
    ''' enables the rider check boxes.
    ''' </summary>
    Private Function ValidateBaseSA(ByVal PaymentType As String, ByVal IsSingle As Boolean) As Boolean
        Dim intTermIndex As Integer
        Dim objParameteToRead1 As EBIParameters
        Dim TotalPremium As Double
        Dim TotalEntryAge As Integer

        Dim blnAllOk As Boolean = True

        'Rule: if Annual Premium X 10 > 0.5 X Term X Annual Premium
        '       MinSumAssured = Annual Premium * 10
        'Else
        '       MinSumAssured = 0.5 * Term * Annual Premium
        If (Convert.ToString((Double.Parse(txtPODAnnualPremium.Text))) * 10 > (0.5 * Integer.Parse(cmbPODTermOfIllustration.Text) * Integer.Parse(txtPODAnnualPremium.Text))) Then
            ' This branch is taken when the term is below 20, because 10 × premium > 0.5 × term ×
            ' premium reduces to term < 20. With premium 20000 and term 15 the minimum is 200000
            ' (against 150000). At term 25 the else branch gives 250000.
            intMinSA = (Convert.ToString((Double.Parse(txtPODAnnualPremium.Text))) * 10)
        Else
            intMinSA = (0.5 * Integer.Parse(cmbPODTermOfIllustration.Text) * Integer.Parse(txtPODAnnualPremium.Text))
        End If

        objParameteToRead1 = New EBIParameters
        TotalPremium = 0.0
        'Code to Fetch the Premium Rules. Rates are obtained by the following grid keys
        If PaymentType.ToUpper = "LIMITED PAY 5" Then
            ' PaymentType is the CmbPPo text passed in by ValidateInputData, so only "LIMITED PAY
            ' 5" selects grid column 1.
            intTermIndex = 1
        Else
            intTermIndex = 2
        End If

        ' The IsSingle argument is overwritten here from the joint-life check box, so the value
        ' the caller passes has no effect.
        If ChkJointLife.Checked = True Then
            IsSingle = False
        Else
            IsSingle = True
        End If

        If IsSingle = True Then
            TotalPremium = objParameteToRead1.getValueLookUp("SKP_Sustainability_SINGLE", intTermIndex, Age)
        Else
            ' For joint life, gender index 0 makes the lookup use the spouse's age. Otherwise the
            ' policyholder's Age is used.
            If cmbPDGender.SelectedIndex = 0 Then
                TotalEntryAge = Integer.Parse(txtSpousAge.Text)
            Else
                TotalEntryAge = Age
            End If
            TotalPremium = objParameteToRead1.getValueLookUp("SKP_Sustainability_JOINT", intTermIndex, TotalEntryAge)
        End If

        ' Above age 50 a fixed multiplier of 10 replaces whatever the lookup returned.
        If Age > 50 Then
            TotalPremium = 10
        End If


        ' The maximum is annual premium × multiplier. For example 20000 × 10 gives 200000.
        intMaxSA = (txtPODAnnualPremium.Text * TotalPremium)
        ' Only the first failing rule reports. A value below the minimum, or not a multiple of
        ' 1000, is reset to intMinSA. A value above the maximum is reset to intMaxSA.
        If Double.Parse(txtPODSumAssured.Text) < intMinSA Then
            MessageBox.Show("Your Sum Assured cannot be less than Rs." & intMinSA, StrProductName)
            txtPODSumAssured.Focus()
            txtPODSumAssured.Text = intMinSA
            blnAllOk = False
        ElseIf Double.Parse(txtPODSumAssured.Text) Mod 1000 <> 0 Then
            MessageBox.Show("Sum Assured should be in multiple of Thousand", StrProductName)
            txtPODSumAssured.Focus()
            txtPODSumAssured.Text = intMinSA
            blnAllOk = False
        ElseIf Double.Parse(txtPODSumAssured.Text) > intMaxSA Then
            MessageBox.Show("The maximum Sum Assured allowed is Rs." & intMaxSA, StrProductName)
            txtPODSumAssured.Focus()
            txtPODSumAssured.Text = intMaxSA
            blnAllOk = False
        ElseIf Double.Parse(txtPODAnnualPremium.Text) > Double.Parse(txtPODSumAssured.Text) Then
            MessageBox.Show("Annual Premium cannot be greater than Sum Assured", StrProductName, MessageBoxButtons.OK)
            blnAllOk = False
        Else
            ' The five-times-premium floor applies only when a term is chosen. Failing it jumps
            ' past the rider enabling below.
            If cmbPODTermOfIllustration.Text <> "" And cmbPODTermOfIllustration.Text <> "Select" Then
                If Double.Parse(txtPODSumAssured.Text) < ((Double.Parse(txtPODAnnualPremium.Text)) * 5) Then
                    MessageBox.Show("Minimum Sum Assured has to be " & ((Double.Parse(txtPODAnnualPremium.Text)) * 5).ToString & " subject to Rs. 1 Lac. Max Assured to be as per Sustainability Matrix.", StrProductName)
                    blnAllOk = False
                    GoTo ExitFunction
                End If
            End If
            ' These lines only ever enable the riders. A box enabled after an earlier valid sum
            ' assured stays enabled even if a later value is out of range.
            If Double.Parse(txtPODSumAssured.Text) >= 50000 And Double.Parse(txtPODSumAssured.Text) <= 1000000 Then
                chkFRDRider1.Enabled = True
            End If
            If Double.Parse(txtPODSumAssured.Text) >= 50000 And Double.Parse(txtPODSumAssured.Text) <= 2500000 Then
                chkFRDRider2.Enabled = True
            End If
        End If

ExitFunction:

        Return blnAllOk
    End Function
    ''' <summary>
    ''' Rider 1's amount is rechecked when focus leaves its box, but only while the rider is ticked.
    ''' </summary>
    Private Sub txtFRDRiderSA1_Validated(ByVal sender As Object, ByVal e As EventArgs) Handles txtFRDRiderSA1.Validated
        If chkFRDRider1.Checked = True Then
            ValidateRiders(txtFRDRiderSA1, chkFRDRider1.Text)
        End If
    End Sub
    Private Sub txtFRDRiderSA2_Validated(ByVal sender As Object, ByVal e As EventArgs) Handles txtFRDRiderSA2.Validated
        If chkFRDRider2.Checked = True Then
            ValidateRiders(txtFRDRiderSA2, chkFRDRider2.Text)
        End If
    End Sub
    ''' <summary>
    ''' Both ticked riders are validated even after the first fails, so the user sees a message for
    ''' each bad rider.
    ''' </summary>
    Private Function ValidateAllRidersData() As Boolean
        Dim blnAllRiderOk As Boolean
        blnAllRiderOk = True
        If chkFRDRider1.Checked = True Then
            If Not ValidateRiders(txtFRDRiderSA1, chkFRDRider1.Text) Then
                blnAllRiderOk = False
            End If
        End If
        If chkFRDRider2.Checked = True Then
            If Not ValidateRiders(txtFRDRiderSA2, chkFRDRider2.Text) Then
                blnAllRiderOk = False
            End If
        End If


        Return blnAllRiderOk

    End Function
    ''' <summary>
    ''' Applies the rider rules in order: the minimum, rounding to the nearest thousand with
    ''' confirmation, no more than the base sum assured, the per-rider cap, then the exit age. It
    ''' writes the rounded amount back only when every rule passes.
    ''' </summary>
    Private Function ValidateRiders(ByRef txtRider As TextBox, ByVal strRiderName As String) As Boolean
        Dim ActTotalSum As Double
        Dim RiderTerm, ExtraSum As Integer
        ActTotalSum = Double.Parse(txtRider.Text)
        If ActTotalSum < intMinRiderSA Then
            MessageBox.Show(strRiderName & " Cannot be less than " & intMinRiderSA, StrProductName)
            bValidRiders = False
            Return False
        Else
            ' Remainder drives the rounding. 12400 gives 400 and rounds down to 12000. 12600 gives
            ' 600 and rounds up to 13000.
            ExtraSum = Double.Parse(txtRider.Text) Mod 1000
            If ExtraSum > 0 And ExtraSum < 500 Then
                If MessageBox.Show("Sum Assured has been rounded off to Rs. " & (Double.Parse(txtRider.Text) - ExtraSum) & " Click OK to accept or Cancel to modify.", StrProductName, MessageBoxButtons.OKCancel) = Windows.Forms.DialogResult.OK Then
                    ' If the user cancels, the unrounded amount carries on to the later checks and
                    ' is written back on success.
                    ActTotalSum = ActTotalSum - ExtraSum
                End If
            ElseIf ExtraSum >= 500 Then
                If MessageBox.Show("Sum Assured has been rounded off to Rs. " & ((Double.Parse(txtRider.Text) - ExtraSum) + 1000) & " Click OK to accept or Cancel to modify.", StrProductName, MessageBoxButtons.OKCancel) = Windows.Forms.DialogResult.OK Then
                    ActTotalSum = ActTotalSum - ExtraSum + 1000
                End If
            End If
            ' The base sum assured is read from its text box here, not from intMinSA or intMaxSA.
            If ActTotalSum > Double.Parse(txtPODSumAssured.Text) Then
                MessageBox.Show(strRiderName & " Cannot Exceed Base Sum Assured", StrProductName, MessageBoxButtons.OK)
                Return False
            Else
                Dim Rider2Max As Double
                ' The rider is identified by its text box name. Rider 2 is capped at 1000000, and
                ' rider 1 at intMaxRiderSA.
                If txtRider.Name = "txtFRDRiderSA2" Then
                    Rider2Max = 1000000
                Else
                    Rider2Max = intMaxRiderSA
                End If
                If ActTotalSum > Rider2Max Then
                    MessageBox.Show(strRiderName & " Cannot exceed " & Rider2Max, StrProductName, MessageBoxButtons.OK)
                    ActTotalSum = Rider2Max
                    Return False
                End If
                ' The rider term comes from the term box that matches the rider. With Age 45 and
                ' term 20, 65 is compared against intRiderExitAge.
                If txtRider.Name = "txtFRDRiderSA2" Then
                    RiderTerm = Convert.ToInt32(txtFRDRiderTerm2.Text)
                Else
                    RiderTerm = Convert.ToInt32(txtFRDRiderTerm1.Text)
                End If
                If (Age + RiderTerm) > intRiderExitAge Then
                    MessageBox.Show(strRiderName & " exit age is " & intRiderExitAge, StrProductName, MessageBoxButtons.OK)
                    Return False
                End If
                ' bValidRiders is set True only here. The failures after the minimum check return
                ' False without changing it.
                txtRider.Text = ActTotalSum.ToString
                bValidRiders = True
                Return True

            End If


        End If

    End Function
    ''' <summary>
    ''' One handler serves the sum assured, modal premium, fund and rider boxes. When
    ''' Common.onlynumber returns True, the keystroke is discarded.
    ''' </summary>
    Private Sub txtFRDFund_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtPODSumAssured.KeyPress, txtPODModalPremium.KeyPress, _
        txtFRDProtecter.KeyPress, txtFRDPreserver.KeyPress, txtFRDMultiplier.KeyPress, txtFRDGrowth.KeyPress, _
        txtFRDFlexiBal.KeyPress, txtFRDBalance.KeyPress, txtFRDRiderSA2.KeyPress, txtFRDRiderSA1.KeyPress, txtFRDRICH.KeyPress
        Dim KeyAscii As Integer = Asc(e.KeyChar)
        e.Handled = Common.onlynumber(KeyAscii)
    End Sub
    Private Sub txtFRDFund_TextChanged(ByVal sender As Object, ByVal e As EventArgs) Handles txtFRDRiderSA2.TextChanged, txtFRDRiderSA1.TextChanged, _
        txtFRDGrowth.TextChanged, txtFRDBalance.TextChanged, txtFRDProtecter.TextChanged, _
        txtFRDPreserver.TextChanged, txtFRDFlexiBal.TextChanged, txtFRDRICH.TextChanged, txtFRDMultiplier.TextChanged
        ' An emptied box is set to 0 so later Double.Parse calls on it have a number to read.
        ' Setting Text raises TextChanged again, but the box is no longer empty, so it does not
        ' loop.
        If Equals(sender.Text, String.Empty) Then
            sender.Text = 0
        End If
    End Sub
    ''' <summary>
    ''' Runs checks in a fixed order and returns False at the first failure. Most failures show a
    ''' message, and some move focus to the offending control.
    ''' </summary>
    Public Overrides Function ValidateInputData() As Boolean
        Dim intMaxSpouseEntryAge As Integer
        Dim intMinSpouseEntryAge As Integer
        Dim isNonElite As Boolean
        Dim vPolicyTerm As String = CmbPPo.Text

        ' isNonElite is True for single life and is passed as ValidateBaseSA's IsSingle, which
        ' recomputes it from the same check box.
        If ChkJointLife.Checked = True Then
            isNonElite = False
        Else
            isNonElite = True
        End If
        ' Joint life uses a maturity limit of 65 and spouse entry ages 20 to 55. Single life uses
        ' 70 and leaves the spouse bounds at zero, but the spouse checks only run for joint life.
        If ChkJointLife.Checked = True Then
            intMaxAge = intJointMaxAge
            intMaxMaturityAge = 65
            intMaxSpouseEntryAge = 55
            intMinSpouseEntryAge = 20
        Else
            intMaxAge = intSingleMaxAge
            intMaxMaturityAge = 70
        End If

        ' A True result from ValidateBasicInput is treated as failure here.
        If objFrmProduct.ValidateBasicInput Then Return False

        If Age < intMinAge Then
            MessageBox.Show("Invalid Age, valid range " & intMinAge & "-" & intMaxAge, StrProductName, MessageBoxButtons.OK)
            Return False
        ElseIf Age > intMaxAge Then
            MessageBox.Show("Invalid Age, valid range " & intMinAge & "-" & intMaxAge, StrProductName, MessageBoxButtons.OK)
            Return False
        ElseIf (Integer.Parse(txtSpousAge.Text) + Integer.Parse(cmbTerm.SelectedItem)) > intMaxMaturityAge And ChkJointLife.Checked = True Then
            MessageBox.Show("Invalid Spouse Age, Maturity age above " & intMaxMaturityAge, StrProductName, MessageBoxButtons.OK)
            Return False
        ElseIf (Age + (Integer.Parse(cmbTerm.SelectedItem))) > intMaxMaturityAge Then
            MessageBox.Show("Invalid Age, Maturity age above " & intMaxMaturityAge, StrProductName, MessageBoxButtons.OK)
            Return False
        ElseIf (Age + (Integer.Parse(cmbTerm.SelectedItem))) < intMinMaturityAge Then
            MessageBox.Show("Invalid Age, Maturity age less than " & intMinMaturityAge, StrProductName, MessageBoxButtons.OK)
            Return False
        ElseIf Integer.Parse(txtSpousAge.Text) < intMinAge And ChkJointLife.Checked = True And cmbPDGender.SelectedIndex = 0 Then
            MessageBox.Show("Invalid Spouse Age, valid range " & intMinAge & "-" & intMaxAge, StrProductName, MessageBoxButtons.OK)
            Return False
        ElseIf Integer.Parse(txtSpousAge.Text) > intMaxAge And ChkJointLife.Checked = True And cmbPDGender.SelectedIndex = 0 Then
            MessageBox.Show("Invalid Spouse Age, valid range " & intMinAge & "-" & intMaxAge, StrProductName, MessageBoxButtons.OK)
            Return False
        ElseIf (Integer.Parse(txtSpousAge.Text) + (Integer.Parse(cmbTerm.SelectedItem))) > intMaxMaturityAge And ChkJointLife.Checked = True And cmbPDGender.SelectedIndex = 0 Then
            MessageBox.Show("Invalid Spouse Age, Maturity age above " & intMaxMaturityAge, StrProductName, MessageBoxButtons.OK)
            Return False
        ElseIf (Integer.Parse(txtSpousAge.Text) + (Integer.Parse(cmbTerm.SelectedItem))) < intMinMaturityAge And ChkJointLife.Checked = True And cmbPDGender.SelectedIndex = 0 Then
            MessageBox.Show("Invalid Spouse Age, Maturity age less than " & intMinMaturityAge, StrProductName, MessageBoxButtons.OK)
            Return False
        ElseIf cmbPODPaymentMode.SelectedIndex = -1 Then
            MessageBox.Show("Please select Mode of Payment", StrProductName, MessageBoxButtons.OK)
            cmbPODPaymentMode.Focus()
            Return False
        ElseIf Integer.Parse(cmbPODTermOfIllustration.Text) < intMinTerm Then
            MessageBox.Show("Your Term should be at least " & intMinTerm, StrProductName, MessageBoxButtons.OK)
            cmbPODTermOfIllustration.Focus()
            Return False
        ElseIf Integer.Parse(cmbPODTermOfIllustration.Text) > intMaxTerm Then
            MessageBox.Show("Your Term should be at most " & intMaxTerm, StrProductName, MessageBoxButtons.OK)
            cmbPODTermOfIllustration.Focus()
            Return False
        ElseIf (cmbPODECSCity.Text = "" Or cmbPODECSCity.Text = "Select") And cmbPODECSCity.Visible = True Then
            MessageBox.Show("Please Select the ECS City", StrProductName, MessageBoxButtons.OK)
            cmbPODECSCity.Focus()
            Return False
        ElseIf Double.Parse(txtPODModalPremium.Text) = 0 Then
            MessageBox.Show("Please Enter Modal Premium", StrProductName, MessageBoxButtons.OK)
            txtPODModalPremium.Focus()
            Return False
        ElseIf Not ValidateBaseSA(vPolicyTerm, isNonElite) Then
            Return False
        ElseIf Not ValidateAllRidersData() Then
            Return False
        ElseIf cmbPortfolio.SelectedItem = "Fixed" Then
            If Not ValidateFunds7(txtFRDGrowth, txtFRDBalance, txtFRDProtecter, txtFRDPreserver, txtFRDMultiplier, txtFRDRICH, txtFRDFlexiBal, StrProductName) Then
                Return False
            Else
                Return True
            End If
        ElseIf Not ValidateModalPremium() Then
            Return False
        ElseIf Not CheckSustainability() Then
            Return False
        ElseIf CDbl(txtPODAgeofChildEntry.Text) < intMinChildAge Then
            MessageBox.Show("Invalid Child Age, valid range " & intMinChildAge & "-" & intMaxChildAge, StrProductName, MessageBoxButtons.OK)
            Return False
        ElseIf CDbl(txtPODAgeofChildEntry.Text) > intMaxChildAge Then
            MessageBox.Show("Invalid Child Age, valid range " & intMinChildAge & "-" & intMaxChildAge, StrProductName, MessageBoxButtons.OK)
            Return False
        ElseIf ((Convert.ToInt32(txtPODAgeofChildEntry.Text) + Integer.Parse(cmbTerm.Text)) < 18) Then
            MessageBox.Show("Child Maturity Age should be 18 or more ", StrProductName, MessageBoxButtons.OK)
            Return False
        ElseIf Not Validate_ChildMaturity_AGE() Then
            Return False
        ElseIf Convert.ToInt32(txtSpousAge.Text) < intMinSpouseEntryAge And ChkJointLife.Checked = True Then
            MessageBox.Show("Invalid Age of spouse, min spouse age " & intMinSpouseEntryAge, StrProductName, MessageBoxButtons.OK)
            Return False
        ElseIf Convert.ToInt32(txtSpousAge.Text) > intMaxSpouseEntryAge And ChkJointLife.Checked = True Then
            MessageBox.Show("Invalid Age of spouse, max entry age of spouse " & intMaxSpouseEntryAge, StrProductName, MessageBoxButtons.OK)
            Return False
        Else
            Return True
        End If
    End Function
    Private Function CheckSustainability() As Boolean
        Dim blnSustainauble As Boolean
        Dim CIType As Integer

        ' CIType encodes the ticked riders: 1 for none, 3 for rider 2 only and 2 for rider 1 only.
        ' The check below overrides to 4 when both are ticked.
        CIType = 1
        If chkFRDRider2.Checked = True Then
            CIType = 3
        End If

        If chkFRDRider1.Checked = True Then
            CIType = 2
        End If

        If chkFRDRider1.Checked = True And chkFRDRider2.Checked = True Then
            CIType = 4
        End If

        objParameterToRead = New EBIParameters

        ' The result is True on every path through this function.
        blnSustainauble = True

        CheckSustainability = blnSustainauble
        objParameterToRead = Nothing
    End Function
    Private Function ValidateModalPremium() As Boolean
        Dim intMinModPrem, intMaxModPrem As Double
        Dim strPayMode As String
        Dim MinAnnualPremium As Double
        ' The function result defaults to True and is set False only by a failing branch.
        ValidateModalPremium = True
        MinAnnualPremium = 100000

        ' The minimum annual premium depends on the CmbPPo position: 18000 for index 0 or 3, 48000
        ' for index 1, and 36000 otherwise.
        If CmbPPo.SelectedIndex = 0 Or CmbPPo.SelectedIndex = 3 Then
            intMinAP = 18000.0#
        ElseIf CmbPPo.SelectedIndex = 1 Then
            intMinAP = 48000.0#
        Else
            intMinAP = 36000.0#
        End If

        strPayMode = UCase(cmbPODPaymentMode.Text)
        ' Any mode other than yearly or half-yearly falls to the twelve-instalment branch.
        Select Case strPayMode
            Case "YEARLY"
                intMaxAP = 100000.0#
                intMinModPrem = intMinAP
                intMaxModPrem = intMaxAP
            Case "HALF-YEARLY"
                intMaxAP = 50000.0#
                intMinModPrem = (intMinAP / 2.0#)
                intMaxModPrem = (intMaxAP * 2.0#)
            Case Else
                ' 50000 / 6 is about 8333.33, and × 12 gives 100000. So the modal ceiling is
                ' 100000 in all three branches. The monthly minimum for index 1 is 48000 / 12 =
                ' 4000.
                intMaxAP = 50000.0# / 6.0#
                intMinModPrem = (intMinAP / 12.0#)
                intMaxModPrem = (intMaxAP * 12.0#)
        End Select

        ' An annual premium above 100000 is checked first. It resets the modal premium box to the
        ' rounded minimum.
        If Double.Parse(txtPODAnnualPremium.Text) > MinAnnualPremium Then
            MessageBox.Show("Your Annual Premium cannot be greater than Rs. " & MinAnnualPremium, StrProductName)
            txtPODModalPremium.Text = Math.Round(intMinModPrem).ToString
            ValidateModalPremium = False
        ElseIf Double.Parse(txtPODModalPremium.Text) < intMinModPrem Then
            MessageBox.Show("Your Modal Premium cannot be less than Rs. " & intMinModPrem, StrProductName)
            txtPODModalPremium.Text = Math.Round(intMinModPrem).ToString
            ValidateModalPremium = False
        ElseIf Double.Parse(txtPODModalPremium.Text) > intMaxModPrem Then
            MessageBox.Show("Your Modal Premium cannot be greater than Rs. " & intMaxModPrem, StrProductName)
            txtPODModalPremium.Text = Math.Round(intMaxModPrem).ToString
            ValidateModalPremium = False
        Else
        End If
    End Function
    ''' <summary>
    ''' Copies the chosen term into the illustration term and refreshes the term box of each ticked
    ''' rider. Rider 3 uses the WOP variant.
    ''' </summary>
    Private Sub ValidateChildAge()
        cmbPODTermOfIllustration.Text = (cmbTerm.SelectedItem.ToString)

        If chkFRDRider1.Checked = True Then
            txtFRDRiderTerm1.Text = PopulateRiderTerm()
        End If
        If chkFRDRider2.Checked = True Then
            txtFRDRiderTerm2.Text = PopulateRiderTerm()
        End If
        If chkFRDRider3.Checked = True Then
            txtFRDRiderTerm3.Text = PopulateRiderTermWOP()
        End If
    End Sub
    Private Sub txtPODModalPremium_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtPODModalPremium.Validated
        ValidateModalPremium()
    End Sub
    Private Sub cmbPODPaymentMode_Validated(ByVal sender As Object, ByVal e As EventArgs) Handles cmbPODECSCity.Validated, cmbPODPaymentMode.Validated
        ' The form's pay mode is updated only while blnShowDeleteButton is False. This applies to
        ' both the payment mode and the ECS city combos.
        If blnShowDeleteButton = False Then
            objFrmProduct.UpdatePayMode()
        End If
    End Sub
    Public Sub UpdateMode()
        Dim intTemp As Short
        ' The index is saved first because repopulating the list replaces its items.
        ' SetPayModeIndex then maps the saved index into the new list.
        intTemp = CShort(cmbPODPaymentMode.SelectedIndex)
        PopulatePayModeRP(cmbPODPaymentMode, DropDownName.PayModeRP, blnShowDeleteButton)
        cmbPODPaymentMode.SelectedIndex = SetPayModeIndex(intTemp)
        cmbPODECSCity.Enabled = True 'Set this cmb as enabled if it is disabled

        ' When the base product pays by Monthly-ECS, the ECS city is forced to the base product's
        ' city and locked.
        If BaseProdPaymentMode = "Monthly-ECS" Then
            cmbPODECSCity.SelectedIndex = BaseProdECSCityIndex
            cmbPODECSCity.Enabled = False
        End If
    End Sub
#End Region
End Class
