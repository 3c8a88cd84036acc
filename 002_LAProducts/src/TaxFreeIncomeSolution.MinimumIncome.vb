' Computes the allowed minimum and maximum annual income and the resulting modal premium for the
' income option of the product form. It also wires form controls to recalculations and supplies
' two iTextSharp event helpers for PDF output. calculate_Minimum_incomeAmount builds
' dt_ModalPremium, one row per five-year term slot, from premium-rate tables read through
' EBIParameters, then copies values from one row into text boxes. The change and validation
' handlers recalculate only after LoadComplete is set and ValidateInputData passes, and follow
' each recalculation with Calculate_PayoutTable. itsEvents draws page borders and page numbers,
' and RoundRectangle is a table-cell event class.
Imports iTextSharp.text
Imports iTextSharp.text.pdf
Partial Public Class TaxFreeIncomeSolution
    Inherits Product
    ''' <summary>
    ''' Runs only in annual-income mode after the form has loaded, and calls Calculate_modal_prem
    ''' first. It then makes two passes over five-year term slots. The first pass sums the weighted
    ''' premium of every slot inside the payout window. The second pass fills dt_ModalPremium and
    ''' uses that sum as a denominator, so the two passes must stay in this order.
    ''' </summary>
    Sub calculate_Minimum_incomeAmount()
        If LoadComplete = True And chkAnnualincome.Checked = True Then
            Calculate_modal_prem()
            Dim premium_year As Double
            Dim minsumAssured_fc As Double
            Me.Cursor = Cursors.WaitCursor
            Dim annual_income As Double
            Dim payoutratio As Double
            Dim premiumfor1lakh As Double
            Dim premimumtotal As Double
            Dim premimumtotal2 As Double
            Dim youngest_age, potential_policyterm, cur_selected_end_age, PODbenefit As Integer
            Dim year_start As Integer
            Dim minimum_annualincome_factor, maximumIncome_Annualfactor, minimumIncome_Annualfactor, InitialPremiumForminimumIncome_factor As Double
            Dim sum100000 As Double
            Dim premium_1 As Double
            Dim start_TermYear As Integer
            Dim total_op_month As Integer
            Dim slno As Integer
            Dim MinimumAnnualIncome11 As Double
            Dim MaximumAnnualIncome11 As Double

            ' Years from the current age to the income start age; for example, Age 30 with a start
            ' age of 45 gives 15.
            youngest_age = Integer.Parse(cmbincomestartAge.Text) - Me.Age
            cur_selected_end_age = Integer.Parse(cmbincomeEndAge.Text) - Integer.Parse(cmbincomestartAge.Text) + 1  ' calculating payout option from the given age
            start_TermYear = youngest_age
            ' Last term that still pays income: with start age 45 and end age 64 the payout spans
            ' 20 years, so year_start = 15 + 20 - 5 = 30.
            year_start = youngest_age + cur_selected_end_age - 5
            ' Shared totals are cleared before each recalculation so earlier results do not carry
            ' over.
            FinalAmount = 0
            Payout_total = 0

            Try
                'Calculating Modal Premium
                dt_ModalPremium = New Data.DataTable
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

                ' Terms begin at 10 years and step by 5, so slot slno has term 10 + (slno - 1) *
                ' 5.
                total_op_month = 10
                ' With year_start 30 the loop runs slots 1 to 5, covering terms 10 to 30.
                For slno = 1 To year_start / 5 - 1
                    potential_policyterm = total_op_month + (slno - 1) * 5
                    ' Only terms between the start year and year_start count; in the example, slot
                    ' 1 (term 10) is excluded and slots 2 to 5 (terms 15 to 30) are included.
                    If potential_policyterm < start_TermYear Or potential_policyterm > year_start Then
                        PODbenefit = 0
                    Else
                        PODbenefit = 1
                    End If
                    ' Fixed ratios per 100000 for the first five slots; a slot above five keeps
                    ' the slot-five value in payoutratio.
                    If slno = 1 Then
                        payoutratio = 100000
                    ElseIf slno = 2 Then
                        payoutratio = 152794.981452682
                    ElseIf slno = 3 Then
                        payoutratio = 233463.063571253
                    ElseIf slno = 4 Then
                        payoutratio = 356719.844682559
                    ElseIf slno = 5 Then
                        payoutratio = 545050.020520751
                    Else : End If

                    Dim obj_EBIParameters2 As EBIParameters = New EBIParameters
                    ' The rate per 100000 comes from the five-pay or ten-pay table, indexed by
                    ' entry age and term/5 - 1, so term 10 reads column 1 and term 30 reads column
                    ' 5.
                    If CmbPPT.Text = "5" Then
                        premiumfor1lakh = obj_EBIParameters2.getValueForDArray("MW_PremTab5", CShort(Age), CShort(Math.Round(potential_policyterm / 5) - 1))
                    Else
                        premiumfor1lakh = obj_EBIParameters2.getValueForDArray("MW_PremTab10", CShort(Age), CShort(Math.Round(potential_policyterm / 5) - 1))
                    End If
                    obj_EBIParameters2 = Nothing

                    premimumtotal = (premiumfor1lakh / 100000) * payoutratio
                    premimumtotal = PODbenefit * premimumtotal
                    ' Only in-window premiums accumulate here; the total becomes the denominator
                    ' for the minimum and maximum premium shares in the second pass.
                    premimumtotal2 = premimumtotal2 + premimumtotal
                Next
                ' Non-numeric text makes Convert.ToInt64 throw; the Catch shows the message, and
                ' the output boxes keep their old values.
                annual_income = System.Convert.ToInt64(txtAnnualIncome.Text)
                Label7.Text = "Minimum Annual income allowed"
                Label8.Text = "Maximum Annual income allowed"
                ' Five times the annual income; for example, 100000 gives 500000.
                minsumAssured_fc = annual_income * 5
                ' Slot range for Premium_3: with youngest_age 15 and 20 payout years, it runs from
                ' slot 2 (15/5 - 1) to slot 5 (35/5 - 2).
                minimum_annualincome_factor = ((youngest_age) / 5) - 1
                maximumIncome_Annualfactor = ((youngest_age + cur_selected_end_age) / 5) - 2
                For slno = 1 To year_start / 5 - 1
                    Dim row2 As DataRow
                    row2 = dt_ModalPremium.NewRow
                    row2("Slno") = slno
                    row2("Term") = total_op_month + (slno - 1) * 5
                    ' Row Age is the insured's age at the end of that term.
                    row2("Age") = Age + row2("Term")
                    If row2("Term") < start_TermYear Or row2("Term") > year_start Then
                        PODbenefit = 0
                    Else
                        PODbenefit = 1
                    End If
                    If slno = 1 Then
                        sum100000 = 100000

                    ElseIf slno = 2 Then
                        sum100000 = 152794.981452682
                    ElseIf slno = 3 Then
                        sum100000 = 233463.063571253
                    ElseIf slno = 4 Then
                        sum100000 = 356719.844682559
                    ElseIf slno = 5 Then
                        sum100000 = 545050.020520751
                    Else : End If

                    row2("Payoutratio") = sum100000
                    Dim obj_EBIParameters As EBIParameters = New EBIParameters


                    If CmbPPT.Text = "5" Then
                        premiumfor1lakh = obj_EBIParameters.getValueForDArray("MW_PremTab5", CShort(Age), CShort(Math.Round(row2("Term") / 5) - 1))
                    Else
                        premiumfor1lakh = obj_EBIParameters.getValueForDArray("MW_PremTab10", CShort(Age), CShort(Math.Round(row2("Term") / 5) - 1))
                    End If
                    obj_EBIParameters = Nothing
                    row2("Premiumfor1lakh") = premiumfor1lakh
                    ' A zero or negative table rate yields no Premium_2 for the slot.
                    If premiumfor1lakh <= 0 Then
                        row2("Premium_2") = 0
                    Else
                        row2("Premium_2") = (premiumfor1lakh / 100000) * sum100000
                    End If
                    row2("Premium_2") = PODbenefit * row2("Premium_2")
                    ' Outside the slot range, Premium_3 is 0 and the premium and income columns
                    ' stay empty for that row.
                    If (slno < minimum_annualincome_factor) Or (slno > maximumIncome_Annualfactor) Then
                        row2("Premium_3") = 0
                    Else
                        ' The first slot in range prices the minimum sum assured directly. Each
                        ' later slot scales the previous Premium_3 by the ratio of its own
                        ' Premium_2 to the previous one. For example, with income 100000 and rate
                        ' r, slot 2 gets 5r and slot 3 gets 5r * P2(3) / P2(2).
                        If slno = minimum_annualincome_factor Then
                            row2("Premium_3") = minsumAssured_fc * premiumfor1lakh / 100000
                        Else
                            row2("Premium_3") = ((row2("Premium_2") / premium_year) * InitialPremiumForminimumIncome_factor)
                        End If

                        ' Kept as the denominator for the next slot's Premium_3.
                        premium_year = row2("Premium_2")
                        ' Each in-range slot takes its share of the total weighted premium, times
                        ' the minimum or maximum income factor. The matching income divides that
                        ' premium by the rate per 100000 and then by 5.
                        row2("Minimum_Premium") = (WB_Min_Income_factor * row2("Premium_2") / premimumtotal2)
                        row2("Maximum_Premium") = (WB_Max_Income_factor * row2("Premium_2") / premimumtotal2)
                        row2("Minimum_income") = (100000 / premiumfor1lakh) * row2("Minimum_Premium") / 5
                        row2("Maximum_income") = (100000 / premiumfor1lakh) * row2("Maximum_Premium") / 5
                    End If

                    ' Carried into the next iteration; out-of-range slots set it back to 0.
                    InitialPremiumForminimumIncome_factor = row2("Premium_3")
                    ' The sum of Premium_3 over all slots becomes the displayed modal premium.
                    premium_1 = premium_1 + row2("Premium_3")
                    dt_ModalPremium.Rows.Add(row2)
                Next
                ' Row index youngest_age/5 - 2 is the row whose slno equals
                ' minimum_annualincome_factor. For example, 15/5 - 2 = 1 is slot 2, so the
                ' displayed limits come from the first in-range slot.
                MinimumAnnualIncome11 = System.Convert.ToInt64(dt_ModalPremium.Rows(CInt(youngest_age / 5 - 2))("Minimum_income"))
                MaximumAnnualIncome11 = System.Convert.ToInt64(dt_ModalPremium.Rows(CInt(youngest_age / 5 - 2))("Maximum_income"))

                txtMinIncome.Text = CStr(MinimumAnnualIncome11)
                txtMaxIncome.Text = CStr(MaximumAnnualIncome11)
                txtPODModalPremium.Text = Math.Round(premium_1)

            Catch ex As Exception
                MessageBox.Show(ex.Message)
            End Try
            ' Placed after the Try block so the cursor resets even when the Catch ran.
            Me.Cursor = Cursors.Default
        End If

    End Sub

    Private Sub txtPODSumAssured_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs)
    End Sub
    Private Sub txtPODSumAssured_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
    End Sub

    Private Sub cmbFunds_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbFunds.SelectedIndexChanged
        txtFundName.Text = cmbFunds.Text
        ' The whole allocation goes to the selected fund: 100 percent to one, 0 to the other.
        If cmbFunds.Text = "Income Fund" Then
            IncomeFundPer = 100
            MoneyMarketPer = 0
        Else
            MoneyMarketPer = 100
            IncomeFundPer = 0
        End If
    End Sub

    ''' <summary>
    ''' Income mode recomputes the limits and premium from the entered income; otherwise only the
    ''' modal premium is recalculated. Either way the payout table follows.
    ''' </summary>
    Private Sub cmbincomeEndAge_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbincomeEndAge.SelectedIndexChanged
        If LoadComplete = True Then
            If ValidateInputData() Then
                If chkAnnualincome.Checked = True Then
                    calculate_Minimum_incomeAmount()
                Else
                    Calculate_modal_prem()
                End If
                Calculate_PayoutTable()
            End If

        End If
    End Sub

    Private Sub cmbincomestartAge_SelectedIndexChanged1(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbincomestartAge.SelectedIndexChanged

        If LoadComplete = True Then
            ' The end-age choices depend on the start age, so the list is refilled on every
            ' change.
            Fill_incomeEndAge()
        End If
    End Sub


    Private Sub txtPODModalPremium_TextChanged_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtPODModalPremium.TextChanged
        If String.Equals(txtPODModalPremium.Text, String.Empty) Then
            ' An emptied box is reset to 0; the assignment raises TextChanged again, which then
            ' finds text and stops.
            txtPODModalPremium.Text = 0
        End If
    End Sub

    ''' <summary>
    ''' Recomputes only in annual-income mode; otherwise the entered income has no effect here.
    ''' </summary>
    Private Sub txtAnnualIncome_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtAnnualIncome.Validated
        If ValidateInputData() Then
            If chkAnnualincome.Checked = True Then
                calculate_Minimum_incomeAmount()
                Calculate_PayoutTable()
            End If
        End If
    End Sub

    ''' <summary>
    ''' A typed premium changes only the payout table, not the income limits.
    ''' </summary>
    Private Sub txtPODModalPremium_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtPODModalPremium.Validated
        If ValidateInputData() Then
            Calculate_PayoutTable()
        End If

    End Sub

    Private Sub txtAnnualIncome_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtAnnualIncome.TextChanged
        If String.Equals(txtAnnualIncome.Text, String.Empty) Then
            ' Same empty-to-zero rule as the premium box, so the later Convert.ToInt64 has digits
            ' to parse.
            txtAnnualIncome.Text = 0
        End If
    End Sub

    Private Sub GPSNP_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles GPSNP.Enter

    End Sub


    Public Class itsEvents
        Inherits iTextSharp.text.pdf.PdfPageEventHelper
        Public Overrides Sub OnStartPage(ByVal writer As iTextSharp.text.pdf.PdfWriter, ByVal document As iTextSharp.text.Document)
            MyBase.OnStartPage(writer, document)


        End Sub
        ''' <summary>
        ''' After each page, draws a border and a small page-number label directly on the page
        ''' content.
        ''' </summary>
        Public Overrides Sub OnEndPage(ByVal writer As PdfWriter, ByVal document As iTextSharp.text.Document)
            MyBase.OnEndPage(writer, document)
            Dim fontVerdana As iTextSharp.text.Font = FontFactory.GetFont("Verdana", 6, iTextSharp.text.Font.NORMAL)

            Dim pdcb As PdfContentByte = writer.DirectContent
            ' Border All Pages Start
            Dim rect As New iTextSharp.text.Rectangle(document.PageSize)
            pdcb.SetLineWidth(3.0F)
            rect.BackgroundColor = iTextSharp.text.BaseColor.LightGray
            ' The border sits 5 units outside the left, right and top margins and exactly on the
            ' bottom margin.
            rect.Left += (document.LeftMargin - 5)
            rect.Right -= (document.RightMargin - 5)
            rect.Top -= (document.TopMargin - 5)
            rect.Bottom += document.BottomMargin
            pdcb.SetColorStroke(iTextSharp.text.BaseColor.Black)
            pdcb.Rectangle(rect.Left, rect.Bottom, rect.Width, rect.Height)
            pdcb.Stroke()
            ' Border All Pages End
            Dim PNC As New Chunk("Page No : " + Convert.ToString(writer.PageNumber), fontVerdana)

            ' The page-number box spans from (490, 4) to (530, 36) in page units measured from the
            ' bottom-left corner, with a leading of 8.
            Dim x As Single = 490 ' Starting Position
            Dim y As Single = 4 ' Starting Position

            Dim ct As New ColumnText(pdcb)
            ct = New ColumnText(pdcb)
            ct.SetSimpleColumn(New Phrase(PNC), x, y, 530, 36, 8, 4)
            ct.Go()
        End Sub

    End Class
    Public Class RoundRectangle
        Implements IPdfPCellEvent
        ''' <summary>
        ''' Draws the cell outline as a rectangle with corners rounded to radius 5 and a 1-unit
        ''' stroke on the table's line canvas.
        ''' </summary>
        Public Sub CellLayout(ByVal cell As PdfPCell, ByVal rect As iTextSharp.text.Rectangle, ByVal canvas As PdfContentByte())

            Dim cb As PdfContentByte = canvas(PdfPTable.LINECANVAS)
            cb.RoundRectangle(
            rect.Left, rect.Bottom, rect.Width, rect.Height, 5)
            cb.SetLineWidth(1)
            cb.SetCMYKColorStrokeF(0, 0, 0, 255)
            cb.Stroke()
        End Sub
        ''' <summary>
        ''' This is the member bound to IPdfPCellEvent.CellLayout, so it is the one a cell event
        ''' invokes; CellLayout above runs only when called directly.
        ''' </summary>
        Public Sub CellLayout1(ByVal cell As PdfPCell,
     ByVal position As iTextSharp.text.Rectangle, ByVal canvases As PdfContentByte()) Implements IPdfPCellEvent.CellLayout

        End Sub

    End Class


End Class
