' Defines the PDF page and cell event helpers and the form's input handlers for this product. Each
' finished PDF page gets a black border drawn around its margins. On the form, the premium paying
' term follows the policy term, and the annual premium is derived from the modal premium. The
' spouse age is recalculated whenever a date part changes. Input is validated before the EBI is
' generated.
Imports System.io
Imports System.Math
Imports System.Drawing.Color
Imports System.Windows.Forms.Cursors
Imports System.Globalization.CultureInfo
Imports System.Threading.Thread
Imports iTextSharp
Imports iTextSharp.text
Imports iTextSharp.text.Font
Imports iTextSharp.text.Chunk
Imports iTextSharp.text.List
Imports iTextSharp.text.Paragraph
Imports iTextSharp.text.Anchor
Imports iTextSharp.text.pdf
Imports iTextSharp.text.html
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports Microsoft.Office.Interop
Imports LAProducts.ITLibrary
Imports LAProducts.Database

Partial Public Class FamilyIncomeSolution2Conservative
    Inherits Product

#Region "Support classes for PDF Report Generation"

    Public Class itsEvents : Inherits PdfPageEventHelper

        Public Overrides Sub OnStartPage(ByVal writer As PdfWriter, ByVal document As Document)
            MyBase.OnStartPage(writer, document)
        End Sub

        ''' <summary>
        ''' Runs as each page is finished, so the border is drawn over that page's content.
        ''' </summary>
        Public Overrides Sub OnEndPage(ByVal writer As PdfWriter, ByVal document As Document)
            MyBase.OnEndPage(writer, document)

            Dim direct As PdfContentByte = writer.DirectContent
            Dim rectangle As iTextSharp.text.Rectangle = New iTextSharp.text.Rectangle(document.PageSize)

            direct.SetLineWidth(3)
            rectangle.BackgroundColor = iTextSharp.text.BaseColor.LightGray
            ' The box sits 5 points outside the left and top margins and 5 points inside the right
            ' margin. For a 595 by 842 page with 36-point margins, it spans left 31, right 554,
            ' top 811 and bottom 36.
            rectangle.Left = rectangle.Left + (document.LeftMargin - 5)
            rectangle.Right = rectangle.Right - (document.RightMargin + 5)
            rectangle.Top = rectangle.Top - (document.TopMargin - 5)
            rectangle.Bottom = rectangle.Bottom + document.BottomMargin
            direct.SetColorStroke(iTextSharp.text.BaseColor.Black)
            ' Only the outline is stroked with the 3-point line width. The BackgroundColor set
            ' above is not painted by this call.
            direct.Rectangle(rectangle.Left, rectangle.Bottom, rectangle.Width, rectangle.Height)
            direct.Stroke()

        End Sub
    End Class

    Public Class RoundRectangle : Implements IPdfPCellEvent

        ''' <summary>
        ''' Strokes a rounded outline with a 5-point corner radius around the cell's rectangle on
        ''' the table's line canvas.
        ''' </summary>
        Public Sub CellLayout(ByVal cell As PdfPCell, ByVal rect As iTextSharp.text.Rectangle, ByVal canvas() As PdfContentByte)
            Dim cb As PdfContentByte = canvas(PdfPTable.LINECANVAS)
            cb.RoundRectangle(rect.Left, rect.Bottom, rect.Width, rect.Height, 5)
            cb.SetLineWidth(1)
            cb.SetCMYKColorStrokeF(0.0F, 0.0F, 0.0F, 255.0F)
            cb.Stroke()
        End Sub

        Public Sub CellLayout1(ByVal cell As PdfPCell, ByVal position As iTextSharp.text.Rectangle, ByVal canvases() As PdfContentByte)

        End Sub

        ''' <summary>
        ''' The interface callback forwards to CellLayout1, not to CellLayout.
        ''' </summary>
        Private Sub IPdfPCellEvent_CellLayout(ByVal cell As PdfPCell, ByVal position As iTextSharp.text.Rectangle, ByVal canvases() As PdfContentByte) Implements IPdfPCellEvent.CellLayout
            Me.CellLayout1(cell, position, canvases)
        End Sub

    End Class
#End Region

    Private Sub cmbPolicyTerm_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbPolicyTerm.SelectedIndexChanged
        ' The list is rebuilt with a single entry, so the premium paying term always equals the
        ' chosen policy term.
        cmbPPT.Items.Clear()
        cmbPPT.Items.Add(cmbPolicyTerm.Text)
        cmbPPT.SelectedIndex = 0
    End Sub

    Private Sub txtModalPremium_TextChanged1(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtModalPremium.TextChanged
        txtAnnualPremium.Text = CStr(Convert.ToDouble(txtModalPremium.Text) * intAPMultiplier)
    End Sub

    Private Sub txtAnnualPremium_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtAnnualPremium.Validated
        ValidateInputData()
    End Sub

    Private Sub btnGenerateEBI_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGenerateEBI.Click

        ' Generation runs only when validation passes, with the wait cursor shown while it works.
        If ValidateInputData() Then
            Me.Cursor = System.Windows.Forms.Cursors.WaitCursor
            EBI_Generate()
            Me.Cursor = System.Windows.Forms.Cursors.Default
        End If

    End Sub

    Private Sub cmbPODSPAge_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbPODSPYear.SelectedIndexChanged, cmbPODSPDay.SelectedIndexChanged, cmbPODSPMonth.SelectedIndexChanged

        ' Skips the check until loading has finished, so the date combos are not parsed while they
        ' are still being filled.
        If Not LoadComplete Then Exit Sub

        ' Rejects days past the end of the month. For example, day 30 in a February is refused,
        ' focus returns to the day box, and the age is left unchanged.
        If DateTime.DaysInMonth(Int32.Parse(cmbPODSPYear.Text), Int32.Parse(cmbPODSPMonth.Text)) < Int32.Parse(cmbPODSPDay.Text) Then
            MessageBox.Show("The Date is not present on this month Please Select Another", StrProductName)
            cmbPODSPDay.Focus()
        Else

            ' The date is built from its year, month and day parts, so it reads the same under
            ' every culture.
            txtPODSpouseAge.Text = Common.ageCalculation_IA(New Date(Integer.Parse(cmbPODSPYear.Text), Integer.Parse(cmbPODSPMonth.Text), Integer.Parse(cmbPODSPDay.Text))).ToString()

        End If
    End Sub

End Class
