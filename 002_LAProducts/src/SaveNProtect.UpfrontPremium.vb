' Fills the premium text boxes from page-level amounts calculated elsewhere, and derives an
' annualised premium from them. It also sets the minimum annual premium from the sales channel,
' region and payment mode. Finally it enables or clears the PAN, Form 60 and NRI declarations
' based on how and how much first premium was paid. The d-prefixed fields must already hold
' current values before AllocateUpfrontValues runs.
Imports System.Data.SqlClient

Partial Public Class SaveNProtect
    Inherits Product

    'Variables used for page level calculations
    'This function sets the values of First Installment premium and Total First premium
    Private Function AllocateUpfrontValues()
        ' Set Field text against New fields
        txtSnPPremInst.Text = Math.Round(dSNPPremDouble)
        txtADBRRider.Text = Math.Round(dADBRPremDouble)
        txtABRRider.Text = Math.Round(dABRPremDouble)
        txtCIR.Text = Math.Round(dCIRPremDouble)

        ' When the age proof type check is true, the NSAP charges are added to the instalment
        ' premium and the total first premium uses the XRT figure. Otherwise NSAP shows 0 and the
        ' figure without XRT is used.
        If Common.AgeProofType(Me.AgeProof) = True Then
            txtNSAP.Text = dNSAPCharges
            txtPremInst.Text = Math.Round(dFinalPremium + dNSAPCharges)
        Else
            txtNSAP.Text = "0"
            txtPremInst.Text = Math.Round(dFinalPremium)
        End If
        txtServiceTax.Text = dServiceTax
        txtEduCess.Text = dEduCess
        txtPremArrear.Text = dPremiumArrear
        txtSTAndEduCess.Text = dSTEduCessArrear
        txtInterestAmt.Text = dInterestAmount

        If Common.AgeProofType(Me.AgeProof) = True Then
            txtTotFirstPrem.Text = Math.Round(dTotalFirstPremXRT)
        Else
            txtTotFirstPrem.Text = Math.Round(dTotalFirstPremWOXRT)
        End If
        ' Reading back from the text boxes makes later maths use the rounded whole-number amounts,
        ' e.g. a dFinalPremium of 1234.6 becomes 1235.
        dPremInstallment = txtPremInst.Text
        dTotFirstPrem = txtTotFirstPrem.Text

        ' The multiplier is 1 for yearly, 2 for half-yearly and 12 for any other mode text. For
        ' example, half-yearly with instalment 1000, tax 30 and cess 0.6 gives 2061.2.
        If cmbPODPaymentMode.Text.ToUpper = "YEARLY" Then
            EBIAnnualPremium = dPremInstallment + dServiceTax + dEduCess

        ElseIf cmbPODPaymentMode.Text.ToUpper = "HALF-YEARLY" Then
            EBIAnnualPremium = (dPremInstallment + dServiceTax + dEduCess) * 2

        Else
            EBIAnnualPremium = (dPremInstallment + dServiceTax + dEduCess) * 12
        End If

        ' Exact multiples of 0.5 go through Ceiling, so halves round upward: 2060.5 becomes 2061,
        ' where Math.Round's round-to-even would give 2060. Other values use Math.Round, e.g.
        ' 2061.2 becomes 2061.
        If EBIAnnualPremium Mod 0.5 = 0 Then
            EBIAnnualPremium = Math.Ceiling(EBIAnnualPremium)
        Else
            EBIAnnualPremium = Math.Round(EBIAnnualPremium)
        End If

    End Function


    Public Sub cmbSalesChannel_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbSalesChannel.SelectedIndexChanged
        ' Only under this channel flag is the payment mode list rebuilt: channel index 1 or 3 gets
        ' the PayModeCAB list, others PayModeRP. The selection then resets to the first mode.
        If Common.B_OBTERO_SaleChannel = True Then
            ' Is Qtely and mthly mode allowed by the alternate channel?
            If cmbSalesChannel.SelectedIndex = 1 Or cmbSalesChannel.SelectedIndex = 3 Then
                PopulatePayModeRP(cmbPODPaymentMode, DropDownName.PayModeCAB, True)
            Else
                PopulatePayModeRP(cmbPODPaymentMode, DropDownName.PayModeRP, blnShowDeleteButton)
            End If
            cmbPODPaymentMode.SelectedIndex = 0

        End If

        ' The minimum annual premium is recomputed on every channel change, whatever the flag.
        Set_AnnualPremium()

    End Sub

    Sub Set_AnnualPremium()
        objParameterToRead = New EBIParameters

        ' The parameter value is the default minimum; the channel rules below can override it.
        intMinAP = objParameterToRead.getValueForSArray("SnPR_MinAP", 0)

        If cmbPODPaymentMode.SelectedIndex <> 0 Then
            intMinAP = intMinAP
        Else
            intMinAP = intMinAP

        End If

        ' Proprietary uses 6000 in Kerala, otherwise 12000 at mode index 0. Agency uses 8000 in
        ' East, 6000 in Kerala, otherwise 12000 at mode index 0. Other channels keep the parameter
        ' value.
        If Common.B_OBTERO_SaleChannel = False Then
            If cmbSalesChannel.Text.ToUpper = "PROPRIETARY" Then
                If Common.IS_Kerala Then
                    intMinAP = 6000
                ElseIf cmbPODPaymentMode.SelectedIndex <> 0 Then
                    intMinAP = intMinAP
                Else
                    intMinAP = 12000
                End If
            ElseIf cmbSalesChannel.Text.ToUpper = "AGENCY" Then
                If Common.IS_East Then
                    intMinAP = 8000
                ElseIf Common.IS_Kerala Then
                    intMinAP = 6000
                Else
                    If cmbPODPaymentMode.SelectedIndex <> 0 Then
                        intMinAP = intMinAP
                    Else
                        intMinAP = 12000
                    End If
                End If
            End If
            strSalesChannel = cmbSalesChannel.Text
        Else
            strSalesChannel = cmbSalesChannel.Text
        End If


    End Sub

    Private Sub txtLACollectedFirstPremium_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtLACollectedFirstPremium.TextChanged
        Enable_PAn()
    End Sub

    Private Sub cmbLAPayModeFPD_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbLAPayModeFPD.SelectedIndexChanged
        Enable_PAn()
    End Sub
    ''' <summary>
    ''' An empty TotalFPD leaves the checkboxes unchanged. They are enabled only for first-premium
    ''' pay mode index 0 with a total of at least 45000; 44999 disables them and clears all three
    ''' flags. Non-numeric text makes Double.Parse throw.
    ''' </summary>
    Sub Enable_PAn()
        If TotalFPD <> "" Then
            If cmbLAPayModeFPD.SelectedIndex = 0 AndAlso Double.Parse(TotalFPD) >= 45000 Then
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

    ''' <summary>
    ''' This handler and the two below keep the three flags exclusive: when one flag is true, the
    ''' other two are cleared.
    ''' </summary>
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

End Class
