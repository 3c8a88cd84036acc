' Drives the income-payout part of the product form. Event handlers keep three declaration flags
' mutually exclusive, limit the amount boxes to what Common.onlynumber allows, and rerun the
' premium or income calculations once LoadComplete is true. Fill_incomeStartAge offers start ages
' based on Age, and Fill_incomeEndAge then reads the start age already in its combo, so it must
' run after the start combo holds a number. Calculate_PayoutTable spreads the modal premium over
' five-year terms and fills DataGrid1 with a yearly payout schedule, and it leaves its results in
' dt_payout, FinalAmount and Payout_total.
Imports System.Data.Odbc
Imports System.Data.SqlClient
Imports System.Math

Partial Public Class TaxFreeIncomeSolution
    Inherits LAProducts.Product
#Region "Public Controls Declaration"
#End Region
#Region "Form Level Variable Declaration"
#End Region

    ''' <summary>
    ''' IsPan, IsForm60 and IsPanDeclarationNRI act as one choice. Each of these three handlers
    ''' clears the other two flags whenever its own flag reads true, and leaves them alone when it
    ''' reads false.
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
    ''' <summary>
    ''' Sets the term to the start age minus Age, or to Age when no start age is chosen. It then
    ''' recalculates only after loading, using the income path or the premium path depending on
    ''' chkAnnualincome.
    ''' </summary>
    Private Sub cmbincomestartAge_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

        If cmbincomestartAge.Text = "" Then
            Me.txtPODTerm.Text = Me.Age
        Else
            Me.txtPODTerm.Text = Int32.Parse(Me.cmbincomestartAge.Text) - Me.Age
        End If
        If LoadComplete = True Then
            If Me.chkAnnualincome.Checked = True Then
                Me.calculate_Minimum_incomeAmount()
            Else
                Me.Calculate_modal_prem()
            End If
        End If
    End Sub

    ''' <summary>
    ''' When modal entry is chosen, the annual income box is disabled and zeroed. The premium box
    ''' then takes whatever txtMinIncome holds after Calculate_modal_prem has run.
    ''' </summary>
    Private Sub RDModal_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RDModal.CheckedChanged
        If LoadComplete = True Then

            If RDModal.Checked = True Then
                txtPODModalPremium.Enabled = True
                txtAnnualIncome.Enabled = False
                txtAnnualIncome.Text = 0
                Me.Calculate_modal_prem()
                txtPODModalPremium.Text = txtMinIncome.Text
            End If
        End If
    End Sub

    ''' <summary>
    ''' calculate_Minimum_incomeAmount runs once before the minimum is copied into the income box
    ''' and once after, so the second run happens with the copied value already in place.
    ''' </summary>
    Private Sub chkAnnualincome_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkAnnualincome.CheckedChanged
        If LoadComplete = True Then
            If chkAnnualincome.Checked = True Then
                txtAnnualIncome.Enabled = True
                txtPODModalPremium.Enabled = False
                Me.calculate_Minimum_incomeAmount()
                txtAnnualIncome.Text = txtMinIncome.Text
                Me.calculate_Minimum_incomeAmount()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Setting Handled to true throws the keystroke away, so only keys that Common.onlynumber
    ''' accepts reach the box.
    ''' </summary>
    Private Sub txtAnnualIncome_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtAnnualIncome.KeyPress
        Dim keyascii As Integer = Asc(e.KeyChar)
        e.Handled = Common.onlynumber(keyascii)

    End Sub

    Private Sub txtPODModalPremium_KeyPress1(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtPODModalPremium.KeyPress
        Dim keyAscii As Integer = Asc(e.KeyChar)
        e.Handled = Common.onlynumber(keyAscii)
    End Sub

    ''' <summary>
    ''' Nothing is recalculated unless ValidateInputData returns true. The payout table is rebuilt
    ''' after the premium or income step, so it uses the values that step just produced.
    ''' </summary>
    Private Sub CmbPPT_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmbPPT.SelectedIndexChanged
        If LoadComplete = True Then
            If Me.ValidateInputData Then
                If Me.chkAnnualincome.Checked = True Then
                    Me.calculate_Minimum_incomeAmount()
                Else
                    Me.Calculate_modal_prem()
                End If
                Me.Calculate_PayoutTable()
            End If
        End If
    End Sub

    ''' <summary>
    ''' For ages 0 to 39, it offers Age plus 10, 15 and 20, and keeps only results from 18 to 70.
    ''' For example, Age 5 gives 20 and 25, because 15 is below 18. Above 39, only Age plus 10 is
    ''' offered. The last branch, reached only for a negative Age, tries offsets 10 to 25.
    ''' </summary>
    Sub Fill_incomeStartAge()
        Me.cmbincomestartAge.Items.Clear()
        If Me.Age >= 0 And Me.Age <= 39 Then
            For i As Long = 10 To 20 Step 5
                If ((Me.Age + i >= 18) And (Me.Age + i <= 70)) Then
                    Me.cmbincomestartAge.Items.Add(Me.Age + i)
                End If
            Next
        ElseIf Me.Age > 39 Then
            Me.cmbincomestartAge.Items.Add(Me.Age + 10)
        Else
            For i As Long = 10 To 25 Step 5
                If ((Me.Age + i >= 18) And (Me.Age + i <= 70)) Then
                    Me.cmbincomestartAge.Items.Add(Me.Age + i)
                End If
            Next
        End If
        ' Selecting the first item raises the start combo's change logic, if it is wired, and
        ' gives Fill_incomeEndAge a start age to read.
        If Me.cmbincomestartAge.Items.Count > 0 Then
            Me.cmbincomestartAge.SelectedIndex = 0
        End If

    End Sub

    ''' <summary>
    ''' End ages are the start age plus 9, 14 or 19, so the span covers 10, 15 or 20 years counting
    ''' both ends. Each candidate is kept only if it is at most 79 and within Age+29 (Age+34 in the
    ''' last branch). For example, Age 30 with start 50 keeps only 59, because 64 is more than 59.
    ''' </summary>
    Sub Fill_incomeEndAge()
        Me.cmbincomeEndAge.Items.Clear()
        If Me.Age >= 0 And Me.Age <= 39 Then
            For i As Long = 9 To 19 Step 5
                If Int32.Parse(Me.cmbincomestartAge.Text) + i <= (Me.Age + 29) And (Int32.Parse(Me.cmbincomestartAge.Text) + i) <= 79 Then
                    Me.cmbincomeEndAge.Items.Add(Int32.Parse(Me.cmbincomestartAge.Text) + i)
                End If
            Next
        ElseIf Me.Age > 39 Then
            Me.cmbincomeEndAge.Items.Add(Int32.Parse(Me.cmbincomestartAge.Text) + 9)
        Else
            For i As Long = 9 To 19 Step 5
                If Int32.Parse(Me.cmbincomestartAge.Text) + i <= (Me.Age + 34) And (Int32.Parse(Me.cmbincomestartAge.Text) + i) <= 79 Then
                    Me.cmbincomeEndAge.Items.Add(Int32.Parse(Me.cmbincomestartAge.Text) + i)
                End If
            Next
        End If
        If Me.cmbincomeEndAge.Items.Count > 0 Then
            Me.cmbincomeEndAge.SelectedIndex = 0
        End If
    End Sub

    ''' <summary>
    ''' Works in three passes over five-year terms starting at 10. The first pass sums the weights,
    ''' the second builds one dt_payout row per term, and the third turns those rows into a yearly
    ''' payout grid. Worked case: Age 30, start 40, end 59 gives StartTerm 10, PPT 20, EndTerm 25,
    ''' and terms 10, 15, 20 and 25.
    ''' </summary>
    Function Calculate_PayoutTable() As DataTable
        If LoadComplete = True Then
            Me.Cursor = Cursors.WaitCursor
            Dim RN_Term, PPT, StartTerm, EndTerm As Integer
            Dim rowProduct_Plan As Integer
            StartTerm = Int32.Parse(Me.cmbincomestartAge.Text) - Me.Age
            PPT = Int32.Parse(Me.cmbincomeEndAge.Text) - Int32.Parse(Me.cmbincomestartAge.Text) + 1
            ' EndTerm is the last five-year term that starts a payout block. With StartTerm 10 and
            ' PPT 10 it is 15, so both loops run for j from 1 to 2.
            EndTerm = (StartTerm + PPT) - 5
            If Me.cmbincomestartAge.Text = "" Then
                Me.txtPODTerm.Text = Me.Age
            Else
                Me.txtPODTerm.Text = EndTerm
            End If
            FinalAmount = 0
            Payout_total = 0
            Try
                dt_payout = New DataTable
                dt_payout.Columns.Add("Slno", GetType(System.Int16))
                dt_payout.Columns.Add("Age", GetType(System.Int16))
                dt_payout.Columns.Add("Term", GetType(System.Int16))
                dt_payout.Columns.Add("Payoutratio", GetType(System.Double))
                dt_payout.Columns.Add("Premiumfor1lakh", GetType(System.Double))
                dt_payout.Columns.Add("Premium_2", GetType(System.Double))
                dt_payout.Columns.Add("Premium_3", GetType(System.Double))
                dt_payout.Columns.Add("Term1", GetType(System.Int16))
                dt_payout.Columns.Add("PPT", GetType(System.Int16))
                dt_payout.Columns.Add("SA_multiple", GetType(System.Int16))
                dt_payout.Columns.Add("_SA1", GetType(System.Double))
                dt_payout.Columns.Add("Final_SA", GetType(System.Double))
                dt_payout.Columns.Add("Premium_4", GetType(System.Double))
                dt_payout.Columns.Add("Final_premium", GetType(System.Double))
                dt_payout.Columns.Add("Estimatematurityvalue", GetType(System.Double))
                Dim PayoutTerm As Double

                Dim addTerm As Double
                RN_Term = 10
                Dim payoutamt_calculated As Double
                Dim payoutamt_st As Double
                Dim Multiple_firstloop As Double
                Dim payoutamt_sum As Double
                ' First pass: payoutamt_sum totals each in-range term's table value divided by
                ' 100000 times its fixed weight. Terms outside StartTerm to EndTerm add zero. The
                ' second pass divides by this total, so it must be complete before any rows are
                ' built.
                For j As Integer = 1 To (EndTerm / 5) - 1
                    rowProduct_Plan = RN_Term + ((j - 1) * 5)
                    If rowProduct_Plan < StartTerm Or rowProduct_Plan > EndTerm Then
                        addTerm = 0
                    Else
                        addTerm = 1
                    End If
                    ' Fixed weights for j from 1 to 5. For a larger j, payoutamt_st keeps the
                    ' value from j=5, because the variable lives outside the loop.
                    If j = 1 Then
                        payoutamt_st = 100000
                    ElseIf j = 2 Then
                        payoutamt_st = 152794.981452682
                    ElseIf j = 3 Then
                        payoutamt_st = 233463.063571253
                    ElseIf j = 4 Then
                        payoutamt_st = 356719.844682559
                    ElseIf j = 5 Then
                        payoutamt_st = 545050.020520751
                    End If
                    Dim IPR As New EBIParameters
                    If Me.CmbPPT.Text = "5" Then
                        ' The table name is picked from CmbPPT: "5" uses MW_PremTab5, and anything
                        ' else uses MW_PremTab10. The index is Term/5 − 1, so term 10 reads index
                        ' 1 and term 15 reads index 2, for row Age.
                        Multiple_firstloop = IPR.getValueForDArray("MW_PremTab5", Me.Age, Math.Round(rowProduct_Plan / 5) - 1)
                    Else
                        Multiple_firstloop = IPR.getValueForDArray("MW_PremTab10", Me.Age, Math.Round(rowProduct_Plan / 5) - 1)
                    End If
                    IPR = Nothing
                    payoutamt_calculated = (Multiple_firstloop / 100000) * payoutamt_st
                    payoutamt_calculated = addTerm * payoutamt_calculated
                    payoutamt_sum += payoutamt_calculated

                Next

                For j As Integer = 1 To (EndTerm / 5) - 1

                    Dim dr As DataRow
                    dr = dt_payout.NewRow()
                    dr("Term") = RN_Term + ((j - 1) * 5)
                    dr("Age") = Me.Age + dr("Term")

                    If dr("Term") < StartTerm Or dr("Term") > EndTerm Then
                        addTerm = 0
                    Else
                        addTerm = 1
                    End If
                    If j = 1 Then
                        payoutamt_st = 100000
                    ElseIf j = 2 Then
                        payoutamt_st = 152794.981452682
                    ElseIf j = 3 Then
                        payoutamt_st = 233463.063571253
                    ElseIf j = 4 Then
                        payoutamt_st = 356719.844682559
                    ElseIf j = 5 Then
                        payoutamt_st = 545050.020520751
                    End If

                    dr("Payoutratio") = payoutamt_st
                    Dim Multiple As Double
                    Dim IPR As New EBIParameters
                    If Me.CmbPPT.Text = "5" Then
                        Multiple = IPR.getValueForDArray("MW_PremTab5", Me.Age, CShort(Math.Round(dr("Term") / 5) - 1))
                    Else
                        Multiple = IPR.getValueForDArray("MW_PremTab10", Me.Age, CShort(Math.Round(dr("Term") / 5) - 1))
                    End If

                    IPR = Nothing
                    dr("Premiumfor1lakh") = Multiple
                    If Multiple <= 0 Then
                        dr("Premium_2") = 0
                    Else
                        dr("Premium_2") = (Multiple / 100000) * payoutamt_st
                    End If

                    dr("Premium_2") = addTerm * dr("Premium_2")
                    If dr("Premium_2") <= 0 Then
                        dr("Premium_3") = 0
                    Else
                        ' Premium_3 gives each row its share of the entered modal premium, in
                        ' proportion to Premium_2. When payoutamt_sum is above zero, the shares
                        ' add back up to txtPODModalPremium.
                        dr("Premium_3") = (dr("Premium_2") / payoutamt_sum) * Int32.Parse(Me.txtPODModalPremium.Text)
                    End If

                    dr("Term1") = Int32.Parse((dr("Term")))
                    dr("PPT") = Int32.Parse(Me.CmbPPT.Text)
                    Dim sa_multiple As Double
                    ' The sum-assured multiple is Term/2 below age 45 and Term/4 from 45 on, with
                    ' a floor of 10. For example, term 30 at age 30 gives 15, and term 10 gives 10
                    ' because of the floor.
                    If (Me.Age < 45) Then
                        sa_multiple = Int32.Parse((dr("Term"))) / 2
                    Else
                        sa_multiple = Int32.Parse((dr("Term"))) / 4
                    End If

                    If dr("PPT") <= 0 Then
                        sa_multiple = 0
                    Else
                        sa_multiple = Math.Max(10, sa_multiple)
                    End If
                    dr("SA_multiple") = sa_multiple
                    dr("_SA1") = Double.Parse(dr("Premium_3")) * sa_multiple
                    If dr("_SA1") = 0 Then
                        dr("Final_SA") = 0
                    Else
                        ' Rounds up to the next thousand: 123456 becomes 124000. An exact multiple
                        ' also moves up, so 123000 becomes 124000.
                        dr("Final_SA") = (dr("_SA1") + 1000) - (Double.Parse(dr("_SA1")) Mod 1000)
                    End If
                    If dr("Final_SA") = 0 Then
                        dr("Premium_4") = 0
                    Else
                        dr("Premium_4") = (dr("Final_SA")) / sa_multiple
                    End If
                    ' Premium_4 is clamped to the range 24000 to 300000, but zero stays zero, so
                    ' terms outside the range add nothing to FinalAmount.
                    If (dr("Premium_4") = 0) Then
                        dr("Final_premium") = 0
                    ElseIf (dr("Premium_4") < 24000) Then
                        dr("Final_premium") = (24000)
                    ElseIf (dr("Premium_4") > 300000) Then
                        dr("Final_premium") = (300000)
                    Else
                        dr("Final_premium") = dr("Premium_4")
                    End If
                    If Multiple = 0 Then
                        dr("Estimatematurityvalue") = 0
                    Else
                        ' The maturity value scales the final premium by 100000 divided by the
                        ' table value. A table value of zero gives zero, which avoids dividing by
                        ' zero.
                        dr("Estimatematurityvalue") = (100000 / Multiple) * dr("Final_premium")
                    End If
                    dt_payout.Rows.Add(dr)
                    FinalAmount = FinalAmount + dr("Final_premium")
                Next
                Dim dt As New DataTable
                dt.Columns.Add("SR.No", GetType(System.Int32))
                dt.Columns.Add("Age", GetType(System.Int32))
                dt.Columns.Add("Payout10", GetType(System.Double))

                Dim str As Integer = Int32.Parse(Me.cmbincomestartAge.Text) - Me.Age
                Dim str2 As Integer
                ' One row per payout year. At each fifth year (i = 0, 5, 10 and so on), the payout
                ' restarts at one fifth of the maturity value of the dt_payout row whose index is
                ' (StartTerm+i)\5 − 2. For example, term 10 maps to row 0 and term 15 to row 1.
                ' Every other year multiplies the previous year's payout by the fixed growth
                ' factor.
                For i As Integer = 0 To PPT - 1
                    Dim drnew As DataRow = dt.NewRow
                    drnew("SR.No") = i + 1
                    drnew("Age") = Int32.Parse(Me.cmbincomestartAge.Text) + i
                    str2 = str + i
                    If i Mod 5 = 0 Then
                        rowProduct_Plan = (str2 \ 5) - 2
                        drnew("Payout10") = Double.Parse(dt_payout.Rows.Item(rowProduct_Plan).Item("Estimatematurityvalue")) / 5
                    Else
                        drnew("Payout10") = PayoutTerm * 1.0834390030058
                    End If
                    ' PayoutTerm and Payout_total take the unrounded value, so the next year grows
                    ' from the unrounded amount. Because of this, Payout_total can differ from the
                    ' sum of the rounded values shown in the grid.
                    PayoutTerm = drnew("Payout10")
                    dt.Rows.Add(drnew)
                    Payout_total += drnew("Payout10")
                    drnew("Payout10") = Convert.ToInt64(Math.Round(drnew("Payout10")))
                Next

                DataGrid1.DataSource = dt
                txtFinalAmt.Text = Convert.ToInt64(Math.Round(FinalAmount))

                txtPayoutTotal.Text = Convert.ToInt64(Math.Round(Payout_total))
                DataGrid1.PreferredColumnWidth = 213
                DataGrid1.CaptionText = "Payout Details"
            Catch ex As Exception
                ' Any failure while building the tables is shown to the user instead of being
                ' thrown. The cursor is then put back in both cases.
                MessageBox.Show(ex.Message)
            End Try
            Me.Cursor = Cursors.Default
        End If

    End Function

End Class
