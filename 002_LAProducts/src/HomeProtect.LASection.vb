' Copies the saved application values into the LA section and locks those controls. It also
' recomputes the upfront premium figures when the sales channel, loan fields or first-premium
' inputs change. Handlers call CalcModalPremium and then PopulateUpfront, which acts only once
' both LoadComplete and LoadEXE are set, validating input before AllocateUpfrontValues fills the
' premium, tax and total boxes. Enable_PAn ties the PAN and Form 60 checkboxes to payment mode and
' first-premium total, and their handlers keep the two flags exclusive.
Imports System
Imports System.Math
Imports System.Data.OleDb
Imports System.Windows.forms
Imports System.Drawing.printing
Imports System.Security.Cryptography
Imports CrystalDecisions.Shared
Imports CrystalDecisions.CrystalReports.Engine

Partial Public Class HomeProtect
    Inherits Product


#Region " Initialize FrontEnd Variables"

    ''' <summary>
    ''' Each value is assigned before its control is disabled, so the section shows the saved data
    ''' read-only.
    ''' </summary>
    Public Sub UpdateLASection()
        AppNo = strApplicationNumber
        txtLAApplicationNo.Enabled = False
        cmbLAAddressProof.SelectedIndex = intAddressOrPhotoProof
        cmbLAAddressProof.Enabled = False
        cmbLAIdentityProof.SelectedIndex = intIdentityProof
        cmbLAIdentityProof.Enabled = False
        cmbLAIncomeProof.SelectedIndex = intIncomeProof
        cmbLAIncomeProof.Enabled = False
        IsSignedBI = blnEBIProof
        chkLAEBIProofProvided.Enabled = False
        MicrCode = strMICRCode
        txtLAMICRCode.Enabled = False
        PinCode = strPINCode
        txtLAPinCode.Enabled = False
        IsHtWtSubmitted = blnHTWT
        chkLAHtWt.Enabled = False
        IsNomPropAppointee = blnNominee
        chkLANomProposerAppointee.Enabled = False
    End Sub

    Public Overrides Sub PopulateUpfront()
        If LoadComplete And LoadEXE Then
            ValidateInputData()
            AllocateUpfrontValues()
        End If
    End Sub

    ''' <summary>
    ''' NSAP charges enter the instalment only when AgeProofType(AgeProof) is true; otherwise the
    ''' extra box shows 0.
    ''' </summary>
    Private Function AllocateUpfrontValues()
        txtHPPremInst.Text = Math.Round(dBase_PremAmt)
        If AgeProofType(AgeProof) = True Then
            txtNSAPExtra.Text = dNSAPCharges
            txtPremInst.Text = Math.Round(dFinalPremium + dNSAPCharges)
        Else
            txtNSAPExtra.Text = "0"
            txtPremInst.Text = Math.Round(dFinalPremium)
        End If
        txtServiceTax.Text = dServiceTax
        txtEduCess.Text = dEduCess
        If AgeProofType(AgeProof) = True Then
            txtTotFirstPrem.Text = Math.Round(dTotalFirstPremXRT)
        Else
            txtTotFirstPrem.Text = Math.Round(dTotalFirstPremWOXRT)
        End If
        ' This is read before the box is overwritten below, so dTotalFirstPremium keeps the XRT or
        ' WOXRT total rather than totfp.
        dTotalFirstPremium = CDbl(txtTotFirstPrem.Text)
        dPremInst = CDbl(txtPremInst.Text)
        'autocalculate yearly premium wen yearly pmnt
        If cmbPODPaymentMode.Text.ToUpper = "YEARLY" Then
            EBIAnnualPremium = dPremInst + dServiceTax + dEduCess
        End If
        ' Mod 0.5 = 0 holds for whole and half values. Ceiling lifts 1200.5 to 1201, where
        ' Math.Round's default to-even rounding would give 1200; 1200.3 goes through Round to
        ' 1200.
        If (EBIAnnualPremium Mod 0.5 = 0) Then
            EBIAnnualPremium = Math.Ceiling(EBIAnnualPremium)
        Else
            EBIAnnualPremium = Math.Round(EBIAnnualPremium)
        End If

        ' The rounded instalment text parses as an integer, then the double sum is rounded into
        ' Int64, e.g. 10000 + 1800 + 36.4 gives 11836.
        Dim totfp As Int64 = Convert.ToInt64(txtPremInst.Text) + dServiceTax + dEduCess
        txtTotFirstPrem.Text = totfp

    End Function

    Public Sub cmbSalesChannel_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbSalesChannel.SelectedIndexChanged
        ' The minimum is reset to 6000 on every change and raised to 12000 for Agency or
        ' Proprietary only outside the OBTERO channel. Under OBTERO the SA option resets to the
        ' first item and stays editable for one channel only.
        dMinAP = 6000
        If B_OBTERO_SaleChannel = True Then
            If cmbSalesChannel.Text = "Fullerton India" Then
                cmbSAOption.SelectedIndex = 0
                cmbSAOption.Enabled = True
            Else
                cmbSAOption.SelectedIndex = 0
                cmbSAOption.Enabled = False
            End If
        End If
        If B_OBTERO_SaleChannel = False Then
            If cmbSalesChannel.Text.ToUpper = "AGENCY" Or cmbSalesChannel.Text.ToUpper = "PROPRIETARY" Then
                dMinAP = 12000
            End If
            strSalesChannel = cmbSalesChannel.Text
        Else
            strSalesChannel = cmbSalesChannel.Text
        End If
        CalcModalPremium()
        If LoadComplete And LoadEXE Then PopulateUpfront()

    End Sub

    Private Sub Label11_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label11.Click

    End Sub

    ''' <summary>
    ''' Shared by loan amount and tenure; PopulateUpfront does nothing until loading has finished.
    ''' </summary>
    Private Sub txtOutstandLoanAmt_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtOutstandLoanAmt.Validated, txtLoanTenure.Validated

        CalcModalPremium()
        PopulateUpfront()
    End Sub

    Private Sub txtLACollectedFirstPremium_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtLACollectedFirstPremium.TextChanged
        Enable_PAn()

    End Sub

    Private Sub cmbLAPayModeFPD_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbLAPayModeFPD.SelectedIndexChanged
        Enable_PAn()

    End Sub

    ''' <summary>
    ''' With an empty TotalFPD nothing changes. With the first payment mode selected, 50000 enables
    ''' both boxes, while 40000 disables them and clears both flags.
    ''' </summary>
    Public Sub Enable_PAn()
        If TotalFPD <> "" Then
            If cmbLAPayModeFPD.SelectedIndex = 0 AndAlso Double.Parse(TotalFPD) >= 45000 Then
                ChkPan.Enabled = True
                chkFrm60.Enabled = True
            Else
                ChkPan.Enabled = False
                chkFrm60.Enabled = False
                IsPan = False
                IsForm60 = False
            End If
        End If
    End Sub

    ''' <summary>
    ''' Checking PAN clears Form 60, and the handler below does the reverse, so at most one stays
    ''' set.
    ''' </summary>
    Private Sub ChkPan_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ChkPan.CheckedChanged
        If IsPan = True Then
            IsForm60 = False
        End If
    End Sub

    Private Sub chkFrm60_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkFrm60.CheckedChanged
        If IsForm60 = True Then
            IsPan = False
        End If
    End Sub


#End Region

End Class
