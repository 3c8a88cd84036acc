Partial Public Class EasyRetirementSP
    Inherits Product

#Region "LASection"

    ''' <summary>
    ''' blnSetData is cleared before SetLADetails, and the product-wide update runs last so the
    ''' other products receive the values just set here.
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
    ''' Copies the shared LA values into this screen and locks the fields. Setting a SelectedIndex
    ''' to a new value raises the handlers above, which run ChangeInLASection and push the values
    ''' back to all products.
    ''' </summary>
    Public Sub UpdateLASection()
        AppNo = Common.strApplicationNumber
        'Enabling Validation  to Disable Controls in LA Section Once they enter the LA Section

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
#End Region

    Public Overrides Sub PopulateUpfront()
        ' Runs only once loading is finished and LoadEXE is set. This keeps recalculation from
        ' firing while controls are still being filled.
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

        iAge = Age ' added for the effect when Age modified
        PopulateUpfront()
    End Sub

    Public Function GetNGSVAnnuityFactor(ByVal dblRefRate As Double, ByVal iTerm As Integer) As Double
        Dim dblMortality As Double
        'changes as per Annexure DT19.05.2007
        dblMortality = 0.01
        ' Annuity-certain factor at rate dblRefRate plus a fixed 0.01 mortality loading, rounded
        ' to 2 places. For example, dblRefRate 0.05 and iTerm 10 give (1 - 1.06^-10) / 0.06 =
        ' 7.36. The divisor is zero when dblRefRate is -0.01. The iTerm parameter hides the class
        ' field of the same name.
        GetNGSVAnnuityFactor = Math.Round((1 - ((1 + dblRefRate + dblMortality) ^ (-iTerm))) / (dblRefRate + dblMortality), 2)
    End Function

    Private Sub cmbInvesmentOption_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        getSumAssured()
    End Sub

    Private Sub txtRegularIncome_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs)
        getSumAssured()
    End Sub

    Private Sub txtModalPremium_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtModalPremium.TextChanged

        ' Writing "0" raises TextChanged again, and that second pass reaches getSumAssured. So an
        ' emptied box is recalculated as zero premium.
        If String.Equals(txtModalPremium.Text, String.Empty) Then

            txtModalPremium.Text = 0

        Else

            getSumAssured()

        End If
    End Sub

    Private Sub txtSA_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

        getSumAssured()

    End Sub


    Private Sub chkFRDRider3_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

        If LoadComplete = False Then Exit Sub

        Call CalculateRider3()

    End Sub

    Public Sub CalculateRider3()

        If LoadComplete = False Then Exit Sub

    End Sub

    Private Sub cmbSumAssuredMultiple_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

        If LoadComplete = True Then

        End If
        getSumAssured()

    End Sub

    Private Sub CmbLife_Cover_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

        If LoadComplete = True Then


        End If

    End Sub

    Private Sub cmbPolicyTerm_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbPolicyTerm.SelectedIndexChanged

        If LoadComplete = True Then

            Call Fill_SumAssuredMultiple()

        End If

    End Sub

    Public Sub Fill_SumAssuredMultiple()


    End Sub


    Private Sub txtModalPremium_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtModalPremium.KeyPress
        Dim acode As Integer
        acode = Asc(e.KeyChar)
        ' A True result from onlynumber marks the key handled, which drops it from the text box.
        e.Handled = Common.onlynumber(acode)
    End Sub

    Private Sub txtLACollectedFirstPremium_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtLACollectedFirstPremium.TextChanged

        Enable_PAn()

    End Sub

    Private Sub cmbLAPayModeFPD_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbLAPayModeFPD.SelectedIndexChanged

        Enable_PAn()

    End Sub

    Public Sub Enable_PAn()

        '20377      enable the PAN, Form 60 and NRI option only for the PAY mode(one time) and FIRST PAY MODE is at least 45000
        If TotalFPD <> "" Then
            ' Index 0 is the one-time pay mode. When TotalFPD is empty, nothing changes and the
            ' boxes keep their last state. A value that is not numeric makes Double.Parse throw.
            If cmbLAPayModeFPD.SelectedIndex = 0 AndAlso Double.Parse(TotalFPD) >= 45000 Then

                ChkPan.Enabled = True
                chkFrm60.Enabled = True
                ChkNRI.Enabled = True

            Else

                ChkPan.Enabled = False
                chkFrm60.Enabled = False

                ' Dropping below the threshold also clears any PAN, Form 60 or NRI choice already
                ' made, not just the ability to change it.
                IsPan = False
                IsForm60 = False
                IsPanDeclarationNRI = False
                ChkNRI.Enabled = False
            End If
        End If

    End Sub


    Private Sub ChkPan_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChkPan.CheckedChanged

        '20377      Unselect all the options(PAN, Form 6o, NRI) once other option is selected
        If IsPan = True Then
            IsForm60 = False
            IsPanDeclarationNRI = False

        End If

    End Sub


    Private Sub chkFrm60_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkFrm60.CheckedChanged

        '20377      Unselect all the options(PAN, Form 6o, NRI) once other option is selected
        If IsForm60 = True Then

            IsPan = False
            IsPanDeclarationNRI = False

        End If

    End Sub


    Private Sub chkNRI_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChkNRI.CheckedChanged

        '20377      Unselect all the options(PAN, Form 6o, NRI) once other option is selected
        If IsPanDeclarationNRI = True Then

            IsPan = False
            IsForm60 = False

        End If

    End Sub

    Public Overrides Sub MaritalChange()

        ' UCase makes the marital comparison ignore case. Spouse date and age fields are shown
        ' only for married applicants.
        Select Case UCase(MaritalStatus)
            Case "MARRIED"
                cmbPODSPMonth.Visible = True
                cmbPODSPDay.Visible = True
                cmbPODSPYear.Visible = True
                lblPODSpouseDataofBirth.Visible = True
                txtPODSpouseAge.Visible = True
                lblSpouseAGe.Visible = True
            Case Else
                lblPODSpouseDataofBirth.Visible = False
                cmbPODSPMonth.Visible = False
                cmbPODSPDay.Visible = False
                cmbPODSPYear.Visible = False
                txtPODSpouseAge.Visible = False
                lblSpouseAGe.Visible = False
        End Select
    End Sub

    Private Sub cmbPODSPAge_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbPODSPYear.SelectedIndexChanged, cmbPODSPDay.SelectedIndexChanged, cmbPODSPMonth.SelectedIndexChanged

        If LoadComplete = False Then Exit Sub

        'Code added Bug id:2523
        If Date.DaysInMonth(Integer.Parse(cmbPODSPYear.Text), Integer.Parse(cmbPODSPMonth.Text)) < Integer.Parse(cmbPODSPDay.Text) Then
            MessageBox.Show("The Date is not present on this month Please Select Another", StrProductName)
            cmbPODSPDay.Focus()
        Else
            ' The date is built from the year, month and day values directly, independent of the
            ' current culture's order.
            txtPODSpouseAge.Text = Common.ageCalculation_IA(New Date(Integer.Parse(cmbPODSPYear.Text), Integer.Parse(cmbPODSPMonth.Text), Integer.Parse(cmbPODSPDay.Text))).ToString
        End If
    End Sub

    Private Sub cmbAnnuityOption_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbAnnuityOption.SelectedIndexChanged

        ' Not Applicable for all other products

        If (cmbAnnuityOption.Text = "Joint Life, Last Survivor without Return of Purchase Price" Or cmbAnnuityOption.Text = "Joint Life, Last Survivor with Return of Purchase Price") And MaritalStatus <> "Married" Then
            MessageBox.Show("Please Select Marital Status to Married", StrProductName, MessageBoxButtons.OK)
            cmbAnnuityOption.SelectedIndex = 0

        End If


    End Sub

    Private Sub TxtBalancedFund_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtBalancedFund.KeyPress
        Dim acode As Integer
        acode = Asc(e.KeyChar)
        e.Handled = Common.onlynumber(acode)
    End Sub

    Private Sub TxtSecureFund_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtSecureFund.KeyPress
        Dim acode As Integer
        acode = Asc(e.KeyChar)
        e.Handled = Common.onlynumber(acode)
    End Sub

    Private Sub Label5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label5.Click

    End Sub

    Private Sub btntopup_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btntopup.Click


        ' If frmtopup_EasyRet is not instanciated i.e. the Topup button is clicked now for the first time while filling in the proposal, do the below
        If IsNothing(frmtopup_EasyRet) Then

            frmtopup_EasyRet = New frmTopUpEasyRet ' Initiate an instance

            ' Since the instance is not already created, allow the instance to save the topup details checked below
            frmtopup_EasyRet.CloseMe = False   ' when the topup screen is not used, we need to set this as False
        End If
            'The following values are set, because these values are validated in the topup screen
            frmtopup_EasyRet.ProductTerm = cmbPolicyTerm.Text    ' Set the Proposal Term                        
            frmtopup_EasyRet.AnnualPremium = txtModalPremium.Text ' Set the Annual Premium
            frmtopup_EasyRet.PensionProduct = False


            ' Fill the list on this screen building the Years list from the Settings
            Dim intSelectedIndex, i As Integer
            ' For all the year text boxes
            For iYearNo As Integer = 1 To 10
                ' Get the selected index
                If frmtopup_EasyRet.GetRequiredTopUp_YearCombo(iYearNo).Items.Count > 0 Then
                    ' The year chosen before is kept: year y stands at index y - 1 of the rebuilt list.
                    intSelectedIndex = CInt(Val(frmtopup_EasyRet.GetRequiredTopUp_YearCombo(iYearNo).Text)) - 1
                End If

                ' Clear the items
                frmtopup_EasyRet.GetRequiredTopUp_YearCombo(iYearNo).Items.Clear()
                ' Add items to the YearNo combo upto the Age of the Benefit Chosen (Monthly / Quarterlly / Semi annual / yearly)
                For i = 1 To Integer.Parse(CDbl(cmbPolicyTerm.Text) - 5) ' Proposed was to loop for 6 - Policyterm

                    frmtopup_EasyRet.GetRequiredTopUp_YearCombo(iYearNo).Items.Add(i)


                Next
                ' Set the selected Index
                frmtopup_EasyRet.GetRequiredTopUp_YearCombo(iYearNo).SelectedIndex = Math.Min(intSelectedIndex, frmtopup_EasyRet.GetRequiredTopUp_YearCombo(iYearNo).Items.Count - 1)
            Next

        ' Show this when the Topup Button is clicked
        frmtopup_EasyRet.ShowDialog()

        ' If Savedsuccessfully, Change the color of the button status
        If frmtopup_EasyRet.SavedSuccessfully Then
            btntopup.BackColor = Color.White
        End If

        ' Close according to Topup Form
        If frmtopup_EasyRet.CloseMe Then

            frmtopup_EasyRet.Dispose()
            frmtopup_EasyRet = Nothing

            'Change the color of the button status
            btntopup.BackColor = System.Drawing.Color.Gray


        End If

    End Sub


    ''' <summary>
    ''' Returns 0 when no dialog exists or when the year has no stored amount. A stored value that
    ''' is not numeric makes Double.Parse throw.
    ''' </summary>
    Private Function TheTopUpAmount(ByVal YearNo As Integer) As Double


        ' If the topup button was not clicked, then return zero
        If IsNothing(frmtopup_EasyRet) = True Then

            TheTopUpAmount = 0
        Else

            ' If amount is present for the year, say 3rd year, the return
            If IsNothing(frmtopup_EasyRet.GetDesiredData("TopUpAmount" & YearNo)) = False Then

                TheTopUpAmount = Double.Parse(frmtopup_EasyRet.GetDesiredData("TopUpAmount" & YearNo))
            End If
        End If

    End Function

    Private Function TheTopUpBalancedFund(ByVal YearNo As Integer) As Double


        ' If the topup button was not clicked, then return zero
        If IsNothing(frmtopup_EasyRet) = True Then

            TheTopUpBalancedFund = 0
        Else

            ' If Balanced Fund is present for the year, say 3rd year, the then return
            If IsNothing(frmtopup_EasyRet.GetDesiredData("BalancedFund" & YearNo)) = False Then

                TheTopUpBalancedFund = Double.Parse(frmtopup_EasyRet.GetDesiredData("BalancedFund" & YearNo))
            End If
        End If

    End Function

    Private Function TheTopUpSecuredFund(ByVal YearNo As Integer) As Double


        ' If the topup button was not clicked, then return zero
        If IsNothing(frmtopup_EasyRet) = True Then

            TheTopUpSecuredFund = 0
        Else

            ' If Secured Fund is present for the year, say 3rd year, the then return
            If IsNothing(frmtopup_EasyRet.GetDesiredData("SecuredFund" & YearNo)) = False Then

                TheTopUpSecuredFund = Double.Parse(frmtopup_EasyRet.GetDesiredData("SecuredFund" & YearNo))
            End If
        End If

    End Function

    Private Sub cmbPODPaymentMode1_selectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbPPO.SelectedIndexChanged
        If LoadComplete Then
            ' NotifyPropertyChange must be assigned before LoadComplete is set, because invoking
            ' the delegate while it is Nothing throws.
            NotifyPropertyChange(0, "ppMode", txtTotalPremium.Text)
        End If
    End Sub

    '12810

    Public Sub cmbSalesChannel_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbSalesChannel.SelectedIndexChanged
        ' Notifications are sent only after loading, so filling the combo during setup does not
        ' report a change.
        If LoadComplete Then
            NotifyPropertyChange(cmbSalesChannel.SelectedIndex, "saleschannel", txtTotalPremium.Text)
        End If
    End Sub

End Class
