' Gates the PAN, Form 60 and NRI declaration choices on pay mode and premium total, and keeps the
' three choices mutually exclusive: Enable_PAn enables or disables the checkboxes and clears the
' IsPan, IsForm60 and IsPanDeclarationNRI flags when disabling, while each checkbox handler clears
' the other two flags once its own flag is set.
Imports System.Data.SqlClient
Imports BusinesObject
Imports Utils
Imports BusinessRules

Partial Public Class LifeTimePremier
    Inherits Product


    Public Sub Enable_PAn()
        ' An empty TotalFPD changes nothing; with pay mode index 0, a non-numeric value makes
        ' Double.Parse throw.
        If TotalFPD <> "" Then
            ' Example: index 0 with 45000 enables; 44999.99, or any other pay mode, disables and
            ' resets.
            If cmbLAPayModeFPD.SelectedIndex = 0 AndAlso Double.Parse(TotalFPD) >= 45000 Then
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


    Private Sub ChkPan_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChkPan.CheckedChanged
        If Me.IsPan = True Then
            Me.IsForm60 = False
            Me.IsPanDeclarationNRI = False
        End If
    End Sub

    Private Sub chkFrm60_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkFrm60.CheckedChanged
        If Me.IsForm60 = True Then
            Me.IsPan = False
            Me.IsPanDeclarationNRI = False
        End If
    End Sub

    Private Sub chkNRI_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChkNRI.CheckedChanged
        If Me.IsPanDeclarationNRI = True Then
            Me.IsPan = False
            Me.IsForm60 = False
        End If
    End Sub


End Class
