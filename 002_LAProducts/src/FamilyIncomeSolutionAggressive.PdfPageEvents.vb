' Handles form events for premium entry, the policy and premium-paying terms and the spouse's date
' of birth, and provides iTextSharp page and cell events for PDF borders. Changing the modal
' premium recalculates the annual premium, which is then validated when the field loses focus.
' Illustration generation runs only after ValidateInputData returns True. The itsEvents class
' draws a black frame on each finished page, and RoundRectangle holds the rounded cell-border
' drawing.
Imports iTextSharp.text
Imports iTextSharp.text.pdf

Partial Public Class FamilyIncomeSolutionAggressive
    Inherits Product

    ' Used to store the annual premium multiplier

    Private Sub cmbPolicyTerm_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbPolicyTerm.SelectedIndexChanged

        ' The premium paying term list is rebuilt to hold only the chosen policy term, so both
        ' terms always match. Selecting index 0 also raises cmbPPT's own change event.
        cmbPPT.Items.Clear()
        cmbPPT.Items.Add(cmbPolicyTerm.Text)
        cmbPPT.SelectedIndex = 0
    End Sub


    Private Sub txtModalPremium_TextChanged1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtModalPremium.TextChanged
        txtAnnualPremium.Text = Convert.ToDouble(txtModalPremium.Text) * intAPMultiplier
    End Sub
    Private Sub txtAnnualPremium_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtAnnualPremium.Validated
        ValidateInputData()
    End Sub
    Private Sub btnGenerateEBI_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGenerateEBI.Click
        ' The wait cursor is shown only while a validated illustration is being generated.
        If ValidateInputData() = True Then
            Me.Cursor = Cursors.WaitCursor
            EBI_Generate()
            Me.Cursor = Cursors.Default
        End If
    End Sub
    Private Sub cmbPODSPAge_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbPODSPYear.SelectedIndexChanged, cmbPODSPDay.SelectedIndexChanged, cmbPODSPMonth.SelectedIndexChanged
        ' Until LoadComplete is set, this returns early, so the day, month and year boxes are
        ' parsed only after loading.
        If LoadComplete = False Then Exit Sub
        ' This rejects days past the month's end; for example, February 2023 has 28 days, so day
        ' 30 shows the message.
        If System.DateTime.DaysInMonth(Integer.Parse(cmbPODSPYear.Text), Integer.Parse(cmbPODSPMonth.Text)) < Integer.Parse(cmbPODSPDay.Text) Then
            MessageBox.Show("The Date is not present on this month Please Select Another", StrProductName)
            cmbPODSPDay.Focus()
            Exit Sub
        Else
            ' The string is built month first, so it parses as M/D/YYYY under the invariant
            ' culture.
            txtPODSpouseAge.Text = ageCalculation_IA(Date.Parse(cmbPODSPMonth.Text & "/" & cmbPODSPDay.Text & "/" & cmbPODSPYear.Text, System.Globalization.CultureInfo.InvariantCulture)).ToString
        End If
    End Sub

    ''''''  For border of iTEXT Sharp

    Public Class itsEvents
        Inherits PdfPageEventHelper
        Public Overrides Sub OnStartPage(writer As iTextSharp.text.pdf.PdfWriter, document As iTextSharp.text.Document)
            MyBase.OnStartPage(writer, document)

        End Sub
        Public Overrides Sub OnEndPage(writer As iTextSharp.text.pdf.PdfWriter, document As iTextSharp.text.Document)
            MyBase.OnEndPage(writer, document)
            Dim cb As PdfContentByte = writer.DirectContent
            Dim rect As New Rectangle(document.PageSize)
            cb.SetLineWidth(3)
            rect.BackgroundColor = iTextSharp.text.BaseColor.LightGray
            ' The frame sits 5 points outside the left, right and top margins and exactly on the
            ' bottom margin; with a 36-point left margin, its left edge is at 31.
            rect.Left += document.LeftMargin - 5
            rect.Right -= document.RightMargin + 5
            rect.Top -= document.TopMargin - 5
            rect.Bottom += document.BottomMargin
            cb.SetColorStroke(iTextSharp.text.BaseColor.Black)
            cb.Rectangle(rect.Left, rect.Bottom, rect.Width, rect.Height)
            cb.Stroke()
        End Sub
    End Class
    ''''''''''''''''draw the border for the cell
    Public Class RoundRectangle
        Implements IPdfPCellEvent
        Public Sub CellLayout(ByVal cell As PdfPCell, ByVal rect As Rectangle, ByVal canvas As PdfContentByte())
            Dim cb As PdfContentByte
            ' we select the line layer of the page canvas
            cb = canvas(PdfPTable.LINECANVAS)
            ' we create a rounded rectangle
            cb.RoundRectangle(
              rect.Left, rect.Bottom, rect.Width, rect.Height, 5)
            ' we set the border width
            cb.SetLineWidth(1)
            ' we set the border color
            cb.SetCMYKColorStrokeF(0, 0, 0, 255)

            ' we stroke
            cb.Stroke()
        End Sub
        Public Sub CellLayout1(ByVal cell As PdfPCell, ByVal position As Rectangle, ByVal canvases As PdfContentByte()) Implements IPdfPCellEvent.CellLayout
        End Sub
    End Class
End Class
