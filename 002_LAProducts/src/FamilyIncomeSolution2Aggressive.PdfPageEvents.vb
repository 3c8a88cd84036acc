' Handles form events that keep the premium fields, the premium paying term and the spouse age in
' step, and generates the illustration only once the input passes validation. Two nested helpers
' hook into iTextSharp: itsEvents draws a gray-lined frame on each finished page, and
' RoundRectangle outlines table cells with rounded corners.
Imports System
Imports System.Data.OleDb
Imports iTextSharp
Imports iTextSharp.text
Imports iTextSharp.text.pdf
Imports System.Security.Permissions
Partial Public Class FamilyIncomeSolution2Aggressive
    Inherits Product

    Private Sub cmbPolicyTerm_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbPolicyTerm.SelectedIndexChanged
        ' The premium paying term list is rebuilt with just the policy term, so the two terms
        ' always match.
        Me.cmbPPT.Items.Clear()
        Me.cmbPPT.Items.Add(Me.cmbPolicyTerm.Text)
        Me.cmbPPT.SelectedIndex = 0
    End Sub


    Private Sub txtModalPremium_TextChanged1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtModalPremium.TextChanged
        If Me.txtModalPremium.Text = "" Then
            Me.txtModalPremium.Text = 0
        End If

        ' For example, if intAPMultiplier were 12, a modal premium of 1000 gives 12000.
        Me.txtAnnualPremium.Text = Convert.ToDouble(Me.txtModalPremium.Text) * intAPMultiplier 'Annual Premium is automatically computed
    End Sub

    Private Sub txtAnnualPremium_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtAnnualPremium.Validated
        ValidateInputData()
    End Sub

    Private Sub btnGenerateEBI_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGenerateEBI.Click
        ' Generation runs only if validation returns True, and the wait cursor stays on until
        ' EBI_Generate returns.
        If ValidateInputData() Then
            Me.Cursor = Cursors.WaitCursor
            EBI_Generate()
            Me.Cursor = Cursors.Default
        End If
    End Sub


    Private Sub cmbPODSPAge_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbPODSPMonth.SelectedIndexChanged, cmbPODSPYear.SelectedIndexChanged, cmbPODSPDay.SelectedIndexChanged
        ' Skips the events the combo boxes raise while the form is still being filled.
        If LoadComplete = False Then
            Exit Sub
        End If
        'This is the validating part
        If System.DateTime.DaysInMonth(Integer.Parse(cmbPODSPYear.Text), Integer.Parse(cmbPODSPMonth.Text)) < Integer.Parse(cmbPODSPDay.Text) Then
            MessageBox.Show("The Date is not present on this month Please Select Another", StrProductName)
            cmbPODSPDay.Focus()
            Exit Sub
        End If
        Dim intAge As Integer
        intAge = Common.ageCalculation_IA(New Date(Integer.Parse(cmbPODSPYear.Text), Integer.Parse(cmbPODSPMonth.Text), Integer.Parse(cmbPODSPDay.Text)))
        txtPODSpouseAge.Text = intAge.ToString()
    End Sub


    Private Sub txtModalPremium_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtModalPremium.Validated
        ValidatePremium()
    End Sub

    ' Declare an itsEvents class.

    Public Class itsEvents
        Inherits PdfPageEventHelper
        ' This method is called at the beginning of every page.
        Public Overrides Sub OnStartPage(ByVal writer As iTextSharp.text.pdf.PdfWriter, _
        ByVal document As iTextSharp.text.Document)
            MyBase.OnStartPage(writer, document)

        End Sub

        'Method is called at the end of every page so that a Rectangle can beadded 

        Public Overrides Sub OnEndPage(ByVal writer As iTextSharp.text.pdf.PdfWriter, ByVal document As iTextSharp.text.Document)
            MyBase.OnEndPage(writer, document)
            Dim cb As PdfContentByte = writer.DirectContent
            ' The frame starts as the full page and is then moved inward by the document margins.
            Dim rect As New iTextSharp.text.Rectangle(document.PageSize)
            cb.SetLineWidth(3)
            rect.BackgroundColor = iTextSharp.text.BaseColor.LightGray
            ' For a page 595 points wide with 36-point margins, the left edge ends at 31 and the
            ' right edge at 554.
            rect.Left += document.LeftMargin - 5
            rect.Right -= document.RightMargin + 5
            ' The top edge sits 5 points above the top margin, and the bottom edge sits on the
            ' bottom margin.
            rect.Top -= document.TopMargin - 5

            rect.Bottom += document.BottomMargin
            cb.SetColorStroke(iTextSharp.text.BaseColor.Black)

            cb.Rectangle(rect.Left, rect.Bottom, rect.Width, rect.Height)
            cb.Stroke()

        End Sub
    End Class 'itsEvents


    Public Class RoundRectangle
        Implements IPdfPCellEvent

        Public Sub CellLayout(ByVal cell As PdfPCell, ByVal rect As iTextSharp.text.Rectangle, ByVal canvas As PdfContentByte())
            ' Draws on the table's line canvas with a corner radius of 5. Width and color are set
            ' before Stroke, which is the call that paints the path.
            Dim cb As PdfContentByte = canvas(PdfPTable.LINECANVAS)
            cb.RoundRectangle(rect.Left, rect.Bottom, rect.Width, rect.Height, 5)
            cb.SetLineWidth(1)
            cb.SetCMYKColorStrokeF(0, 0, 0, 255)

            cb.Stroke()
        End Sub
        Sub CellLayout1(ByVal cell As PdfPCell, ByVal position As iTextSharp.text.Rectangle, ByVal canvases As PdfContentByte()) Implements IPdfPCellEvent.CellLayout
        End Sub

    End Class
End Class
