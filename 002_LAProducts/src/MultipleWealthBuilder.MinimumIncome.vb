' Computes the minimum and maximum annual income the policy allows, and the modal premium that
' pays a requested income, by walking five-year term buckets against premium-rate tables. It also
' wires the form controls whose changes rerun that calculation and the payout table, and supplies
' iTextSharp helpers that frame each PDF page and round table-cell borders.
' calculate_Minimum_incomeAmount makes two passes over the same buckets. The first totals scaled
' rate factors into a denominator, and the second fills dt_ModalPremium row by row using that
' total. Every handler here that calls it then calls Calculate_PayoutTable.
Imports iTextSharp.text.pdf
Imports iTextSharp.text

Partial Public Class MultipleWealthBuilder
    Inherits Product


    ''' <summary>
    ''' Does nothing until the form has loaded and the income checkbox is ticked. Results go to
    ''' txtMinIncome, txtMaxIncome and txtPODModalPremium, and dt_ModalPremium keeps the per-bucket
    ''' working rows.
    ''' </summary>
    Public Sub calculate_Minimum_incomeAmount()
        If LoadComplete And chkAnnualincome.Checked = True Then

            Dim Term_end, Term_start, term_count As Integer
            Dim Prem_2, Prem_3, Prem_4 As Double

            Dim Prem_1 As Double
            Dim cal_Prem_1%
            Dim Payoutperlakh As Double
            Dim Cal_Payout As Double
            Dim PremTable1 As Double
            Dim PremTable2 As Double
            Dim PremfactorA As Double
            Dim GetPremiumTableParam As EBIParameters
            Dim Payoutperlakh_1 As Double
            Dim Minimum_income, Maximum_income As Double

            ' Calculate_modal_prem runs first. txtPODModalPremium is then set here from the summed
            ' Premium_3 values, provided no exception occurs.
            Calculate_modal_prem()
            Me.Cursor = Cursors.WaitCursor

            Dim ANN_insy As Double

            Dim minimum, Maximum As Double

            ' Term_start is the number of years from the current age to the first income year, and
            ' Term_end counts income years inclusively. Example: Age 30, start 50 and end 64 give
            ' Term_start 20 and Term_end 15.
            Term_start = Integer.Parse(cmbincomestartAge.Text) - Age
            Term_end = Integer.Parse(cmbincomeEndAge.Text) - Integer.Parse(cmbincomestartAge.Text) + 1

            Dim min_term, max_term As Integer
            min_term = Term_start
            ' Only buckets whose term lies in [min_term, max_term] contribute; in the example
            ' above that range is 20 to 30.
            max_term = Term_start + Term_end - 5

            Dim vrow As Object

            ' FinalAmount and Payout_total are form-level fields, cleared here before
            ' recomputation.
            FinalAmount = 0
            Payout_total = 0

            Try
                dt_ModalPremium = New DataTable()
                dt_ModalPremium.Columns.Add("Slno", GetType(Integer))
                dt_ModalPremium.Columns.Add("Age", GetType(Integer))
                dt_ModalPremium.Columns.Add("Term", GetType(Integer))
                dt_ModalPremium.Columns.Add("Payoutratio", GetType(Double))
                dt_ModalPremium.Columns.Add("Premiumfor1lakh", GetType(Double))
                dt_ModalPremium.Columns.Add("Premium_2", GetType(Double))
                dt_ModalPremium.Columns.Add("Premium_3", GetType(Double))
                dt_ModalPremium.Columns.Add("Minimum_income", GetType(Double))
                dt_ModalPremium.Columns.Add("Maximum_income", GetType(Double))
                dt_ModalPremium.Columns.Add("Minimum_Premium", GetType(Double))
                dt_ModalPremium.Columns.Add("Maximum_Premium", GetType(Double))

                ' Bucket terms run 10, 15, 20 and so on in steps of five. The loop bound max_term
                ' / 5 - 1 is a Double converted to the Integer counter, so max_term 30 gives five
                ' buckets, terms 10 to 30.
                Dim PTerm As Integer = 10
                For term_count = 1 To (max_term / 5 - 1)
                    Dim curTerm As Integer = PTerm + (term_count - 1) * 5
                    ' cal_Prem_1 acts as a 0/1 mask. In the example, terms 10 and 15 fall below
                    ' min_term 20, so only buckets 3, 4 and 5 count.
                    If curTerm < min_term Or curTerm > max_term Then
                        cal_Prem_1 = 0
                    Else
                        cal_Prem_1 = 1
                    End If


                    ' These are fixed per-bucket scaling constants. Past bucket 5 no branch
                    ' matches, so the previous value stays.
                    If term_count = 1 Then
                        PremTable2 = 100000
                    ElseIf term_count = 2 Then
                        PremTable2 = 152794.981452682
                    ElseIf term_count = 3 Then
                        PremTable2 = 233463.063571253
                    ElseIf term_count = 4 Then
                        PremTable2 = 356719.844682559
                    ElseIf term_count = 5 Then
                        PremTable2 = 545050.020520751
                    End If


                    GetPremiumTableParam = New EBIParameters
                    If CmbPPT.Text = "5" Then
                        ' The rate column Math.Round(curTerm / 5) - 1 always equals term_count
                        ' (term 20 gives column 3). The row is the current age, and the CmbPPT
                        ' text selects which table is read.
                        PremTable1 = GetPremiumTableParam.getValueForDArray("MW_PremTab5", Age, CShort(Math.Round(curTerm / 5) - 1))
                    Else
                        PremTable1 = GetPremiumTableParam.getValueForDArray("MW_PremTab10", Age, CShort(Math.Round(curTerm / 5) - 1))
                    End If
                    GetPremiumTableParam = Nothing
                    Prem_1 = PremTable1 / 100000 * PremTable2

                    Prem_1 = cal_Prem_1 * Prem_1

                    ' Payoutperlakh_1 becomes the denominator for Minimum_Premium and
                    ' Maximum_Premium in the second pass, so this loop must finish first.
                    Payoutperlakh_1 = Payoutperlakh_1 + Prem_1
                Next
                ' Convert.ToInt64 throws on non-numeric text. The Catch below reports it, and the
                ' result text boxes keep their previous values.
                ANN_insy = Convert.ToInt64(txtAnnualIncome.Text)
                Label7.Text = "Minimum Annual income allowed"
                Label8.Text = "Maximum Annual income allowed"

                Payoutperlakh = ANN_insy * 5

                ' minimum and Maximum bound bucket numbers, not terms, for Premium_3; Term_start
                ' 20 and Term_end 15 give 3 and 5. Because they are Doubles, the equality test
                ' below matches only when Term_start is a multiple of five.
                minimum = (Term_start / 5) - 1
                Maximum = ((Term_start + Term_end) / 5) - 2


                For term_count = 1 To (max_term / 5 - 1)
                    vrow = dt_ModalPremium.NewRow()
                    vrow("Slno") = term_count

                    vrow("Term") = PTerm + (term_count - 1) * 5
                    ' Age is the insured's age at the end of the bucket term, for example 30 + 20
                    ' = 50.
                    vrow("Age") = Age + vrow("Term")
                    If vrow("Term") < min_term Or vrow("Term") > max_term Then
                        cal_Prem_1 = 0
                    Else
                        cal_Prem_1 = 1
                    End If


                    If term_count = 1 Then
                        Cal_Payout = 100000
                    ElseIf term_count = 2 Then
                        Cal_Payout = 152794.981452682
                    ElseIf term_count = 3 Then
                        Cal_Payout = 233463.063571253
                    ElseIf term_count = 4 Then
                        Cal_Payout = 356719.844682559
                    ElseIf term_count = 5 Then
                        Cal_Payout = 545050.020520751
                    End If


                    vrow("Payoutratio") = Cal_Payout


                    GetPremiumTableParam = New EBIParameters
                    If CmbPPT.Text = "5" Then
                        PremfactorA = GetPremiumTableParam.getValueForDArray("MW_PremTab5", Age, Math.Round(vrow("Term") / 5) - 1)
                    Else
                        PremfactorA = GetPremiumTableParam.getValueForDArray("MW_PremTab10", Age, Math.Round(vrow("Term") / 5) - 1)
                    End If
                    GetPremiumTableParam = Nothing
                    vrow("Premiumfor1lakh") = PremfactorA

                    ' A non-positive rate gives a zero premium rather than a negative one.
                    If PremfactorA <= 0 Then
                        vrow("Premium_2") = 0
                    Else
                        vrow("Premium_2") = PremfactorA / 100000 * Cal_Payout

                    End If

                    vrow("Premium_2") = cal_Prem_1 * vrow("Premium_2")
                    ' Premium_3 stays zero outside buckets minimum..Maximum. The first in-range
                    ' bucket prices the whole requested income (Payoutperlakh) at its rate. Each
                    ' later bucket scales the previous row's Premium_3 by the ratio of this row's
                    ' Premium_2 to the previous row's.
                    If term_count < minimum Or term_count > Maximum Then
                        vrow("Premium_3") = 0
                    Else
                        If term_count = minimum Then
                            vrow("Premium_3") = Payoutperlakh * PremfactorA / 100000
                        Else
                            vrow("Premium_3") = vrow("Premium_2") / Prem_2 * Prem_3
                        End If
                        ' Prem_2 must be updated only after the ratio above has used the prior
                        ' row's value.
                        Prem_2 = vrow("Premium_2")
                        ' Each bucket's share of the first-pass total is scaled by the income
                        ' factors. Rows outside the range leave these four columns as DBNull.
                        vrow("Minimum_Premium") = WB_Min_Income_factor * vrow("Premium_2") / Payoutperlakh_1
                        vrow("Maximum_Premium") = WB_Max_Income_factor * vrow("Premium_2") / Payoutperlakh_1
                        ' Converts the premium back into income: the premium divided by the
                        ' per-100000 rate, times 100000, then divided by 5.
                        vrow("Minimum_income") = (100000 / PremfactorA) * vrow("Minimum_Premium") / 5
                        vrow("Maximum_income") = (100000 / PremfactorA) * vrow("Maximum_Premium") / 5
                    End If

                    ' Prem_3 carries this row's Premium_3 into the next iteration, and Prem_4
                    ' totals them to give the modal premium.
                    Prem_3 = vrow("Premium_3")
                    Prem_4 = Prem_4 + vrow("Premium_3")

                    dt_ModalPremium.Rows.Add(DirectCast(vrow, DataRow))
                Next

                ' Row index Term_start / 5 - 2 is the zero-based row for bucket minimum
                ' (Term_start 20 gives row 2, Slno 3), so the shown limits come from the first
                ' bucket of the Premium_3 range. Convert.ToInt64 rounds the value to a whole
                ' number.
                Minimum_income = Convert.ToInt64(dt_ModalPremium.Rows(CInt(Term_start / 5 - 2)).Item("Minimum_income"))
                Maximum_income = Convert.ToInt64(dt_ModalPremium.Rows(CInt(Term_start / 5 - 2)).Item("Maximum_income"))

                txtMinIncome.Text = CStr(Minimum_income)
                txtMaxIncome.Text = CStr(Maximum_income)


                txtPODModalPremium.Text = CStr(Math.Round(Prem_4))

            Catch ex As Exception
                ' Any failure is reported in a message box. Execution then continues, so the
                ' cursor below is still reset.
                MessageBox.Show(ex.Message)
            End Try

            Me.Cursor = Cursors.Default

        End If
    End Sub

    Private Sub txtPODSumAssured_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs)
    End Sub
    Private Sub txtPODSumAssured_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
    End Sub
    ''' <summary>
    ''' Fund allocation is all-or-nothing. "Income Fund" puts 100 percent in IncomeFundPer, and any
    ''' other choice puts 100 percent in MoneyMarketPer.
    ''' </summary>
    Private Sub cmbFunds_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbFunds.SelectedIndexChanged
        txtFundName.Text = cmbFunds.Text
        If cmbFunds.Text = "Income Fund" Then
            IncomeFundPer = 100
            MoneyMarketPer = 0
        Else
            MoneyMarketPer = 100
            IncomeFundPer = 0

        End If
    End Sub




    ''' <summary>
    ''' Recomputes only after load and valid input. The checkbox picks between the minimum-income
    ''' path and the plain modal premium, and the payout table is rebuilt either way.
    ''' </summary>
    Private Sub cmbincomeEndAge_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbincomeEndAge.SelectedIndexChanged
        If LoadComplete Then
            If ValidateInputData() = True Then
                If chkAnnualincome.Checked = True Then
                    calculate_Minimum_incomeAmount()
                Else
                    Calculate_modal_prem()
                End If
                Calculate_PayoutTable()
            End If
        End If
    End Sub

    Private Sub cmbincomestartAge_SelectedIndexChanged1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbincomestartAge.SelectedIndexChanged
        If LoadComplete Then
            ' A new start age changes which end ages are valid, so the end-age list is refilled.
            Fill_incomeEndAge()
        End If
    End Sub
    Private Sub txtPODModalPremium_TextChanged_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtPODModalPremium.TextChanged
        ' Empty text becomes 0, so numeric parsing never sees an empty box. The reassignment
        ' raises TextChanged again, but that call exits because the text is no longer empty.
        If String.Equals(txtPODModalPremium.Text, String.Empty) Then
            txtPODModalPremium.Text = 0
        End If
    End Sub
    ''' <summary>
    ''' Unlike the end-age handler, this one does nothing when the checkbox is clear. The
    ''' LoadComplete test happens inside calculate_Minimum_incomeAmount.
    ''' </summary>
    Private Sub txtAnnualIncome_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtAnnualIncome.Validated
        If ValidateInputData() = True Then
            If chkAnnualincome.Checked = True Then
                calculate_Minimum_incomeAmount()
                Calculate_PayoutTable()
            End If
        End If
    End Sub
    ''' <summary>
    ''' A hand-entered premium goes straight to the payout table without recomputing the income
    ''' limits.
    ''' </summary>
    Private Sub txtPODModalPremium_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtPODModalPremium.Validated
        If ValidateInputData() = True Then
            Calculate_PayoutTable()
        End If
    End Sub


    Private Sub txtAnnualIncome_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtAnnualIncome.TextChanged
        ' This is the same empty-to-zero guard, keeping Convert.ToInt64 in the income calculation
        ' from receiving empty text.
        If String.Equals(txtAnnualIncome.Text, String.Empty) Then
            txtAnnualIncome.Text = 0
        End If
    End Sub


    ''' <summary>
    ''' After each page, draws a 3-unit black border around the margin area and writes the page
    ''' number near the bottom right.
    ''' </summary>
    Public Class itsEvents
        Inherits PdfPageEventHelper

        Public Overrides Sub OnStartPage(ByVal writer As iTextSharp.text.pdf.PdfWriter, ByVal document As iTextSharp.text.Document)
            MyBase.OnStartPage(writer, document)
        End Sub

        Public Overrides Sub OnEndPage(ByVal writer As iTextSharp.text.pdf.PdfWriter, ByVal document As iTextSharp.text.Document)
            MyBase.OnEndPage(writer, document)

            Dim f As iTextSharp.text.Font = FontFactory.GetFont("Verdana", 6, iTextSharp.text.Font.NORMAL)
            Dim cb As PdfContentByte = writer.DirectContent
            Dim content As iTextSharp.text.Rectangle = New iTextSharp.text.Rectangle(document.PageSize)
            cb.SetLineWidth(3)

            content.BackgroundColor = iTextSharp.text.BaseColor.LightGray
            ' The border extends 5 units beyond the left and top margins and sits 5 units inside
            ' the right margin. The bottom edge lies on the bottom margin.
            content.Left += document.LeftMargin - 5
            content.Right -= document.RightMargin + 5
            content.Top -= document.TopMargin - 5
            content.Bottom += document.BottomMargin
            cb.SetColorStroke(iTextSharp.text.BaseColor.Black)
            cb.Rectangle(content.Left, content.Bottom, content.Width, content.Height)
            cb.Stroke()


            ' The page number is set in 6-point Verdana inside a column from x 490 to 530 and y 4
            ' to 36.
            Dim Text As New iTextSharp.text.Chunk("Page No : " & Convert.ToString(writer.PageNumber), f)
            Dim xPos As Single = 490
            Dim yPos As Single = 4
            Dim ct As New ColumnText(cb)


            ct = New ColumnText(cb)
            ct.SetSimpleColumn(New Phrase(Text), xPos, yPos, 530, 36, 8, Element.ALIGN_TOP)
            ct.Go()
            '   setimplecolumn(phrase, xmin, ymin, xmax, ymax...
        End Sub
    End Class
    ''' <summary>
    ''' This cell event strokes a rounded rectangle of radius 5 around the cell on the table's line
    ''' canvas.
    ''' </summary>
    Public Class RoundRectangle
        Implements IPdfPCellEvent
        Public Sub CellLayout(ByVal cell As PdfPCell, ByVal rect As iTextSharp.text.Rectangle, ByVal canvas As PdfContentByte())
            Dim cb As PdfContentByte = canvas(PdfPTable.LINECANVAS)
            cb.RoundRectangle(rect.Left, rect.Bottom, rect.Width, rect.Height, 5)
            cb.SetLineWidth(1)
            cb.SetCMYKColorStrokeF(0.0F, 0.0F, 0.0F, 255.0F)
            cb.Stroke()
        End Sub

        Public Sub CellLayout1(ByVal cell As PdfPCell, ByVal position As iTextSharp.text.Rectangle, ByVal canvases As PdfContentByte())
        End Sub

        ''' <summary>
        ''' The interface method forwards to the public CellLayout, so the same drawing can also be
        ''' invoked directly.
        ''' </summary>
        Private Sub IPdfPCellEvent_CellLayout(ByVal cell As PdfPCell, ByVal position As iTextSharp.text.Rectangle, ByVal canvases As PdfContentByte()) Implements IPdfPCellEvent.CellLayout
            CellLayout(cell, position, canvases)
        End Sub
    End Class

End Class
