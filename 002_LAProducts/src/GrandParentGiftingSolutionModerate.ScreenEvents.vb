' Screen events for a grandparent gifting product form. Choosing a policy term fills the payment
' term, and typing a modal premium updates the annual premium. Validation runs when the premium
' fields lose focus and again before EBI generation. The spouse's age is recomputed from three
' date combos. Two nested iTextSharp helpers draw page and cell borders.
Imports iTextSharp.text.pdf

Partial Public Class GrandParentGiftingSolutionModerate
    Inherits Product
#Region " Windows Form Designer generated code "

#End Region

    Private Sub cmbPolicyTerm_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbPolicyTerm.SelectedIndexChanged
        ' Clears the payment-term list and adds one entry, the policy term plus 10 (term 15 gives
        ' "25"), then selects it. The policy term text must parse as an integer.
        cmbPPT.Items.Clear()
        cmbPPT.Items.Add((Convert.ToInt32(cmbPolicyTerm.Text) + 10).ToString)
        cmbPPT.SelectedIndex = 0
    End Sub

    Private Sub txtModalPremium_TextChanged1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtModalPremium.TextChanged
        ' The annual premium is the modal premium times intAPMultiplier, recomputed on every
        ' keystroke, so the modal text must parse as a number each time.
        txtAnnualPremium.Text = Convert.ToDouble(txtModalPremium.Text) * intAPMultiplier
    End Sub

    Private Sub txtAnnualPremium_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtAnnualPremium.Validated
        ValidateInputData()
    End Sub

    Private Sub btnGenerateEBI_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnGenerateEBI.Click
        ' Generation stops here if validation fails, before the cursor changes.
        If Not ValidateInputData() Then Return
        Me.Cursor = Cursors.WaitCursor
        EBI_Generate()
        Me.Cursor = Cursors.Default
    End Sub
    Private Sub cmbPODSPAge_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbPODSPYear.SelectedIndexChanged, cmbPODSPDay.SelectedIndexChanged, cmbPODSPMonth.SelectedIndexChanged
        ' Does nothing until LoadComplete is true, so combo changes made before then skip the date
        ' check and age calculation.
        If Not LoadComplete Then Exit Sub
        ' Rejects days past the month's end: year 2023, month 2, day 30 gives DaysInMonth 28 < 30,
        ' so the message shows, focus returns to the day combo, and the age is left unchanged.
        If System.DateTime.DaysInMonth(Int32.Parse(cmbPODSPYear.Text), Int32.Parse(cmbPODSPMonth.Text)) < Int32.Parse(cmbPODSPDay.Text) Then
            MessageBox.Show("The Date is not present on this month Please Select Another", StrProductName)
            cmbPODSPDay.Focus()
            Exit Sub
        End If

        ' The date is built from its year, month and day parts, so the
        ' day check above must pass first.
        txtPODSpouseAge.Text = Common.ageCalculation_IA(New Date(Integer.Parse(cmbPODSPYear.Text), Integer.Parse(cmbPODSPMonth.Text), Integer.Parse(cmbPODSPDay.Text))).ToString()
    End Sub

    Private Sub txtModalPremium_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtModalPremium.Validated
        ValidatePremium()
    End Sub


    Public Class itsEvents
        Inherits PdfPageEventHelper

        Overrides Sub OnStartPage(ByVal writer As iTextSharp.text.pdf.PdfWriter, ByVal document As iTextSharp.text.Document)
            MyBase.OnStartPage(writer, document)
        End Sub

        Overrides Sub OnEndPage(ByVal writer As iTextSharp.text.pdf.PdfWriter, ByVal document As iTextSharp.text.Document) 'ENd Page event Handler ItextSharp pdf document

            MyBase.OnEndPage(writer, document) 'Onendpage Event

            ' At each page end, a black 3-point rectangle is stroked inside the page margins on
            ' the direct content layer.
            Dim content As iTextSharp.text.pdf.PdfContentByte = writer.DirectContent
            Dim rect As New iTextSharp.text.Rectangle(document.PageSize)
            content.SetLineWidth(3.0F) 'Tickeness of Border
            rect.BackgroundColor = iTextSharp.text.BaseColor.LightGray 'Inner Background color

            ' Left moves in by LeftMargin-5, right by RightMargin+5, top down by TopMargin-5,
            ' bottom up by BottomMargin; a 595x842 page with 36-point margins gives left 31, right
            ' 554, top 811, bottom 36.
            rect.Left = rect.Left + (document.LeftMargin - 5)
            rect.Right = rect.Right - (document.RightMargin + 5)
            rect.Top = rect.Top - (document.TopMargin - 5)
            rect.Bottom = rect.Bottom + (document.BottomMargin)
            content.SetColorStroke(iTextSharp.text.BaseColor.Black) 'line color

            content.Rectangle(rect.Left, rect.Bottom, rect.Width, rect.Height) 'drawing Square

            content.Stroke() 'activets square

        End Sub 'End OnEndPage

    End Class

    Public Class RoundRectangle
        Implements iTextSharp.text.pdf.IPdfPCellEvent
        Public Sub CellLayout(ByVal cell As iTextSharp.text.pdf.PdfPCell, ByVal rect As iTextSharp.text.Rectangle, ByVal canvas() As iTextSharp.text.pdf.PdfContentByte)

            ' Strokes a rounded rectangle with corner radius 5 and line width 1 around the cell
            ' bounds, drawn on the table's line canvas.
            Dim cb As iTextSharp.text.pdf.PdfContentByte = canvas(PdfPTable.LINECANVAS)
            cb.RoundRectangle(rect.Left, rect.Bottom, rect.Width, rect.Height, 5)
            cb.SetLineWidth(1)
            cb.SetCMYKColorStrokeF(0, 0, 0, 255)
            cb.Stroke()
        End Sub
        Public Sub CellLayout1(ByVal cell As iTextSharp.text.pdf.PdfPCell, ByVal position As iTextSharp.text.Rectangle, ByVal canvases() As iTextSharp.text.pdf.PdfContentByte) Implements iTextSharp.text.pdf.IPdfPCellEvent.CellLayout


        End Sub
    End Class
End Class
