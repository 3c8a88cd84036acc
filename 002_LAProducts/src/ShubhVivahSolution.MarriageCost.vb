' Drives the marriage-cost part of the product form and the PDF page and cell decorations. The
' user either types a premium directly or enters a marriage cost; in the second case the cost is
' projected by inflation over the term and the premium is the chosen amount required divided by a
' ratio looked up by term and age band. CalculateComboPremium splits the premium into three
' component premiums with their sums assured and taxes, and Fill_ChildMaturity offers maturity
' ages within the age limits and then recalculates. Most calculations check LoadComplete so they
' do nothing while the form is still loading. The nested classes draw a border and page number on
' each PDF page and a rounded outline around table cells.
Imports iTextSharp.text
Imports iTextSharp.text.pdf
Imports System.Convert
Imports System.Math
Imports System.Drawing.Color
Imports LAProducts.Common
Imports LAProducts.ShubhVivahSolution.itsEvents

Partial Public Class ShubhVivahSolution
    Inherits Product
#Region "Declaration"
    Private Const iRowsPerPage_GSIP As Integer = 30


#End Region

    Private Sub txtPremiumAmount_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtPremiumAmount.TextChanged, txtCostOfMarriage.TextChanged
        If sender.Text = String.Empty Then sender.Text = 0
    End Sub

    Private Sub txtPremiumAmount_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtPremiumAmount.KeyPress, txtCostOfMarriage.KeyPress
        Dim KeyAsc As Integer
        KeyAsc = Asc(e.KeyChar)
        ' Setting Handled to True discards the keystroke, so whatever onlynumber returns for this
        ' key code decides whether it is typed.
        e.Handled = onlynumber(KeyAsc)
    End Sub

    Private Sub txtPremiumAmount_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtPremiumAmount.Validated
        If LoadComplete = True Then
            ValidateInputData()

        End If
    End Sub
    Private Sub chkPremiumAmount_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkPremiumAmount.CheckedChanged
        Check_Changed()
    End Sub


    Private Sub chkCostOfMarriage_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkCostOfMarriage.CheckedChanged
        Check_Changed()

    End Sub
    ''' <summary>
    ''' Both check boxes call this, but it reads only chkPremiumAmount, so the cost route is enabled
    ''' whenever that box is unchecked.
    ''' </summary>
    Sub Check_Changed()
        If chkPremiumAmount.Checked = True Then
            txtPremiumAmount.Enabled = True
            txtCostOfMarriage.Enabled = False
            cmbInflation.Enabled = False
            cmbAmountRequired.Enabled = False

        Else
            txtPremiumAmount.Enabled = False
            txtCostOfMarriage.Enabled = True
            cmbInflation.Enabled = True
            cmbAmountRequired.Enabled = True
            ' Calculate_premium itself does nothing unless chkCostOfMarriage is checked.
            Calculate_premium()

        End If

    End Sub
    Private Sub txtCostOfMarriage_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtCostOfMarriage.Validated
        Calculate_CostOfMarriage()

    End Sub

    Private Sub cmbInflation_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbInflation.SelectedIndexChanged
        Calculate_CostOfMarriage()

    End Sub
    Sub Calculate_CostOfMarriage()
        If LoadComplete = True Then
            If Convert.ToDouble(txtCostOfMarriage.Text) > 0 Then
                ' Compounds the cost yearly over iTerm years, e.g. 500000 at 8 percent for 10
                ' years gives 500000 * 1.08^10 = 1079462.5, which rounds to 1079462.
                txtCostofMarrageAfter.Text = Math.Round(Convert.ToDouble(txtCostOfMarriage.Text) * Math.Pow((1 + Convert.ToDouble(cmbInflation.Text) / 100), CType(iTerm, Double)), 0)
            End If
        End If
    End Sub
    ''' <summary>
    ''' Lists amounts in steps of 50000, which gives 17 items for a 10-year term (900000 to 1700000)
    ''' and 37 for 15 years (1200000 to 3000000). Any other term gives 99 items (1100000 to
    ''' 6000000).
    ''' </summary>
    Sub Fill_AmountRequied()
        Dim amountreq As Double = 0
        cmbAmountRequired.Items.Clear()
        If iTerm = 10 Then
            amountreq = 900000
            ' A Do...Loop Until runs its body before testing, so the start amount is always added.
            Do
                cmbAmountRequired.Items.Add(amountreq)
                amountreq = amountreq + 50000
            Loop Until amountreq > 1700000

        ElseIf iTerm = 15 Then
            amountreq = 1200000
            Do
                cmbAmountRequired.Items.Add(amountreq)
                amountreq = amountreq + 50000

            Loop Until amountreq > 3000000
        Else
            amountreq = 1100000
            Do
                cmbAmountRequired.Items.Add(amountreq)
                amountreq = amountreq + 50000
            Loop Until amountreq > 6000000

        End If
        ' Selecting the first item raises SelectedIndexChanged, which recalculates the premium.
        cmbAmountRequired.SelectedIndex = 0
    End Sub

    Private Sub cmbAmountRequired_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbAmountRequired.SelectedIndexChanged
        Calculate_premium()
    End Sub
    Sub Calculate_premium()
        Dim iAgeBand As Integer
        Dim dPremiumRate As Double
        Dim objEBIParameters As EBIParameters
        If chkCostOfMarriage.Checked = True Then
            ' This starting rate is replaced by the lookup below before it is used.
            dPremiumRate = 8.7555
            objEBIParameters = New EBIParameters()
            ' Five-year age bands from 20 to 60; an Age outside that range leaves iAgeBand at 0.
            If Age >= 20 And Age <= 25 Then
                iAgeBand = 1
            ElseIf Age >= 26 And Age <= 30 Then
                iAgeBand = 2
            ElseIf Age >= 31 And Age <= 35 Then
                iAgeBand = 3
            ElseIf Age >= 36 And Age <= 40 Then
                iAgeBand = 4
            ElseIf Age >= 41 And Age <= 45 Then
                iAgeBand = 5
            ElseIf Age >= 46 And Age <= 50 Then
                iAgeBand = 6
            ElseIf Age >= 51 And Age <= 55 Then
                iAgeBand = 7
            ElseIf Age >= 56 And Age <= 60 Then
                iAgeBand = 8
            End If
            ' The row index comes from the term: 10 gives 1, 15 gives 2 and 20 gives 3. For
            ' example, a ratio of 10 turns an amount required of 1000000 into a premium of 100000.
            dPremiumRate = objEBIParameters.getValueLookUp("Marriage_ratio", CType(iTerm / 5 - 1, Short), iAgeBand)
            txtPremiumAmount.Text = Math.Round(Convert.ToDouble(cmbAmountRequired.Text) / dPremiumRate, 0)
        End If
    End Sub

    Sub CalculateComboPremium()
        Product.BaseProdPaymentMode = cmbPODPaymentMode.Text
        ' Each component premium is half the entered premium, e.g. 20000 gives 10000.
        SKP_Premium = Math.Round(Integer.Parse(txtPremiumAmount.Text) * 0.5, 0)
        PinSup_Premium = Math.Round(Integer.Parse(txtPremiumAmount.Text) * 0.5, 0)
        GSIP_Premium = Math.Round(Integer.Parse(txtPremiumAmount.Text) * 0.5, 0)
        ' The two fixed-multiple components get ten times their premium as sum assured (10000
        ' gives 100000), while GSIP's multiple is its payment term.
        SKP_SumAssured = Math.Round(Integer.Parse(SKP_Premium) * 10, 0)
        PinSup_SumAssured = Math.Round(Integer.Parse(PinSup_Premium) * 10, 0)
        GSIP_SumAssured = Math.Round(Integer.Parse(GSIP_Premium) * iPP_Term, 0)
        dServiceTax = Math.Round(GetServiceTax_Trad(GSIP_Premium), 0)
        dEduCess = Math.Round(GetEducationCess_Trad(GSIP_Premium), 0)
        ' Adds the unrounded tax amounts before rounding once, so this total can differ by one
        ' from GSIP_Premium plus the rounded dServiceTax and dEduCess.
        dTotalPremiumWOXRT_GSIP = Math.Round(GSIP_Premium + GetServiceTax_Trad(GSIP_Premium) + GetEducationCess_Trad(GSIP_Premium), 0)
    End Sub


    Function GetAnnualPremium_SKP(ByVal strPremiumFrequency As String, ByVal intYear As Integer, ByVal intMonth As Integer, ByVal dblModalPremium As Double) As Double

        ' Months count from 1, so a yearly premium falls in months 1, 13, 25 and so on, and a
        ' half-yearly one in months 1, 7, 13.
        If (strPremiumFrequency.ToUpper = "YEARLY" Or strPremiumFrequency.ToUpper = "ANNUAL") And intMonth Mod 12 = 1 Then
            Return dblModalPremium
        ElseIf strPremiumFrequency.ToUpper = "HALF-YEARLY" And intMonth Mod 6 = 1 Then
            Return dblModalPremium
        ElseIf strPremiumFrequency.ToUpper.StartsWith("MONTHLY") Then
            Return dblModalPremium

        End If

        ' Any other frequency, or a month with no due payment, contributes nothing.
        Return 0
    End Function
    Private Sub txtChildName_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtChildName.KeyPress
        Dim KeyAsc As Integer
        KeyAsc = Asc(e.KeyChar)
        e.Handled = onlystring(KeyAsc)
    End Sub
    Sub Fill_ChildMaturity()
        If LoadComplete = True Then
            intChildAge = CInt(Convert.ToInt64(CmbChildEntryAge.Text))
            cmbChildMaturtyage.Items.Clear()
            ' Each 10, 15 or 20-year option is kept only if the child's maturity age lies within
            ' the child limits and the parent's age at maturity stays within its maximum. With
            ' child limits of 18 and 25, a child aged 5 gets 20 and 25 but not 15.
            If (intChildAge + 10) >= intMinChildAgeAtMaturity And (intChildAge + 10) <= intMaxChildAgeAtMaturity _
    And ((Age + 10) <= intMaxAgeAtMaturity) Then
                cmbChildMaturtyage.Items.Add(intChildAge + 10)
            End If
            If (intChildAge + 15) >= intMinChildAgeAtMaturity And (intChildAge + 15) <= intMaxChildAgeAtMaturity _
    And ((Age + 15) <= intMaxAgeAtMaturity) Then
                cmbChildMaturtyage.Items.Add(intChildAge + 15)
            End If
            If (intChildAge + 20) >= intMinChildAgeAtMaturity And (intChildAge + 20) <= intMaxChildAgeAtMaturity _
    And ((Age + 20) <= intMaxAgeAtMaturity) Then
                cmbChildMaturtyage.Items.Add(intChildAge + 20)
            End If

            If cmbChildMaturtyage.Items.Count >= 1 Then
                cmbChildMaturtyage.SelectedIndex = 0
            Else
                MessageBox.Show("Please Select Valid Child Age", StrProductName, MessageBoxButtons.OK)
            End If
            ' LoadComplete is already known to be True inside this block; the premium is
            ' recalculated only when a maturity age was found.
            If LoadComplete = True And cmbChildMaturtyage.Items.Count >= 1 Then Calculate_premium()
        End If
    End Sub

    Public Class itsEvents
        Inherits PdfPageEventHelper

        Public Overrides Sub OnStartPage(ByVal writer As iTextSharp.text.pdf.PdfWriter, ByVal document As iTextSharp.text.Document)
            MyBase.OnStartPage(writer, document)


        End Sub

        ''' <summary>
        ''' Runs as each page is finished, drawing straight onto the page above its content.
        ''' </summary>
        Public Overrides Sub OnEndPage(ByVal writer As iTextSharp.text.pdf.PdfWriter, ByVal document As iTextSharp.text.Document)
            Dim footer As Chunk
            Dim x, y As Single
            Dim column As ColumnText
            Dim cb1 As PdfContentByte
            MyBase.OnEndPage(writer, document)
            Dim fntFooter As iTextSharp.text.Font = FontFactory.GetFont("Verdana", 6, 0)

            'New border
            cb1 = writer.DirectContent
            Dim cellRect As New iTextSharp.text.Rectangle(document.PageSize)
            cb1.SetLineWidth(3)
            cellRect.BackgroundColor = iTextSharp.text.BaseColor.LightGray
            ' The border sits 5 points outside the left and top margins, 5 points inside the right
            ' margin and on the bottom margin.
            cellRect.Left += document.LeftMargin - 5
            cellRect.Right -= document.RightMargin + 5

            cellRect.Top -= document.TopMargin - 5
            cellRect.Bottom += document.BottomMargin
            cb1.SetColorStroke(iTextSharp.text.BaseColor.Black)
            cb1.Rectangle(cellRect.Left, cellRect.Bottom, cellRect.Width, cellRect.Height)
            cb1.Stroke()

            footer = New Chunk("Page No : " & Convert.ToString(writer.PageNumber), fntFooter)
            x = 490
            y = 4
            column = New ColumnText(cb1)
            column = New ColumnText(cb1)
            ' The page number goes into a small box from x 490 to 530 and y 4 to 36, below the
            ' border, with a leading of 8.
            column.SetSimpleColumn(New Phrase(footer), x, y, 530, 36, 8, Element.ALIGN_TOP)
            column.Go()

        End Sub
    End Class
    Public Class RoundRectangle
        Implements IPdfPCellEvent
        Public Sub CellLayout(ByVal cell As PdfPCell, _
              ByVal rect As iTextSharp.text.Rectangle, ByVal canvas() As PdfContentByte)
            ' LINECANVAS is drawn after the cell's background and text, so the outline stays
            ' visible on top of them.
            Dim cb As PdfContentByte = canvas(PdfPTable.LINECANVAS)
            ' A corner radius of 5 points rounds the outline to the cell's own bounds.
            cb.RoundRectangle( _
                 rect.Left, rect.Bottom, rect.Width, rect.Height, 5)
            cb.SetLineWidth(1.0F)
            cb.SetCMYKColorStrokeF(0.0F, 0.0F, 0.0F, 255.0F)
            cb.Stroke()
        End Sub

        ''' <summary>
        ''' This is the method bound to IPdfPCellEvent.CellLayout, so iTextSharp calls it when the
        ''' cell is laid out.
        ''' </summary>
        Public Sub CellLayout1(ByVal cell As PdfPCell, ByVal position As iTextSharp.text.Rectangle, ByVal canvases() As PdfContentByte) _
              Implements IPdfPCellEvent.CellLayout
        End Sub
    End Class
End Class
