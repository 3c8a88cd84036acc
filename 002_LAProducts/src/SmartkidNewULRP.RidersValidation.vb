' Handles rider and base-plan input on this product form. Checkbox and text handlers fill in
' default rider sums assured and terms, and Validated handlers round and range-check each entry as
' the user leaves the field. Edits cascade: changing the base sum assured or the modal premium
' re-runs the rider checkbox handlers, so rider defaults follow the base figures. The rider
' checkbox handlers and the term helpers do nothing until LoadComplete is set. ValidateInputData
' is the final gate, running its checks in a fixed order and stopping at the first failure.
Option Explicit On
Partial Public Class SmartkidNewULRP
    Inherits Product


    ''' <summary>
    ''' Resets the rider field to cleared and read-only on every change. When the box is checked and
    ''' Age is within the rider entry ages, the field becomes editable and defaults to the lesser of
    ''' the base sum assured and intMaxRiderSA. The term is filled whenever the box is checked, even
    ''' when Age is outside the entry range.
    ''' </summary>
    Private Sub chkFRDRider1_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles chkFRDRider1.CheckedChanged
        ' Skips events raised while the form is still loading.
        If Not LoadComplete Then Exit Sub
        txtFRDRiderSA1.ReadOnly = True
        txtFRDRiderSA1.TabStop = False
        txtFRDRiderSA1.Text = ""
        txtFRDRiderTerm1.Text = ""
        If chkFRDRider1.Checked = True Then
            If Age >= intMinRiderEntryAge And Age <= intMaxRiderEntryAge Then
                txtFRDRiderSA1.ReadOnly = False
                txtFRDRiderSA1.TabStop = True
                If Double.Parse(txtPODSumAssured.Text) <= intMaxRiderSA Then
                    txtFRDRiderSA1.Text = txtPODSumAssured.Text
                Else
                    txtFRDRiderSA1.Text = intMaxRiderSA
                End If

            End If
            txtFRDRiderTerm1.Text = PopulateRiderTerm()
        End If
    End Sub

    ''' <summary>
    ''' Same flow as rider 1, except the cap is the fixed 1000000 rather than intMaxRiderSA.
    ''' ValidateRiders applies the same 1000000 cap to this box.
    ''' </summary>
    Private Sub chkFRDRider2_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles chkFRDRider2.CheckedChanged
        If Not LoadComplete Then Exit Sub
        txtFRDRiderSA2.ReadOnly = True
        txtFRDRiderSA2.TabStop = False
        txtFRDRiderSA2.Text = ""
        txtFRDRiderTerm2.Text = ""
        If chkFRDRider2.Checked = True Then
            If Age >= intMinRiderEntryAge And Age <= intMaxRiderEntryAge Then
                txtFRDRiderSA2.ReadOnly = False
                txtFRDRiderSA2.TabStop = True
                If Double.Parse(txtPODSumAssured.Text) <= 1000000 Then
                    txtFRDRiderSA2.Text = txtPODSumAssured.Text
                Else
                    txtFRDRiderSA2.Text = 1000000
                End If
            End If
            txtFRDRiderTerm2.Text = PopulateRiderTerm()


        End If
    End Sub

    ''' <summary>
    ''' Unlike riders 1 and 2, the field is never made editable or read-only here. The term is set
    ''' only when Age is within the entry range, but the sum-assured default is written whenever the
    ''' box is checked.
    ''' </summary>
    Private Sub chkFRDRider3_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles chkFRDRider3.CheckedChanged
        If Not LoadComplete Then Exit Sub
        txtFRDRiderSA3.Text = ""
        txtFRDRiderTerm3.Text = ""
        If chkFRDRider3.Checked = True Then
            If Age >= intMinRiderEntryAge And Age <= intMaxRiderEntryAge Then
                txtFRDRiderTerm3.Text = PopulateRiderTermWOP()
            End If
            If Double.Parse(txtPODAnnualPremium.Text) <= intMaxRiderSA Then
                txtFRDRiderSA3.Text = txtPODModalPremium.Text
            Else
                txtFRDRiderSA3.Text = intMaxRiderSA
            End If
        End If
    End Sub

    ''' <summary>
    ''' Returns the illustration term when it fits under intRiderExitAge. Otherwise it returns the
    ''' years left to the exit age, and that branch does not check the entry ages. For example, with
    ''' Age 40, term 30 and an exit age of 60, 70 exceeds 60, so the result is 20. Returns 0 when
    ''' the term box is empty, when the form is not loaded, or when Age is outside the entry range.
    ''' </summary>
    Private Function PopulateRiderTerm() As Integer
        If Not LoadComplete Then Exit Function
        If cmbPODTermOfIllustration.Text <> "" Then
            Dim intRiderTerm As Integer
            If Int32.Parse(cmbPODTermOfIllustration.Text) + Age <= intRiderExitAge Then
                If Age >= intMinRiderEntryAge And Age <= intMaxRiderEntryAge Then
                    intRiderTerm = Int32.Parse(cmbPODTermOfIllustration.Text)
                Else
                    intRiderTerm = 0
                End If
            Else
                intRiderTerm = intRiderExitAge - Age
            End If
            Return intRiderTerm
        Else
            Return 0
        End If
    End Function

    ''' <summary>
    ''' Works like PopulateRiderTerm, but every non-zero result is capped at 30. For example, with
    ''' Age 20, term 35 and an exit age of 60, 55 is within the limit and Age is in range, so 35 is
    ''' capped to 30.
    ''' </summary>
    Private Function PopulateRiderTermWOP() As Integer
        If Not LoadComplete Then Exit Function
        If cmbPODTermOfIllustration.Text <> "" Then
            Dim intRiderTerm As Integer
            If Int32.Parse(cmbPODTermOfIllustration.Text) + Age <= intRiderExitAge Then
                If Age >= intMinRiderEntryAge And Age <= intMaxRiderEntryAge Then
                    If Int32.Parse(cmbPODTermOfIllustration.Text) >= 30 Then
                        intRiderTerm = 30
                    Else
                        intRiderTerm = Int32.Parse(cmbPODTermOfIllustration.Text)
                    End If
                Else
                    intRiderTerm = 0
                End If
            Else
                intRiderTerm = intRiderExitAge - Age
                If intRiderTerm >= 30 Then
                    intRiderTerm = 30
                End If
            End If
            Return intRiderTerm
        Else
            Return 0
        End If
    End Function

    Private Sub btnDelete_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnDelete.Click
        ' Delegates the delete to the owning product form, which is identified by this form's
        ' Name.
        objFrmProduct.SetControlsAfterDeleteButton(Me.Name)
    End Sub

    ''' <summary>
    ''' An empty box is replaced with "0", which raises this handler again before the outer call
    ''' continues. The premium is then recalculated, and rider 3 is refreshed because its default is
    ''' taken from the modal premium.
    ''' </summary>
    Private Sub txtPODModalPremium_TextChanged(ByVal sender As Object, ByVal e As EventArgs) Handles txtPODModalPremium.TextChanged
        If String.Equals(txtPODModalPremium.Text, String.Empty) Then txtPODModalPremium.Text = 0
        UpDatePremiumAmount()
        chkFRDRider3_CheckedChanged(sender, e)
    End Sub

    ''' <summary>
    ''' Emptying the box writes "0" and exits, but that assignment re-enters this handler with "0",
    ''' so the riders are still refreshed. Calling the checkbox handlers directly re-applies each
    ''' rider's default sum assured and term.
    ''' </summary>
    Private Sub txtPODSumAssured_TextChanged(ByVal sender As Object, ByVal e As EventArgs) Handles txtPODSumAssured.TextChanged

        If String.Equals(txtPODSumAssured.Text, String.Empty) Then
            txtPODSumAssured.Text = 0
            Exit Sub
        End If

        chkFRDRider1_CheckedChanged(sender, e)
        chkFRDRider2_CheckedChanged(sender, e)
        chkFRDRider3_CheckedChanged(sender, e)

    End Sub

    ''' <summary>
    ''' The result is discarded, but any rounding that ValidateBaseSA accepts is still written back
    ''' to the box.
    ''' </summary>
    Private Sub txtPODSumAssured_Validated(ByVal sender As Object, ByVal e As EventArgs) Handles txtPODSumAssured.Validated
        If Not ValidateBaseSA() Then Exit Sub
    End Sub

    ''' <summary>
    ''' The first failing check shows a message and returns False. The checks run in order: the
    ''' minimum sum assured, then premium not above sum assured, then at least 5 times the annual
    ''' premium once a term is chosen. The amount is then rounded to the nearest 1000. For example,
    ''' 123400 leaves a remainder of 400 and becomes 123000, and 123600 becomes 124000. Choosing
    ''' Cancel returns False and leaves the text unchanged.
    ''' </summary>
    Private Function ValidateBaseSA() As Boolean
        Dim intTemp As Integer
        ValidateBaseSA = True
        If Double.Parse(txtPODSumAssured.Text) < intMinSA Then
            MessageBox.Show("Your Sum Assured cannot be less than Rs." & intMinSA, StrProductName)
            ValidateBaseSA = False
            Exit Function
        ElseIf Double.Parse(txtPODAnnualPremium.Text) > Double.Parse(txtPODSumAssured.Text) Then
            MessageBox.Show("Annual Premium cannot be greater than Sum Assured", StrProductName, MessageBoxButtons.OK)
            ValidateBaseSA = False
            Exit Function
        ElseIf cmbPODTermOfIllustration.Text <> "" And cmbPODTermOfIllustration.Text <> "Select" Then
            If Double.Parse(txtPODSumAssured.Text) < Double.Parse(txtPODAnnualPremium.Text) * 5 Then
                MessageBox.Show("Minimum Sum Assured has to be " & (Double.Parse(txtPODAnnualPremium.Text) * 5).ToString & " subject to Rs. 1 Lac. Max Assured to be as per Sustainability Matrix.", StrProductName)
                ValidateBaseSA = False
                Exit Function
            End If
        End If
        intTemp = Double.Parse(txtPODSumAssured.Text) Mod 1000
        If intTemp > 0 And intTemp < 500 Then
            If MessageBox.Show("Your Sum Assured has been rounded off to Rs. " & Double.Parse(txtPODSumAssured.Text) - intTemp & " Click OK to accept or Cancel to modify.", StrProductName, MessageBoxButtons.OKCancel) = Windows.Forms.DialogResult.OK Then
                ' Rewriting the text raises txtPODSumAssured_TextChanged, which refreshes the
                ' rider defaults from the rounded amount.
                txtPODSumAssured.Text = (Double.Parse(txtPODSumAssured.Text) - intTemp).ToString
            Else
                ValidateBaseSA = False
            End If
        ElseIf intTemp >= 500 Then
            If MessageBox.Show("Your Sum Assured has been rounded off to Rs. " & Double.Parse(txtPODSumAssured.Text) - intTemp + 1000 & " Click OK to accept or Cancel to modify.", StrProductName, MessageBoxButtons.OKCancel) = Windows.Forms.DialogResult.OK Then
                txtPODSumAssured.Text = (Double.Parse(txtPODSumAssured.Text) - intTemp + 1000).ToString
            Else
                ValidateBaseSA = False
            End If
        End If
    End Function

    ''' <summary>
    ''' A rider is validated only while its box is checked, so an unchecked rider's leftover text is
    ''' ignored.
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
    ''' Both riders are always validated, even after the first one fails, so the user sees every
    ''' rider message in one pass.
    ''' </summary>
    Private Function ValidateAllRidersData() As Boolean
        ValidateAllRidersData = True
        If chkFRDRider1.Checked = True Then
            If ValidateRiders(txtFRDRiderSA1, chkFRDRider1.Text) = False Then ValidateAllRidersData = False
        End If
        If chkFRDRider2.Checked = True Then
            If ValidateRiders(txtFRDRiderSA2, chkFRDRider2.Text) = False Then ValidateAllRidersData = False
        End If
    End Function

    ''' <summary>
    ''' The minimum check returns early without touching the text. Otherwise dblTempSA is rounded to
    ''' the nearest 1000, but only when the user chooses OK. It is then checked against the base sum
    ''' assured and against the rider cap, and both messages can appear. The possibly rounded value
    ''' is written back even when a check fails.
    ''' </summary>
    Private Function ValidateRiders(ByRef txtRider As TextBox, ByVal strRiderName As String) As Boolean
        Dim dblTempSA, dblMaxSA As Double
        Dim intTemp As Integer
        dblTempSA = Double.Parse(txtRider.Text)
        If dblTempSA < intMinRiderSA Then
            MessageBox.Show(strRiderName & " Cannot be less than " & intMinRiderSA, StrProductName)
            Return False
        End If
        intTemp = Double.Parse(txtRider.Text) Mod 1000
        If intTemp > 0 And intTemp < 500 Then
            If MessageBox.Show("Sum Assured has been rounded off to Rs. " & Double.Parse(txtRider.Text) - intTemp & " Click OK to accept or Cancel to modify.", StrProductName, MessageBoxButtons.OKCancel) = Windows.Forms.DialogResult.OK Then
                dblTempSA = dblTempSA - intTemp
            End If
        ElseIf intTemp >= 500 Then
            If MessageBox.Show("Sum Assured has been rounded off to Rs. " & Double.Parse(txtRider.Text) - intTemp + 1000 & " Click OK to accept or Cancel to modify.", StrProductName, MessageBoxButtons.OKCancel) = Windows.Forms.DialogResult.OK Then
                dblTempSA = dblTempSA - intTemp + 1000
            End If
        End If
        If dblTempSA > Double.Parse(txtPODSumAssured.Text) Then
            MessageBox.Show(strRiderName & " Cannot Exceed Base Sum Assured", StrProductName, MessageBoxButtons.OK)
            ValidateRiders = False
        Else
            ValidateRiders = True
        End If
        ' The control name selects the cap, matching the fixed 1000000 default used in
        ' chkFRDRider2_CheckedChanged.
        If txtRider.Name = "txtFRDRiderSA2" Then
            dblMaxSA = 1000000
        Else
            dblMaxSA = intMaxRiderSA
        End If

        If dblTempSA > dblMaxSA Then
            MessageBox.Show(strRiderName & " Cannot exceed " & dblMaxSA, StrProductName, MessageBoxButtons.OK)
            ValidateRiders = False
        End If

        txtRider.Text = dblTempSA.ToString

    End Function

    ''' <summary>
    ''' Shared by the numeric boxes. Setting e.Handled to True suppresses the keystroke, so
    ''' Common.onlynumber decides which keys reach the box.
    ''' </summary>
    Private Sub txtFRDFund_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtFRDMultiplier.KeyPress, txtFRDRiderSA1.KeyPress, txtFRDRiderSA2.KeyPress, txtFRDPreserver.KeyPress, txtFRDProtecter.KeyPress, txtFRDGrowth.KeyPress, txtFRDBalance.KeyPress, txtFRDFlexiBal.KeyPress, txtFRDRICH.KeyPress, txtPODAgeofChildEntry.KeyPress, txtPODAgeofChildMaturity.KeyPress, txtPODSumAssured.KeyPress, txtPODModalPremium.KeyPress
        Dim intKeyAscii As Integer = Asc(e.KeyChar)
        e.Handled = Common.onlynumber(intKeyAscii)
    End Sub

    Private Sub txtFRDFund_TextChanged(ByVal sender As Object, ByVal e As EventArgs) Handles txtFRDMultiplier.TextChanged, txtFRDRiderSA1.TextChanged, txtFRDRiderSA2.TextChanged, txtFRDPreserver.TextChanged, txtFRDProtecter.TextChanged, txtFRDGrowth.TextChanged, txtFRDBalance.TextChanged, txtFRDFlexiBal.TextChanged, txtFRDRICH.TextChanged, txtPODAgeofChildEntry.TextChanged, txtPODAgeofChildMaturity.TextChanged
        ' Keeps these boxes from ever holding empty text, because later code parses them with
        ' Int32.Parse or Double.Parse. sender is used late-bound as a TextBox.
        If Equals(sender.Text, String.Empty) Then sender.Text = 0
    End Sub

    ''' <summary>
    ''' Every Exit Function leaves the default False as the result. The order matters:
    ''' ValidateBaseSA may round the sum assured before the rider checks compare against it, and
    ''' sustainability is checked last, on the final figures. True is returned only when every check
    ''' passes.
    ''' </summary>
    Public Overrides Function ValidateInputData() As Boolean

        ' Exits with False when objFrmProduct.ValidateBasicInput returns True.
        If objFrmProduct.ValidateBasicInput() = True Then Exit Function

        If Age < intMinAge Then
            MessageBox.Show("Invalid Age", StrProductName, MessageBoxButtons.OK)
            Exit Function
        ElseIf Age > intMaxAge Then
            MessageBox.Show("Invalid Age", StrProductName, MessageBoxButtons.OK)
            Exit Function
        ElseIf cmbPODPaymentMode.SelectedIndex = -1 Then
            MessageBox.Show("Please select Mode of Payment", StrProductName, MessageBoxButtons.OK)
            cmbPODPaymentMode.Focus()
            Exit Function
        ElseIf Int32.Parse(cmbPODTermOfIllustration.Text) < intMinTerm Then
            MessageBox.Show("Your Term should be at least " & intMinTerm, StrProductName, MessageBoxButtons.OK)
            cmbPODTermOfIllustration.Focus()
            Exit Function
        ElseIf Int32.Parse(cmbPODTermOfIllustration.Text) > intMaxTerm Then
            MessageBox.Show("Your Term should be at most " & intMaxTerm, StrProductName, MessageBoxButtons.OK)
            cmbPODTermOfIllustration.Focus()
            Exit Function
        ElseIf (cmbPODECSCity.Text = "" Or cmbPODECSCity.Text = "Select") And cmbPODECSCity.Visible = True Then
            MessageBox.Show("Please Select the ECS City", StrProductName, MessageBoxButtons.OK)
            cmbPODECSCity.Focus()
            Exit Function
        ElseIf Double.Parse(txtPODModalPremium.Text) = 0 Then
            MessageBox.Show("Please Enter Modal Premium", StrProductName, MessageBoxButtons.OK)
            txtPODModalPremium.Focus()
            Exit Function
        ElseIf ValidateBaseSA() = False Then
            Exit Function
        ElseIf ValidateAllRidersData() = False Then
            Exit Function
        ElseIf ValidateFunds7(txtFRDGrowth, txtFRDBalance, txtFRDProtecter, txtFRDPreserver, txtFRDMultiplier, txtFRDRICH, txtFRDFlexiBal, StrProductName) = False Then
            Exit Function
        ElseIf ValidateModalPremium() = False Then
            Exit Function
        ElseIf CheckSustainability() = False Then
            Exit Function

        Else
            Return True
        End If
    End Function

    ''' <summary>
    ''' Selects a matrix column from the rider boxes: 1 with no riders, 2 with rider 1 only, 3 with
    ''' rider 2 only, and 4 with both. The later assignments override the earlier ones, so rider 1
    ''' wins over rider 2, and the final check catches both. The sum assured must not exceed the
    ''' annual premium times the multiple looked up for that column and Age.
    ''' </summary>
    Private Function CheckSustainability() As Boolean
        Dim intProdIndex As Integer = 1

        If chkFRDRider2.Checked = True Then
            intProdIndex = 3
        End If
        If chkFRDRider1.Checked = True Then
            intProdIndex = 2
        End If
        If chkFRDRider1.Checked = True And chkFRDRider2.Checked = True Then
            intProdIndex = 4
        End If

        objParameterToRead = New EBIParameters
        If Double.Parse(txtPODSumAssured.Text) <= (Double.Parse(txtPODAnnualPremium.Text) * objParameterToRead.getValueLookUp("SKUL_SustainabilityMatrix", CShort(intProdIndex), Int32.Parse(Age))) Then
            CheckSustainability = True
        Else
            CheckSustainability = False
            MessageBox.Show("Sum Assured is not sustainable", StrProductName)
            Exit Function
        End If
        objParameterToRead = Nothing
    End Function

    ''' <summary>
    ''' Any payment mode other than Yearly or Half-Yearly uses one twelfth of intMinAP. For example,
    ''' a minimum of 12000 gives 6000 half-yearly and 1000 otherwise. On failure the box is reset to
    ''' the rounded minimum, which raises txtPODModalPremium_TextChanged and recalculates the
    ''' premium.
    ''' </summary>
    Private Function ValidateModalPremium() As Boolean
        ValidateModalPremium = True
        Dim MinModPrem As Double
        Select Case UCase(cmbPODPaymentMode.Text)
            Case "YEARLY"
                MinModPrem = intMinAP
            Case "HALF-YEARLY"
                MinModPrem = intMinAP / 2
            Case Else
                MinModPrem = intMinAP / 12
        End Select
        If Double.Parse(txtPODModalPremium.Text) < MinModPrem Then
            MessageBox.Show("Your Modal Premium cannot be less than Rs. " & MinModPrem, StrProductName)
            txtPODModalPremium.Text = (Math.Round(MinModPrem)).ToString
            ValidateModalPremium = False
        Else
            Exit Function
        End If
    End Function

    ''' <summary>
    ''' Only one error is reported per call: a bad entry age is reset to the minimum before the
    ''' maturity age is checked, and a bad maturity age is reset to the maximum. When both are
    ''' valid, the term is their difference, for example 18 minus 3 gives 15.
    ''' </summary>
    Private Sub ValidateChildAge()
        If Int32.Parse(txtPODAgeofChildEntry.Text) < intChildMinEntryAge Or Int32.Parse(txtPODAgeofChildEntry.Text) > intChildMaxEntryAge Then
            MessageBox.Show("Child's Age at Entry should be between " & intChildMinEntryAge & " & " & intChildMaxEntryAge, StrProductName)
            txtPODAgeofChildEntry.Text = intChildMinEntryAge
        ElseIf Int32.Parse(txtPODAgeofChildMaturity.Text) < intChildMinExitAge Or Int32.Parse(txtPODAgeofChildMaturity.Text) > intChildMaxExitAge Then
            MessageBox.Show("Child's Age at Maturity should be between " & intChildMinExitAge & " & " & intChildMaxExitAge, StrProductName)
            txtPODAgeofChildMaturity.Text = intChildMaxExitAge
        Else
            ' The term must be set before the rider terms are recomputed, because the populate
            ' helpers read it. The checkbox handlers are not re-run here, so the rider sums
            ' assured are left as they are.
            cmbPODTermOfIllustration.Text = (Int32.Parse(txtPODAgeofChildMaturity.Text) - Int32.Parse(txtPODAgeofChildEntry.Text)).ToString
            If chkFRDRider1.Checked = True Then
                txtFRDRiderTerm1.Text = PopulateRiderTerm()
            End If
            If chkFRDRider2.Checked = True Then
                txtFRDRiderTerm2.Text = PopulateRiderTerm()
            End If
            If chkFRDRider3.Checked = True Then
                txtFRDRiderTerm3.Text = PopulateRiderTermWOP()
            End If
        End If
    End Sub

    Private Sub txtPODAgeofChildEntry_Validated(ByVal sender As Object, ByVal e As EventArgs) Handles txtPODAgeofChildEntry.Validated
        ValidateChildAge()
    End Sub

    Private Sub txtPODAgeofChildMaturity_Validated(ByVal sender As Object, ByVal e As EventArgs) Handles txtPODAgeofChildMaturity.Validated
        ValidateChildAge()
    End Sub

    Private Sub txtPODModalPremium_Validated(ByVal sender As Object, ByVal e As EventArgs) Handles txtPODModalPremium.Validated
        ValidateModalPremium()
    End Sub

    Private Sub cmbPODPaymentMode_Validated(ByVal sender As Object, ByVal e As EventArgs) Handles cmbPODPaymentMode.Validated, cmbPODECSCity.Validated
        ' Also fires when the ECS city box loses focus. The owning form is updated only while the
        ' delete button is hidden.
        If blnShowDeleteButton = False Then objFrmProduct.UpdatePayMode()
    End Sub

    Public Sub UpdateMode()
        ' The index is saved before repopulating, because refilling the list loses the selection.
        ' SetPayModeIndex maps the saved index back onto the new list.
        Dim intPrevPayMode As Short = cmbPODPaymentMode.SelectedIndex()
        PopulatePayModeRP(cmbPODPaymentMode, DropDownName.PayModeRP, blnShowDeleteButton)
        cmbPODPaymentMode.SelectedIndex = SetPayModeIndex(intPrevPayMode)
        cmbPODECSCity.Enabled = True
        ' When the base product pays by Monthly-ECS, this form is locked to the base product's ECS
        ' city.
        If BaseProdPaymentMode = "Monthly-ECS" Then
            cmbPODECSCity.SelectedIndex = BaseProdECSCityIndex
            cmbPODECSCity.Enabled = False
        End If

    End Sub

End Class
