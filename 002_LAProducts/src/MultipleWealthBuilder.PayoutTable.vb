' Builds a payout schedule for the form from the selected income start and end ages, policy term
' choice and modal premium, and shows it in DataGrid1. Calculate_PayoutTable first sums weighted
' base premiums over five-year term slots, then uses that sum to share the modal premium across
' the same slots in dt_payout, rounding and clamping each slot's premium and estimating its
' maturity value. A second table spreads those maturity values over each income year, growing the
' payout between five-year anchors. The fields FinalAmount, Payout_total and dt_payout are reset
' and refilled on every call, so the displayed totals reflect only the latest run.
Partial Public Class MultipleWealthBuilder
    Inherits LAProducts.Product

    Public Function Calculate_PayoutTable() As DataTable
        ' Nothing runs until LoadComplete is set, so the form's controls are only read once they
        ' hold values.
        If LoadComplete Then
            Me.Cursor = System.Windows.Forms.Cursors.WaitCursor

            ' ppt_n is the number of years until income starts, and ppt_f counts the income years
            ' inclusively. For example, Age 30, start 50 and end 69 give ppt_n 20, ppt_f 20 and
            ' max_PPT 35.
            Dim ppt_n As Integer = Integer.Parse(cmbincomestartAge.Text) - Age
            Dim ppt_f = Integer.Parse(cmbincomeEndAge.Text) - Integer.Parse(cmbincomestartAge.Text) + 1
            Dim min_ppt As Integer = ppt_n
            Dim max_PPT As Integer = ppt_n + ppt_f - 5
            If cmbincomestartAge.Text = "" Then
                txtPODTerm.Text = Age
            Else
                txtPODTerm.Text = max_PPT
            End If
            ' Both totals are accumulated inside the loops below, so they must start at zero on
            ' each call.
            FinalAmount = 0
            Payout_total = 0
            Try
                dt_payout = New DataTable
                dt_payout.Columns.Add("Slno", GetType(Integer))
                dt_payout.Columns.Add("Age", GetType(Integer))
                dt_payout.Columns.Add("Term", GetType(Integer))
                dt_payout.Columns.Add("Payoutratio", GetType(Double))
                dt_payout.Columns.Add("Premiumfor1lakh", GetType(Double))
                dt_payout.Columns.Add("Premium_2", GetType(Double))
                dt_payout.Columns.Add("Premium_3", GetType(Double))
                dt_payout.Columns.Add("Term1", GetType(Integer))
                dt_payout.Columns.Add("PPT", GetType(Integer))
                dt_payout.Columns.Add("SA_multiple", GetType(Integer))
                dt_payout.Columns.Add("_SA1", GetType(Double))
                dt_payout.Columns.Add("Final_SA", GetType(Double))
                dt_payout.Columns.Add("Premium_4", GetType(Double))
                dt_payout.Columns.Add("Final_premium", GetType(Double))
                dt_payout.Columns.Add("Estimatematurityvalue", GetType(Double))
                Dim Term As Integer = 10
                Dim Age_ As Integer
                Dim Zeroifnotinppt As Integer
                Dim Total_base_prem As Double
                ' This first pass only computes Total_base_prem, the denominator the second pass
                ' needs before any row's share can be worked out. With max_PPT 35 it visits terms
                ' 10, 15, 20, 25, 30 and 35.
                For slno As Integer = 1 To (max_PPT / 5) - 1
                    Age_ = Term + ((slno - 1) * 5)
                    ' Slots whose term falls outside min_ppt to max_PPT get a weight of zero, so
                    ' they add nothing to the total. With min_ppt 20, terms 10 and 15 are
                    ' excluded.
                    If Age_ < min_ppt Or Age_ > max_PPT Then
                        Zeroifnotinppt = 0
                    Else
                        Zeroifnotinppt = 1
                    End If
                    Dim base_SA As Double
                    If slno = 1 Then
                        base_SA = 100000
                    ElseIf slno = 2 Then
                        base_SA = 152794.981452682
                    ElseIf slno = 3 Then
                        base_SA = 233463.063571253
                    ElseIf slno = 4 Then
                        base_SA = 356719.844682559
                    ElseIf slno = 5 Then
                        base_SA = 545050.020520751
                    End If
                    Dim Prem As Double
                    Dim EbiParam As New EBIParameters
                    If CmbPPT.Text = "5" Then
                        ' The rate table is chosen by CmbPPT. It is indexed by the entry age and
                        ' by term/5 minus 1, so term 10 reads column 1 and term 20 reads column 3.
                        Prem = EbiParam.getValueForDArray("MW_PremTab5", Age, Math.Round(Age_ / 5) - 1)
                    Else
                        Prem = EbiParam.getValueForDArray("MW_PremTab10", Age, Math.Round(Age_ / 5) - 1)
                    End If
                    EbiParam = Nothing
                    Dim base_prem As Double
                    base_prem = (Prem / 100000) * base_SA
                    Dim premium2 As Double
                    premium2 = Zeroifnotinppt * base_prem
                    Total_base_prem = Total_base_prem + premium2
                Next
                ' This second pass repeats the first pass's slot, weight and rate lookups exactly.
                ' That keeps each row's Premium_2 consistent with the Total_base_prem it is
                ' divided by.
                For slno As Integer = 1 To (max_PPT / 5) - 1
                    Dim row As DataRow
                    row = dt_payout.NewRow
                    row("Slno") = slno
                    row("Term") = Term + ((slno - 1) * 5)
                    row("Age") = Age + row("Term")
                    If row("Term") < min_ppt Or row("Term") > max_PPT Then
                        Zeroifnotinppt = 0
                    Else
                        Zeroifnotinppt = 1
                    End If
                    Dim base_SA As Double
                    If slno = 1 Then
                        base_SA = 100000
                    ElseIf slno = 2 Then
                        base_SA = 152794.981452682
                    ElseIf slno = 3 Then
                        base_SA = 233463.063571253
                    ElseIf slno = 4 Then
                        base_SA = 356719.844682559
                    ElseIf slno = 5 Then
                        base_SA = 545050.020520751
                    End If
                    row("Payoutratio") = base_SA
                    Dim Prem As Double
                    Dim EbiParam As New EBIParameters
                    If CmbPPT.Text = "5" Then
                        Prem = EbiParam.getValueForDArray("MW_PremTab5", Age, Math.Round(row("Term") / 5) - 1)
                    Else
                        Prem = EbiParam.getValueForDArray("MW_PremTab10", Age, Math.Round(row("Term") / 5) - 1)
                    End If
                    EbiParam = Nothing
                    row("Premiumfor1lakh") = Prem
                    If Prem <= 0 Then
                        row("Premium_2") = 0
                    Else
                        row("Premium_2") = (Prem / 100000) * base_SA
                    End If
                    row("Premium_2") = Zeroifnotinppt * row("Premium_2")
                    If row("Premium_2") <= 0 Then
                        row("Premium_3") = 0
                    Else
                        ' Each in-range slot receives the modal premium in proportion to its
                        ' weighted base premium. As a result, the Premium_3 values of all in-range
                        ' rows add up to txtPODModalPremium.
                        row("Premium_3") = (row("Premium_2") / Total_base_prem) * Integer.Parse(txtPODModalPremium.Text)
                    End If
                    row("Term1") = Integer.Parse(row("Term"))
                    row("PPT") = Integer.Parse(CmbPPT.Text)
                    Dim SA_multiple As Double
                    ' The multiple is the term halved below age 45 and quartered otherwise, with a
                    ' floor of 10. For example, term 30 at age 30 gives 15, while term 20 at age
                    ' 50 gives 5, which is raised to 10.
                    If Age < 45 Then
                        SA_multiple = Integer.Parse(row("Term")) / 2
                    Else
                        SA_multiple = Integer.Parse(row("Term")) / 4
                    End If
                    If row("PPT") <= 0 Then
                        SA_multiple = 0
                    Else
                        SA_multiple = Math.Max(10, SA_multiple)
                    End If
                    row("SA_multiple") = SA_multiple
                    row("_SA1") = Double.Parse(row("Premium_3")) * SA_multiple
                    If row("_SA1") = 0 Then
                        row("Final_SA") = 0
                    Else
                        ' The sum assured is raised to the next whole thousand. For example,
                        ' 123456.7 becomes 124000, and an exact 124000 becomes 125000.
                        row("Final_SA") = row("_SA1") + 1000 - (Double.Parse(row("_SA1")) Mod 1000)
                    End If
                    If row("Final_SA") = 0 Then
                        row("Premium_4") = 0
                    Else
                        row("Premium_4") = row("Final_SA") / SA_multiple
                    End If
                    If row("Premium_4") = 0 Then
                        row("Final_premium") = 0
                    Else
                        ' A non-zero premium is clamped to the range 24000 to 300000. Zero
                        ' premiums for out-of-range slots stay zero.
                        If row("Premium_4") < 24000 Then
                            row("Final_premium") = 24000
                        ElseIf row("Premium_4") > 300000 Then
                            row("Final_premium") = 300000
                        Else
                            row("Final_premium") = row("Premium_4")
                        End If
                    End If
                    If Prem = 0 Then
                        row("Estimatematurityvalue") = 0
                    Else
                        ' The maturity estimate scales the final premium by the ratio of 100000 to
                        ' the rate read for that slot.
                        row("Estimatematurityvalue") = (100000 / Prem) * row("Final_premium")
                    End If
                    dt_payout.Rows.Add(row)
                    FinalAmount = FinalAmount + row("Final_premium")
                Next
                Dim recentest_maturity_Value As Double

                Dim dt_payoutTable As DataTable
                dt_payoutTable = New DataTable
                dt_payoutTable.Columns.Add("SR.No", GetType(Integer))
                dt_payoutTable.Columns.Add("Age", GetType(Integer))
                dt_payoutTable.Columns.Add("Payout10", GetType(Double))
                Dim calculationYear As Integer
                ' calculationYear equals ppt_n, the policy year in which income starts. Adding i
                ' gives the policy year of each income row.
                calculationYear = Integer.Parse(cmbincomestartAge.Text) - Age
                For i = 0 To CInt(ppt_f - 1)
                    Dim row_p As DataRow
                    row_p = dt_payoutTable.NewRow
                    row_p("SR.No") = i + 1
                    row_p("Age") = Integer.Parse(cmbincomestartAge.Text) + i
                    Dim actualyear As Integer
                    actualyear = calculationYear + i
                    ' Every fifth income year takes one fifth of a slot's maturity value. Row k of
                    ' dt_payout has term 10+5k, so for policy year 20, k = 20\5-2 = 2, which is
                    ' the term-20 slot.
                    If i Mod 5 = 0 Then
                        Dim k As Integer
                        k = actualyear \ 5 - 2
                        row_p("Payout10") = Double.Parse(dt_payout.Rows(k)("Estimatematurityvalue")) / 5

                    Else
                        ' Between anchor years, each payout is the previous year's payout
                        ' multiplied by a fixed factor.
                        row_p("Payout10") = recentest_maturity_Value * 1.0834390030058
                    End If
                    ' The unrounded payout is carried forward and added to Payout_total before the
                    ' stored row value is rounded. This keeps rounding from compounding across
                    ' years.
                    recentest_maturity_Value = row_p("Payout10")
                    dt_payoutTable.Rows.Add(row_p)
                    Payout_total = Payout_total + row_p("Payout10")
                    row_p("Payout10") = Convert.ToInt64(Math.Round(row_p("Payout10")))
                Next

                ' The grid shows only the per-year table. The totals are shown rounded to whole
                ' numbers.
                DataGrid1.DataSource = dt_payoutTable
                txtFinalAmt.Text = Convert.ToInt64(Math.Round(FinalAmount))
                txtPayoutTotal.Text = Convert.ToInt64(Math.Round(Payout_total))
                DataGrid1.PreferredColumnWidth = 213
                DataGrid1.CaptionText = "Payout Details"
            Catch ex As Exception
                ' Any failure inside the Try, such as a non-numeric premium or an anchor index
                ' past the rows of dt_payout, is shown as a message. The cursor is then still
                ' restored below.
                MessageBox.Show(ex.Message)
            End Try
            Me.Cursor = System.Windows.Forms.Cursors.Default
        End If
    End Function

End Class
