' Sets the minimum annual premium and the sales channel for this product, and controls the PAN,
' Form 60 and NRI declaration options. Set_AnnualPremium picks dMinAP from the sales channel and
' the region flags. Any change to the collected first premium text or its pay mode reruns
' Enable_PAn, which enables the three declaration checkboxes only when TotalFPD reaches a
' threshold. When one declaration flag is true, its checkbox handler clears the other two.
Partial Public Class CashBak
    Inherits LAProducts.Product

    Public Sub Set_AnnualPremium()

        objParameterToRead = New EBIParameters
        ' 6000 is the starting minimum. Only Agency in the East raises it, to 8000; every other
        ' matched case sets 6000 again.
        dMinAP = 6000

        If cmbPODPaymentMode.SelectedIndex <> 0 Then


            dMinAP = dMinAP


        Else


            dMinAP = dMinAP


        End If

        ' For the OBTERO channel the 6000 default is kept and only the channel name is recorded.
        If B_OBTERO_SaleChannel = False Then


            ' ToUpper makes the match case-insensitive, so "Agency" and "AGENCY" both qualify.
            If cmbSalesChannel.Text.ToUpper = "PROPRIETARY" Then

                If IS_Kerala Then
                    dMinAP = 6000
                End If


            ElseIf cmbSalesChannel.Text.ToUpper = "AGENCY" Then

                If IS_East Then

                    dMinAP = 8000

                ElseIf IS_Kerala Then

                    dMinAP = 6000

                End If

            End If

            strSalesChannel = cmbSalesChannel.Text


        Else

            strSalesChannel = cmbSalesChannel.Text


        End If

    End Sub

    Private Sub txtLACollectedFirstPremium_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtLACollectedFirstPremium.TextChanged
        Enable_PAn()
    End Sub

    Private Sub cmbLAPayModeFPD_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbLAPayModeFPD.SelectedIndexChanged
        Enable_PAn()
    End Sub

    Public Sub Enable_PAn()
        ' An empty TotalFPD leaves the checkboxes and flags unchanged. A non-numeric value makes
        ' Double.Parse throw.
        If TotalFPD <> "" Then

            ' For example, pay mode index 0 with a total of 45000 enables the boxes. A total of
            ' 44999, or any other pay mode, disables them and clears all three flags.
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


    Private Sub ChkPan_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ChkPan.CheckedChanged

        If IsPan = True Then
            IsForm60 = False
            IsPanDeclarationNRI = False
        End If
    End Sub

    Private Sub chkFrm60_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkFrm60.CheckedChanged
        If IsForm60 = True Then
            IsPan = False
            IsPanDeclarationNRI = False
        End If
    End Sub

    Private Sub chkNRI_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ChkNRI.CheckedChanged

        If IsPanDeclarationNRI = True Then
            IsPan = False
            IsForm60 = False
        End If

    End Sub

End Class
