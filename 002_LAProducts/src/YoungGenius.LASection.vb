' Handles the YoungGenius form's LA section, plus its PAN options and premium fields. Every LA
' control change goes through ChangeInLASection, which rebuilds the LA details and hands them to
' objFrmProduct. UpdateLASection works the other way: it loads the stored values into the controls
' and locks them. The first-premium amount and pay mode decide whether the PAN, Form 60 and NRI
' choices are offered. The modal premium drives the annual premium and the sum assured. Several
' handlers do nothing until LoadComplete is set.
Option Strict Off
Option Explicit On

Imports System.Data.SqlClient

Imports Microsoft.Office.Interop
Imports System.Data.OleDb
Partial Public Class YoungGenius
    Inherits LAProducts.Product

    ''' <summary>
    ''' The order is fixed: blnSetData is cleared first, SetLADetails runs next, and objFrmProduct
    ''' is told to update only after that.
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
    ''' Copies the stored str, int and bln values into the LA properties and combo indexes, and
    ''' disables each control right after so the section becomes read-only. Assigning a different
    ''' SelectedIndex raises SelectedIndexChanged, so ChangeInLASection can run while this method is
    ''' still going.
    ''' </summary>
    Sub UpdateLASection()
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
    ''' Does nothing unless both LoadComplete and LoadEXE are True; validation always runs before
    ''' allocation.
    ''' </summary>
    Public Overrides Sub PopulateUpfront()

        If LoadComplete And LoadEXE Then
            ValidateInputData()
            AllocateUpfrontValues()
        End If

    End Sub

    Private Function AllocateUpfrontValues()

    End Function

    Private Sub chkPODRider3_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        iAge = Age
        PopulateUpfront()
    End Sub

    ''' <summary>
    ''' Although named for the modal premium, this handles txtAnnualPremium.KeyPress. When
    ''' onlynumber returns True the key is marked handled, so the character never reaches the box.
    ''' </summary>
    Private Sub txtPODModalPremium_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles txtAnnualPremium.KeyPress
        Dim KeyAscii As Integer = Asc(e.KeyChar)
        e.Handled = onlynumber(KeyAscii)
    End Sub

    Private Sub txtLACollectedFirstPremium_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtLACollectedFirstPremium.TextChanged
        Enable_PAn()
    End Sub
    Private Sub cmbLAPayModeFPD_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbLAPayModeFPD.SelectedIndexChanged
        Enable_PAn()
    End Sub
    ''' <summary>
    ''' With an empty TotalFPD nothing changes. With pay mode index 0, TotalFPD "45000" enables all
    ''' three boxes. "44999.99" disables them and clears all three flags. VB's And does not
    ''' short-circuit, so Double.Parse runs even when the pay mode is not 0.
    ''' </summary>
    Sub Enable_PAn()
        If TotalFPD <> "" Then
            If (cmbLAPayModeFPD.SelectedIndex = 0 And (Double.Parse(TotalFPD) >= 45000)) Then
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
    ''' This handler and the two below keep the three PAN choices mutually exclusive: checking one
    ''' clears the other two flags, while unchecking one clears nothing.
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
    ''' UCase makes the match case-insensitive, so "married" takes the same early exit.
    ''' </summary>
    Public Overrides Sub MaritalChange()
        Select Case UCase(MaritalStatus)
            Case "MARRIED"
                Exit Sub
        End Select
    End Sub

    ''' <summary>
    ''' The three combos share this handler, and it is ignored until loading finishes. For year
    ''' 2023, month 2 and day 29, DaysInMonth gives 28, which is less than 29, so the message is
    ''' shown and focus returns to the day box.
    ''' </summary>
    Private Sub cmbPODSPAge_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmbPODSPYear.SelectedIndexChanged, cmbPODSPDay.SelectedIndexChanged, cmbPODSPMonth.SelectedIndexChanged
        If LoadComplete = False Then Exit Sub
        If Date.DaysInMonth(Integer.Parse(cmbPODSPYear.Text), Integer.Parse(cmbPODSPMonth.Text)) < Integer.Parse(cmbPODSPDay.Text) Then
            System.Windows.Forms.MessageBox.Show("The Date is not present on this month Please Select Another", StrProductName)
            cmbPODSPDay.Focus()
        Else
            ' The date text is built in month/day/year order, e.g. "2/29/2024", and Date.Parse reads
            ' it month first with the invariant culture.
            txtPODChildAge.Text = ageCalculation_IA(Date.Parse(cmbPODSPMonth.Text & "/" & cmbPODSPDay.Text & "/" & cmbPODSPYear.Text, System.Globalization.CultureInfo.InvariantCulture)).ToString
        End If
    End Sub
    ''' <summary>
    ''' An empty box is set to 0, which raises TextChanged again and takes the Else branch. For
    ''' modal "1200" and multiplier "10", the annual premium becomes "1200" and the sum assured
    ''' 12000. A decimal premium such as "1200.5" makes Int32.Parse throw.
    ''' </summary>
    Private Sub txtPODModalPremium_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtPODModalPremium.TextChanged
        If Not LoadComplete Then Exit Sub

        If String.Equals(txtPODModalPremium.Text, String.Empty) Then
            txtPODModalPremium.Text = 0
        Else
            txtAnnualPremium.Text = Convert.ToString((Double.Parse(txtPODModalPremium.Text)))
            txtSumAssured.Text = Int32.Parse(txtAnnualPremium.Text) * Int32.Parse(cmbSAMult.Text)
        End If

    End Sub
End Class
