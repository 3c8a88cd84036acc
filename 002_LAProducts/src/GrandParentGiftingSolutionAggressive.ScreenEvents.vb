' Handles screen events for a product input form. The policy term fixes the single premium-paying
' term choice, the modal premium fills the annual premium, and the spouse birth-date pickers fill
' the spouse age. Validation runs before EBI_Generate is called. Nested iTextSharp event classes
' draw borders on PDF pages and table cells.
Imports CrystalDecisions.CrystalReports.Engine
Imports System.Data.SqlClient
Imports iTextSharp.text
Imports iTextSharp.text.pdf
Imports iTextSharp.text.html

Partial Public Class GrandParentGiftingSolutionAggressive
    Inherits LAProducts.Product

    Private Sub cmbPolicyTerm_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbPolicyTerm.SelectedIndexChanged
        cmbPPT.Items.Clear()
        ' The premium-paying term is the policy term plus 10, so a term of 15 gives the single
        ' entry "25".
        cmbPPT.Items.Add((Convert.ToInt32(cmbPolicyTerm.Text) + 10).ToString)
        cmbPPT.SelectedIndex = 0
    End Sub

    Private Sub txtModalPremium_TextChanged1(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtModalPremium.TextChanged
        ' An empty box is skipped so that clearing it does not throw. As an example, modal 1000
        ' with intAPMultiplier 12 gives 12000.
        If txtModalPremium.Text = "" Then Exit Sub
        txtAnnualPremium.Text = Convert.ToDouble(txtModalPremium.Text) * intAPMultiplier
    End Sub

    Private Sub txtAnnualPremium_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtAnnualPremium.Validated
        ValidateInputData()
    End Sub

    Private Sub btnGenerateEBI_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGenerateEBI.Click
        ' EBI_Generate runs only when ValidateInputData returns True, with a wait cursor shown
        ' meanwhile.
        If ValidateInputData() = True Then
            Cursor = Cursors.WaitCursor
            EBI_Generate()
            Cursor = Cursors.Default
        End If
    End Sub

    Private Sub cmbPODSPAge_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles cmbPODSPDay.SelectedIndexChanged, cmbPODSPMonth.SelectedIndexChanged, cmbPODSPYear.SelectedIndexChanged
        ' Changes are ignored until LoadComplete is True, so half-filled combos are not parsed.
        If LoadComplete = False Then Exit Sub
        ' A day past the month's length, such as 31 in a 30-day month, shows a message and returns
        ' focus to the day box.
        If (DateTime.DaysInMonth(Int32.Parse(cmbPODSPYear.Text), Int32.Parse(cmbPODSPMonth.Text))) < Int32.Parse(cmbPODSPDay.Text) Then
            MessageBox.Show("The Date is not present on this month Please Select Another", StrProductName)
            cmbPODSPDay.Focus()
            Exit Sub
        Else
            txtPODSpouseAge.Text = (Common.ageCalculation_IA(New Date(Int32.Parse(cmbPODSPYear.Text), Int32.Parse(cmbPODSPMonth.Text), Int32.Parse(cmbPODSPDay.Text)))).ToString
        End If
    End Sub

    Private Sub txtModalPremium_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtModalPremium.Validated
        ValidatePremium()
    End Sub

#Region "PDF Page Events"
    ''' <summary>
    ''' At the end of each page, strokes a 3-point black border around the margin area.
    ''' </summary>
    Public Class itsEvents
        Inherits iTextSharp.text.pdf.PdfPageEventHelper
        Public Overrides Sub OnStartPage(ByVal writer As PdfWriter, ByVal document As Document)
            MyBase.OnStartPage(writer, document)
        End Sub
        Public Overrides Sub OnEndPage(ByVal writer As PdfWriter, ByVal document As Document)
            MyBase.OnEndPage(writer, document)

            Dim pdfcb As PdfContentByte
            pdfcb = writer.DirectContent
            Dim cast1 As New Rectangle(document.PageSize)
            pdfcb.SetLineWidth(3)
            cast1.BackgroundColor = BaseColor.LightGray
            ' Left and right edges sit 5 points outside the margins. The top edge sits 5 points
            ' above the top margin, and the bottom edge sits on the bottom margin.
            cast1.Left += document.LeftMargin - 5
            cast1.Right -= document.RightMargin + 5
            cast1.Top -= document.TopMargin - 5
            cast1.Bottom += document.BottomMargin
            pdfcb.SetColorStroke(BaseColor.Black)
            pdfcb.Rectangle(cast1.Left, cast1.Bottom, cast1.Width, cast1.Height)
            pdfcb.Stroke()

        End Sub

    End Class

    Public Class RoundRectangle
        Implements iTextSharp.text.pdf.IPdfPCellEvent
        Public Sub CellLayout(ByVal cell As iTextSharp.text.pdf.PdfPCell, _
            ByVal rect As iTextSharp.text.Rectangle, _
            ByVal canvas As iTextSharp.text.pdf.PdfContentByte())
            ' Draws a rounded outline with radius 5 around the cell on the table's line canvas.
            Dim cb As PdfContentByte = canvas(PdfPTable.LINECANVAS)
            cb.RoundRectangle(rect.Left, rect.Bottom, rect.Width, rect.Height, 5)
            cb.SetLineWidth(1)
            cb.SetCMYKColorStrokeF(0, 0, 0, 255)
            cb.Stroke()
        End Sub

        Public Sub CellLayout1(ByVal cell As PdfPCell, ByVal position As Rectangle, ByVal canvases As PdfContentByte()) Implements IPdfPCellEvent.CellLayout
        End Sub
    End Class
#End Region

End Class
