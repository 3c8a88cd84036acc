' Keeps the life-assured section of the retirement product form in step with the product screen.
' Each life-assured input handler funnels into ChangeInLASection, which reloads the section's
' details and pushes them to every product through objFrmProduct. UpdateLASection instead fills
' the controls from stored values and locks them. Other handlers enable the PAN, Form 60 and NRI
' declaration boxes and keep them mutually exclusive, show spouse birth-date fields only for
' married status, and compute the spouse age and an annuity factor.
Imports System.Math
Partial Public Class ShubhRetirementSolution
    Inherits Product



    ''' <summary>
    ''' blnSetData is cleared before SetLADetails runs, and only then is the product form told to
    ''' refresh all products, so every edit in this section re-syncs the shared life-assured data.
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
    ''' Setting SelectedIndex on a combo raises its SelectedIndexChanged handler when the index
    ''' actually changes, so ChangeInLASection may run during this load.
    ''' </summary>
    Public Sub UpdateLASection()
        AppNo = strApplicationNumber
        txtLAApplicationNo.Enabled = False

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


    ''' <summary>
    ''' Runs only after both LoadComplete and LoadEXE are true, and always validates input before
    ''' allocating upfront values.
    ''' </summary>
    Public Overrides Sub PopulateUpfront()
        If LoadComplete And LoadEXE Then
            Call ValidateInputData()
            Call AllocateUpfrontValues()
        End If
    End Sub

    Private Function AllocateUpfrontValues()
    End Function

    ''' <summary>
    ''' Copies Age into iAge first so the recomputation uses the current age.
    ''' </summary>
    Private Sub chkPODRider3_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        iAge = Age
        PopulateUpfront()
    End Sub

    ''' <summary>
    ''' The discount rate is the reference rate plus a fixed 0.01 spread. For example, rate 0.06 and
    ''' term 10 give i = 0.07, then (1 - 1.07^-10) / 0.07 ≈ 0.4917 / 0.07 ≈ 7.02 after rounding to
    ''' two places.
    ''' </summary>
    Function GetNGSVAnnuityFactor(ByVal dblRefRate As Double, ByVal iTerm As Integer) As Double
        Dim dblspreadNGSV As Double = 0.01
        'ngsv annuity factor = (1-(1+NGSV Discounting Int Rate)^(-Term))/NGSV Discounting Int Rate
        Return Round(((1 - (1 + dblRefRate + dblspreadNGSV) ^ (-iTerm)) / (dblRefRate + dblspreadNGSV)), 2)
    End Function

    Private Sub txtModalPremium_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtModalPremium.KeyPress
        ' When onlynumber returns True the key press is discarded, so that function decides which
        ' characters reach the premium box.
        e.Handled = onlynumber(Asc(e.KeyChar))
    End Sub
    ''' <summary>
    ''' An empty TotalFPD leaves every box as it is. Pay mode index 0 with a total of 45000 enables
    ''' all three boxes, while 44999 clears and disables them. Non-numeric text makes Double.Parse
    ''' throw.
    ''' </summary>
    Public Sub Enable_PAn()
        If TotalFPD <> "" Then
            If cmbLAPayModeFPD.SelectedIndex = 0 AndAlso Double.Parse(CStr(TotalFPD)) >= 45000 Then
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
    Private Sub txtLACollectedFirstPremium_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtLACollectedFirstPremium.TextChanged
        Call Enable_PAn()
    End Sub
    Private Sub cmbLAPayModeFPD_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbLAPayModeFPD.SelectedIndexChanged
        Call Enable_PAn()
    End Sub
    ''' <summary>
    ''' Checking PAN clears the other two declarations. Unchecking changes nothing, and because each
    ''' sibling handler acts only on True, the clearing does not cascade.
    ''' </summary>
    Private Sub ChkPan_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChkPan.CheckedChanged
        If IsPan = True Then
            IsForm60 = False
            IsPanDeclarationNRI = False
        End If
    End Sub

    ''' <summary>
    ''' Same exclusion rule as the PAN box, seen from Form 60.
    ''' </summary>
    Private Sub chkFrm60_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkFrm60.CheckedChanged
        If IsForm60 = True Then
            IsPan = False
            IsPanDeclarationNRI = False
        End If
    End Sub
    ''' <summary>
    ''' Same exclusion rule as the PAN box, seen from the NRI declaration.
    ''' </summary>
    Private Sub chkNRI_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChkNRI.CheckedChanged
        If IsPanDeclarationNRI = True Then
            IsPan = False
            IsForm60 = False
        End If
    End Sub
    ''' <summary>
    ''' The comparison ignores case, so "married" also shows the spouse fields. Any other value,
    ''' including empty, hides them.
    ''' </summary>
    Public Overrides Sub MaritalChange()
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
    ''' One handler serves the year, day and month combos. The LoadComplete guard stops parsing
    ''' while the form is still loading, and Integer.Parse throws if any combo text is empty or
    ''' non-numeric.
    ''' </summary>
    Private Sub cmbPODSPAge_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbPODSPYear.SelectedIndexChanged, cmbPODSPDay.SelectedIndexChanged, cmbPODSPMonth.SelectedIndexChanged
        If LoadComplete = False Then Exit Sub

        ' For example, 30 February 2023 fails because DaysInMonth returns 28, which is less than
        ' 30.
        If System.DateTime.DaysInMonth(Integer.Parse(cmbPODSPYear.Text), Integer.Parse(cmbPODSPMonth.Text)) < Integer.Parse(cmbPODSPDay.Text) Then
            MessageBox.Show("The Date is not present on this month Please Select Another", StrProductName)
            cmbPODSPDay.Focus()
        Else

            ' The date is assembled as month/day/year and parsed with the invariant culture, which
            ' reads that order regardless of machine settings.
            txtPODSpouseAge.Text = ageCalculation_IA(DateTime.Parse(cmbPODSPMonth.Text & "/" & cmbPODSPDay.Text & "/" & cmbPODSPYear.Text, System.Globalization.CultureInfo.InvariantCulture)).ToString
        End If
    End Sub


    Private Sub btnGenerateEBI_ContextMenuChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGenerateEBI.ContextMenuChanged

    End Sub
End Class
