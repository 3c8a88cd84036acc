' Runs the life-assured section and the premium display of the PureProtect product form. Edits to
' the proof combos, MICR, PIN and the checkboxes all go through ChangeInLASection, which clears
' Common.blnSetData, calls SetLADetails and then objFrmProduct.UpdateLADataINALLPRODUCT.
' UpdateLASection works the other way: it copies the shared Common values into the controls and
' locks them. The illustration-term and rider-3 events call PopulateUpfront, which validates input
' and then writes the premium, rider, tax, arrear and interest values into text boxes, but only
' once LoadComplete and LoadEXE are both true. The PAN, Form 60 and NRI checkboxes are enabled
' only for pay-mode index 0 with a first-premium total of at least 45000.
Imports System.Math
Imports iTextSharp.text
Imports iTextSharp.text.pdf
Imports System.Data.OleDb
Imports System.Data.SqlClient
Imports CrystalDecisions
Imports CrystalDecisions.CrystalReports
Imports System.globalization

Partial Public Class PureProtect : Inherits LAProducts.Product

#Region "declarations"

#End Region

#Region "LipperSection"

    ''' <summary>
    ''' All eight LA change handlers share this one path, so the flag reset always happens before
    ''' SetLADetails and the all-product update.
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
    ''' Setting a combo's SelectedIndex to a new value raises SelectedIndexChanged, so this copy can
    ''' run ChangeInLASection even though each control is disabled right after.
    ''' </summary>
    Public Sub UpdateLASection()
        AppNo = Common.strApplicationNumber
        txtLAApplicationNo.Enabled = False

        ' SelectedIndex accepts only -1 (no selection) up to the item count minus one; any other
        ' Common value throws ArgumentOutOfRangeException.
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

#Region "PremiumCalculation"

    ''' <summary>
    ''' Both flags must be true, so events fired while the form is still loading write nothing.
    ''' </summary>
    Public Overrides Sub PopulateUpfront()
       
        If LoadComplete And LoadEXE Then
            ValidateInputData()
            AllocateUpfrontValues()
        End If

    End Sub

    ''' <summary>
    ''' Math.Round defaults to banker's rounding (2.5 gives 2, 3.5 gives 4). Only the base,
    ''' instalment and total first premiums are rounded; rider, tax, arrear and interest values are
    ''' shown as stored.
    ''' </summary>
    Private Function AllocateUpfrontValues()
        txtPODRiderAmountCover1.Text = txtPODSumAssured.Text
        txtLGROPPremInst.Text = System.Math.Round(dPureProtectPremium)
        txtADBRRider.Text = dADBRPremium
        txtWOP.Text = dWOPRPremium
        txtPremInst.Text = System.Math.Round(dFinalPremium)
        txtServiceTax.Text = dServiceTax
        txtEduCess.Text = dEduCess
        txtPremArrear.Text = dPremiumArrear
        txtSTAndEduCess.Text = dSTEduCessArrear
        txtInterestAmt.Text = dInterestAmount

        ' AgeProofType picks which total is shown: the XRT total when it returns True, otherwise
        ' the WOXRT total.
        If AgeProofType(AgeProof) Then
            txtTotFirstPrem.Text = System.Math.Round(dTotalFirstPremXRT)
        Else
            txtTotFirstPrem.Text = System.Math.Round(dTotalFirstPremWOXRT)
        End If
    End Function

    ''' <summary>
    ''' RiderTerm_changed runs before PopulateUpfront, so the rider terms are already updated when
    ''' the premium fields are refilled.
    ''' </summary>
    Private Sub cmbPODTermofIllustration_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbPODTermofIllustration.SelectedIndexChanged
        If LoadComplete And LoadEXE Then
            RiderTerm_changed()
            PopulateUpfront()
        End If
    End Sub

    Private Sub chkPODRider3_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkPODRider3.CheckedChanged
        iAge = Age
        If chkPODRider3.Checked = True Then
            If Age >= iMinRiderEntryAge And Age <= iMaxRiderEntryAge Then
                ' The rider term is capped by the years left to the maximum exit age. For example,
                ' with an illustration term of 20, an exit age of 65 and age 50, the result is
                ' Min(20, 15) = 15. Integer.Parse throws if the combo text is not numeric.
                txtPODRiderTerm3.Text = Math.Min(Integer.Parse(cmbPODTermofIllustration.Text), (iMaxRiderAxitAge - iAge))
            Else
                MessageBox.Show("The minimum age at entry is " & iMinRiderEntryAge & " Years and the maximum age of entry " & iMaxRiderEntryAge & " Years", StrProductName)
                txtWOP.Text = "0"
                txtPODRiderTerm3.Text = "0"
                ' Unchecking here raises CheckedChanged again, which takes the Else branch and
                ' calls PopulateUpfront; Exit Sub then skips the second call below.
                chkPODRider3.Checked = False
                chkPODRider3.Enabled = False
                Exit Sub
            End If
        Else
            txtWOP.Text = "0"
            txtPODRiderTerm3.Text = "0"
        End If

        PopulateUpfront()

    End Sub

    Private Sub txtLACollectedFirstPremium_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtLACollectedFirstPremium.TextChanged
        Enable_PAn()
    End Sub

    Private Sub cmbLAPayModeFPD_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbLAPayModeFPD.SelectedIndexChanged
        Enable_PAn()
    End Sub

    ''' <summary>
    ''' An empty TotalFPD leaves the checkboxes and flags unchanged. With pay-mode index 0, 45000
    ''' enables all three, while 44999.99 disables them and clears all three flags. Double.Parse
    ''' uses the current culture and throws on text that is not numeric.
    ''' </summary>
    Sub Enable_PAn()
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
    ''' The three declaration flags are kept mutually exclusive: setting one clears the other two,
    ''' and the same rule holds in the Form 60 and NRI handlers below.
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

#Region " Refresh "

    ''' <summary>
    ''' The base method is not called, so TabIndexChanged handlers attached to this form are never
    ''' raised.
    ''' </summary>
    Protected Overrides Sub OnTabIndexChanged(ByVal e As System.EventArgs)

    End Sub

#End Region

    Private Sub lblPODPolicyDate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblPODPolicyDate.Click

    End Sub

End Class
