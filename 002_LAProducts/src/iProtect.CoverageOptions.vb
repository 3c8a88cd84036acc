' Coverage options screen for the iProtect product: combo-box handlers rebuild the coverage list,
' set the product code and the capped ADB amount, recalculate the modal premium and reallocate
' upfront values. Each change follows a fixed chain (options, then labels, then premium, then
' allocation), and PopulateUpfront reruns validation only once both LoadComplete and LoadEXE are
' set. Premium-frequency and sales-channel changes are also reported through NotifyPropertyChange.
Imports System.Windows.Forms
Partial Public Class iProtect
    Inherits Product
    'declare event handler

    Sub Enable_PAn()
        '// PAN will be available only if total fpd >= 45000.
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
    ''' Clears Form 60 whenever PAN is set; the handler below does the reverse, so at most one of
    ''' the two stays set.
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
    ''' <summary>
    ''' The key is swallowed whenever Common.onlynumber returns True for its character code.
    ''' </summary>
    Private Sub txtADB_Keypress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtPODSumAssured.KeyPress, txtAnnualPremium.KeyPress
        Dim KA As Integer
        KA = Asc(e.KeyChar)
        e.Handled = Common.onlynumber(KA)
    End Sub
    Private Sub SetCoverageOptions()
        ' A pay option other than these two leaves the existing items in place.
        Select Case cmbPayOption.Text
            Case "One Pay"
                cmbCoverageOption.Items.Clear()
                cmbCoverageOption.Items.Add("Option I")
            Case "Regular Pay"
                cmbCoverageOption.Items.Clear()
                cmbCoverageOption.Items.Add("Option I: without ADB")
                cmbCoverageOption.Items.Add("Option II: with ADB")
        End Select
        ' Items.Clear resets the selection to -1, so selecting index 0 changes it and raises
        ' cmbCoverageOption_SelectedIndexChanged.
        cmbCoverageOption.SelectedIndex = 0
    End Sub
    Private Sub SetLabels()
        Select Case cmbCoverageOption.Text
            Case "Option I: without ADB"
                strProductCode = "T26"
                lblInfo.Text = "Sample Life iProtect (" + strProductCode + ")"
                txtADB.Text = "0"
                txtADB.Visible = False
                lblPODTermofIllustration.Visible = False
            Case "Option II: with ADB"
                strProductCode = "T27"
                lblInfo.Text = "Sample Life iProtect (" + strProductCode + ")"
                txtADB.Text = "0"
                ' ADB is capped at 5,000,000: a sum assured of 7,000,000 gives "5000000", while
                ' 3,000,000 is copied unchanged.
                If txtPODSumAssured.Text <> "" Then txtADB.Text = IIf(Convert.ToDouble(txtPODSumAssured.Text) < 5000000, txtPODSumAssured.Text, "5000000")
                txtADB.Visible = True
                lblPODTermofIllustration.Visible = True
        End Select
        StrProductName = "iProtect"
    End Sub
    Private Sub cmbPayOption_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbPayOption.SelectedIndexChanged
        ' Terms and coverage items must be in place before labels and premium are derived from
        ' them.
        PopulateTerm()
        SetCoverageOptions()
        SetLabels()
        CalcModalPremium()
        AllocateUpfrontValues()
        ' The upfront refresh waits until both loading flags are set.
        If LoadComplete And LoadEXE Then
            PopulateUpfront()
        End If

    End Sub
    Public Overrides Sub PopulateUpfront()
        If (LoadComplete And LoadEXE) Then
            ValidateInputData()
            CalcModalPremium()
            AllocateUpfrontValues()
        End If
        If LoadComplete Then
            Select Case cmbPayOption.Text
                Case "Regular Pay"
                    cmbPremFreq.Visible = True
                    txtPPo.Visible = False
                Case "One Pay"
                    cmbPremFreq.Visible = False
                    ' With One Pay the frequency is forced back to the first entry, which may
                    ' raise the cmbPremFreq change handlers.
                    cmbPremFreq.SelectedIndex = 0
                    txtPPo.Visible = True
                    cmbPremFreq.SelectedIndex = 0
            End Select
        End If
    End Sub
    Private Sub cmbCoverageOption_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbCoverageOption.SelectedIndexChanged
        SetLabels()
        CalcModalPremium()
        AllocateUpfrontValues()
    End Sub
    Private Sub cmbPremFreq_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbPremFreq.SelectedIndexChanged
        If cmbPremFreq.Text = "Monthly-ECS" Then
            lblPODECSCity.Visible = True
            cmbPODECSCity.Visible = True
        Else
            lblPODECSCity.Visible = False
            cmbPODECSCity.Visible = False
        End If
        ' The shared payment mode is stored before the premium is recalculated.
        Product.BaseProdPaymentMode = cmbPremFreq.Text
        CalcModalPremium()
        AllocateUpfrontValues()
    End Sub
    ''' <summary>
    ''' Both handlers of cmbSalesChannel run on each change: this one recalculates, the next one
    ''' notifies.
    ''' </summary>
    Public Sub cmbSalesChannel_SelectedIndexChanged1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbSalesChannel.SelectedIndexChanged
        If LoadComplete = True And LoadEXE = True Then
            CalcModalPremium()
            AllocateUpfrontValues()
            PopulateUpfront()
        End If
    End Sub

    Public Sub cmbSalesChannel_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbSalesChannel.SelectedIndexChanged
        If LoadComplete = True Then
            ' CInt needs txtTotFirstPrem to hold a numeric value.
            NotifyPropertyChange(CStr(cmbSalesChannel.SelectedIndex), "saleschannel", CInt(txtTotFirstPrem.Text))
        End If
    End Sub
    Private Sub cmbPODPaymentMode1_selectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbPremFreq.SelectedIndexChanged
        If LoadComplete = True Then
            NotifyPropertyChange(CStr(cmbPremFreq.SelectedIndex), "ppMode", CInt(txtTotFirstPrem.Text))
        End If
    End Sub
    Private Sub cmbTobbacoUsage_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbTobbacoUsage.SelectedIndexChanged
        ' Labels are refreshed before recalculation, and validation runs last on the new figures.
        SetLabels()
        CalcModalPremium()
        AllocateUpfrontValues()
        ValidateInputData()
    End Sub
End Class
