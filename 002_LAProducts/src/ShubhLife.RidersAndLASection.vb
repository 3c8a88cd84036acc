' Keeps the life-assured details, the premium-payment options and one optional rider in step as
' the user edits the product form. Each change to a life-assured proof, code or checkbox goes
' through one routine that pushes the data to the form's other products. Premium, policy-term and
' sum-assured controls call getSumAssured, and the pay option decides the premium-paying term, the
' policy term and which multiples may be chosen. Rider 3's term comes from age limits, and its
' premium from a rate table, a mode factor and loadings, capped at 30% of the modal premium. Most
' handlers do nothing until LoadComplete is set.
Imports LAProducts.EBIParameters

Partial Public Class ShubhLife
    Inherits Product

    ''' <summary>
    ''' Clears Common.blnSetData before refreshing this product's life-assured details, and only
    ''' then asks the owning form to copy them to every product, so the copy carries the values just
    ''' entered.
    ''' </summary>
    Private Sub ChangeInLASection()
        Common.blnSetData = False
        SetLADetails()
        objFrmProduct.UpdateLADataINALLPRODUCT()
    End Sub
    Private Sub cmbLAAddressProof_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbLAAddressProof.SelectedIndexChanged
        ChangeInLASection()
    End Sub
    Private Sub cmbLAIdentityProof_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbLAIdentityProof.SelectedIndexChanged
        ChangeInLASection()
    End Sub
    Private Sub cmbLAIncomeProof_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbLAIncomeProof.SelectedIndexChanged
        ChangeInLASection()
    End Sub
    Private Sub txtLAMICRCode_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtLAMICRCode.TextChanged
        ChangeInLASection()
    End Sub
    Private Sub txtLAPinCode_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtLAPinCode.TextChanged
        ChangeInLASection()
    End Sub
    Private Sub chkLAEBIProofProvided_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkLAEBIProofProvided.CheckedChanged
        ChangeInLASection()
    End Sub
    Private Sub chkLAHtWt_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkLAHtWt.CheckedChanged
        ChangeInLASection()
    End Sub
    Private Sub chkLANomProposerAppointee_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkLANomProposerAppointee.CheckedChanged
        ChangeInLASection()
    End Sub
    ''' <summary>
    ''' Takes the shared application values held in Common, shows them in the life-assured controls
    ''' and disables each control. The section then mirrors shared data and can't be edited here.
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
    ''' Runs only once both LoadComplete and LoadEXE are true. The sum assured is worked out before
    ''' validation and again after allocation, so the displayed value reflects the allocated
    ''' figures.
    ''' </summary>
    Public Overrides Sub PopulateUpfront()
        If LoadComplete And LoadEXE Then
            getSumAssured()
            ValidateInputData()
            AllocateUpfrontValues()
            getSumAssured()
        End If
    End Sub
    Private Function AllocateUpfrontValues()
    End Function
    ''' <summary>
    ''' Copies Age into iAge before recalculating, so the rider path has a current age to work with.
    ''' </summary>
    Private Sub chkPODRider3_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        'if checked = true then for rider then Age was empty so adding below assignment of Age
        iAge = Age
        PopulateUpfront()

    End Sub
    ''' <summary>
    ''' Present value of an annuity of 1 over iTerm periods, at the reference rate plus a fixed 0.01
    ''' margin, rounded to 2 places. For example, a rate of 0.05 over 10 periods uses 0.06: (1 -
    ''' 1.06^-10) / 0.06 = 0.441605 / 0.06, which gives 7.36.
    ''' </summary>
    Public Function GetNGSVAnnuityFactor(ByVal dblRefRate As Double, ByVal iTerm As Integer) As Double
        Dim dblMargin As Double = 0.01
        Return Math.Round((1 - ((1 + dblRefRate + dblMargin) ^ (-iTerm))) / (dblRefRate + dblMargin), 2)

    End Function
    Private Sub cmbLifeCover_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbLifeCover.SelectedIndexChanged
        getSumAssured()

    End Sub
    Private Sub txtRegularIncome_Validated(ByVal sender As Object, ByVal e As System.EventArgs)
        getSumAssured()
    End Sub
    ''' <summary>
    ''' An empty or zero modal premium is replaced with 48000 after a warning. Setting Text raises
    ''' this handler again, but the new value is non-zero, so it stops there.
    ''' </summary>
    Private Sub txtLumSum_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtModalPremium.TextChanged
        If txtModalPremium.Text = "" OrElse txtModalPremium.Text = String.Empty OrElse Integer.Parse(txtModalPremium.Text) = 0 Then
            MessageBox.Show("Modal Premium cannot be zero", "Error in Modal premium", MessageBoxButtons.OK)
            txtModalPremium.Text = 48000
            getSumAssured()
        End If
    End Sub
    Private Sub txtSA_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtSA.TextChanged
        getSumAssured()
    End Sub
    ''' <summary>
    ''' Index 0 sets a 5-year premium-paying term, shows the payment-mode controls and rebuilds the
    ''' sum-assured multiples. Any other option sets a 1-year paying term and hides the mode. Both
    ''' branches lock the policy term to a single choice of 10.
    ''' </summary>
    Private Sub cmbPremPayOption_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbPremPayOption.SelectedIndexChanged
        If cmbPremPayOption.SelectedIndex = 0 Then
            txtPPTerm.Text = 5
            cmbPolicyTerm.Items.Clear()
            cmbPolicyTerm.Items.Add(10)
            cmbPolicyTerm.SelectedIndex = 0
            cmbPolicyTerm.Enabled = False
            lblPaymode.Visible = True
            cmbPODPaymentMode.Visible = True

            Fill_SumAssuredMultiple()
        Else
            txtPPTerm.Text = 1
            cmbPolicyTerm.Items.Clear()
            cmbPolicyTerm.Items.Add(10)
            cmbPolicyTerm.SelectedIndex = 0
            cmbPolicyTerm.Enabled = False
            lblPaymode.Visible = False
            cmbPODPaymentMode.Visible = False
        End If
    End Sub
    Private Sub chkFRDRider3_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkFRDRider3.CheckedChanged
        If Not LoadComplete Then Exit Sub
        CalculateRider3()
    End Sub
    ''' <summary>
    ''' Fills the rider 3 fields from the modal premium. When the box is unchecked, or a check
    ''' fails, every rider field is set to 0. Failing input validation or the rider entry-age window
    ''' unticks the box and exits before the premium fields are touched.
    ''' </summary>
    Public Sub CalculateRider3()
        If Not LoadComplete Then Exit Sub
        Dim objEbiParams As New EBIParameters
        Dim dblNonSubsAnnGuarEnhPremWOP As Double
        Dim iAge As Integer
        Dim dblResidualNSAGE, dblResidualST, dblResidualEC As Double
        Dim dblAgeBasedComponent As Double = 0
        Dim dblResidualNSAGE_Term As Double = 0
        txtFRDRiderSA3.Text = ""
        txtFRDRiderTerm3.Text = ""
        dblResidualNSAGE = 0
        dblNonSubsAnnGuarEnhPremWOP = 0
        If chkFRDRider3.Checked = True Then
            If ValidateInputData() = False Then
                chkFRDRider3.Checked = False
                Exit Sub
            End If
            If Age >= intMinRiderEntryAge And Age <= intMaxRiderEntryAge Then
                txtFRDRiderTerm3.Text = (PopulateRiderTermWOP())

            Else
                chkFRDRider3.Checked = False
                Exit Sub
            End If
            ' The rider sum assured equals the modal premium text, so later steps depend on that
            ' field holding a whole number.
            txtFRDRiderSA3.Text = txtModalPremium.Text

            iAge = Common.ageCalculation(DateOfBirth)
            ' The age loading applies only when Common.AgeProofType returns true for the selected
            ' proof. It is 0.15 up to age 40, 0.25 up to 55 and 0.35 above, and 0 otherwise.
            If Common.AgeProofType(AgeProof) Then
                If Age <= 40 Then
                    dblAgeBasedComponent = 0.15
                ElseIf Age <= 55 Then
                    dblAgeBasedComponent = 0.25
                Else
                    dblAgeBasedComponent = 0.35
                End If
            Else
                dblAgeBasedComponent = 0
            End If
            Dim objParam As New EBIParameters
            ' The rate comes from a gender-specific table, looked up by the rider term minus 4 and
            ' by Age, and is rounded to 2 places. Any gender text other than MALE, in any case,
            ' uses the female table.
            If Gender.ToUpper() = "MALE" Then
                dblNonSubsAnnGuarEnhPremWOP = Math.Round(objParam.getValueLookUp("WOPCIR_MALE_RATE", Convert.ToInt32(txtFRDRiderTerm3.Text) - 4, Age), 2)

            Else
                dblNonSubsAnnGuarEnhPremWOP = Math.Round(objParam.getValueLookUp("WOPCIR_FEMALE_RATE", Convert.ToInt32(txtFRDRiderTerm3.Text) - 4, Age), 2)
            End If

            ' Yearly and Half-Yearly use their own factors. Any other mode text, including empty,
            ' falls through to the last factor.
            Dim CirMode As Double = 0
            If cmbPODPaymentMode.Text = "Yearly" Then
                CirMode = 1
            ElseIf cmbPODPaymentMode.Text = "Half-Yearly" Then
                CirMode = 0.535
            Else
                CirMode = 0.0933
            End If
            ' For example: sum assured 48000, rate 2.5 and Yearly mode give a base of 48000 * 2.5
            ' / 1000 * 1 = 120. A 0.15 loading adds 18. The 0.1 step gives (120 + 18) * 0.1 =
            ' 13.8, and 0.03 of that gives 0.414.
            dblResidualNSAGE_Term = (Convert.ToDouble(txtFRDRiderSA3.Text) * dblNonSubsAnnGuarEnhPremWOP / 1000) * CirMode
            dblResidualNSAGE = dblResidualNSAGE_Term * dblAgeBasedComponent
            dblResidualST = (dblResidualNSAGE_Term + dblResidualNSAGE) * 0.1
            dblResidualEC = dblResidualST * 0.03

            ' The unrounded parts are summed and rounded, then compared with 30% of the modal
            ' premium. In the example, 152 is under 14400, so the rider is accepted.
            If Convert.ToInt64(txtModalPremium.Text) * 0.3 < Math.Round(dblResidualNSAGE_Term + dblResidualNSAGE + dblResidualST + dblResidualEC) Then
                MessageBox.Show("Rider Premium can not greater than 30% of Modal Premium  ", StrProductName)
                txtFRDRiderSA3.Text = 0
                txtFRDRiderTerm3.Text = 0
                txtFRDRiderPremium3.Text = 0
                txtFRDRiderNSAGE.Text = 0
                txtFRDRiderST.Text = 0
                txtFRDRiderEC.Text = 0
                txtFRDRiderTotalPremium.Text = 0
                chkFRDRider3.Checked = False
            Else


                txtFRDRiderPremium3.Text = ExcelRound(dblResidualNSAGE_Term)
                txtFRDRiderNSAGE.Text = ExcelRound(dblResidualNSAGE)
                txtFRDRiderST.Text = ExcelRound(dblResidualST)
                txtFRDRiderEC.Text = ExcelRound(dblResidualEC)

                ' The total adds the four separately rounded parts, so it can differ from rounding
                ' their exact sum.
                txtFRDRiderTotalPremium.Text = ExcelRound(dblResidualNSAGE_Term) + ExcelRound(dblResidualNSAGE) + ExcelRound(dblResidualST) + ExcelRound(dblResidualEC)
            End If
            ' This runs after the premium branch. With the AgeProofType condition true, a rider
            ' sum assured above 1000000 clears all rider fields even after a premium was shown.
            If Convert.ToInt64(txtFRDRiderSA3.Text) > 1000000 And Common.AgeProofType(AgeProof) Then
                MessageBox.Show("Sum Assured for Rider can not greater than 10 lac for Non Standard  Age Proof", StrProductName)
                txtFRDRiderSA3.Text = 0
                txtFRDRiderTerm3.Text = 0
                txtFRDRiderPremium3.Text = 0
                txtFRDRiderNSAGE.Text = 0
                txtFRDRiderST.Text = 0
                txtFRDRiderEC.Text = 0
                txtFRDRiderTotalPremium.Text = 0
                chkFRDRider3.Checked = False
            End If
        Else
            txtFRDRiderSA3.Text = 0
            txtFRDRiderTerm3.Text = 0
            txtFRDRiderPremium3.Text = 0
            txtFRDRiderNSAGE.Text = 0
            txtFRDRiderST.Text = 0
            txtFRDRiderEC.Text = 0
            txtFRDRiderTotalPremium.Text = 0
        End If
    End Sub
    ''' <summary>
    ''' Gives 0 when LoadComplete is false or the policy term is blank. If the premium-paying term
    ''' plus Age stays within the rider exit age, the term is the paying term, capped at 30, or 0
    ''' outside the entry-age window. Otherwise it is the years left to the exit age, capped at 30.
    ''' Example: paying term 5 at age 30, inside every limit, gives 5.
    ''' </summary>
    Private Function PopulateRiderTermWOP() As Integer
        Dim iRiderTerm As Integer
        If Not LoadComplete Then Exit Function
        If Not cmbPolicyTerm.Text = "" Then
            If Integer.Parse(txtPPTerm.Text) + Age <= intRiderExitAge Then
                If Age >= intMinRiderEntryAge And Age <= intMaxRiderEntryAge Then
                    If Integer.Parse(txtPPTerm.Text) >= 30 Then
                        iRiderTerm = 30
                    Else
                        iRiderTerm = Integer.Parse(txtPPTerm.Text)
                    End If
                Else
                    iRiderTerm = 0
                End If
            Else
                iRiderTerm = intRiderExitAge - Age
                If iRiderTerm >= 30 Then
                    iRiderTerm = 30
                End If
            End If
            Return iRiderTerm
        Else
            Return 0
        End If
    End Function
    Private Sub cmbSumAssuredMultiple_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbSumAssuredMultiple.SelectedIndexChanged
        getSumAssured()
    End Sub
    Private Sub cmbPolicyTerm_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbPolicyTerm.SelectedIndexChanged
        If LoadComplete = False Then Exit Sub
        Fill_SumAssuredMultiple()
    End Sub
    ''' <summary>
    ''' One Pay fixes the multiple at 1.25. Five Pay fixes 10 below age 45 and 7 from 55, and offers
    ''' 7 or 10 from 45 to 54, the only case where the user may choose. Any other option leaves the
    ''' list as it is.
    ''' </summary>
    Public Sub Fill_SumAssuredMultiple()
        If cmbPremPayOption.SelectedItem = "One Pay" Then
            cmbSumAssuredMultiple.Items.Clear()

            cmbSumAssuredMultiple.Items.Add(1.25)
            cmbSumAssuredMultiple.SelectedIndex = 0
            cmbSumAssuredMultiple.Enabled = False
        ElseIf cmbPremPayOption.SelectedItem = "Five Pay" And Age < 45 Then
            cmbSumAssuredMultiple.Items.Clear()
            cmbSumAssuredMultiple.Items.Add(10)
            cmbSumAssuredMultiple.SelectedIndex = 0
            cmbSumAssuredMultiple.Enabled = False
        ElseIf cmbPremPayOption.SelectedItem = "Five Pay" And Age >= 45 And Age <= 54 Then
            cmbSumAssuredMultiple.Items.Clear()
            cmbSumAssuredMultiple.Items.Add(7)
            cmbSumAssuredMultiple.Items.Add(10)
            cmbSumAssuredMultiple.SelectedIndex = 0
            cmbSumAssuredMultiple.Enabled = True
        ElseIf cmbPremPayOption.SelectedItem = "Five Pay" And Age >= 55 Then
            cmbSumAssuredMultiple.Items.Clear()
            cmbSumAssuredMultiple.Items.Add(7)
            cmbSumAssuredMultiple.SelectedIndex = 0
            cmbSumAssuredMultiple.Enabled = False
        End If
    End Sub
    Private Sub txtLACollectedFirstPremium_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtLACollectedFirstPremium.TextChanged
        Enable_PAn()
    End Sub
    Private Sub cmbLAPayModeFPD_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbLAPayModeFPD.SelectedIndexChanged
        Enable_PAn()
    End Sub
    ''' <summary>
    ''' Needs a non-empty TotalFPD and does nothing otherwise. The PAN, Form 60 and NRI boxes are
    ''' enabled only when pay mode index 0 is selected and the total is at least 45000. Otherwise
    ''' they are disabled and all three flags are cleared, so no stale choice stays hidden.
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
    ''' The PAN, Form 60 and NRI declaration flags are kept mutually exclusive. Setting any one
    ''' clears the other two, and clearing one changes nothing.
    ''' </summary>
    Private Sub ChkPan_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChkPan.CheckedChanged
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
    ''' <summary>
    ''' After a failure the counter is raised, so the next call only resets it and leaves without
    ''' checking, returning the default False. One Pay needs at least 48000. Other options need
    ''' 24000 when PremiumFrequencyFactor is 1, and also 48000. A parse error is shown to the user
    ''' and the function returns False.
    ''' </summary>
    Private Function handleAnnualPremium() As Boolean
        If iRunOnce >= 1 Then
            'stop getting triggered by both premium frequeny and premium amount change
            iRunOnce = 0
            Exit Function
        End If
        Try

            If cmbPremPayOption.SelectedItem = "One Pay" Then
                If Double.Parse(txtPODAnnualPremium.Text) < 48000 Then
                    MessageBox.Show("Minimum Premium must be Rs.48000", "Error in Premium", MessageBoxButtons.OK)
                    txtModalPremium.Focus()
                    iRunOnce = iRunOnce + 1
                    Return (False)
                End If
            Else
                If Double.Parse(txtPODAnnualPremium.Text) < 24000 And PremiumFrequencyFactor = 1 Then
                    MessageBox.Show("Minimum Premium must be Rs.24000", "Error in Premium", MessageBoxButtons.OK)
                    txtModalPremium.Focus()
                    iRunOnce = iRunOnce + 1
                    Return (False)
                End If
                If Double.Parse(txtPODAnnualPremium.Text) < 48000 Then
                    MessageBox.Show("Minimum Premium must be Rs.48000", "Error in Premium", MessageBoxButtons.OK)
                    txtModalPremium.Focus()
                    iRunOnce = iRunOnce + 1
                    Return (False)
                End If
            End If
            Return (True)
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try
    End Function
    ''' <summary>
    ''' One Pay accepts ages 8 to 70 and Five Pay 8 to 65, both ends included. Any other option
    ''' passes. When iTryOnce is above 1, the call only resets it and returns False without
    ''' checking.
    ''' </summary>
    Private Function handleAge() As Boolean
        If iTryOnce > 1 Then
            'stop getting triggered by both premium frequeny and premium amount change
            iTryOnce = 0
            Exit Function
        End If
        If cmbPremPayOption.SelectedItem = "One Pay" Then
            If Not (Age >= 8 And Age <= 70) Then
                MessageBox.Show("Age must be greater than 8 and less than 70", "Error in age", MessageBoxButtons.OK)
                Return (False)
            End If
        ElseIf cmbPremPayOption.SelectedItem = "Five Pay" Then
            If Not (Age >= 8 And Age <= 65) Then
                MessageBox.Show("Age must be greater than 8 and less than 65", "Error in age", MessageBoxButtons.OK)
                Return (False)
            End If
        End If
        Return (True)
    End Function
    Private Sub txtPODAnnualPremium_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtPODAnnualPremium.Validated
        handleAnnualPremium()
    End Sub
    ''' <summary>
    ''' Common.onlynumber's result becomes e.Handled, and a True value stops the key from reaching
    ''' the textbox.
    ''' </summary>
    Private Sub txtModalPremium_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtModalPremium.KeyPress
        Dim KeyAscii As Integer = Asc(e.KeyChar)
        e.Handled = Common.onlynumber(KeyAscii)
    End Sub
    ''' <summary>
    ''' Recomputes the sum assured when the modal premium box loses focus, as well as on each text
    ''' change.
    ''' </summary>
    Private Sub txtModalPremium_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtModalPremium.Validating
        getSumAssured()
    End Sub
End Class
