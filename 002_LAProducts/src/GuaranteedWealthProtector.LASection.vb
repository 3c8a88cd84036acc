' Handles the life-assured section and the premium and rider calculations for a form derived from
' Product. Edits to life-assured controls go through ChangeInLASection, which rebuilds the LA
' details and hands them to objFrmProduct. UpdateLASection works the other way: it copies shared
' fields into the controls and locks them. Changes to the premium-pay option, payment mode, policy
' term or multiple reset limits such as iMaxAge and iMinAnnualPremium, refill the sum-assured
' multiple list and call getSumAssured. CalculateRider3 prices a rider from a rate-table lookup,
' age loading, payment-mode factor and cesses, and clears it when a limit is breached.
Imports System.Data.OleDb
Imports System.Math
Partial Public Class GuaranteedWealthProtector
    Inherits Product

    ''' <summary>
    ''' Clears blnSetData before SetLADetails runs, so that call sees the flag reset. The details
    ''' must be built before UpdateLADataINALLPRODUCT is called, because that call spreads the LA
    ''' data to the other products.
    ''' </summary>
    Private Sub ChangeInLASection()
        blnSetData = False
        Call SetLADetails()
        objFrmProduct.UpdateLADataINALLPRODUCT()
    End Sub

    ''' <summary>
    ''' The LA proof combos, MICR and pin text boxes, and the LA checkboxes all route to
    ''' ChangeInLASection, so every edit in the section is pushed out again.
    ''' </summary>
    Private Sub cmbLAAddressProof_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs)
        ChangeInLASection()
    End Sub

    Private Sub cmbLAIdentityProof_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs)
        ChangeInLASection()
    End Sub

    Private Sub cmbLAIncomeProof_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs)
        ChangeInLASection()
    End Sub

    Private Sub txtLAMICRCode_TextChanged(ByVal sender As Object, ByVal e As EventArgs)
        ChangeInLASection()
    End Sub

    Private Sub txtLAPinCode_TextChanged(ByVal sender As Object, ByVal e As EventArgs)
        ChangeInLASection()
    End Sub

    Private Sub chkLAEBIProofProvided_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs)
        ChangeInLASection()
    End Sub

    Private Sub chkLAHtWt_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs)
        ChangeInLASection()
    End Sub

    Private Sub chkLANomProposerAppointee_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs)
        ChangeInLASection()
    End Sub

    ''' <summary>
    ''' Works in the opposite direction to ChangeInLASection. It loads the shared values into this
    ''' form through properties and controls, then disables each control so the section becomes
    ''' read-only.
    ''' </summary>
    Public Sub UpdateLASection()
        AppNo = strApplicationNumber
        txtLAApplicationNo.Enabled = False

        ' SelectedIndex must be -1 or a valid item index, otherwise the ComboBox throws
        ' ArgumentOutOfRangeException.
        cmbLAAddressProof.SelectedIndex = intAddressOrPhotoProof
        cmbLAAddressProof.Enabled = False

        cmbLAIdentityProof.SelectedIndex = intIdentityProof
        cmbLAIdentityProof.Enabled = False

        cmbLAIncomeProof.SelectedIndex = intIncomeProof
        cmbLAIncomeProof.Enabled = False

        IsSignedBI = blnEBIProof
        chkLAEBIProofProvided.Enabled = False

        MicrCode = strMICRCode
        txtLAMICRCode.Enabled = False

        PinCode = strPINCode
        txtLAPinCode.Enabled = False

        IsHtWtSubmitted = blnHTWT
        chkLAHtWt.Enabled = False

        IsNomPropAppointee = blnNominee
        chkLANomProposerAppointee.Enabled = False

    End Sub

#Region "Calculation Section"

    ''' <summary>
    ''' Runs only once both LoadComplete and LoadEXE are set. getSumAssured is called before
    ''' validation and again after AllocateUpfrontValues, so the final sum assured reflects any
    ''' values changed in between.
    ''' </summary>
    Public Overrides Sub PopulateUpfront()
        If (LoadComplete And LoadEXE) Then
            getSumAssured()
            ValidateInputData()
            AllocateUpfrontValues()
            getSumAssured()
        End If
    End Sub

    Private Function AllocateUpfrontValues()

    End Function

    ''' <summary>
    ''' Refreshes the field iAge from Age (CInt rounds) before the upfront values are recomputed.
    ''' </summary>
    Private Sub chkPODRider3_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs)
        iAge = CInt(Age)
        PopulateUpfront()
    End Sub
    ''' <summary>
    ''' Present-value annuity factor at the reference rate plus 1% over iTerm periods, rounded to 2
    ''' decimals. Example: rate 0.05 and term 10 give i = 0.06, 1.06^-10 ≈ 0.5584, and (1 - 0.5584)
    ''' / 0.06 ≈ 7.36. A rate of exactly -0.01 gives 0/0, which is NaN.
    ''' </summary>
    Public Function GetNGSVAnnuityFactor(ByVal dblRefRate As Double, ByVal iTerm As Integer) As Double
        Dim dblAdjust As Double = 0.01
        Return Math.Round((1 - ((1 + dblRefRate + dblAdjust) ^ -iTerm)) / (dblRefRate + dblAdjust), 2)
    End Function

    Private Sub cmbLifeCover_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs)
        getSumAssured()
    End Sub

    Private Sub txtRegularIncome_Validated(ByVal sender As Object, ByVal e As EventArgs)
        getSumAssured()
    End Sub
    ''' <summary>
    ''' Also handles the payment-mode change, so these limits are reapplied every time the mode
    ''' changes. The option text is compared in upper case. Any option other than five pay is
    ''' treated as single premium, with a maximum age of 60 and a maximum maturity age of 70. The
    ''' multiples are refilled before getSumAssured so that it reads the current multiple.
    ''' </summary>
    Private Sub txtSA_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtModalPremium.Validated, cmbPODPaymentMode.SelectedIndexChanged, txtModalPremium.TabIndexChanged
        If cmbPremPayOption.Text.ToUpper = "FIVE PAY" Then
            ' The integer 5 is converted to the text "5". That text change fires
            ' txtPPTerm_TextChanged, which sets ppt.
            txtPPTerm.Text = 5
            iMaxAge = 70
            iMaxMaturityAge = 80
            If cmbPODPaymentMode.Text.ToUpper = "YEARLY" Then
                iMinAnnualPremium = 48000
            Else
                iMinAnnualPremium = 48000
            End If
        Else
            txtPPTerm.Text = "Single Premium"
            iMaxAge = 60
            iMaxMaturityAge = 70
            iMinAnnualPremium = 48000
        End If
        Fill_SumAssuredMultiple()
        getSumAssured()
    End Sub

    ''' <summary>
    ''' Index 0 is the five-pay path: a 5-year paying term, with the payment mode shown. Every other
    ''' index is single premium with the mode hidden. Both paths fix the policy term at 10 and lock
    ''' it.
    ''' </summary>
    Private Sub cmbPremPayOption_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbPremPayOption.SelectedIndexChanged

        If cmbPremPayOption.SelectedIndex = 0 Then
            txtPPTerm.Text = 5
            cmbPolicyTerm.Items.Clear()
            cmbPolicyTerm.Items.Add(10)
            ' Setting SelectedIndex after Clear raises cmbPolicyTerm_SelectedIndexChanged. Once
            ' LoadComplete is set, that handler refills the multiples and recomputes the sum
            ' assured.
            cmbPolicyTerm.SelectedIndex = 0
            cmbPolicyTerm.Enabled = False
            lblPaymode.Visible = True
            cmbPODPaymentMode.Visible = True
            Fill_SumAssuredMultiple()

            lblInfo.Text = "OBTERO Talnerix Guaranteed Wealth Protector  (U98)"
            ' strProductCode changes with the option, so later code keyed on it sees the chosen
            ' pay variant.
            strProductCode = "U98"
        Else
            txtPPTerm.Text = "Single Premium"
            cmbPolicyTerm.Items.Clear()
            cmbPolicyTerm.Items.Add(10)
            cmbPolicyTerm.SelectedIndex = 0
            cmbPolicyTerm.Enabled = False


            lblPaymode.Visible = False
            cmbPODPaymentMode.Visible = False
            lblInfo.Text = "OBTERO Talnerix Guaranteed Wealth Protector  (U99)"
            strProductCode = "U99"
        End If

    End Sub

#Region "Rider3 FDR"
    ''' <summary>
    ''' Guarded by LoadComplete so the checkbox does nothing while the form is still loading.
    ''' </summary>
    Private Sub chkFRDRider3_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If LoadComplete = False Then Exit Sub
        CalculateRider3()

    End Sub
    ''' <summary>
    ''' When the rider is checked, the premium is rider SA × rate / 1000 × mode factor, plus an age
    ''' loading, then 10% cess and 3% on that cess. Example: SA 50000, rate 2.00, Yearly gives 100.
    ''' Age 30 with the proof type adds 15. SCess is 11.5 and Ecess is 0.345, so the total rounds to
    ''' 127, well under the 30% cap of 15000.
    ''' </summary>
    Public Sub CalculateRider3()
        If LoadComplete = False Then Exit Sub

        Dim dblPremMulFac As Double
        ' This local hides the class-level iAge, so the value assigned below stays inside this
        ' method.
        Dim iAge As Integer
        Dim dblNSAGE As Double       'Non Standard Age 
        Dim NSAGEPAR As New EBIParameters
        Dim dblSCess As Double
        Dim dblEcess As Double
        Dim dblRate As Double
        Dim dblPOFactor As Double
        Dim dblNSAGERate3 As Double

        dblNSAGERate3 = 0.0
        dblNSAGE = 0

        ' The SA and term boxes are blanked first, so a failed validation leaves nothing stale in
        ' them.
        txtFRDRiderSA3.Text = ""
        txtFRDRiderTerm3.Text = ""
        If chkFRDRider3.Checked = True Then
            If ValidateInputData() = False Then
                chkFRDRider3.Checked = False
                Exit Sub

            End If
            ' The term is filled only inside the rider entry-age range, and the rider SA always
            ' equals the modal premium text.
            If (Me.Age >= intMinRiderEntryAge) And (Me.Age <= intMaxRiderEntryAge) Then txtFRDRiderTerm3.Text = PopulateRiderTermWOP()
            txtFRDRiderSA3.Text = Me.txtModalPremium.Text

            iAge = ageCalculation(Me.DateOfBirth)
            ' The loading rate comes from Age, not from the local iAge: 15% up to 40, 25% from 41
            ' to 55, and 35% above that. When AgeProofType returns False, the loading is zero.
            If AgeProofType(Me.AgeProof) Then
                If Me.Age <= 40 Then
                    dblNSAGERate3 = 0.15 ' this condition is for rate 1
                ElseIf Me.Age <= 55 Then
                    dblNSAGERate3 = 0.25 'this condition is for rate 2
                Else : dblNSAGERate3 = 0.35 ' this condition is for rate 3
                End If
            Else
                dblNSAGERate3 = 0.0 '' this condition for DOB not given 
            End If

            Dim oTPD As New EBIParameters
            If Me.Gender.ToUpper = "MALE" Then
                ' The table row is the rider term minus 4 and the column is the age. Male and
                ' female use separate tables, and the looked-up rate is rounded to 2 decimals.
                dblRate = Math.Round(oTPD.getValueLookUp("WOPCIR_MALE_RATE", Convert.ToInt32(Me.txtFRDRiderTerm3.Text) - 4, CDbl(Me.Age)), 2)
            Else
                dblRate = Math.Round(oTPD.getValueLookUp("WOPCIR_FEMALE_RATE", Convert.ToInt32(Me.txtFRDRiderTerm3.Text) - 4, CDbl(Me.Age)), 2)
            End If

            'Payment Adjustment Factor
            dblPOFactor = 0
            ' The text is matched exactly: "Yearly" gives 1 and "Half-Yearly" gives 0.535. Any
            ' other text, including an empty mode, falls to 0.0933.
            If Me.cmbPODPaymentMode.Text = "Yearly" Then
                dblPOFactor = 1
            ElseIf Me.cmbPODPaymentMode.Text = "Half-Yearly" Then
                dblPOFactor = 0.535
            Else
                dblPOFactor = 0.0933
            End If

            dblPremMulFac = Convert.ToDouble(Me.txtFRDRiderSA3.Text) * dblRate / 1000 * dblPOFactor    'Change for GWP

            dblNSAGE = dblPremMulFac * dblNSAGERate3

            ' SCess is 10% of the premium plus the loading, and Ecess is 3% of SCess, which is
            ' 0.3% of that base.
            dblSCess = (dblPremMulFac + dblNSAGE) * 0.1

            dblEcess = dblSCess * 0.03

            ' The rounded total is compared with 30% of the modal premium; modal 10000 gives a cap
            ' of 3000. Convert.ToInt64 throws when the premium text is not a whole number.
            If ((Convert.ToInt64(txtModalPremium.Text) * 0.3) < Math.Round(dblPremMulFac + dblNSAGE + dblSCess + dblEcess)) Then
                MessageBox.Show("Rider Premium can not greater than 30% of Modal Premium  ", StrProductName)
                Me.txtFRDRiderSA3.Text = 0
                Me.txtFRDRiderTerm3.Text = 0
                Me.txtFRDRiderPremium3.Text = 0
                Me.txtFRDRiderNSAGE.Text = 0
                Me.txtFRDRiderST.Text = 0
                Me.txtFRDRiderEC.Text = 0

                Me.txtFRDRiderTotalPremium.Text = 0
                chkFRDRider3.Checked = False


            Else

                ' Each component is rounded with ExcelRound, and the total is built from those
                ' same rounded parts, so it matches the four boxes shown.
                Me.txtFRDRiderPremium3.Text = ExcelRound(dblPremMulFac)
                Me.txtFRDRiderNSAGE.Text = ExcelRound(dblNSAGE)
                Me.txtFRDRiderST.Text = ExcelRound(dblSCess)
                Me.txtFRDRiderEC.Text = ExcelRound(dblEcess)


                Me.txtFRDRiderTotalPremium.Text = ExcelRound(dblPremMulFac) + ExcelRound(dblNSAGE) + ExcelRound(dblSCess) + ExcelRound(dblEcess)
            End If
            ' Runs after pricing, even when the 30% cap has already zeroed the rider SA; in that
            ' case the SA is 0 and this check passes. A rider SA above 1000000, combined with the
            ' age-proof type, clears everything.
            If (Convert.ToInt64(txtFRDRiderSA3.Text) > 1000000) And AgeProofType(Me.AgeProof) Then
                MessageBox.Show("Sum Assured for Rider can not greater than 10 lac for Non Standard  Age Proof", StrProductName)
                Me.txtFRDRiderSA3.Text = 0
                Me.txtFRDRiderTerm3.Text = 0
                Me.txtFRDRiderPremium3.Text = 0
                Me.txtFRDRiderNSAGE.Text = 0
                Me.txtFRDRiderST.Text = 0
                Me.txtFRDRiderEC.Text = 0
                Me.txtFRDRiderTotalPremium.Text = 0
                chkFRDRider3.Checked = False
            End If

        Else
            ' When the rider is unchecked, every rider box shows 0 rather than blank.
            Me.txtFRDRiderSA3.Text = 0
            Me.txtFRDRiderTerm3.Text = 0
            Me.txtFRDRiderPremium3.Text = 0
            Me.txtFRDRiderNSAGE.Text = 0
            Me.txtFRDRiderST.Text = 0
            Me.txtFRDRiderEC.Text = 0
            Me.txtFRDRiderTotalPremium.Text = 0
        End If




    End Sub
    ''' <summary>
    ''' Returns 0 before LoadComplete (Exit Function leaves the default) or when no policy term is
    ''' set. ppt is 1 for single premium and 5 otherwise. If age plus ppt is within intRiderExitAge,
    ''' the term is ppt, or 0 when the age is outside the entry range. Otherwise the term is exit
    ''' age minus age, capped at 30. Example: an exit age of 65, age 62 and five pay give 67 &gt;
    ''' 65, so the term is 3.
    ''' </summary>
    Private Function PopulateRiderTermWOP() As Integer
        Dim iRiderTerm As Integer
        If LoadComplete = False Then Exit Function
        If cmbPolicyTerm.Text <> "" Then
            If ((Integer.Parse(IIf(txtPPTerm.Text.ToUpper = "SINGLE PREMIUM", 1, 5)) + Age) <= intRiderExitAge) Then
                If Me.Age >= intMinRiderEntryAge And Me.Age <= intMaxRiderEntryAge Then
                    If Integer.Parse(IIf(txtPPTerm.Text.ToUpper = "SINGLE PREMIUM", 1, 5)) >= 30 Then
                        iRiderTerm = 30
                    Else
                        iRiderTerm = Integer.Parse(IIf(txtPPTerm.Text.ToUpper = "SINGLE PREMIUM", 1, 5))
                    End If
                Else : iRiderTerm = 0
                End If
            Else
                iRiderTerm = intRiderExitAge - Me.Age
                If iRiderTerm >= 30 Then
                    iRiderTerm = 30
                End If
            End If
            Return iRiderTerm
        Else
            Return 0
        End If

    End Function

#End Region

#End Region


    Private Sub cmbSumAssuredMultiple_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs)
        getSumAssured()

    End Sub

    ''' <summary>
    ''' Guarded by LoadComplete. The list is refilled before getSumAssured so the recalculation uses
    ''' the new multiple.
    ''' </summary>
    Private Sub cmbPolicyTerm_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbPolicyTerm.SelectedIndexChanged
        If LoadComplete Then
            Fill_SumAssuredMultiple()
            getSumAssured()
        End If
    End Sub
    ''' <summary>
    ''' Picks the multiples from the option text and age. "One Pay" gives a fixed 1.25. "Five Pay"
    ''' gives 10 under 45; a choice of 7 or 10, defaulting to 7, from 45 to 54; and a fixed 7 from
    ''' 55. Any other text leaves the list as it was. Setting SelectedIndex raises
    ''' cmbSumAssuredMultiple_SelectedIndexChanged1, which calls getSumAssured.
    ''' </summary>
    Public Sub Fill_SumAssuredMultiple()
        If cmbPremPayOption.SelectedItem = "One Pay" Then
            cmbSumAssuredMultiple.Items.Clear()
            cmbSumAssuredMultiple.Items.Add(1.25)
            cmbSumAssuredMultiple.SelectedIndex = 0
            cmbSumAssuredMultiple.Enabled = False
        ElseIf ((cmbPremPayOption.SelectedItem = "Five Pay") And Me.Age < 45) Then
            cmbSumAssuredMultiple.Items.Clear()
            cmbSumAssuredMultiple.Items.Add(10)
            cmbSumAssuredMultiple.SelectedIndex = 0
            cmbSumAssuredMultiple.Enabled = False
        ElseIf ((cmbPremPayOption.SelectedItem = "Five Pay") And Me.Age >= 45 And Me.Age <= 54) Then
            cmbSumAssuredMultiple.Items.Clear()
            cmbSumAssuredMultiple.Items.Add(7)
            cmbSumAssuredMultiple.Items.Add(10)
            cmbSumAssuredMultiple.SelectedIndex = 0
            cmbSumAssuredMultiple.Enabled = True

        ElseIf ((cmbPremPayOption.SelectedItem = "Five Pay") And (Me.Age >= 55)) Then
            cmbSumAssuredMultiple.Items.Clear()
            cmbSumAssuredMultiple.Items.Add(7)
            cmbSumAssuredMultiple.SelectedIndex = 0
            cmbSumAssuredMultiple.Enabled = False

        End If

    End Sub

    Private Sub txtLACollectedFirstPremium_TextChanged(ByVal sender As Object, ByVal e As EventArgs)
        Enable_PAn()
    End Sub

    Private Sub cmbLAPayModeFPD_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs)
        Enable_PAn()
    End Sub
    ''' <summary>
    ''' Does nothing while TotalFPD is empty. The three declaration checkboxes are enabled only for
    ''' first-premium mode index 0 with a total of at least 45000, so 45000 enables and 44999
    ''' disables. When they are disabled, all three flags are cleared. AndAlso means TotalFPD is
    ''' parsed only when the index is 0.
    ''' </summary>
    Public Sub Enable_PAn()
        If TotalFPD <> "" Then
            If cmbLAPayModeFPD.SelectedIndex = 0 AndAlso Double.Parse(TotalFPD) >= 45000 Then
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
    ''' <summary>
    ''' Checking PAN, Form 60 or the NRI declaration clears the other two flags. Unchecking one
    ''' leaves the others alone.
    ''' </summary>
    Private Sub ChkPan_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        If IsPan = True Then
            IsForm60 = False
            IsPanDeclarationNRI = False

        End If
    End Sub

    Private Sub chkFrm60_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        If IsForm60 = True Then
            IsPan = False
            IsPanDeclarationNRI = False
        End If
    End Sub

    Private Sub chkNRI_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        If IsPanDeclarationNRI = True Then
            IsPan = False
            IsForm60 = False
        End If
    End Sub
    ''' <summary>
    ''' IEEERemainder rounds the quotient to the nearest integer, so r falls between -500 and 500.
    ''' For 48300, r is 300 and the text becomes 49000. For 48700, r is -300, the second branch uses
    ''' Mod (700), and the text again becomes 49000. Both cases round up to the next 1000 and return
    ''' False; exact multiples return True. Double.Parse throws on empty text.
    ''' </summary>
    Public Function check1000Multiple() As Boolean
        Dim r As Double
        r = System.Math.IEEERemainder(Double.Parse(Me.txtModalPremium.Text), 1000)
        If r > 0 Then
            MessageBox.Show("Modal Premium should be in multiples of 1000", StrProductName)
            Me.txtModalPremium.Text = Me.txtModalPremium.Text + (1000 - r)
            Me.txtModalPremium.Focus()
            Return False
        ElseIf r <> 0 Then
            MessageBox.Show("Modal Premium should be in multiples of 1000", StrProductName)
            Me.txtModalPremium.Text = Me.txtModalPremium.Text + (1000 - (Double.Parse(Me.txtModalPremium.Text) Mod 1000))
            Me.txtModalPremium.Focus()
            Return False
        Else
            Return True

        End If

    End Function
    ''' <summary>
    ''' While iRunOnce is 1 or more, one call is skipped: the counter is reset and the function
    ''' returns False without checking. A thrown exception is shown to the user and also yields
    ''' False.
    ''' </summary>
    Private Function handleAnnualPremium() As Boolean
        If iRunOnce >= 1 Then
            iRunOnce = 0
            Exit Function
        End If
        Try
            handleAnnualPremium = check1000Multiple()

        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try
    End Function
    ''' <summary>
    ''' iTryOnce above 1 resets the counter and returns False. The age bounds are inclusive: 8 to 70
    ''' for "One Pay" and 8 to 60 for "Five Pay". Any other option passes.
    ''' </summary>
    Private Function handleAge() As Boolean
        If iTryOnce > 1 Then
            iTryOnce = 0
            Exit Function
        End If

        If cmbPremPayOption.SelectedItem = "One Pay" Then
            If Not (Me.Age >= 8 And Me.Age <= 70) Then
                MessageBox.Show("Age must be greater than 8 and less than 70", "Error in age", MessageBoxButtons.OK)
                Return False
            Else


                Return True
            End If
        ElseIf cmbPremPayOption.SelectedItem = "Five Pay" Then
            If Not (Me.Age >= 8 And Me.Age <= 60) Then
                MessageBox.Show("Age must be greater than 8 and less than 60", "Error in age", MessageBoxButtons.OK)
                Return False
            End If
        End If
        Return True
    End Function

    ''' <summary>
    ''' Rounds the premium to a multiple of 1000 first, so ValidateInputData sees the adjusted
    ''' value.
    ''' </summary>
    Private Sub txtPODAnnualPremium_Validated(ByVal sender As Object, ByVal e As EventArgs)
        handleAnnualPremium()
        ValidateInputData()
    End Sub
    ''' <summary>
    ''' onlynumber decides whether the key is rejected; Handled = True stops the character from
    ''' reaching the box.
    ''' </summary>
    Private Sub txtModalPremium_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim Ascode As Integer = Asc(e.KeyChar)
        e.Handled = onlynumber(Ascode)
    End Sub
    Private Sub txtModalPremium_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs)
        getSumAssured()
    End Sub
    Private Sub lblInfo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)


    End Sub

    Private Sub txtAssuredBenefit_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub txtModalPremium_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub txtPODAnnualPremium_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub
    ''' <summary>
    ''' Despite its name, this handles cmbPremPayOption. The mode index is reset before
    ''' iMinAnnualPremium is set here, so the 24000 or 48000 assigned below is what remains after
    ''' txtSA_TextChanged runs on that index change.
    ''' </summary>
    Private Sub cmbPODPaymentMode_SelectedIndexChanged1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbPremPayOption.SelectedIndexChanged

        If LoadComplete Then


            If cmbPremPayOption.Text.ToUpper = "FIVE PAY" Then
                cmbPODPaymentMode.Enabled = True
                cmbPODPaymentMode.SelectedIndex = 0
                txtPPTerm.Text = 5
                iMaxAge = 70
                iMaxMaturityAge = 80

                If cmbPODPaymentMode.Text.ToUpper = "YEARLY" Then
                    iMinAnnualPremium = 24000
                Else
                    iMinAnnualPremium = 48000
                End If

            Else
                txtPPTerm.Text = "Single Premium"
                iMaxAge = 60
                iMaxMaturityAge = 70
                iMinAnnualPremium = 48000
                cmbPODPaymentMode.Enabled = False
                cmbPODPaymentMode.SelectedIndex = 0

            End If
            getSumAssured()
        End If
    End Sub
    Private Sub cmbSumAssuredMultiple_SelectedIndexChanged1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbSumAssuredMultiple.SelectedIndexChanged
        getSumAssured()
    End Sub
    ''' <summary>
    ''' The application number for the report is captured before ChangeInLASection pushes the LA
    ''' data out.
    ''' </summary>
    Private Sub txtLAApplicationNo_TextChanged1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtLAApplicationNo.TextChanged

        strApplicationNumber_ForPQSReport = AppNo
        ChangeInLASection()
    End Sub

    ''' <summary>
    ''' Keeps ppt in step with the displayed term: 1 for single premium, 5 for anything else.
    ''' </summary>
    Private Sub txtPPTerm_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtPPTerm.TextChanged
        ppt = IIf(txtPPTerm.Text.ToUpper = "SINGLE PREMIUM", 1, 5)
    End Sub
    ''' <summary>
    ''' Reports the new index, a key string and the total first premium through
    ''' NotifyPropertyChange. CInt throws when txtPODTotalFirstPremium is empty or not numeric.
    ''' </summary>
    Public Sub cmbSalesChannel_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbSalesChannel.SelectedIndexChanged
        If LoadComplete Then
            NotifyPropertyChange.Invoke(Me.cmbSalesChannel.SelectedIndex, "saleschannel", CInt(txtPODTotalFirstPremium.Text))
        End If
    End Sub

    ''' <summary>
    ''' Same notification with the "ppMode" key, sent whenever the payment mode changes after load.
    ''' </summary>
    Private Sub cmbPODPaymentMode1_selectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbPODPaymentMode.SelectedIndexChanged
        If LoadComplete Then
            NotifyPropertyChange.Invoke(Me.cmbPODPaymentMode.SelectedIndex, "ppMode", CInt(txtPODTotalFirstPremium.Text))
        End If
    End Sub
End Class
