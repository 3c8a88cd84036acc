' Handles the life-assured (LA) section and the premium, rider, PAN and top-up controls of a
' retirement product form. Each LA control handler funnels into ChangeInLASection, which rebuilds
' the LA details and asks the owning product form to update LA data across products.
' UpdateLASection works the other way, loading the stored LA values into the controls and locking
' them. The pay-option and policy-term combos keep txtPPTerm in step, and the first-premium amount
' and pay mode decide whether the PAN, Form 60 and NRI choices are offered. A top-up dialog is
' kept in frmtopup_EasyRet between clicks, and the TheTopUp functions read per-year values from
' it, giving 0 while no dialog exists.
#Region "Imports"
Imports System.Windows.Forms.ComboBox
Imports System.Windows.Forms
#End Region
Partial Public Class EasyRetirement
    Inherits LAProducts.Product
#Region "Declarations"

#End Region
#Region "LA Section"
    ''' <summary>
    ''' Shared by every LA change handler below. It clears blnSetData, rebuilds the LA details, and
    ''' then has objFrmProduct update the LA data in all products, in that order.
    ''' </summary>
    Private Sub ChangeInLASection()
        blnSetData = False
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
    ''' Copies the stored LA fields into the section's controls and disables each one, leaving the
    ''' section read-only on this form. When an assigned SelectedIndex differs from the current one,
    ''' the proof combo's SelectedIndexChanged handler runs, and that handler calls
    ''' ChangeInLASection.
    ''' </summary>
    Public Sub UpdateLASection()
        AppNo = strApplicationNumber : txtLAApplicationNo.Enabled = False
        cmbLAAddressProof.SelectedIndex = intAddressOrPhotoProof : cmbLAAddressProof.Enabled = False
        cmbLAIdentityProof.SelectedIndex = intIdentityProof : cmbLAIdentityProof.Enabled = False
        cmbLAIncomeProof.SelectedIndex = intIncomeProof : cmbLAIncomeProof.Enabled = False
        IsSignedBI = blnEBIProof : chkLAEBIProofProvided.Enabled = False : MicrCode = strMICRCode : txtLAMICRCode.Enabled = False
        PinCode = strPINCode : txtLAPinCode.Enabled = False
        IsHtWtSubmitted = blnHTWT : chkLAHtWt.Enabled = False
        IsNomPropAppointee = blnNominee : chkLANomProposerAppointee.Enabled = False
    End Sub
#End Region

    ''' <summary>
    ''' Does nothing until both LoadComplete and LoadEXE are set. getSumAssured runs before
    ''' validation and runs again after the allocation step, so the last sum assured follows any
    ''' allocated values.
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

    Private Sub chkPODRider3_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' iAge is refreshed from Age() before recalculating, so the upfront values use the current
        ' age.
        iAge = Age()
        PopulateUpfront()
    End Sub
    ''' <summary>
    ''' Present-value factor of an annuity certain, rounded to 2 decimals, at the reference rate
    ''' plus a fixed 0.01. For example, rate 0.05 and term 10 give 0.06, then (1 - 1.06^-10) / 0.06
    ''' = 0.44161 / 0.06, which rounds to 7.36. A term of 0 gives 0. A rate of -0.01 makes both
    ''' parts zero and returns NaN rather than throwing.
    ''' </summary>
    Function GetNGSVAnnuityFactor(ByVal dblRefRate As Double, ByVal iTerm As Integer) As Double
        Dim SmAssTax As Double
        SmAssTax = 0.01
        GetNGSVAnnuityFactor = Math.Round((1 - ((1 + dblRefRate + SmAssTax) ^ -iTerm)) / (dblRefRate + SmAssTax), 2)
    End Function

    Private Sub cmbInvesmentOption_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
       getSumAssured()

    End Sub

    Private Sub txtRegularIncome_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs)
        getSumAssured()
    End Sub

    Private Sub txtModalPremium_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtModalPremium.TextChanged
        ' Emptying the box writes 0 back, which raises TextChanged again. That second pass is not
        ' empty and runs getSumAssured, so the exit here only skips the empty pass.
        If (String.Equals(txtModalPremium.Text, String.Empty)) Then
            txtModalPremium.Text = 0

            Exit Sub
        Else
            getSumAssured()
        End If
    End Sub

    Private Sub txtSA_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        getSumAssured()
    End Sub

    ''' <summary>
    ''' Regular Pay copies the policy term into the paying term, Five Pay and Ten Pay fix it at 5
    ''' and 10, and any other text leaves txtPPTerm unchanged.
    ''' </summary>
    Private Sub cmbPremPayOption_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbPremPayOption.SelectedIndexChanged
        If cmbPremPayOption.Text = "Regular Pay" Then
            txtPPTerm.Text = cmbPolicyTerm.Text
        ElseIf cmbPremPayOption.Text = "Five Pay" Then
            txtPPTerm.Text = "5"

        ElseIf cmbPremPayOption.Text = "Ten Pay" Then
            txtPPTerm.Text = "10"
        End If
    End Sub
    Private Sub chkFRDRider3_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If Not LoadComplete Then Exit Sub
        CalculateRider3()
    End Sub
    Public Sub CalculateRider3()
        If Not LoadComplete Then Exit Sub
    End Sub
    ''' <summary>
    ''' Returns 0 if loading is not complete or no policy term is chosen. If paying term plus age
    ''' stays within intRiderExitAge, the term is the paying term capped at 30, or 0 when the age is
    ''' outside the entry range. Otherwise it is the years left to the exit age, capped at 30, and
    ''' the entry-age range is not tested on that branch. For example, age 40, paying term 25 and
    ''' exit age 60 give 65 &gt; 60, so the result is 60 - 40 = 20. txtPPTerm must hold an integer
    ''' or Integer.Parse throws.
    ''' </summary>
    Private Function PopulateRiderTermWOP() As Integer
        Dim iTerm As Integer
        If Not LoadComplete Then Exit Function
        If Not cmbPolicyTerm.Text = "" Then
            If (Integer.Parse(txtPPTerm.Text) + Age) <= intRiderExitAge Then

                If (Age >= intMinRiderEntryAge And Age <= intMaxRiderEntryAge) Then
                    If Integer.Parse(txtPPTerm.Text) >= 30 Then
                        iTerm = 30
                    Else
                        iTerm = Integer.Parse(txtPPTerm.Text)
                    End If

                Else
                    iTerm = 0
                End If
            Else
                iTerm = intRiderExitAge - Age
                If iTerm >= 30 Then
                    iTerm = 30
                End If
            End If
            Return iTerm
        Else
            Return 0
        End If
    End Function
    Private Sub cmbSumAssuredMultiple_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If LoadComplete Then

        End If
        ' Runs whether or not loading has finished.
        getSumAssured()
    End Sub

    Private Sub CmbLife_Cover_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

        If LoadComplete Then

        End If
    End Sub

    Private Sub cmbPolicyTerm_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbPolicyTerm.SelectedIndexChanged
        ' The pay-option mapping repeats here so a new policy term also updates a Regular Pay
        ' paying term. It runs only after load and after the sum-assured multiples are refilled.
        If LoadComplete Then
            Fill_SumAssuredMultiple()
            If cmbPremPayOption.Text = "Regular Pay" Then
                txtPPTerm.Text = cmbPolicyTerm.Text
            ElseIf cmbPremPayOption.Text = "Five Pay" Then
                txtPPTerm.Text = "5"

            ElseIf cmbPremPayOption.Text = "Ten Pay" Then
                txtPPTerm.Text = "10"
            End If
        End If
    End Sub
    Public Sub Fill_SumAssuredMultiple()


    End Sub
    Private Sub txtModalPremium_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtModalPremium.KeyPress
        Dim keyAsc As Integer = Asc(e.KeyChar)
        ' When onlynumber returns True the key press is marked handled and the character is not
        ' entered.
        e.Handled = onlynumber(keyAsc)
    End Sub

#Region "PAN Form 60 NRI"
    Private Sub txtLACollectedFirstPremium_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtLACollectedFirstPremium.TextChanged
        Enable_PAn()
    End Sub
    Private Sub cmbLAPayModeFPD_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbLAPayModeFPD.SelectedIndexChanged
        Enable_PAn()
    End Sub
    ''' <summary>
    ''' Nothing changes while TotalFPD is empty. The three checkboxes are offered only when the
    ''' first pay mode is the item at index 0 and the total is at least 45000. For example, 50000
    ''' enables them, while 44999 or any other mode disables them and clears all three flags.
    ''' AndAlso parses TotalFPD only when the index is 0, and non-numeric text then throws.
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
    ''' This handler and the two after it keep PAN, Form 60 and NRI declaration mutually exclusive.
    ''' Setting one clears the other two, and clearing one leaves the others as they are.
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
#End Region

    Public Overrides Sub MaritalChange()
        ' UCase makes the test case-insensitive, so "married" and "MARRIED" both show the spouse
        ' date-of-birth fields.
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

    ''' <summary>
    ''' Shared by the year, month and day combos, so the date is checked again after any one of the
    ''' three changes.
    ''' </summary>
    Private Sub cmbPODSPAge_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbPODSPYear.SelectedIndexChanged, cmbPODSPDay.SelectedIndexChanged, cmbPODSPMonth.SelectedIndexChanged
        If (Not LoadComplete) Then
            Exit Sub
        End If
        ' Days in the month are checked before the date is built, so an impossible date such as day 29 in
        ' February 2023 is rejected with a message. All three combos must hold numbers, or
        ' Int32.Parse throws.
        If System.DateTime.DaysInMonth(Int32.Parse(cmbPODSPYear.Text), Int32.Parse(cmbPODSPMonth.Text)) < Int32.Parse(cmbPODSPDay.Text) Then
            MessageBox.Show("The Date is not present on this month Please Select Another", StrProductName)
            cmbPODSPDay.Focus()
        Else
            txtPODSpouseAge.Text = ageCalculation_IA(New Date(Int32.Parse(cmbPODSPYear.Text), Int32.Parse(cmbPODSPMonth.Text), Int32.Parse(cmbPODSPDay.Text))).ToString()
        End If
    End Sub

    Private Sub cmbAnnuityOption_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbAnnuityOption.SelectedIndexChanged
        ' Either joint-life option needs MaritalStatus to equal "Married" exactly. Otherwise the
        ' user is told and the selection returns to index 0.
        If (cmbAnnuityOption.Text = "Joint Life, Last Survivor without Return of Purchase Price" Or cmbAnnuityOption.Text = "Joint Life, Last Survivor with Return of Purchase Price") And MaritalStatus <> "Married" Then
            MessageBox.Show("Please Select Marital Status to Married", StrProductName, MessageBoxButtons.OK)
            cmbAnnuityOption.SelectedIndex = 0
        End If
    End Sub


    Private Sub TxtBalancedFund_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtBalancedFund.KeyPress
        Dim keyAsc As Integer = Asc(e.KeyChar)
        e.Handled = onlynumber(keyAsc)
    End Sub

    Private Sub TxtSecureFund_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtSecureFund.KeyPress
        Dim keyAsc As Integer = Asc(e.KeyChar)
        e.Handled = onlynumber(keyAsc)
    End Sub

    Private Sub Label5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label5.Click

    End Sub

    Private Sub btntopup_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btntopup.Click
		' Kept alive between clicks, so entries made in the dialog survive until it asks to be
		' closed.
		Dim j As Integer
		If IsNothing(frmtopup_EasyRet) Then
			frmtopup_EasyRet = New frmTopUpEasyRet
			frmtopup_EasyRet.CloseMe = False
		End If
			' The form takes the whole policy term and offers top-up years to five years before it.
			' For example, a 20-year term allows years 1 to 15. An empty term text fails the conversion.
			frmtopup_EasyRet.ProductTerm = cmbPolicyTerm.Text
			frmtopup_EasyRet.AnnualPremium = txtPODAnnualPremium.Text
			frmtopup_EasyRet.PensionProduct = False
			Dim iSelectedIndex As Integer
			' Refills ten year combos. iSelectedIndex is declared outside the loop, so an empty
			' combo takes the index left by the previous combo, or 0 for the first.
			For i As Integer = 1 To 10
				If frmtopup_EasyRet.GetRequiredTopUp_YearCombo(i).Items.Count > 0 Then
					' The chosen year is read before Clear and put back afterwards (year y at index
					' y - 1), so refilling the year list on every open does not lose the user's choice.
					iSelectedIndex = CInt(Val(frmtopup_EasyRet.GetRequiredTopUp_YearCombo(i).Text)) - 1
				End If
				frmtopup_EasyRet.GetRequiredTopUp_YearCombo(i).Items.Clear()
				For j = 1 To Integer.Parse(cmbPolicyTerm.Text - 5)
					frmtopup_EasyRet.GetRequiredTopUp_YearCombo(i).Items.Add(j)
				Next
				' Math.Min clamps a choice beyond the new list to the last year. For example, year
				' 15 (index 14) with a new term of 15 gives 10 items, so year 10 is selected. A
				' term of 5 or less leaves the list empty, and the index becomes -1, clearing the
				' selection.
				frmtopup_EasyRet.GetRequiredTopUp_YearCombo(i).SelectedIndex = Math.Min(iSelectedIndex, frmtopup_EasyRet.GetRequiredTopUp_YearCombo(i).Items.Count - 1)
			Next
		' ShowDialog blocks until the dialog closes, so the flags below reflect what happened in
		' it.
		frmtopup_EasyRet.ShowDialog()

		If frmtopup_EasyRet.SavedSuccessfully Then
			btntopup.BackColor = Color.White
		End If

		' Disposing and dropping the dialog means the next click builds a fresh one, and the
		' TheTopUp functions return 0 until then.
		If frmtopup_EasyRet.CloseMe = True Then
			frmtopup_EasyRet.Dispose()
			frmtopup_EasyRet = Nothing
			btntopup.BackColor = Color.Gray
		End If
	End Sub

    ''' <summary>
    ''' Reads the value stored under "TopUpAmount" plus the year, for example "TopUpAmount3". It
    ''' gives 0 when no dialog exists or the key returns Nothing, and Double.Parse throws on
    ''' non-numeric text.
    ''' </summary>
    Private Function TheTopUpAmount(ByVal YearNo As Integer) As Double
        Dim dblTopUp As Double
        If IsNothing(frmtopup_EasyRet) Then
            dblTopUp = 0
            Exit Function
        End If

        If Not IsNothing(frmtopup_EasyRet.GetDesiredData("TopUpAmount" & YearNo)) Then
            dblTopUp = Double.Parse(frmtopup_EasyRet.GetDesiredData("TopUpAmount" & YearNo))
        End If
        Return dblTopUp

    End Function
    ''' <summary>
    ''' Same lookup as TheTopUpAmount under "BalancedFund" plus the year. Exit Function returns the
    ''' default 0 when no dialog exists.
    ''' </summary>
    Private Function TheTopUpBalancedFund(ByVal YearNo As Integer) As Double
        Dim dblTopUp As Double
        If IsNothing(frmtopup_EasyRet) Then
            dblTopUp = 0
            Exit Function
        Else
            If Not IsNothing(frmtopup_EasyRet.GetDesiredData("BalancedFund" & YearNo)) Then
                dblTopUp = Double.Parse(frmtopup_EasyRet.GetDesiredData("BalancedFund" & YearNo))
                End If
            Return dblTopUp
        End If

    End Function
    ''' <summary>
    ''' Same lookup under "SecuredFund" plus the year, with the same 0 results when no dialog or no
    ''' value exists.
    ''' </summary>
    Private Function TheTopUpSecuredFund(ByVal YearNo As Integer) As Double
        Dim dblTopUp As Double
        If IsNothing(frmtopup_EasyRet) Then
            dblTopUp = 0
            Exit Function
        Else
            If Not IsNothing(frmtopup_EasyRet.GetDesiredData("SecuredFund" & YearNo)) Then
                dblTopUp = Double.Parse(frmtopup_EasyRet.GetDesiredData("SecuredFund" & YearNo))
            End If
            Return dblTopUp
        End If

    End Function
    Sub cmbSalesChannel_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbSalesChannel.SelectedIndexChanged
        If (LoadComplete) Then
        ' After load, it passes the channel index, the "saleschannel" tag and the first premium to
        ' the NotifyPropertyChange delegate. CInt rounds a decimal premium to a whole number and
        ' throws on empty text.
        NotifyPropertyChange.Invoke(cmbSalesChannel.SelectedIndex, "saleschannel", CInt(txtPODTotalFirstPremium.Text))
        End If
    End Sub

    Private Sub cmbPODPaymentMode1_selectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbPODPaymentMode.SelectedIndexChanged
        If LoadComplete Then
            ' BaseProdPaymentMode follows the combo only while blnShowDeleteButton is False. The
            ' notification is sent in both cases.
            If blnShowDeleteButton = False Then BaseProdPaymentMode = cmbPODPaymentMode.Text
            NotifyPropertyChange.Invoke(cmbPODPaymentMode.SelectedIndex, "ppMode", CInt(txtPODTotalFirstPremium.Text))

        End If
    End Sub

End Class
