' Draws a black frame on every page: after each page's content is written, it strokes a 2-point
' rectangle inset from the document margins onto the page's direct content.
Imports LAProducts
Imports iTextSharp.text.pdf
Imports iTextSharp.text

Public Class itsEvents
    Inherits PdfPageEventHelper
    Public Overrides Sub OnStartPage(ByVal writer As PdfWriter, ByVal document As Document)
        MyBase.OnStartPage(writer, document)
    End Sub
    Public Overrides Sub OnEndPage(ByVal writer As PdfWriter, ByVal document As Document)
        'BASE METHOD 
        MyBase.OnEndPage(writer, document)
        Dim canvas As PdfContentByte = writer.DirectContent
        Dim rectangle = New Rectangle(document.PageSize)
        rectangle.BorderWidth = 8
        ' The stroke width is set on the canvas itself, since that is what draws the frame.
        canvas.SetLineWidth(2)
        rectangle.BackgroundColor = BaseColor.Black
        rectangle.Left = document.LeftMargin - 5
        rectangle.Bottom = document.BottomMargin + 5
        rectangle.Right = document.Right - (document.LeftMargin + 5)
        rectangle.Top = document.Top - (document.TopMargin + 5)
        canvas.SetColorStroke(BaseColor.Black)
        ' The last two arguments are read as width and height, not corner coordinates.
        canvas.Rectangle(rectangle.Left, rectangle.Bottom, rectangle.Right + 15, rectangle.Top + 20)
        ' Outlines the path without filling it.
        canvas.Stroke()


    End Sub
End Class
