' Keeps the life-assured (LA) section of the ShubhRetirementSP1 form in step with shared data, and
' handles a few premium, PAN and spouse-detail controls. Every LA proof, code and checkbox change
' goes through ChangeInLASection, which refreshes the LA details and then calls
' objFrmProduct.UpdateLADataINALLPRODUCT. UpdateLASection works the other way: it loads the values
' held in Common and locks those controls. The PAN, Form 60 and NRI flags exclude one another, and
' they are only offered for a qualifying first-premium payment. Most handlers check LoadComplete,
' so they do nothing while the form is still loading.
Imports System.Data.OleDb
Imports System.Data.SqlClient
Imports LAProducts.Common

Partial Public Class ShubhRetirementSP1
    Inherits Product

    ''' <summary>
    ''' All LA-section handlers share this routine. blnSetData is cleared and SetLADetails runs
    ''' before the form update, so objFrmProduct receives the LA values collected just now.
    ''' </summary>
    Private Sub ChangeInLASection()
        ' You will change value in any of the value proposal form
        blnSetData = False
        Call SetLADetails()
        objFrmProduct.UpdateLADataINALLPRODUCT()

    End Sub
    Private Sub cmbLAAddressProof_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbLAAddressProof.SelectedIndexChanged
        Call ChangeInLASection()

    End Sub

    Private Sub cmbLAIdentityProof_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbLAIdentityProof.SelectedIndexChanged
        Call ChangeInLASection()

    End Sub
    Private Sub cmbLAIncomeProof_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbLAIncomeProof.SelectedIndexChanged
        Call ChangeInLASection()

    End Sub

    Private Sub txtLAMICRCode_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtLAMICRCode.TextChanged
        Call ChangeInLASection()
    End Sub

    Private Sub txtLAPinCode_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtLAPinCode.TextChanged
        Call ChangeInLASection()
    End Sub

    Private Sub chkLAEBIProofProvided_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkLAEBIProofProvided.CheckedChanged
        Call ChangeInLASection()

    End Sub

    Private Sub chkLAHtWt_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkLAHtWt.CheckedChanged
        Call ChangeInLASection()

    End Sub

    Private Sub chkLANomProposerAppointee_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkLANomProposerAppointee.CheckedChanged
        Call ChangeInLASection()

    End Sub

    ''' <summary>
    ''' Copies the shared values from Common into this form and disables each control so it cannot
    ''' be edited here. Assigning SelectedIndex raises the SelectedIndexChanged handlers above
    ''' whenever the index actually changes, so these assignments can also route through
    ''' ChangeInLASection.
    ''' </summary>
    Public Sub UpdateLASection()
        AppNo = Common.strApplicationNumber
        txtLAApplicationNo.Enabled = False
        cmbLAAddressProof.SelectedIndex = Common.intAddressOrPhotoProof
        cmbLAAddressProof.Enabled = False

        cmbLAIdentityProof.SelectedIndex = Common.intIdentityProof
        cmbLAIdentityProof.Enabled = False

        cmbLAIncomeProof.SelectedIndex = Common.intIncomeProof
        cmbLAIncomeProof.Enabled = False
        IsSignedBI = Common.blnEBIProof
        chkLAEBIProofProvided.Enabled = False

        MicrCode = Common.strMICRCode
        txtLAMICRCode.Enabled = False

        PinCode = Common.strPINCode
        txtLAPinCode.Enabled = False

        IsHtWtSubmitted = Common.blnHTWT
        chkLAHtWt.Enabled = False
        IsNomPropAppointee = Common.blnNominee
        chkLANomProposerAppointee.Enabled = False
    End Sub
    ''' <summary>
    ''' Runs only when both LoadComplete and LoadEXE are true. Input is validated before upfront
    ''' values are allocated.
    ''' </summary>
    Public Overrides Sub PopulateUpfront()

        If LoadComplete And LoadEXE Then

            ValidateInputData()
            AllocateUpfrontValues()

        End If
    End Sub
    Private Function AllocateUpfrontValues()

    End Function


    Private Sub chkPODRider3_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' iAge is refreshed from Age before the upfront values are recomputed.
        iAge = Age
        PopulateUpfront()
    End Sub

    ''' <summary>
    ''' Annuity-certain factor (1 - (1+i)^-n) / i, where i is the reference rate plus a fixed 0.01,
    ''' rounded to 2 decimals. Example: rate 0.05 and term 10 give i = 0.06 and 1.06^-10 ≈ 0.5584,
    ''' so (1 - 0.5584) / 0.06 ≈ 7.36. A term of 0 returns 0.
    ''' </summary>
    Public Function GetNGSVAnnuityFactor(ByVal dblRefRate As Double, ByVal iTerm As Integer) As Double
        Dim dblDifferential As Double
        dblDifferential = 0.01 'As advised by Actuary
        Return Math.Round((1 - (1 + dblRefRate + dblDifferential) ^ -iTerm) / (dblRefRate + dblDifferential), 2)
    End Function


    Private Sub chkFRDRider3_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If Not LoadComplete Then
        End If
    End Sub

    ''' <summary>
    ''' Returns the WOP rider term, never above 30. If the form is not loaded, the function ends
    ''' without a Return and yields Integer's default of 0. An empty policy term also returns 0.
    ''' Non-numeric term text makes Integer.Parse throw.
    ''' </summary>
    Private Function PopulateRiderTermWOP() As Integer
        If LoadComplete = True Then
            If (cmbPolicyTerm.Text <> "") Then
                Dim iRiderTerm As Integer
                ' The policy ends by the rider exit age. The rider then follows the policy term,
                ' but only when Age is within the entry-age range; otherwise the term is 0.
                If ((Integer.Parse(cmbPolicyTerm.Text)) + Age <= intRiderExitAge) Then

                    If (Age >= intMinRiderEntryAge) And (Age <= intMaxRiderEntryAge) Then

                        If (Integer.Parse(cmbPolicyTerm.Text) >= 30) Then
                            iRiderTerm = 30
                        Else
                            iRiderTerm = Integer.Parse(cmbPolicyTerm.Text)
                        End If
                    Else
                        iRiderTerm = 0
                    End If
                Else
                    ' The policy would run past the exit age, so the rider covers only the years
                    ' left to that age. For example, with an exit age of 70 and Age 45, the rider
                    ' term is 25. Entry-age limits are not applied in this branch.
                    iRiderTerm = intRiderExitAge - Age
                    If iRiderTerm >= 30 Then
                        iRiderTerm = 30
                    End If

                End If

                Return iRiderTerm
            Else
                Return 0
            End If
        End If

    End Function

    Private Sub cmbSumAssuredMultiple_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

        If LoadComplete = True Then
        End If

    End Sub

    Private Sub CmbLife_Cover_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

        If LoadComplete = True Then
        End If

    End Sub


    Private Sub cmbPolicyTerm_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbPolicyTerm.SelectedIndexChanged

        ' A policy term change refreshes the sum assured multiples, but only after loading has
        ' finished.
        If LoadComplete = True Then
            Call Fill_SumAssuredMultiple()

        End If
    End Sub

    Public Sub Fill_SumAssuredMultiple()

    End Sub

    Private Sub lblPODPremiumPaymentOption_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblPODPremiumPaymentOption.Click

    End Sub

    Private Sub txtModalPremium_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtModalPremium.KeyPress
        ' The key's character code is checked by Common.onlynumber. A True result marks the key as
        ' handled, which suppresses it.
        Dim ch As Integer = Asc(e.KeyChar)
        e.Handled = Common.onlynumber(ch)
    End Sub

    Private Sub txtLACollectedFirstPremium_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtLACollectedFirstPremium.TextChanged
        Call Enable_PAn()
    End Sub

    Private Sub cmbLAPayModeFPD_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbLAPayModeFPD.SelectedIndexChanged
        Call Enable_PAn()
    End Sub

    ''' <summary>
    ''' A blank TotalFPD leaves every control and flag unchanged. The PAN, Form 60 and NRI options
    ''' are enabled only for pay-mode index 0 with a total of at least 45000. For example, 50000
    ''' enables them, while 44999 disables them and clears all three flags. Non-numeric TotalFPD
    ''' text makes Double.Parse throw.
    ''' </summary>
    Public Sub Enable_PAn()
        If TotalFPD <> "" Then
            If cmbLAPayModeFPD.SelectedIndex = 0 And (Double.Parse(TotalFPD) >= 45000) Then
                ChkPan.Enabled = True
                chkFrm60.Enabled = True
                ChkNRI.Enabled = True
            Else
                ChkPan.Enabled = False
                chkFrm60.Enabled = False
                IsPan = False
                IsForm60 = False
                IsPanDeclarationNRI = False
                ChkNRI.Enabled = False
            End If
        End If
    End Sub

    Private Sub ChkPan_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChkPan.CheckedChanged

        ' Setting one of the three declarations clears the other two. Clearing one changes
        ' nothing.
        If IsPan = True Then
            IsForm60 = False
            IsPanDeclarationNRI = False
        End If
    End Sub

    Private Sub chkFrm60_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkFrm60.CheckedChanged
        If IsForm60 = True Then
            IsPan = False
            IsPanDeclarationNRI = False
        End If
    End Sub

    Private Sub chkNRI_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChkNRI.CheckedChanged
        If IsPanDeclarationNRI = True Then
            IsPan = False
            IsForm60 = False
        End If
    End Sub

    Public Overrides Sub MaritalChange()
        ' UCase makes this check case-insensitive. The spouse date-of-birth and age controls are
        ' shown only for married status.
        If UCase(MaritalStatus) = "MARRIED" Then
            cmbPODSPMonth.Visible = True
            cmbPODSPDay.Visible = True
            cmbPODSPYear.Visible = True
            lblPODSpouseDataofBirth.Visible = True
            txtPODSpouseAge.Visible = True
            lblSpouseAGe.Visible = True

        Else
            lblPODSpouseDataofBirth.Visible = False
            cmbPODSPMonth.Visible = False
            cmbPODSPDay.Visible = False
            cmbPODSPYear.Visible = False
            txtPODSpouseAge.Visible = False
            lblSpouseAGe.Visible = False
        End If
    End Sub

    Private Sub cmbPODSPAge_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbPODSPYear.SelectedIndexChanged, cmbPODSPMonth.SelectedIndexChanged, cmbPODSPDay.SelectedIndexChanged
        ' This is skipped during loading. All three combos must hold numeric text, or
        ' Integer.Parse throws.
        If LoadComplete = False Then
            Exit Sub
        End If

        ' Rejects days the chosen month does not have. For example, February in a non-leap year
        ' has 28 days, so day 30 shows the message, puts focus back on the day combo and leaves
        ' the spouse age unchanged.
        If System.DateTime.DaysInMonth(Integer.Parse(cmbPODSPYear.Text), Integer.Parse(cmbPODSPMonth.Text)) < Integer.Parse(cmbPODSPDay.Text) Then
            MessageBox.Show("The Date is not present on this month Please Select Another", Me.StrProductName)
            cmbPODSPDay.Focus()
            Exit Sub
        End If

        txtPODSpouseAge.Text = ageCalculation_IA(New DateTime(Integer.Parse(cmbPODSPYear.Text), Integer.Parse(cmbPODSPMonth.Text), Integer.Parse(cmbPODSPDay.Text))).ToString
    End Sub

    Private Sub cmbAnnuityOption_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbAnnuityOption.SelectedIndexChanged
        ' The two joint-life options need the exact status "Married". This check is
        ' case-sensitive, unlike MaritalChange. Any other status resets the annuity option to
        ' index 0.
        If ((cmbAnnuityOption.Text = "Joint Life, Last Survivor without Return of Purchase Price") Or (cmbAnnuityOption.Text = "Joint Life, Last Survivor with Return of Purchase Price")) And MaritalStatus <> "Married" Then
            MessageBox.Show("Please Select Marital Status to Married", Me.StrProductName, MessageBoxButtons.OK)
            cmbAnnuityOption.SelectedIndex = 0
            Exit Sub
        End If

    End Sub
End Class
