' Draws a one-unit-wide rounded border around a PDF table cell when iTextSharp lays it out. The
' interface member CellLayout1 only forwards to CellLayout.
Imports iTextSharp.text.pdf

Public Class RoundRectangle
    Implements iTextSharp.text.pdf.IPdfPCellEvent
    Public Sub CellLayout(ByVal cell As PdfPCell, ByVal rect As iTextSharp.text.Rectangle, ByVal canvas As iTextSharp.text.pdf.PdfContentByte())
        ' The border is drawn on the table's line canvas, above the cell background. Width and
        ' colour must be set before Stroke paints the path.
        Dim cb As PdfContentByte = canvas(PdfPTable.LINECANVAS)
        cb.SetLineWidth(1.0F) 'Make sure you set line width
        cb.SetCMYKColorStrokeF(0, 0, 0, 255)
        cb.RoundRectangle(rect.Left, rect.Bottom, rect.Width, rect.Height, 5)
        cb.Stroke()
    End Sub

    Public Overloads Sub CellLayout1(ByVal cell As iTextSharp.text.pdf.PdfPCell, ByVal position As iTextSharp.text.Rectangle, ByVal canvases As iTextSharp.text.pdf.PdfContentByte()) Implements IPdfPCellEvent.CellLayout
        CellLayout(cell, position, canvases)
    End Sub
End Class
