' Computes the total first premium from the modal premium plus service tax and education cess, and
' forwards sales channel and payment mode changes through NotifyPropertyChange along with the
' current total. Notifications are sent only after LoadComplete is set.
Partial Public Class AnmolBachat
    Inherits Product

    Private Sub populateValue()
        ' An empty modal premium leaves the total field unchanged.
        If txtPODModalPremium.Text = "" Then
        Else
            If NoServiceTax = True Then
                dServiceTax = 0
                dEduCess = 0
            Else
                dServiceTax = Product.GetServiceTax_Trad(Convert.ToInt64(txtPODModalPremium.Text))
                dEduCess = Product.GetEducationCess_Trad(Convert.ToInt64(txtPODModalPremium.Text))
            End If

            ' Yearly, half-yearly and any mode containing "CREDIT" or "CC" collect one instalment,
            ' while every other mode collects two. For example, a premium of 1000 with no tax
            ' gives 1000 or 2000.
            If cmbPODPaymentMode.Text.ToUpper = "YEARLY" Or cmbPODPaymentMode.Text.ToUpper = "HALF-YEARLY" Or cmbPODPaymentMode.Text.ToUpper.Contains("CREDIT") Or cmbPODPaymentMode.Text.ToUpper.Contains("CC") Then
                dTotalFirstPremWOXRT = Convert.ToInt64(txtPODModalPremium.Text) + dServiceTax + dEduCess
            Else
                dTotalFirstPremWOXRT = (Convert.ToInt64(txtPODModalPremium.Text) + dServiceTax + dEduCess) * 2
            End If
            txtPODTotalFirstpremium.Text = Math.Round(dTotalFirstPremWOXRT)
        End If
    End Sub
    Private Sub txtPODModalPremium_TabIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtPODModalPremium.TabIndexChanged
        ValidateInputData()
    End Sub

    Public Sub cmbSalesChannel_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbSalesChannel.SelectedIndexChanged
        ' Notifications are skipped while the form is still loading.
        If LoadComplete = True Then
            NotifyPropertyChange(cmbSalesChannel.SelectedIndex, "saleschannel", txtPODTotalFirstpremium.Text)
        End If
    End Sub

    Private Sub cmbPODPaymentMode1_selectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbPODPaymentMode.SelectedIndexChanged
        If LoadComplete = True Then
            NotifyPropertyChange(cmbPODPaymentMode.SelectedIndex, "ppMode", txtPODTotalFirstpremium.Text)
        End If
    End Sub


End Class
