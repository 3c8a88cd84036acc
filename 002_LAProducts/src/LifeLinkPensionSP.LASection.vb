' Handles the life-assured section and plan fields of a pension product form. Each life-assured
' control's change event goes through one shared routine. That routine clears the shared
' Common.blnSetData flag, refreshes the local details and asks the owning form to pass them on to
' all products. UpdateLASection loads the same fields from Common and locks them. The plan fields
' check the sum assured against a premium-based cap and an age limit, round it to the nearest
' thousand once the user confirms, and derive the vesting age from the illustration term.
Imports System.Data.SqlClient
Imports System.Math

Partial Public Class LifeLinkPensionSP : Inherits Product


    ''' <summary>
    ''' All eight life-assured change handlers funnel here, so a new field in this section should
    ''' call it too; SetLADetails runs before UpdateLADataINALLPRODUCT, so the form-wide update
    ''' comes after the local one.
    ''' </summary>
    Private Sub ChangeInLASection()
        Common.blnSetData = False
        SetLADetails()

        objFrmProduct.UpdateLADataINALLPRODUCT()
    End Sub
    Private Sub cmbLAAddressProof_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbLAAddressProof.SelectedIndexChanged
        ChangeInLASection()
    End Sub

    Private Sub cmbLAIdentityProof_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbLAIdentityProof.SelectedIndexChanged
        ChangeInLASection()
    End Sub

    Private Sub cmbLAIncomeProof_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbLAIncomeProof.SelectedIndexChanged
        ChangeInLASection()
    End Sub

    Private Sub txtLAMICRCode_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtLAMICRCode.TextChanged
        ChangeInLASection()
    End Sub

    Private Sub txtLAPinCode_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtLAPinCode.TextChanged
        ChangeInLASection()
    End Sub

    Private Sub chkLAEBIProofProvided_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkLAEBIProofProvided.CheckedChanged
        ChangeInLASection()
    End Sub

    Private Sub chkLAHtWt_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkLAHtWt.CheckedChanged
        ChangeInLASection()
    End Sub

    Private Sub chkLANomProposerAppointee_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkLANomProposerAppointee.CheckedChanged
        ChangeInLASection()
    End Sub

    ''' <summary>
    ''' Copies the life-assured values held in Common into this form and disables each control so
    ''' they cannot be edited here; setting a combo's SelectedIndex to a new value raises
    ''' SelectedIndexChanged, which runs ChangeInLASection during this load.
    ''' </summary>
    Public Sub UpdateLASection()
        'Label typeset used
        AppNo = Common.strApplicationNumber
        txtLAApplicationNo.Enabled = False

        'Combo typeset used
        cmbLAAddressProof.SelectedIndex = Common.intAddressOrPhotoProof
        cmbLAAddressProof.Enabled = False
        cmbLAIdentityProof.SelectedIndex = Common.intIdentityProof
        cmbLAIdentityProof.Enabled = False
        cmbLAIncomeProof.SelectedIndex = Common.intIncomeProof
        cmbLAIncomeProof.Enabled = False

        'Checkbox typeset used
        IsSignedBI = Common.blnEBIProof
        chkLAEBIProofProvided.Enabled = False

        'text type used
        MicrCode = Common.strMICRCode
        txtLAMICRCode.Enabled = False
        PinCode = Common.strPINCode
        txtLAPinCode.Enabled = False
        'Chk Box
        IsHtWtSubmitted = Common.blnHTWT
        chkLAHtWt.Enabled = False
        IsNomPropAppointee = Common.blnNominee
        chkLANomProposerAppointee.Enabled = False

    End Sub

    'vestingage
    Private Sub lblPODVestingAge_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblPODVestingAge.Click

    End Sub

    'Portfolio Strategy
    Private Sub cmbPODPortfolioStratergy_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbPODPortfolioStratergy.SelectedIndexChanged
        If cmbPODPortfolioStratergy.SelectedIndex = 0 Then
            ShowFunds(True)
            txtFRDMulticapGrowth.Text = 100
        Else
            ShowFunds(True)
            txtFRDMulticapGrowth.Text = 100

        End If

    End Sub

    Private Sub ShowFunds(ByVal show As Boolean)

        lblFRDMulticapGrowth.Visible = show
        txtFRDMulticapGrowth.Visible = show
    End Sub
    Private Sub txtPODSumAssured_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtPODSumAssured.KeyPress
        Dim iChar As Integer
        iChar = Asc(e.KeyChar)
        ' Setting Handled to True drops the keystroke, so the result of Common.onlynumber decides
        ' which keys reach the sum-assured box.
        e.Handled = Common.onlynumber(iChar)
    End Sub
    'basesum assureds
    Private Function ValidateBaseSA() As Boolean
        Dim clsEBIParameters As New EBIParameters
        ValidateBaseSA = True
        Dim intSARemainder As Integer
        ' The cap is the age-based multiple times the annual premium, e.g. a multiple of 10 with a
        ' premium of 20000 gives 200000; both texts must parse as integers or Integer.Parse
        ' throws.
        intMaxSA = Integer.Parse(clsEBIParameters.GetSAMultipleforLTPM(CInt(Age), "LTPM_SAMultiple")) * Integer.Parse(txtPODAnnualPremium.Text)

        If cmbPODTermofIllustration.Text <> "" And cmbPODTermofIllustration.Text <> "Select" Then
            If Double.Parse(txtPODSumAssured.Text) < 0 Then
                MessageBox.Show("The minimum Sum Assured allowed is Rs. 0", StrProductName)
                ValidateBaseSA = False
                Exit Function
            End If
        End If
        ' Rounding to the nearest thousand applies only above intMinSA: 12300 leaves a remainder
        ' of 300 and becomes 12000, while 12700 leaves 700 and becomes 13000. Cancel returns False
        ' and keeps the typed value, and exact multiples leave remainder 0 and skip both prompts.
        If Double.Parse(txtPODSumAssured.Text) > intMinSA Then
            intSARemainder = CInt(Double.Parse(txtPODSumAssured.Text) Mod 1000)
            If intSARemainder > 0 And intSARemainder < 500 Then
                If MessageBox.Show("Your Sum Assured has been rounded off to Rs. " & Double.Parse(txtPODSumAssured.Text) - intSARemainder & " Click OK to accept or Cancel to modify.", StrProductName, MessageBoxButtons.OKCancel) = DialogResult.OK Then
                    txtPODSumAssured.Text = (Double.Parse(txtPODSumAssured.Text) - intSARemainder).ToString()
                Else
                    ValidateBaseSA = False
                    Exit Function

                End If
            ElseIf intSARemainder >= 500 Then

                If MessageBox.Show("Your Sum Assured has been rounded off to Rs. " & Double.Parse(txtPODSumAssured.Text) - intSARemainder + 1000 & " Click OK to accept or Cancel to modify.", StrProductName, MessageBoxButtons.OKCancel) = DialogResult.OK Then
                    txtPODSumAssured.Text = (Double.Parse(txtPODSumAssured.Text) - intSARemainder + 1000).ToString()
                Else
                    ValidateBaseSA = False
                    Exit Function

                End If

            End If

        End If

        ' The age check comes first, so when Age exceeds intMaxAge the sum-assured cap is not
        ' checked at all.
        If Age > intMaxAge Then

            MessageBox.Show("Invalid Age should be below" & intMaxAge, StrProductName, MessageBoxButtons.OK)
            ValidateBaseSA = False
        Else
            ' An amount over the cap is replaced by the cap itself and the check returns False, so
            ' the box does not keep a value above intMaxSA after this step.
            If intMaxSA < Double.Parse(txtPODSumAssured.Text) Then
                MessageBox.Show("Sum Assured cannot be more than " & intMaxSA, StrProductName, MessageBoxButtons.OK)
                txtPODSumAssured.Text = intMaxSA
                ValidateBaseSA = False
            Else
            End If


        End If
    End Function

    Private Sub txtPODSumAssured_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtPODSumAssured.Validated

        If (Not ValidateBaseSA()) Then
            Exit Sub
        End If
    End Sub
    Private Sub cmbPODTermofIllustration_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbPODTermofIllustration.SelectedIndexChanged
        'Vestage
        If cmbPODTermofIllustration.SelectedItem <> Nothing Then
            ' Vesting age is the term plus the current age, e.g. a 20-year term at age 35 gives
            ' 55; the selected term text must be numeric for Integer.Parse.
            txtVestingAge.Text = Integer.Parse(cmbPODTermofIllustration.Text) + Age
        End If


    End Sub

End Class
