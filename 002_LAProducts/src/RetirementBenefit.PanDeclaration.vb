' Drives the first-premium section of a form: whenever the collected first premium or its pay mode
' changes, Enable_PAn decides whether the PAN, Form 60 and NRI declaration checkboxes may be used.
' The three checkbox handlers keep at most one of those declaration flags set. A separate handler
' enables the POD payment mode only for two named sales channels once loading has finished.
Imports System.Data.SqlClient
Imports System.Drawing.Printing
Imports LAProducts.Common
Imports CrystalDecisions.Shared
Imports CrystalDecisions.CrystalReports.Engine
Imports Microsoft.VisualBasic.CompilerServices

Partial Public Class RetirementBenefit
    Inherits Product

    Private Sub txtLACollectedFirstPremium_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtLACollectedFirstPremium.TextChanged
        Enable_PAn()
    End Sub

    Private Sub cmbLAPayModeFPD_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbLAPayModeFPD.SelectedIndexChanged
        Enable_PAn()
    End Sub

    Public Sub Enable_PAn()
        ' An empty total leaves the checkboxes and flags unchanged; a non-numeric total makes
        ' Double.Parse throw.
        If TotalFPD <> "" Then
            ' For example, pay mode index 0 with a total of 45000 enables the checkboxes, while
            ' 44999.99 or any other pay mode disables them.
            If cmbLAPayModeFPD.SelectedIndex = 0 AndAlso Double.Parse(TotalFPD) >= 45000 Then
                ChkPan.Enabled = True
                chkFrm60.Enabled = True
                ChkNRI.Enabled = True
            Else
                ChkPan.Enabled = False
                chkFrm60.Enabled = False
                ' Clearing the flags as well as disabling the boxes stops a declaration chosen
                ' earlier from surviving once it no longer applies.
                IsPan = False
                IsForm60 = False
                IsPanDeclarationNRI = False
                ChkNRI.Enabled = False
            End If
        End If
    End Sub

    Private Sub ChkPan_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChkPan.CheckedChanged
        ' Choosing one declaration clears the other two; the other two handlers do the same for
        ' their own flags.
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

    Public Sub cmbSalesChannel_SelectedIndexChanged1(ByVal sender As Object, ByVal e As EventArgs) Handles cmbSalesChannel.SelectedIndexChanged
        ' Events raised while the form is still loading are ignored.
        If LoadComplete = True Then
            If B_OBTERO_SaleChannel = True Then
                If cmbSalesChannel.Text = "Bluechip" Or cmbSalesChannel.Text = "Bajaj Capital" Then
                    cmbPODPaymentMode.Enabled = True
                    cmbPODPaymentMode.SelectedIndex = 0
                Else
                    ' The mode is reset to the first entry before it is locked, so a disabled
                    ' combo never keeps another choice.
                    cmbPODPaymentMode.SelectedIndex = 0
                    cmbPODPaymentMode.Enabled = False

                End If
            End If
        End If
    End Sub
End Class
