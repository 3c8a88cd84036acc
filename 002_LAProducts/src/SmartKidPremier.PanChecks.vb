' Reacts to form events for this product: changes to the collected first premium or the
' first-payment mode both run Enable_PAn, which turns the PAN, Form60 and NRI declaration check
' boxes on or off against a 45000 threshold. The three check-box handlers share the IsPan,
' IsForm60 and IsPanDeclarationNRI flags, each clearing the other two when its own flag is set. A
' sales-channel change reloads the payment-mode list, and a date-of-birth change recomputes the
' WOP rider premium when that rider is ticked.
Partial Public Class SmartKidPremier
    Inherits Product

    Public Overrides Sub DateOfBirthChange()
        'Calculate WOP rider premium

        If chkFRDRider3.Checked = True Then

            Dim dblWOPPremium As Double
            ' The payment mode is passed upper-cased, and the result is kept only in this local.
            dblWOPPremium = CalculateWOPR_SKP(UCase(cmbPODPaymentMode.Text))

        End If

    End Sub
    Private Sub txtLACollectedFirstPremium_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtLACollectedFirstPremium.TextChanged
        Enable_PAn()
    End Sub
    Private Sub cmbLAPayModeFPD_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbLAPayModeFPD.SelectedIndexChanged
        Enable_PAn()
    End Sub
    Public Sub Enable_PAn()
        'this function is used to enable pan, Form60 and nri check box if the first payment mode is selected and premium amount >= 45000
        If TotalFPD <> "" Then
            ' Needs the first pay-mode entry and a total of at least 45000: for example, 45000
            ' enables the boxes, while 44999.50 falls to the Else branch.
            If cmbLAPayModeFPD.SelectedIndex = 0 AndAlso Double.Parse(CStr(TotalFPD)) >= 45000 Then
                ChkPan.Enabled = True
                chkFrm60.Enabled = True
                ChkNRI.Enabled = True
            Else
                ChkPan.Enabled = False
                chkFrm60.Enabled = False
                ' Disabling also clears all three declaration flags, so no earlier choice
                ' survives.
                IsPan = False
                IsForm60 = False
                IsPanDeclarationNRI = False
                ChkNRI.Enabled = False
            End If
        End If

    End Sub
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
    Public Sub cmbSalesChannel_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbSalesChannel.SelectedIndexChanged
        If Common.B_OBTERO_SaleChannel Then
            ' Channels at index 1 or 3 get the PayModeCAB list with True passed; every other index
            ' gets PayModeRP with blnShowDeleteButton.
            If cmbSalesChannel.SelectedIndex = 1 Or cmbSalesChannel.SelectedIndex = 3 Then

                PopulatePayModeRP(cmbPODPaymentMode, DropDownName.PayModeCAB, True)
            Else
                PopulatePayModeRP(cmbPODPaymentMode, DropDownName.PayModeRP, blnShowDeleteButton)

            End If
            ' Whichever list was loaded is reset to its first entry.
            cmbPODPaymentMode.SelectedIndex = 0
        End If
    End Sub
End Class
