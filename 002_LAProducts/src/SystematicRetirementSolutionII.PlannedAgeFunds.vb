' Fills the planned-age and premium-payment-term lists from Age once the form has loaded, and
' turns the chosen fund into a 100/0 split between IncomeFundPer and MoneyMarketPer.
' Fill_PlannedAge does nothing until LoadComplete is True, then rebuilds both combo boxes and
' selects a default entry in each.
Partial Public Class SystematicRetirementSolutionII
    Inherits Product

#Region "Fill PlannedAge"

    Sub Fill_PlannedAge()

        Dim i As Long
        If LoadComplete = True Then

            cmbPlannedAge.Items.Clear()

            If Age >= 20 And Age <= 39 Then
                ' The loop runs from the later of 45 and Age + 10 to the earlier of 75 and Age +
                ' iRowsPerPage_GSIP, and only gaps of 10, 15, 20 or 25 years are kept; for
                ' example, Age 30 can give 45, 50 and 55, while 40 is cut off by the floor of 45.
                For i = Math.Max(45, Age + 10) To Math.Min(75, Age + iRowsPerPage_GSIP)
                    If (i - Age = 10) Or (i - Age = 15) Or (i - Age = 20) Or (i - Age = 25) Then
                        cmbPlannedAge.Items.Add(i)
                    End If
                Next
            ElseIf Age > 39 And Age <= 54 Then
                For i = Math.Max(45, Age + 10) To Math.Min(75, Age + iRowsPerPage_GSIP)
                    If (i - Age = 10) Or (i - Age = 15) Then
                        cmbPlannedAge.Items.Add(i)
                    End If
                Next
            Else
                For i = Math.Max(45, Age + 10) To Math.Min(75, Age + iRowsPerPage_GSIP)
                    If (i - Age = 10) Then
                        cmbPlannedAge.Items.Add(i)
                    End If
                Next
            End If

            'PPT and Planned age for 55 yrs age
            If Age > 55 Then
                ' Only ages above 55 get the fixed "Regular Pay" term; age 55 itself takes the
                ' Else branch with 5 and 10.
                CmbPPT.Enabled = False
                CmbPPT.Items.Clear()
                CmbPPT.Items.AddRange(New Object() {"5", "Regular Pay"})
                CmbPPT.SelectedIndex = 1
            Else
                CmbPPT.Enabled = True
                CmbPPT.Items.Clear()
                CmbPPT.Items.AddRange(New Object() {"5", "10"})
                CmbPPT.SelectedIndex = 0
            End If

            ' The list can be empty, as for Age 70, where Age + 10 is 80 and passes the cap of 75.
            If cmbPlannedAge.Items.Count > 0 Then
                cmbPlannedAge.SelectedIndex = 0

            End If

        End If

    End Sub

#End Region

    Private Sub txtPODSumAssured_TextChanged(sender As Object, e As EventArgs) Handles txtPODSumAssured.TextChanged
    End Sub

    Private Sub txtPODSumAssured_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtPODSumAssured.KeyPress

    End Sub

    Private Sub cmbFunds_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbFunds.SelectedIndexChanged
        txtFundName.Text = cmbFunds.Text

        ' Any other text, including an empty one, selects the full money market share.
        If cmbFunds.Text = "Income Fund" Then
            IncomeFundPer = 100
            MoneyMarketPer = 0
        Else
            MoneyMarketPer = 100
            IncomeFundPer = 0
        End If
    End Sub

    Private Sub CmbAtpFund_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CmbAtpFund.SelectedIndexChanged

    End Sub

    Private Sub CmbTransferMonth_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CmbTransferMonth.SelectedIndexChanged

    End Sub
End Class
