' Hooks a handler that does nothing onto GPSNP's Enter event.
Partial Public Class RetirmentSolutionII
    Inherits Product
    ''' <summary>
    ''' Handles requires GPSNP to be a WithEvents member of this class.
    ''' </summary>
    Private Sub GPSNP_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GPSNP.Enter
    End Sub
End Class
