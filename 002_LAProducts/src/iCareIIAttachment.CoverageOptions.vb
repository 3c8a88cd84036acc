' Windows Forms event handlers that keep the pay option, coverage option, premium frequency and
' sales channel selections in step, and rerun the modal premium calculation and upfront allocation
' after each change. A pay option change rebuilds the coverage list. Selecting its first entry
' fires the coverage handler, which sets the product code and the ADB field. Upfront repopulation
' runs only once LoadComplete and LoadEXE are both set. The PAN and Form 60 flags are kept from
' both being set at once, and an external callback can drive the sales channel and frequency
' combos.
Imports System.Drawing.Color

Partial Public Class iCareIIAttachment
    Inherits Product

    Private Sub ChkPan_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChkPan.CheckedChanged
        ' Setting PAN clears the Form 60 flag, and the next handler does the reverse.
        If IsPan = True Then
            IsForm60 = False
        End If
    End Sub
    Private Sub chkFrm60_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkFrm60.CheckedChanged
        If IsForm60 = True Then
            IsPan = False
        End If
    End Sub
    Private Sub txtADB_Keypress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtAnnualPremium.KeyPress, txtPODSumAssured.KeyPress
        Dim KeyAscii As Integer = Asc(e.KeyChar)
        ' A True result from onlynumber marks the key as handled, which suppresses it in the
        ' premium and sum assured boxes.
        e.Handled = onlynumber(KeyAscii)
    End Sub
    Public Sub Enable_PAn()
        If TotalFPD <> "" Then
            ' The boxes are enabled only for pay mode index 0 with a total of 45000 or more. With
            ' 50000 they are enabled. With 40000 they are disabled and both flags are cleared. An
            ' empty TotalFPD leaves everything unchanged.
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
    Private Sub SetCoverageOptions()
        If cmbPayOption.Text = "One Pay" Then
            cmbCoverageOption.Items.Clear()
            cmbCoverageOption.Items.Add("Option I")
        ElseIf cmbPayOption.Text = "Regular Pay" Then
            cmbCoverageOption.Items.Clear()
            cmbCoverageOption.Items.Add("Option I: without ADB")
            cmbCoverageOption.Items.Add("Option II: with ADB")
        End If
        ' Clear leaves no selection, so this selects the first entry and raises the coverage
        ' change.
        cmbCoverageOption.SelectedIndex = 0
    End Sub
    Private Sub SetLabels()
        If cmbCoverageOption.Text = "Option I: without ADB" Then
            strProductCode = "T38"
            lblInfo.Text = "Northwind Life iCare II (T38)"
            txtADB.Text = "0"
            txtADB.Visible = False
            lblPODTermofIllustration.Visible = False
        ElseIf cmbCoverageOption.Text = "Option I" Then
            strProductCode = "T39"
            lblInfo.Text = "Northwind Life iCare II (T39)"
            txtADB.Text = "0"
            txtADB.Visible = False
            lblPODTermofIllustration.Visible = False
        Else
            strProductCode = "T41"
            lblInfo.Text = "Northwind Life iCare II (T41)"
            txtADB.Text = IIf(txtPODSumAssured.Text.Trim() = "" OrElse Convert.ToDouble(txtPODSumAssured.Text) < 5000000, txtPODSumAssured.Text, "5000000")
            txtADB.Visible = True
            lblPODTermofIllustration.Visible = True
        End If
        StrProductName = "iCare II"
    End Sub

    Private Sub cmbPayOption_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbPayOption.SelectedIndexChanged
        PopulateTerm()
        SetCoverageOptions()
        SetLabels()
        CalcModalPremium()
        AllocateUpfrontValues()
        If LoadComplete And LoadEXE Then
            PopulateUpfront()
        End If
    End Sub
    Public Overrides Sub PopulateUpfront()
        If LoadComplete And LoadEXE Then
            ValidateInputData()
            CalcModalPremium()
            AllocateUpfrontValues()
        End If
        ' The visibility rules apply after load even when LoadEXE is false, so no recalculation
        ' happens then.
        If LoadComplete Then
            If cmbPayOption.Text = "Regular Pay" Then
                cmbPremFreq.Visible = True
                txtPPo.Visible = False
            ElseIf cmbPayOption.Text = "One Pay" Then
                cmbPremFreq.Visible = False
                cmbPremFreq.SelectedIndex = 0
                txtPPo.Visible = True
                cmbPremFreq.SelectedIndex = 0
            End If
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
        ' The payment mode is stored before recalculating, so the premium uses the new frequency.
        BaseProdPaymentMode = cmbPremFreq.Text
        CalcModalPremium()
        AllocateUpfrontValues()
    End Sub
    Public Sub cmbSalesChannel_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbSalesChannel.SelectedIndexChanged
        If LoadComplete And LoadEXE = True Then
            CalcModalPremium()
            AllocateUpfrontValues()
            PopulateUpfront()
        End If
    End Sub
    Public Sub SetParamValueCallbackFn(ByVal param As String, ByVal paramtype As String, ByVal totalPrem As Integer)
        Try

            If paramtype.ToLower.Contains("sales") Then
                ' The param is read as a list index. Non-numeric or out-of-range values throw and
                ' fall to the catch.
                cmbSalesChannel.SelectedIndex = Convert.ToInt32(param)
            ElseIf paramtype.ToLower.Contains("ppmode") Then
                cmbPremFreq.SelectedIndex = Convert.ToInt32(param)
            End If

            ' For example, a first premium of 12000 plus 3000 gives 15000. A non-numeric first
            ' premium also throws, which resets both combos to their first entry.
            txtCombinedPrem.Text = Convert.ToInt64(txtTotFirstPrem.Text) + totalPrem

        Catch ex As Exception
            cmbSalesChannel.SelectedIndex = 0
            cmbPremFreq.SelectedIndex = 0
        End Try
    End Sub

End Class
