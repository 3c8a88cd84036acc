' Drives the life-assured section, the premium payment option, the sum-assured multiples and the
' rider 3 pricing of a product entry form. Every LA control edit goes through ChangeInLASection to
' push data outward, while UpdateLASection pulls stored values back in and locks the controls.
' Changing the premium payment option fixes the terms and the product code, and several premium
' inputs recompute through getSumAssured. CalculateRider3 derives the rider premium from the modal
' premium and zeroes all rider fields when it rejects. Many steps do nothing until LoadComplete is
' True, and iRunOnce and iTryOnce can make the premium and age checks skip a call.
Option Strict Off
Option Explicit On

Imports iTextSharp.text
Imports iTextSharp.text.pdf
Imports iTextSharp.text.html
Partial Public Class GuaranteedWealthProtector1
    Inherits Product

#Region "Declarations"

#End Region

#Region "LA SECTION"
    ''' <summary>
    ''' Every LA change handler below calls this. It clears blnSetData before SetLADetails runs,
    ''' then has objFrmProduct update LA data across products, so one edit in this section is passed
    ''' on at once.
    ''' </summary>
    Private Sub ChangeInLASection()
        blnSetData = False
        SetLADetails()
        objFrmProduct.UpdateLADataINALLPRODUCT()
    End Sub
    Private Sub cmbLAAddressProof_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ChangeInLASection()
    End Sub

    Private Sub cmbLAIdentityProof_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ChangeInLASection()
    End Sub
    Private Sub cmbLAIncomeProof_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ChangeInLASection()
    End Sub
    Private Sub txtLAMICRCode_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ChangeInLASection()
    End Sub
    Private Sub txtLAPinCode_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ChangeInLASection()
    End Sub
    Private Sub chkLAEBIProofProvided_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ChangeInLASection()
    End Sub
    Private Sub chkLAHtWt_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ChangeInLASection()
    End Sub
    Private Sub chkLANomProposerAppointee_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ChangeInLASection()
    End Sub
    ''' <summary>
    ''' Works the other way from ChangeInLASection: it copies the stored application values into the
    ''' LA controls and disables each one, so the section ends up read-only.
    ''' </summary>
    Public Sub UpdateLASection()
        Me.AppNo = strApplicationNumber
        txtLAApplicationNo.Enabled = False
        cmbLAAddressProof.SelectedIndex = intAddressOrPhotoProof
        cmbLAAddressProof.Enabled = False


        cmbLAIdentityProof.SelectedIndex = intIdentityProof
        cmbLAIdentityProof.Enabled = False


        cmbLAIncomeProof.SelectedIndex = intIncomeProof
        cmbLAIncomeProof.Enabled = False


        Me.IsSignedBI = blnEBIProof
        chkLAEBIProofProvided.Enabled = False


        Me.MicrCode = strMICRCode
        txtLAMICRCode.Enabled = False


        Me.PinCode = strPINCode
        txtLAPinCode.Enabled = False


        Me.IsHtWtSubmitted = blnHTWT
        chkLAHtWt.Enabled = False


        Me.IsNomPropAppointee = blnNominee
        chkLANomProposerAppointee.Enabled = False
    End Sub
#End Region

    Public Overrides Sub PopulateUpfront()
        ' Nothing runs until both LoadComplete and Product.LoadEXE are True. getSumAssured runs
        ' before validation and again after allocation, so the sum assured reflects any change
        ' made in between. The result of ValidateInputData is not checked here.
        If LoadComplete And Product.LoadEXE Then

            getSumAssured()

            ValidateInputData()
            AllocateUpfrontValues()
            getSumAssured()
        End If
    End Sub


    Private Function AllocateUpfrontValues()

    End Function

    Private Sub chkPODRider3_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' iAge is refreshed from Age first, so the recalculation works from the current age.
        iAge = Age
        PopulateUpfront()
    End Sub


    ''' <summary>
    ''' Annuity factor (1 - (1+r)^-n)/r, where r is dblRefRate plus a fixed 0.01 and the result is
    ''' rounded to 2 places. Example: dblRefRate 0.05 and iTerm 10 give r = 0.06 and 1.06^-10 ≈
    ''' 0.5584, so (1 - 0.5584)/0.06 ≈ 7.36.
    ''' </summary>
    Function GetNGSVAnnuityFactor(ByVal dblRefRate As Double, ByVal iTerm As Integer) As Double
        Dim dblNGSVFactor As Double = 0.01
        Return System.Math.Round((1 - System.Math.Pow(1 + dblRefRate + dblNGSVFactor, -iTerm)) / (dblRefRate + dblNGSVFactor), 2)
    End Function

    Private Sub cmbLifeCover_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        getSumAssured()

    End Sub

    Private Sub txtRegularIncome_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs)
        getSumAssured()

    End Sub

    Private Sub txtSA_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        getSumAssured()

    End Sub

    Private Sub cmbPremPayOption_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' Index 0 fixes the premium payment term at 5, shows the payment mode combo and refreshes
        ' the multiples. Any other index fixes it at 1 and hides the mode combo without refilling
        ' the multiples. Both branches force the policy term to a single locked 10, and
        ' strProductCode switches between U99 and U98 to match the label.
        If cmbPremPayOption.SelectedIndex = 0 Then

            txtPPTerm.Text = 5
            cmbPolicyTerm.Items.Clear()
            cmbPolicyTerm.Items.Add(10)
            cmbPolicyTerm.SelectedIndex = 0
            cmbPolicyTerm.Enabled = False
            lblPaymode.Visible = True
            cmbPODPaymentMode.Visible = True
            txtPremiumPaymentOption.Visible = False
            Fill_SumAssuredMultiple()
            lblInfo.Text = "OBTERO Talnerix Guaranteed Wealth Protector  (U99)"
            strProductCode = "U99"
        Else

            txtPPTerm.Text = 1
            cmbPolicyTerm.Items.Clear()
            cmbPolicyTerm.Items.Add(10)
            cmbPolicyTerm.SelectedIndex = 0
            cmbPolicyTerm.Enabled = False
            txtPremiumPaymentOption.Visible = True
            cmbPODPaymentMode.Visible = False
            lblInfo.Text = "OBTERO Talnerix Guaranteed Wealth Protector  (U98)"
            strProductCode = "U98"
        End If
    End Sub

    Private Sub chkFRDRider3_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' The guard is checked both here and inside CalculateRider3, so ticking the box during
        ' form load never prices the rider.
        If Not LoadComplete Then Exit Sub
        CalculateRider3()
    End Sub

    ''' <summary>
    ''' The rider sum assured is copied from txtModalPremium, and the rate comes from a table looked
    ''' up by gender, term and age. A frequency factor is applied, then an age-proof loading, then a
    ''' 10% charge on premium plus loading, then 3% of that charge. Any rejection zeroes every rider
    ''' field and unticks the box.
    ''' </summary>
    Sub CalculateRider3()
        If Not LoadComplete Then Exit Sub
        Dim intAge As Integer
        Dim intMultiplier As Double
        Dim dblPrimeRate As Double
        Dim dblNSAGE As Double
        Dim objEBIParamters As New EBIParameters

        Dim dblST As Double
        Dim dblEC As Double
        Dim dblRiderRate As Double

        intMultiplier = 0
        dblNSAGE = 0
        ' These fields are blanked first, so a failed validation or age check leaves them empty
        ' rather than stale.
        txtFRDRiderSA3.Text = ""
        txtFRDRiderTerm3.Text = ""
        If chkFRDRider3.Checked = True Then
            If Not ValidateInputData() Then
                chkFRDRider3.Checked = False
                Exit Sub
            End If
            ' Outside the rider entry-age band the box is unticked without any message.
            If Age >= intMinRiderEntryAge And Age <= intMaxRiderEntryAge Then
                txtFRDRiderTerm3.Text = PopulateRiderTermWOP()
            Else
                chkFRDRider3.Checked = False
                Exit Sub
            End If

            txtFRDRiderSA3.Text = txtModalPremium.Text
            intAge = ageCalculation(DateOfBirth)
            ' The loading applies only when AgeProofType(AgeProof) is True. It is 0.15 up to age
            ' 40, 0.25 up to age 55 and 0.35 above that; otherwise it is 0. intMultiplier is
            ' declared Double, so these fractions are kept. The bands use Age, not the intAge just
            ' computed.
            If (AgeProofType(AgeProof)) Then
                If Age <= 40 Then
                    intMultiplier = 0.15
                ElseIf Age <= 55 Then
                    intMultiplier = 0.25
                Else
                    intMultiplier = 0.35
                End If

            Else
                intMultiplier = 0.0
            End If

            Dim obj1 As New EBIParameters
            If Gender.ToUpper = "MALE" Then
                ' The lookup row is the rider term minus 4, the column is Age, and the result is
                ' rounded to 2 places. Gender is compared case-insensitively with MALE, and any
                ' other value uses the female table.
                dblRiderRate = System.Math.Round(obj1.getValueLookUp("WOPCIR_MALE_RATE", (Convert.ToInt32(txtFRDRiderTerm3.Text) - 4), Age), 2)

            Else
                dblRiderRate = System.Math.Round(obj1.getValueLookUp("WOPCIR_FEMALE_RATE", (Convert.ToInt32(txtFRDRiderTerm3.Text) - 4), Age), 2)
            End If
            Dim dblPremiumFrequencyFactor As Double
            dblPremiumFrequencyFactor = 0.0
            ' Only the exact texts Yearly and Half-Yearly are matched. Any other mode text,
            ' including an empty one, falls through to the 0.0933 factor.
            If cmbPODPaymentMode.Text = "Yearly" Then

                dblPremiumFrequencyFactor = 1.0
            ElseIf cmbPODPaymentMode.Text = "Half-Yearly" Then
                dblPremiumFrequencyFactor = 0.535

            Else
                dblPremiumFrequencyFactor = 0.0933

            End If


            ' Example: a modal premium of 50000 with a rate of 2.00 and Yearly mode gives 50000 ×
            ' 2 / 1000 × 1 = 100. With a multiplier of 0.25 the loading is 25, the charge (125 ×
            ' 0.1) is 12.5 and EC is 0.375, a total of about 138, well under the 30% cap of 15000.
            dblPrimeRate = Convert.ToDouble(txtFRDRiderSA3.Text) * dblRiderRate / 1000 * dblPremiumFrequencyFactor

            dblNSAGE = dblPrimeRate * intMultiplier
            dblST = (dblPrimeRate + dblNSAGE) * 0.1
            dblEC = dblST * 0.03
            ' txtModalPremium must hold a whole number here, or Convert.ToInt64 throws. The cap
            ' compares 30% of the modal premium with the rounded sum of all four parts.
            If Convert.ToInt64(txtModalPremium.Text) * 0.3 < System.Math.Round(dblPrimeRate + dblNSAGE + dblST + dblEC) Then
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

                txtFRDRiderPremium3.Text = ExcelRound(dblPrimeRate)
                txtFRDRiderNSAGE.Text = ExcelRound(dblNSAGE)
                txtFRDRiderST.Text = ExcelRound(dblST)
                txtFRDRiderEC.Text = ExcelRound(dblEC)
                txtFRDRiderTotalPremium.Text = ExcelRound(dblPrimeRate) + ExcelRound(dblNSAGE) + ExcelRound(dblST) + ExcelRound(dblEC)
            End If
            ' This runs after the 30% check, so if that check has already reset the sum assured to
            ' 0 it cannot fire. It applies only when AgeProofType is True and the sum assured
            ' exceeds 1000000.
            If Convert.ToInt64(txtFRDRiderSA3.Text) > 1000000 And AgeProofType(AgeProof) Then

                MessageBox.Show("Sum Assured for Rider can not greater than 10 lac for Non Standard  Age Proof", StrProductName)
                txtFRDRiderSA3.Text = 0
                txtFRDRiderTerm3.Text = 0
                txtFRDRiderPremium3.Text = 0
                txtFRDRiderNSAGE.Text = 0
                txtFRDRiderST.Text = 0
                txtFRDRiderEC.Text = 0
                txtFRDRiderTotalPremium.Text = 0
                chkFRDRider3.Checked = False
                Exit Sub
            End If
        Else
            ' When the box is unticked, all rider fields are set to 0 rather than left blank.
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
    ''' Returns 0 before load or when no policy term is chosen. If payment term plus age stays
    ''' within intRiderExitAge, the result is the payment term capped at 30, or 0 outside the
    ''' entry-age band. Otherwise it is the years left until the exit age, capped at 30. Example:
    ''' term 5, age 40 and exit age 65 give 5; term 5, age 62 and exit age 65 give 3.
    ''' </summary>
    Private Function PopulateRiderTermWOP() As Integer
        If Not LoadComplete Then Exit Function
        If Not cmbPolicyTerm.Text = "" Then
            If Integer.Parse(txtPPTerm.Text) + Age <= intRiderExitAge Then
                If (Age >= intMinRiderEntryAge And Age <= intMaxRiderEntryAge) Then
                    If Integer.Parse(txtPPTerm.Text) >= 30 Then
                        PopulateRiderTermWOP = 30
                    Else
                        PopulateRiderTermWOP = Integer.Parse(txtPPTerm.Text)
                    End If
                Else
                    PopulateRiderTermWOP = 0
                End If
            Else
                PopulateRiderTermWOP = (intRiderExitAge - Age)
                If PopulateRiderTermWOP >= 30 Then PopulateRiderTermWOP = 30

            End If
            Return PopulateRiderTermWOP
        Else
            Return 0
        End If

    End Function


    Private Sub cmbSumAssuredMultiple_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        getSumAssured()
    End Sub


    ''' <summary>
    ''' The multiples depend on age and the premium option, so they are refilled when the term
    ''' changes, but only after load.
    ''' </summary>
    Private Sub cmbPolicyTerm_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If LoadComplete = False Then Exit Sub
        Fill_SumAssuredMultiple()
    End Sub

    ''' <summary>
    ''' Sets the allowed sum-assured multiples. One Pay is fixed at 1.25. Five Pay is fixed at 10
    ''' under age 45, offers 7 or 10 (defaulting to 7) for ages 45 to 54, and is fixed at 7 from
    ''' 55. The combo is locked whenever only one choice exists.
    ''' </summary>
    Public Sub Fill_SumAssuredMultiple()
        ' SelectedItem is an Object, and with Option Strict Off it is compared with the string by
        ' late binding. Any other premium option leaves the combo as it was.
        If (cmbPremPayOption.SelectedItem = "One Pay") Then
            cmbSumAssuredMultiple.Items.Clear()
            cmbSumAssuredMultiple.Items.Add(1.25)
            cmbSumAssuredMultiple.SelectedIndex = 0
            cmbSumAssuredMultiple.Enabled = False
            Exit Sub
        End If

        If cmbPremPayOption.SelectedItem = "Five Pay" And Age < 45 Then
            cmbSumAssuredMultiple.Items.Clear()
            cmbSumAssuredMultiple.Items.Add(10)
            cmbSumAssuredMultiple.SelectedIndex = 0
            cmbSumAssuredMultiple.Enabled = False
            Exit Sub
        End If

        If cmbPremPayOption.SelectedItem = "Five Pay" And Age >= 45 And Age <= 54 Then
            cmbSumAssuredMultiple.Items.Clear()
            cmbSumAssuredMultiple.Items.Add(7)
            cmbSumAssuredMultiple.Items.Add(10)

            cmbSumAssuredMultiple.SelectedIndex = 0
            cmbSumAssuredMultiple.Enabled = True

            Exit Sub
        End If
        If cmbPremPayOption.SelectedItem = "Five Pay" And Age >= 55 Then
            cmbSumAssuredMultiple.Items.Clear()
            cmbSumAssuredMultiple.Items.Add(7)
            cmbSumAssuredMultiple.SelectedIndex = 0
            cmbSumAssuredMultiple.Enabled = False
            Exit Sub
        End If

    End Sub

    Private Sub txtLACollectedFirstPremium_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Enable_PAn()
    End Sub
    Private Sub cmbLAPayModeFPD_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Enable_PAn()
    End Sub
    ''' <summary>
    ''' Nothing changes while TotalFPD is empty. Example: index 0 with TotalFPD 45000 enables the
    ''' three boxes. A total of 44999, or any other index, disables them and clears IsPan, IsForm60
    ''' and IsPanDeclarationNRI. Double.Parse throws if TotalFPD is not numeric.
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

    ''' <summary>
    ''' These three handlers keep the flags mutually exclusive: setting one to True clears the other
    ''' two, while unticking changes nothing else.
    ''' </summary>
    Private Sub ChkPan_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If IsPan = True Then
            IsForm60 = False
            IsPanDeclarationNRI = False
        End If
    End Sub

    Private Sub chkFrm60_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If IsForm60 = True Then
            IsPan = False
            IsPanDeclarationNRI = False
        End If
    End Sub

    Private Sub chkNRI_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If IsPanDeclarationNRI = True Then
            IsPan = False
            IsForm60 = False
        End If
    End Sub
    ''' <summary>
    ''' Each failure raises iRunOnce, so the next call only resets it to 0 and returns the default
    ''' False without checking. One Pay needs at least 48000. For other options, 48000 applies when
    ''' PremiumFrequencyFactor is 2 or 12, and 24000 applies in all other cases. Example: 30000
    ''' passes with factor 1 but fails with factor 12. A parse error is shown and also ends with
    ''' False.
    ''' </summary>
    Private Function handleAnnualPremium() As Boolean
        If iRunOnce >= 1 Then
            iRunOnce = 0
        Else
            Try
                If cmbPremPayOption.SelectedItem = "One Pay" Then
                    If Double.Parse(txtPODAnnualPremium.Text) < 48000 Then
                        MessageBox.Show("Minimum Premium must be Rs.48000", "Error in Premium", MessageBoxButtons.OK)
                        txtModalPremium.Focus()
                        iRunOnce = iRunOnce + 1
                        Return False
                    End If
                Else

                    If Double.Parse(txtPODAnnualPremium.Text) < 48000 And (PremiumFrequencyFactor = 2 Or PremiumFrequencyFactor = 12) Then
                        MessageBox.Show("Minimum Premium must be Rs. 48000", "Error in Premium", MessageBoxButtons.OK)
                        txtModalPremium.Focus()
                        iRunOnce = iRunOnce + 1
                        Return False
                    ElseIf Double.Parse(txtPODAnnualPremium.Text) < 24000 Then
                        MessageBox.Show("Minimum Premium must be Rs.24000", "Error in Premium", MessageBoxButtons.OK)
                        txtModalPremium.Focus()
                        iRunOnce = iRunOnce + 1
                        Return False
                    End If
                End If

                Return True

            Catch ex As Exception
                MessageBox.Show(ex.ToString)
            End Try
        End If
    End Function
    ''' <summary>
    ''' When iTryOnce exceeds 1 it is reset and the default False is returned without any check;
    ''' this method never raises it. The bounds are inclusive: One Pay allows ages 8 to 70, Five Pay
    ''' allows 8 to 60, and any other option passes.
    ''' </summary>
    Private Function handleAge() As Boolean
        If iTryOnce > 1 Then
            iTryOnce = 0
        Else
            If cmbPremPayOption.SelectedItem = "One Pay" Then
                If Not (Age >= 8 And Age <= 70) Then
                    MessageBox.Show("Age must be greater than 8 and less than 70", "Error in age", MessageBoxButtons.OK)
                    Return False
                End If
            ElseIf cmbPremPayOption.SelectedItem = "Five Pay" Then
                If Not (Age >= 8 And Age <= 60) Then
                    MessageBox.Show("Age must be greater than 8 and less than 60", "Error in age", MessageBoxButtons.OK)
                    Return False
                End If
            End If
            Return True
        End If
    End Function
    Private Sub txtPODAnnualPremium_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' The result is discarded, because the failure path has already shown its message and
        ' moved focus to txtModalPremium.
        handleAnnualPremium()
    End Sub


    Private Sub txtModalPremium_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim Key As Integer
        Key = Asc(e.KeyChar)
        e.Handled = onlynumber(Key) 'To check if text entered in the textbox is numeric or not.
    End Sub
    ''' <summary>
    ''' Recomputes on every validation. e.Cancel is never set, so focus always moves on.
    ''' </summary>
    Private Sub txtModalPremium_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs)

        getSumAssured()
    End Sub

    Private Sub lblInfo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub txtAssuredBenefit_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub txtModalPremium_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub txtPODAnnualPremium_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)


    End Sub

    ''' <summary>
    ''' This is the only handler in the class attached through a Handles clause, and its body is
    ''' empty.
    ''' </summary>
    Private Sub cmbSumAssuredMultiple_SelectedIndexChanged1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbSumAssuredMultiple.SelectedIndexChanged

    End Sub
End Class
