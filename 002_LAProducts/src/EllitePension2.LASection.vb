' Keeps the life-assured (LA) section of the EllitePension2 product form in step with shared LA
' data, and sets the fund split for the chosen portfolio strategy. Each change to an LA proof
' combo, the MICR or PIN text, or an LA checkbox goes through ChangeInLASection, which rebuilds
' the LA details and then asks objFrmProduct to push them to all products. UpdateLASection works
' the other way: it loads the shared stored values into the controls and locks them.
Partial Public Class EllitePension2
    Inherits Product

    ''' <summary>
    ''' The order matters: blnSetData is cleared before SetLADetails runs, and the form-wide update
    ''' runs only after the LA details have been set.
    ''' </summary>
    Private Sub ChangeInLASection()
        blnSetData = False

        SetLADetails()

        objFrmProduct.UpdateLADataINALLPRODUCT()

    End Sub
    ''' <summary>
    ''' Each LA control handler in this file does nothing but delegate to ChangeInLASection.
    ''' </summary>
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
    ''' Each control is disabled after its value is loaded, which makes the section read-only.
    ''' Setting SelectedIndex to a different index raises SelectedIndexChanged, which also routes
    ''' through ChangeInLASection.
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

    Private Sub GPPLP_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles GPPLP.Enter

    End Sub

    Private Sub cmbPODPortfolioStratergy_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbPODPortfolioStratergy.SelectedIndexChanged
        ' Index 0 hides the panel and fixes the split at 75 for multi-cap growth and 25 for
        ' income, totalling 100. Any other index zeroes all seven funds and shows the panel for
        ' manual entry.
        If cmbPODPortfolioStratergy.SelectedIndex = 0 Then
            pnlFundAllocation.Visible = False
            txtMultiCapGrowth.Text = 75
            txtbluechip.Text = 0
            txtOpportunity.Text = 0
            txtDynamic.Text = 0
            txtMultiBalaced.Text = 0
            txtIncome.Text = 25
            txtMoneyMarket.Text = 0
        Else
            pnlFundAllocation.Visible = True
            txtMultiCapGrowth.Text = 0
            txtbluechip.Text = 0
            txtOpportunity.Text = 0
            txtDynamic.Text = 0
            txtMultiBalaced.Text = 0
            txtIncome.Text = 0
            txtMoneyMarket.Text = 0
        End If
    End Sub

End Class
