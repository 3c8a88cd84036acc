' Toggling ChkNRI either way while IsPanDeclarationNRI is set resets both IsPan and IsForm60 to
' False; otherwise neither flag changes.
Imports System.Data.SqlClient
Partial Public Class SmartKidRegularPremium
      Inherits Product

    Private Sub chkNRI_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChkNRI.CheckedChanged

        If IsPanDeclarationNRI = True Then
            IsPan = False
            IsForm60 = False
        End If

    End Sub

End Class
