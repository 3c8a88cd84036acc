' Handles the annuity-option inputs: two radio buttons choose whether the user enters a modal
' premium or an annuity amount, and the annual premium or modal premium is recalculated from the
' entered value and the payment mode. Separately, the first-premium amount and its pay mode decide
' whether the PAN, Form 60 and NRI declaration checkboxes are enabled, and their handlers keep at
' most one of those flags set.
Imports System.Data.SqlTypes
Imports System.Data.SqlClient
Imports System.Drawing.Printing


Partial Public Class ForeverIncome
    Inherits Product

    Private Sub RDModal_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles RDModal.CheckedChanged
        If Me.LoadComplete Then

            ' The state of RDModal alone decides the outcome, which is why the RDAnnuty handler
            ' repeats this same body.
            If RDModal.Checked = True Then
                txtPODModalPremium.Enabled = True
                txtAnnuty.Enabled = False
                ' Monthly modes annualise by 12; other modes copy the value unchanged. For
                ' example, a monthly modal premium of 1000 gives 12000.
                If cmbPODPaymentMode.Text = "Monthly-ECS" Or cmbPODPaymentMode.Text.ToUpper() = "MONTHLY-DIRECT DEBIT" Then
                    txtPODAnnualPremium.Text = Convert.ToInt64(txtPODModalPremium.Text) * 12
                Else
                    txtPODAnnualPremium.Text = Convert.ToInt64(txtPODModalPremium.Text)
                End If
            Else
                ' In annuity mode the annual premium resets to 0 and only the annuity box accepts
                ' input.
                txtPODAnnualPremium.Text = 0
                txtPODModalPremium.Enabled = False
                txtAnnuty.Enabled = True
            End If
        End If

    End Sub
    Private Sub RDAnnuty_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles RDAnnuty.CheckedChanged
        If Me.LoadComplete Then
            If RDModal.Checked = True Then
                txtPODModalPremium.Enabled = True
                txtAnnuty.Enabled = False
                If cmbPODPaymentMode.Text = "Monthly-ECS" Or cmbPODPaymentMode.Text.ToUpper() = "MONTHLY-DIRECT DEBIT" Then
                    txtPODAnnualPremium.Text = Convert.ToInt64(txtPODModalPremium.Text) * 12
                Else
                    txtPODAnnualPremium.Text = Convert.ToInt64(txtPODModalPremium.Text)
                End If
            Else
                txtPODAnnualPremium.Text = 0
                txtPODModalPremium.Enabled = False
                txtAnnuty.Enabled = True
            End If
        End If

    End Sub
    Private Sub txtAnnuty_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtAnnuty.TextChanged
        AnnuityChange()
    End Sub
    Protected Sub AnnuityChange()
        ' Writing "0" raises TextChanged again, so this method reruns once with the zero value.
        If txtAnnuty.Text = "" Then
            txtAnnuty.Text = 0
        End If
        Dim AnnualPremium As Double
        ' The divisor depends on the premium paying term. For example, an annuity of 10470 with a
        ' term of 7 gives 10470 / 1.047355 ≈ 9996.6, which rounds to 9997.
        If cmbPODPPT.Text.ToString = "7" Then
            AnnualPremium = Math.Round(Convert.ToInt64(txtAnnuty.Text) / 1.047355)
        Else
            AnnualPremium = Math.Round(Convert.ToInt64(txtAnnuty.Text) / 2.036304)
        End If
        ' On a monthly mode the annual figure is split into twelve. For example, 9997 / 12 ≈
        ' 833.1, which rounds to 833.
        If cmbPODPaymentMode.Text = "Monthly-ECS" Or cmbPODPaymentMode.Text.ToUpper() = "MONTHLY-DIRECT DEBIT" Then
            txtPODModalPremium.Text = Math.Round(AnnualPremium / 12, 0)
        Else
            txtPODModalPremium.Text = AnnualPremium
        End If

    End Sub
    Private Sub txtPODModalPremium_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtAnnuty.KeyPress, txtPODModalPremium.KeyPress
        Dim AscCode As Integer = Asc(e.KeyChar)
        ' Both numeric boxes share this filter, and setting Handled to True discards the
        ' keystroke.
        e.Handled = Common.onlynumber(AscCode)
    End Sub

    Private Sub txtLACollectedFirstPremium_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtLACollectedFirstPremium.TextChanged
        Me.Enable_PAn()
    End Sub

    Private Sub cmbLAPayModeFPD_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbLAPayModeFPD.SelectedIndexChanged
        Me.Enable_PAn()
    End Sub
    Public Sub Enable_PAn()


        ' When the total is empty, the checkbox states are left exactly as they were.
        If Me.TotalFPD <> "" Then

            ' The boxes are enabled only for the first pay-mode entry with a total of at least
            ' 45000. In every other case they are disabled and all three flags are cleared.
            If Me.cmbLAPayModeFPD.SelectedIndex = 0 AndAlso Double.Parse(Me.TotalFPD) >= 45000 Then
                Me.ChkPan.Enabled = True
                Me.chkFrm60.Enabled = True
                Me.ChkNRI.Enabled = True
            Else
                Me.ChkPan.Enabled = False
                Me.chkFrm60.Enabled = False
                Me.IsPan = False
                Me.IsForm60 = False
                Me.IsPanDeclarationNRI = False
                Me.ChkNRI.Enabled = False
            End If
        End If
    End Sub


    Private Sub ChkPan_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ChkPan.CheckedChanged
        ' Setting one flag clears the other two, so at most one of PAN, Form 60 and NRI
        ' declaration stays set.
        If Me.IsPan = True Then
            Me.IsForm60 = False
            Me.IsPanDeclarationNRI = False

        End If
    End Sub

    Private Sub chkFrm60_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkFrm60.CheckedChanged
        If Me.IsForm60 = True Then
            Me.IsPan = False
            Me.IsPanDeclarationNRI = False

        End If
    End Sub

    Private Sub chkNRI_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ChkNRI.CheckedChanged
        If Me.IsPanDeclarationNRI = True Then
            Me.IsPan = False
            Me.IsForm60 = False

        End If
    End Sub

End Class
