Imports iTextSharp.text.pdf
Imports iTextSharp.text
Partial Public Class ProtectPlus
    Inherits Product

    Private Sub cmbPolicyTerm_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbPolicyTerm.SelectedIndexChanged
        ' The payment term is always 10, whatever policy term is chosen. Clearing first keeps
        ' repeated changes from adding duplicates.
        cmbPPT.Items.Clear()
        cmbPPT.Items.Add(10)
        cmbPPT.SelectedIndex = 0
    End Sub

    Private Sub txtModalPremium_TextChanged1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtModalPremium.TextChanged

    End Sub

    Private Sub txtAnnualPremium_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtAnnualPremium.Validated
        ValidateInputData()
    End Sub

    Private Sub btnGenerateEBI_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGenerateEBI.Click
        If ValidateInputData() Then
            Me.Cursor = Cursors.WaitCursor
            EBI_Generate()
            Me.Cursor = Cursors.Default
        End If
    End Sub

    Private Sub cmbPODSPAge_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbPODSPDay.SelectedIndexChanged, cmbPODSPYear.SelectedIndexChanged, cmbPODSPMonth.SelectedIndexChanged
        ' Skip until LoadComplete is True, so combo changes made before then never parse or show a
        ' message.
        If Not LoadComplete Then Exit Sub

        ' Integer.Parse throws if any of the three combos is empty or not numeric. February in a
        ' non-leap year has 28 days, so day 29 shows the message and leaves the age unchanged.
        If DateTime.DaysInMonth(Integer.Parse(cmbPODSPYear.Text), Integer.Parse(cmbPODSPMonth.Text)) < Integer.Parse(cmbPODSPDay.Text) Then
            MessageBox.Show("The Date is not present on this month Please Select Another", StrProductName)
            cmbPODSPDay.Focus()
        Else
            ' DateTime.Parse reads this month/day/year text with the invariant culture, whatever
            ' the machine's date order.
            txtPODSpouseAge.Text = ageCalculation_IA(DateTime.Parse(cmbPODSPMonth.Text & "/" & cmbPODSPDay.Text & "/" & cmbPODSPYear.Text, System.Globalization.CultureInfo.InvariantCulture)).ToString()
        End If
    End Sub

    Public Class itsEvents

        Inherits PdfPageEventHelper

        ''####################################################
        ''quick summary
        ''Events we can specify.
        ''OnStartPage() - Raised at the start of each page - Use OnStartPage to set the initial font or Color
        ''OnEndPage()    - Raised at the end of each page - Use OnEndPage to add footers or Logos
        ''OnStartDoc()   - Raised at the start of the document.
        ''####################################################
        Public Overrides Sub OnStartPage(ByVal writer As iTextSharp.text.pdf.PdfWriter, ByVal document As iTextSharp.text.Document)
            MyBase.OnStartPage(writer, document)
            '' can be used to set font and other attributes of the PDF
        End Sub
        Public Overrides Sub OnEndPage(ByVal writer As iTextSharp.text.pdf.PdfWriter, ByVal document As iTextSharp.text.Document)
            MyBase.OnEndPage(writer, document)
            ''#######################################################
            ''Add a Border to the page
            ''Specify some simple block attributes - Size & Color...
            ''#######################################################
            Dim _PDFContentByte As PdfContentByte = writer.DirectContent
            ' This works on a copy so that moving its edges leaves document.PageSize untouched.
            Dim pagerect As New Rectangle(document.PageSize)
            _PDFContentByte.SetLineWidth(3.0F)

            pagerect.BackgroundColor = iTextSharp.text.BaseColor.LightGray
            ''#######################################
            ''Center of the page is as follows.
            pagerect.Left += (document.LeftMargin - 5)
            ' With 36pt margins on a 595pt-wide page, the frame runs from x=31 to x=554; the top
            ' is 31pt down and the bottom 36pt up.
            pagerect.Right -= (document.RightMargin + 5)
            pagerect.Top -= (document.TopMargin - 5)
            pagerect.Bottom += (document.BottomMargin)
            ''#######################################

            _PDFContentByte.SetColorStroke(iTextSharp.text.BaseColor.Black)
            _PDFContentByte.Rectangle(pagerect.Left, pagerect.Bottom, pagerect.Width, pagerect.Height) ''draw the Line around the Sheet
            _PDFContentByte.Stroke()
        End Sub


    End Class
    Public Class RoundRectangle
        Implements IPdfPCellEvent
        Public Sub CellLayout(ByVal cell As PdfPCell, ByVal rect As Rectangle, ByVal canvas() As PdfContentByte)
            ' LINECANVAS is drawn above the cell's background and text, so the border is not
            ' hidden.
            Dim content As PdfContentByte = canvas(PdfPTable.LINECANVAS)
            ' The corner radius is 5 points.
            content.RoundRectangle( _
                    rect.Left, rect.Bottom, rect.Width, rect.Height, 5)
            content.SetLineWidth(1)
            content.SetCMYKColorStrokeF(0, 0, 0, &HFF)
            content.Stroke()
        End Sub


        Public Sub CellLayout1(ByVal cell As PdfPCell, ByVal position As Rectangle, ByVal canvases() As PdfContentByte) Implements iTextSharp.text.pdf.IPdfPCellEvent.CellLayout
        End Sub
    End Class
End Class
