' Fills the planned-age dropdown from the current age and sets the fund split when a fund is
' chosen. The list is rebuilt only once LoadComplete is True, so Age and iRowsPerPage_GSIP must
' already be set.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports System.Math
Partial Public Class SystematicRetirementSolutionI
	Inherits Product




    Sub Fill_PlannedAge()
        Dim i As Long
        If LoadComplete = True Then
            cmbPlannedAge.Items.Clear()
            Dim lMaxPlannedAge As Long = Max(45, Age + 10)
            Dim lMinPlannedAge As Long = Min(75, Age + iRowsPerPage_GSIP)

            ' Candidates run from Max(45, Age+10) to Min(75, Age+iRowsPerPage_GSIP) and are kept
            ' only at gaps of 10, 15, 20, 25 or iRowsPerPage_GSIP years; e.g. Age 30 with 30 rows
            ' gives 45, 50, 55, 60. If the start exceeds the end, the list stays empty.
            For i = lMaxPlannedAge To lMinPlannedAge
                If (i - Age = 10 Or i - Age = 15 Or i - Age = 20 Or i - Age = 25 Or i - Age = iRowsPerPage_GSIP) Then
                    cmbPlannedAge.Items.Add(i)
                End If


            Next i
            ' Guard needed because selecting index 0 on an empty list throws.
            If cmbPlannedAge.Items.Count > 0 Then
                cmbPlannedAge.SelectedIndex = 0
            End If


        End If
    End Sub


    Private Sub txtPODSumAssured_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtPODSumAssured.TextChanged

    End Sub

    Private Sub txtPODSumAssured_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtPODSumAssured.KeyPress

    End Sub

    Private Sub cmbFunds_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbFunds.SelectedIndexChanged
        txtFundName.Text = cmbFunds.Text


        ' Any text other than "Income Fund" puts the whole split into money market; the two
        ' percentages always total 100.
        If cmbFunds.Text = "Income Fund" Then

            IncomeFundPer = 100
            MoneyMarketPer = 0

        Else

            MoneyMarketPer = 100
            IncomeFundPer = 0

        End If
    End Sub

    Private Sub CmbAtpFund_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmbAtpFund.SelectedIndexChanged

    End Sub

    Private Sub CmbTransferMonth_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmbTransferMonth.SelectedIndexChanged

    End Sub
End Class
