' Reacts to sales-channel and payment-mode changes on the product form: once loading has finished,
' it recalculates dependent values, then reports the new selected index under a property key with
' the total first premium.
Imports CrystalDecisions.CrystalReports.Engine

Partial Public Class EliteLifeII
    Inherits LAProducts.Product

    Private Sub txtPODSumAssured_TextAlignChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtPODSumAssured.TextAlignChanged

    End Sub

    Public Sub cmbSalesChannel_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbSalesChannel.SelectedIndexChanged
        ' Until LoadComplete is true, selection changes are ignored entirely.
        If LoadComplete Then
            setBoundaryValues()
            ' CType throws if the premium text is empty or non-numeric.
            NotifyPropertyChange(CStr(Me.cmbSalesChannel.SelectedIndex), "saleschannel", CType(Me.txtPODTotalFirstpremium.Text, Integer))
        End If
    End Sub

    Private Sub cmbPODPaymentMode1_selectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbPODPaymentMode.SelectedIndexChanged
        If LoadComplete Then
            populatePremiumAmount()
            ' The payment-mode text is stored as BaseProdPaymentMode only while
            ' blnShowDeleteButton is False.
            If Not blnShowDeleteButton Then
                BaseProdPaymentMode = Me.cmbPODPaymentMode.Text
            End If
            NotifyPropertyChange(CStr(Me.cmbPODPaymentMode.SelectedIndex), "ppMode", CType(Me.txtPODTotalFirstpremium.Text, Integer))
        End If
    End Sub
End Class
