' Wires this product form's controls together and decorates its PDF output. The paying-term combo
' mirrors the policy term, and the annual premium is derived from the modal premium. The spouse's
' age is recalculated from the day, month and year combos once loading finishes. The illustration
' is generated only after input validates. Two nested helpers draw on PDF pages: one strokes a
' black frame around each page's margins, the other strokes rounded cell borders.
Imports LAProducts.Common
Imports System.Data.SqlClient
Imports iTextSharp.text
Imports iTextSharp.text.pdf
Imports iTextSharp.text.html

Partial Public Class FamilyIncomeSolutionConservative
    Inherits Product



    Private Sub cmbPolicyTerm_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbPolicyTerm.SelectedIndexChanged

        ' Clearing first keeps exactly one entry, the policy term, so the paying term always
        ' equals it.
        cmbPPT.Items.Clear()
        cmbPPT.Items.Add(cmbPolicyTerm.Text)
        cmbPPT.SelectedIndex = 0

    End Sub

    Private Sub txtModalPremium_TextChanged1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtModalPremium.TextChanged

        txtAnnualPremium.Text = (Convert.ToDouble(txtModalPremium.Text) * intAPMultiplier)

    End Sub

    Public Class itsEvents
        Inherits PdfPageEventHelper


        Public Overrides Sub OnStartPage(ByVal writer As PdfWriter, ByVal document As Document)
            MyBase.OnStartPage(writer, document)

        End Sub


        'Rectangle in PDF using iTextSharp
        Public Overrides Sub OnEndPage(ByVal writer As iTextSharp.text.pdf.PdfWriter, ByVal document As iTextSharp.text.Document)

            MyBase.OnEndPage(writer, document)

            Dim cb As PdfContentByte = writer.DirectContent
            ' Add a rectangle, using the page size
            Dim rect As New Rectangle(document.PageSize)
            ' Set the width of the border
            cb.SetLineWidth(3.0F)
            ' Set the background color to light gray
            rect.BackgroundColor = iTextSharp.text.BaseColor.LightGray
            ' Create a smaller rectangle for the contents
            rect.Left += document.LeftMargin - 5
            ' Example on a 595-wide page with 36 margins: left becomes 31 and right 554, so the
            ' frame sits 5 units outside the left margin and 5 inside the right.
            rect.Right -= document.RightMargin + 5
            ' Subtracting TopMargin minus 5 places the top edge 5 units above the top margin; the
            ' bottom sits on the bottom margin.
            rect.Top -= document.TopMargin - 5
            rect.Bottom += document.BottomMargin
            ' Set the color of the border to Black
            cb.SetColorStroke(iTextSharp.text.BaseColor.Black)
            ' Draw the rectangle
            cb.Rectangle(rect.Left, rect.Bottom, rect.Width, rect.Height)
            ' Only the outline is stroked, with the 3-unit black line; nothing is filled.
            cb.Stroke()
        End Sub

    End Class

    Private Sub btnGenerateEBI_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGenerateEBI.Click
        ' Generation runs only when validation passes, with a wait cursor shown meanwhile.
        If ValidateInputData() = True Then
            Me.Cursor = Cursors.WaitCursor
            EBI_Generate()
            Me.Cursor = Cursors.Default
        End If
    End Sub

    Private Sub txtAnnualPremium_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtAnnualPremium.Validated
        ValidateInputData()
    End Sub

    Public Class RoundRectangle : Implements iTextSharp.text.pdf.IPdfPCellEvent


        Public Sub CellLayout(ByVal cell As PdfPCell, ByVal rect As Rectangle, ByVal canvas() As PdfContentByte)
            Dim cb As PdfContentByte
            ' Drawing on the table's line canvas puts the border on the layer used for cell lines.
            cb = canvas(PdfPTable.LINECANVAS)
            ' The final argument is the corner radius, 5 units.
            cb.RoundRectangle(rect.Left, rect.Bottom, rect.Width, rect.Height, 5)
            cb.SetLineWidth(1)
            cb.SetCMYKColorStrokeF(0, 0, 0, 255)
            cb.Stroke()
        End Sub

        ''' <summary>
        ''' This is the member bound to IPdfPCellEvent.CellLayout, and its body is empty.
        ''' </summary>
        Public Sub CellLayout1(ByVal cell As PdfPCell, ByVal position As Rectangle, ByVal canvases() As PdfContentByte) Implements IPdfPCellEvent.CellLayout
        End Sub
    End Class
    Private Sub cmbPODSPAge_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbPODSPDay.SelectedIndexChanged, cmbPODSPMonth.SelectedIndexChanged, cmbPODSPYear.SelectedIndexChanged
        ' Changes fired while the form is still loading the combos are ignored.
        If LoadComplete = False Then Exit Sub
        ' For year 2023, month 2, day 30, DaysInMonth gives 28, which is less than 30, so the user
        ' is told and sent back to the day combo.
        If System.DateTime.DaysInMonth(Integer.Parse(Me.cmbPODSPYear.Text), Integer.Parse(Me.cmbPODSPMonth.Text)) < Integer.Parse(Me.cmbPODSPDay.Text) Then
            MessageBox.Show("The Date is not present on this month Please Select Another", StrProductName)
            Me.cmbPODSPDay.Focus()
        Else
            ' The date is built from its year, month and day parts.
            Me.txtPODSpouseAge.Text = ageCalculation_IA(New Date(Integer.Parse(Me.cmbPODSPYear.Text), Integer.Parse(Me.cmbPODSPMonth.Text), Integer.Parse(Me.cmbPODSPDay.Text))).ToString
        End If
    End Sub
End Class
