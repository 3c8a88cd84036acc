' Manages the life assured section of the LifeGuard product form and the upfront premium fields.
' Any edit to a life assured control clears blnSetData, runs SetLADetails and then pushes the data
' to every product through objFrmProduct. UpdateLASection goes the other way: it loads stored
' values into those controls and locks them. PopulateUpfront copies computed premium figures into
' text boxes, but only once both LoadComplete and LoadEXE are true. Enable_PAn decides from the
' pay mode and total first premium whether the PAN, Form 60 and NRI choices are offered, and their
' handlers keep at most one of them set.
Imports System.data.oledb

Partial Public Class LifeGuard
    Inherits Product


    ''' <summary>
    ''' Shared by every life assured change handler, so the order is always: clear blnSetData, run
    ''' SetLADetails, then push to all products.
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
    ''' Assigning SelectedIndex raises SelectedIndexChanged when the index actually changes, so
    ''' loading values here can run ChangeInLASection before each control is disabled.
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

    Public Overrides Sub PopulateUpfront()

        If LoadComplete And LoadEXE Then
            ValidateInputData()

            AllocateUpfrontValues()
        End If

    End Sub

    ''' <summary>
    ''' Math.Round with no mode rounds halves to even, so a premium of 1234.5 shows as 1234 and
    ''' 1235.5 shows as 1236.
    ''' </summary>
    Private Function AllocateUpfrontValues()
        txtLGROPPremInst.Text = Math.Round(dLifeGuardPremium)
        txtADBRRider.Text = dADBRPremium
        txtWOP.Text = dWOPRPremium

        ' The NSAP charge is added only when AgeProofType accepts AgeProof. For example, a final
        ' premium of 10000.4 plus 100 in charges shows 10100; otherwise NSAP shows 0 and the
        ' premium shows 10000.
        If AgeProofType(AgeProof) = True Then

            txtNSAP.Text = dNSAPCharges
            txtPremInst.Text = Math.Round(dFinalPremium + dNSAPCharges)
        Else

            txtNSAP.Text = "0"
            txtPremInst.Text = Math.Round(dFinalPremium)
        End If

        txtServiceTax.Text = dServiceTax
        txtEduCess.Text = dEduCess
        txtPremArrear.Text = dPremiumArrear
        txtSTAndEduCess.Text = (dSTEduCessArrear)
        txtInterestAmt.Text = dInterestAmount
        ' The same age proof test chooses which total is shown: the total with XRT or the total
        ' without it.
        If AgeProofType(AgeProof) = True Then

            txtTotFirstPrem.Text = Math.Round(dTotalFirstPremXRT)

        Else
            txtTotFirstPrem.Text = Math.Round(dTotalFirstPremWOXRT)
        End If

    End Function

    Private Sub cmbPODTermofIllustration_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbPODTermofIllustration.SelectedIndexChanged
        ' This handler checks the load flags before calling, while the rider handler below relies
        ' on the check inside PopulateUpfront.
        If LoadComplete And LoadEXE Then

            PopulateUpfront()
        End If
    End Sub

    Private Sub chkPODRider3_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkPODRider3.CheckedChanged
        PopulateUpfront()
    End Sub

    Private Sub txtLACollectedFirstPremium_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtLACollectedFirstPremium.TextChanged
        Enable_PAn()
    End Sub

    Private Sub cmbLAPayModeFPD_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbLAPayModeFPD.SelectedIndexChanged
        Enable_PAn()
    End Sub

    Public Sub Enable_PAn()
        ' An empty TotalFPD leaves the checkboxes and flags exactly as they were.
        If TotalFPD <> "" Then

            ' Only pay mode index 0 with a total of at least 45000 enables the choices, so 45000
            ' enables them and 44999 does not. When they are disabled, all three flags are cleared
            ' so that no stale choice survives.
            If (cmbLAPayModeFPD.SelectedIndex = 0 AndAlso Double.Parse(TotalFPD) >= 45000) Then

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
        ' Setting one of the three flags clears the other two, and the Form 60 and NRI handlers
        ' below follow the same rule. Clearing a flag does nothing further here, because each
        ' handler acts only when its own flag is true.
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

End Class
