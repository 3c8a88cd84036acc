' Aligns the rider payment mode and ECS city with the base product and sales channel, and gates
' the PAN, Form 60 and NRI declarations on the first-premium total. Enable_PAn runs whenever the
' collected premium or its pay mode changes.
Imports VB = Microsoft.VisualBasic
Imports iTextSharp.text
Imports iTextSharp.text.pdf


Partial Public Class LifestageWealthII
    Inherits Product

#Region "Form Modificaiton Conrol Name Declaration"
#End Region


    Public Sub UpdateMode()
        Dim s As Short
        ' The index is read before PopulatePayModeRP rebuilds the list, then mapped through
        ' SetPayModeIndex to restore the choice.
        s = CShort(cmbPODPaymentMode.SelectedIndex)
        PopulatePayModeRP(cmbPODPaymentMode, DropDownName.PayModeRP, blnShowDeleteButton)
        cmbPODPaymentMode.SelectedIndex = SetPayModeIndex(s)
        cmbPODECSCity.Enabled = True
        ' A Monthly-ECS base product locks the city to the base product's ECS city.
        If BaseProdPaymentMode = "Monthly-ECS" Then
            cmbPODECSCity.SelectedIndex = CInt(BaseProdECSCityIndex)
            cmbPODECSCity.Enabled = False
        End If
    End Sub

    Private Sub txtLACollectedFirstPremium_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtLACollectedFirstPremium.TextChanged
        Enable_PAn()
    End Sub

    Private Sub cmbLAPayModeFPD_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbLAPayModeFPD.SelectedIndexChanged
        Enable_PAn()
    End Sub

    Public Sub Enable_PAn()
        ' An empty TotalFPD leaves everything untouched; non-numeric text makes Double.Parse
        ' throw.
        If TotalFPD <> "" Then
            ' Example: pay mode index 0 with 50000 enables all three options, while 40000 or any
            ' other mode disables them and clears every flag.
            If cmbLAPayModeFPD.SelectedIndex = 0 AndAlso Double.Parse(CStr(TotalFPD)) >= 45000 Then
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
        ' Each declaration handler clears the other two flags, so at most one stays set.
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



    Public Sub cmbSalesChannel_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbSalesChannel.SelectedIndexChanged
        If B_OBTERO_SaleChannel = True Then
            ' Indexes 1 and 3 get the PayModeCAB list; the selection then resets to the first
            ' entry.
            If cmbSalesChannel.SelectedIndex = 1 Or cmbSalesChannel.SelectedIndex = 3 Then
                PopulatePayModeRP(cmbPODPaymentMode, DropDownName.PayModeCAB, True)
            Else
                PopulatePayModeRP(cmbPODPaymentMode, DropDownName.PayModeRP, blnShowDeleteButton)
            End If
            cmbPODPaymentMode.SelectedIndex = 0
        End If
    End Sub

End Class
