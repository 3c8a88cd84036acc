' Screen event handlers and PDF drawing helpers for this product form. A page event draws a black
' frame near the page margins as each PDF page ends, and a cell-event class holds a routine that
' draws a rounded border on a table cell. The form handlers recompute the spouse age from the day,
' month and year boxes, copy the chosen policy term into the premium-paying term list, derive the
' annual premium from the modal premium, and validate input before the illustration is generated.
Imports iTextSharp.text
Imports iTextSharp.text.pdf
Imports iTextSharp.text.html
Partial Public Class FamilyIncomeSolutionModerate
    Inherits [Product]

    Class itsEvents
        Inherits PdfPageEventHelper

        Public Overrides Sub OnStartPage(ByVal writer As PdfWriter, _
        ByVal document As Document)
            MyBase.OnStartPage(writer, document)
        End Sub

        Public Overrides Sub OnEndPage(ByVal writer As PdfWriter, _
        ByVal document As Document)
            MyBase.OnEndPage(writer, document)
            Dim cb As PdfContentByte = writer.DirectContent
            Dim rect As New Rectangle(document.PageSize)
            cb.SetLineWidth(3)
            rect.BackgroundColor = BaseColor.LightGray
            ' The frame sits 5 points outside the left, right and top margins and exactly on the
            ' bottom margin; for example, on a 595-point-wide page with 36-point margins, it runs
            ' from 31 to 554.
            rect.Left += document.LeftMargin - 5
            rect.Right -= document.RightMargin + 5
            rect.Top -= document.TopMargin - 5
            rect.Bottom += document.BottomMargin
            cb.SetColorStroke(BaseColor.Black)
            cb.Rectangle(rect.Left, rect.Bottom, rect.Width, rect.Height)
            cb.Stroke()

        End Sub

    End Class

    Class RoundRectangle
        Implements IPdfPCellEvent
        Public Sub CellLayout(ByVal cell As PdfPCell, ByVal rect As Rectangle, ByVal canvas() As PdfContentByte)

            ' Drawing on the table's line canvas puts the border, with a corner radius of 5, above
            ' the cell backgrounds.
            Dim cb As PdfContentByte = canvas(PdfPTable.LINECANVAS)
            cb.RoundRectangle(rect.Left, rect.Bottom, rect.Width, rect.Height, 5)
            cb.SetLineWidth(1)
            cb.SetCMYKColorStrokeF(0, 0, 0, 255)
            cb.Stroke()
        End Sub

        Public Sub CellLayout1(ByVal cell As PdfPCell, ByVal position As Rectangle, ByVal canvases() As PdfContentByte) Implements IPdfPCellEvent.CellLayout

        End Sub
    End Class




    Private Sub cmbPODSPAge_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbPODSPDay.SelectedIndexChanged, cmbPODSPMonth.SelectedIndexChanged, cmbPODSPYear.SelectedIndexChanged
        ' Skips the check while the form is still loading and the boxes are being filled.
        If LoadComplete = False Then
            Exit Sub
        End If
        ' Rejects days the month lacks; for example, day 31 with month 4 fails because that month
        ' has 30 days, and focus returns to the day box.
        If DateTime.DaysInMonth(Int32.Parse(cmbPODSPYear.Text), Int32.Parse(cmbPODSPMonth.Text)) < Int32.Parse(cmbPODSPDay.Text) Then

            MessageBox.Show("The Date is not present on this month Please Select Another", StrProductName)
            cmbPODSPDay.Focus()
        Else
            ' The date is built as month/day/year and parsed with the invariant culture, so the
            ' order does not depend on the machine's locale.
            txtPODSpouseAge.Text = (Common.ageCalculation_IA(DateTime.Parse(cmbPODSPMonth.Text + "/" + cmbPODSPDay.Text + "/" + cmbPODSPYear.Text, System.Globalization.CultureInfo.InvariantCulture))).ToString
        End If
    End Sub

    
    Private Sub cmbPolicyTerm_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbPolicyTerm.SelectedIndexChanged
        ' The premium-paying term list always holds one entry, equal to the policy term, and it is
        ' preselected.
        cmbPPT.Items.Clear()
        cmbPPT.Items.Add(cmbPolicyTerm.Text)
        cmbPPT.SelectedIndex = 0
    End Sub

    Private Sub txtModalPremium_TextChanged1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtModalPremium.TextChanged
        ' The annual premium is the modal premium times intAPMultiplier; for example, with a
        ' multiplier of 2, 5000 becomes 10000.
        txtAnnualPremium.Text = Convert.ToDouble(txtModalPremium.Text) * intAPMultiplier
    End Sub

    Private Sub txtAnnualPremium_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtAnnualPremium.Validated
        ValidateInputData()
    End Sub

    Private Sub btnGenerateEBI_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGenerateEBI.Click
        ' Generation is skipped when validation fails, and the wait cursor is shown only while the
        ' illustration is produced.
        If ValidateInputData() = False Then Exit Sub
        Cursor = Cursors.WaitCursor
        EBI_Generate()
        Cursor = Cursors.Default
    End Sub

#Region " Windows Form Designer generated code "


#End Region
End Class
