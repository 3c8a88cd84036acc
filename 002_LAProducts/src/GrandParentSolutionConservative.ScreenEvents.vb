' Event handlers for the product's input screen. Choosing a policy term fixes the premium-paying
' term to the same value. The modal premium drives the annual premium. The spouse date combos
' produce an age. A button fills a Word template through a temporary copy. Two nested helpers draw
' PDF borders: one frames each page and one draws a rounded outline on a table cell.
Imports System.IO
Imports iTextSharp.text.pdf
Imports iTextSharp.text

Partial Public Class GrandParentSolutionConservative
    Inherits Product

    ''' <summary>
    ''' The premium-paying term list is rebuilt with exactly one item equal to the chosen policy
    ''' term, so index 0 always selects that value.
    ''' </summary>
    Private Sub cmbPolicyTerm_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbPolicyTerm.SelectedIndexChanged
        cmbPPT.Items.Clear()
        cmbPPT.Items.Add(cmbPolicyTerm.Text)
        cmbPPT.SelectedIndex = 0
    End Sub

    Private Sub txtModalPremium_TextChanged1(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtModalPremium.TextChanged
        ' Empty text is set to 0, which raises TextChanged again; that second pass takes the Else
        ' branch. For example, with a multiplier of 12, a modal premium of 1000 gives an annual
        ' premium of 12000.
        If Object.Equals(sender.Text, String.Empty) Then
            sender.Text = 0
        Else
            txtAnnualPremium.Text = Convert.ToDouble(txtModalPremium.Text) * intAPMultiplier
        End If
    End Sub

    Private Sub txtAnnualPremium_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtAnnualPremium.Validated
        ValidateInputData()
    End Sub

    Private Sub btnGenerateEBI_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGenerateEBI.Click
        Try
            ' The template is copied to temp1.docx, overwriting any earlier copy, and replacement
            ' runs only on the copy so the template stays unchanged.
            File.Copy(dbUtility.getWorkingFolderPath() & "Grand parents gifting solution -conservative.docx", dbUtility.getWorkingFolderPath() & "temp1.docx", True)
            Dim sandR As SearchAndReplace = New SearchAndReplace
            sandR.SearchAndReplace(dbUtility.getWorkingFolderPath() & "temp1.docx")
        Catch ex As Exception
            ' A failure in either the copy or the replacement produces the same generic message.
            MessageBox.Show("Error in process.", "Internal Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub cmbPODSPAge_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbPODSPDay.SelectedIndexChanged, cmbPODSPMonth.SelectedIndexChanged, cmbPODSPYear.SelectedIndexChanged
        ' Changes fired before LoadComplete is set are ignored, since the three combos may not yet
        ' hold parseable values.
        If LoadComplete = False Then Exit Sub
        ' A day past the month's end is rejected. For example, day 30 with month 2 of 2021 gives
        ' DaysInMonth 28, which is less than 30, so focus returns to the day combo and the age is
        ' left unchanged.
        If DateTime.DaysInMonth(Integer.Parse(cmbPODSPYear.Text), Integer.Parse(cmbPODSPMonth.Text)) < Integer.Parse(cmbPODSPDay.Text) Then
            MessageBox.Show("The Date is not present on this month Please Select Another", StrProductName)
            cmbPODSPDay.Focus()
        Else
            txtPODSpouseAge.Text = Common.ageCalculation_IA(New Date(Integer.Parse(cmbPODSPYear.Text), Integer.Parse(cmbPODSPMonth.Text), Integer.Parse(cmbPODSPDay.Text))).ToString
        End If
    End Sub


    Public Class itsEvents
        Inherits iTextSharp.text.pdf.PdfPageEventHelper
        Public Overrides Sub OnStartPage(ByVal writer As iTextSharp.text.pdf.PdfWriter, ByVal document As iTextSharp.text.Document)
            MyBase.OnStartPage(writer, document)
        End Sub

        Public Overrides Sub OnEndPage(ByVal writer As PdfWriter, ByVal document As Document)
            MyBase.OnEndPage(writer, document)

            Dim cb As PdfContentByte = writer.DirectContent
            Dim rect As Rectangle = New Rectangle(document.PageSize)

            cb.SetLineWidth(3)
            rect.BackgroundColor = BaseColor.LightGray
            ' The frame sits 5 points outside the left, right and top margins and exactly on the
            ' bottom margin.
            rect.Left += document.LeftMargin - 5
            rect.Right -= (document.RightMargin + 5)
            rect.Top -= (document.TopMargin - 5)
            rect.Bottom += document.BottomMargin
            cb.SetColorStroke(BaseColor.Black)
            cb.Rectangle(rect.Left, rect.Bottom, rect.Width, rect.Height)
            cb.Stroke()
        End Sub
    End Class

    Public Class RoundRectangle
        Implements IPdfPCellEvent

        Public Sub CellLayout(ByVal cell As PdfPCell, ByVal rect As Rectangle, ByVal canvas() As PdfContentByte)
            ' The rounded outline, with corner radius 5, is drawn on the table's line canvas
            ' around the cell bounds.
            Dim cb As PdfContentByte = canvas(PdfPTable.LINECANVAS)
            cb.RoundRectangle(rect.Left, rect.Bottom, rect.Width, rect.Height, 5)
            cb.SetLineWidth(1)
            cb.SetCMYKColorStrokeF(0, 0, 0, 255)
            cb.Stroke()
        End Sub
        Public Sub CellLayout1(ByVal cell As PdfPCell, ByVal position As Rectangle, ByVal canvases() As PdfContentByte) Implements IPdfPCellEvent.CellLayout
        End Sub
    End Class
End Class
