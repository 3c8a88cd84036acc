' Handles combo changes on the product form. Choosing a limited-pay premium term rebuilds the
' allowed policy terms and sets the minimum annual premium. That premium then seeds the modal
' premium before validation. The other handlers act only once LoadComplete is True: one recomputes
' sum assured, and the others pass the new index and total first premium to NotifyPropertyChange.
Imports iTextSharp.text
Imports iTextSharp.text.pdf
Imports System.Convert


Partial Public Class SavingSuraksha
    Inherits LAProducts.Product
    Private Sub cmbPPT_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbPPT.SelectedIndexChanged
        If cmbPPO.Text.ToUpper = "LIMITED PAY" Then
            ' Each listed term offers policy terms from a fixed start up to 30. Any other value
            ' uses the Case Else list, which starts at 17.
            Select Case cmbPPT.Text.Trim(" "c)
                Case "5"
                    cmbPolicyTerm.Items.Clear()
                    cmbPolicyTerm.Items.AddRange(New Object() {"10", "11", "12", "13", "14", "15", "16", "17", "18", "19", "20", "21", "22", "23", "24", "25", "26", "27", "28", "29", "30"})
                    iMinAnnualPremium = 30000
                Case "7"
                    cmbPolicyTerm.Items.Clear()
                    cmbPolicyTerm.Items.AddRange(New Object() {"12", "13", "14", "15", "16", "17", "18", "19", "20", "21", "22", "23", "24", "25", "26", "27", "28", "29", "30"})
                    iMinAnnualPremium = 18000
                Case "10"
                    cmbPolicyTerm.Items.Clear()
                    cmbPolicyTerm.Items.AddRange(New Object() {"15", "16", "17", "18", "19", "20", "21", "22", "23", "24", "25", "26", "27", "28", "29", "30"})
                    iMinAnnualPremium = 12000
                Case Else
                    cmbPolicyTerm.Items.Clear()
                    cmbPolicyTerm.Items.AddRange(New Object() {"17", "18", "19", "20", "21", "22", "23", "24", "25", "26", "27", "28", "29", "30"})
                    iMinAnnualPremium = 12000
            End Select
            ' Selecting the first entry makes the shortest allowed term the default, e.g. 10 for a
            ' 5-year term.
            cmbPolicyTerm.SelectedIndex = 0
        End If
        ' This runs whatever the payment option, so outside limited pay it reuses the last minimum
        ' set; e.g. 12000 with a frequency of 12 gives 1000.
        Me.txtModalPremium.Text = iMinAnnualPremium / intPremiumFrequency

        ValidateInputData()
    End Sub

    Private Sub cmbSAMult_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbSAMult.SelectedIndexChanged
        If LoadComplete = True Then
            Me.txtSumAssured.Text = Convert.ToDouble(txtAnnualizedPremium.Text) * Convert.ToDouble(cmbSAMult.Text)
        End If
    End Sub

    Private Sub lblPrmumPaymntMode_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblPrmumPaymntMode.Enter

    End Sub
    Public Sub cmbSalesChannel_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbSalesChannel.SelectedIndexChanged
        If LoadComplete = True Then
            NotifyPropertyChange(cmbSalesChannel.SelectedIndex, "saleschannel", Me.txtTotalFirstPremium.Text)
        End If
    End Sub
    Private Sub cmbPODPaymentMode1_selectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbPremiumPaymentMode.SelectedIndexChanged
        If LoadComplete = True Then
            NotifyPropertyChange(cmbPremiumPaymentMode.SelectedIndex, "ppMode", Me.txtTotalFirstPremium.Text)
        End If
    End Sub

End Class
