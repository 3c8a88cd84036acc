' Handles the premium events for the installment product form and defines two iTextSharp drawing
' helpers. Typing a modal premium, or picking one from the premium combo, recomputes the annual
' premium through intAPMultiplier. Leaving either premium box runs validation, and EBI generation
' starts only after ValidateInputData passes. The spouse birth-date combos refresh the spouse age
' once loading has finished. The nested classes draw a page frame and rounded cell borders.
Imports iTextSharp.text.pdf
Imports iTextSharp.text
Imports CrystalDecisions
Imports CrystalDecisions.CrystalReports.Engine

Partial Public Class InstallmentBasedSolution
    Inherits Product

    Private Sub txtModalPremium_TextChanged1(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtModalPremium.TextChanged
        If txtModalPremium.Text = "" Then
            ' An empty box becomes 0 so the conversion below does not fail. Setting Text here
            ' raises TextChanged again, and that nested call writes an annual premium of 0.
            txtModalPremium.Text = 0
        End If
        txtAnnualPremium.Text = Convert.ToDouble(txtModalPremium.Text) * intAPMultiplier

    End Sub
    Private Sub txtAnnualPremium_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtAnnualPremium.Validated
        ValidateInputData()
    End Sub
    Private Sub btnGenerateEBI_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGenerateEBI.Click
        If ValidateInputData() Then
            Cursor = Cursors.WaitCursor
            EBI_Generate()
            Cursor = Cursors.Default
        End If
    End Sub
    Private Sub cmbPODSPAge_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbPODSPYear.SelectedIndexChanged, cmbPODSPDay.SelectedIndexChanged, cmbPODSPMonth.SelectedIndexChanged
        ' While the form loads, the combos are still being filled, so a partial date would be
        ' parsed.
        If Not LoadComplete Then Return
        ' For example, year 2023, month 2 and day 30 give 28 days, which is less than 30, so the
        ' message shows and the age is left unchanged.
        If System.DateTime.DaysInMonth(Integer.Parse(cmbPODSPYear.Text), Integer.Parse(cmbPODSPMonth.Text)) < Integer.Parse(cmbPODSPDay.Text) Then
            MessageBox.Show("The Date is not present on this month Please Select Another", StrProductName)
            cmbPODSPDay.Focus()
        Else
            Me.txtPODSpouseAge.Text = Common.ageCalculation_IA(New Date(Integer.Parse(Me.cmbPODSPYear.Text), Integer.Parse(Me.cmbPODSPMonth.Text), Integer.Parse(Me.cmbPODSPDay.Text))).ToString()
        End If
    End Sub
    Private Sub txtModalPremium_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtModalPremium.Validated
        ValidatePremium()
    End Sub
    Private Sub cmbPremiumAmount_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbPremiumAmount.SelectedIndexChanged
        ' Setting the text raises TextChanged, which also updates the annual premium.
        txtModalPremium.Text = cmbPremiumAmount.Text
    End Sub
    Public Class itsEvents
        Inherits PdfPageEventHelper
        Public Overrides Sub OnStartPage(ByVal writer As iTextSharp.text.pdf.PdfWriter, ByVal document As iTextSharp.text.Document)

            MyBase.OnStartPage(writer, document)
        End Sub

        Public Overrides Sub OnEndPage(ByVal writer As iTextSharp.text.pdf.PdfWriter, ByVal document As iTextSharp.text.Document)


            MyBase.OnEndPage(writer, document)
            Dim cb As PdfContentByte = writer.DirectContent
            Dim r As New Rectangle(document.PageSize)
            cb.SetLineWidth(3.0F)
            r.BackgroundColor = BaseColor.LightGray
            ' With 36-point margins on a 595-wide page, the left edge falls at 31 and the right
            ' edge at 554. The top sits 5 points above the top margin, and the bottom lies exactly
            ' on the bottom margin.
            r.Left = r.Left + (document.LeftMargin - 5)
            r.Right = r.Right - (document.RightMargin + 5)
            r.Top = r.Top - (document.TopMargin - 5)

            r.Bottom = r.Bottom + document.BottomMargin

            cb.SetColorStroke(BaseColor.Black)
            cb.Rectangle(r.Left, r.Bottom, r.Width, r.Height)
            cb.Stroke()
        End Sub
    End Class
    Public Class RoundRectangle
        Implements IPdfPCellEvent

        Sub CellLayout(ByVal cell As PdfPCell, ByVal rect As Rectangle, ByVal canvas As PdfContentByte())
            ' The line canvas is drawn above the cell content, so the outline is not hidden by
            ' backgrounds.
            Dim cb As PdfContentByte = canvas(PdfPTable.LINECANVAS)

            cb.RoundRectangle(rect.Left, rect.Bottom, rect.Width, rect.Height, 5)

            cb.SetLineWidth(1)
            cb.SetCMYKColorStrokeF(0F, 0.0F, 0.0F, 255.0F)
            cb.Stroke()

        End Sub
        Sub CellLayout1(ByVal cell As PdfPCell, ByVal position As Rectangle, ByVal canvases As PdfContentByte()) Implements IPdfPCellEvent.CellLayout

        End Sub
    End Class
End Class
