' Keeps the form's derived fields (annual premium, amount to collect, spouse age and policy term)
' in step with user input, and allows EBI generation only after input validation. Each modal
' premium change feeds two handlers: one derives the annual premium, and the other, with the
' backdation combos, recomputes the amount to collect. calcBackDateInterest also stores monthly
' and annualised interest in shared fields. Two nested helpers draw PDF borders around pages and
' table cells.
Imports System.Data.OleDb
Imports iTextSharp.text
Imports iTextSharp.text.pdf
Imports iTextSharp.text.html

Partial Public Class GrandParentGiftingSolutionConservative
    Inherits Product

    Private Sub cmbPolicyTerm_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbPolicyTerm.SelectedIndexChanged
    End Sub
    ''' <summary>
    ''' Shares TextChanged with the backdation handler below, and writing 0 into a blank box raises
    ''' TextChanged again. For example, a modal premium of 2500 with an intAPMultiplier of 12 gives
    ''' 30000.
    ''' </summary>
    Private Sub txtModalPremium_TextChanged1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtModalPremium.TextChanged
        If txtModalPremium.Text = "" Then
            txtModalPremium.Text = 0
        End If
        txtAnnualPremium.Text = Convert.ToDouble(txtModalPremium.Text) * intAPMultiplier
    End Sub

    Private Sub txtModalPremium_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtModalPremium.Validated
        ValidatePremium()
    End Sub

    Private Sub txtAnnualPremium_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtAnnualPremium.Validated
        ValidateInputData()
    End Sub

    Private Sub btnGenerateEBI_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGenerateEBI.Click
        ' The wait cursor is shown only while generation runs, and only after ValidateInputData
        ' returns True.
        If ValidateInputData() = True Then
            Me.Cursor = Cursors.WaitCursor
            EBI_Generate()
            Me.Cursor = Cursors.Default
        End If
    End Sub

    Private Sub cmbPODSPAge_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbPODSPYear.SelectedIndexChanged, cmbPODSPDay.SelectedIndexChanged, cmbPODSPMonth.SelectedIndexChanged
        ' Skipped until LoadComplete, so filling the combos during load does not parse them or
        ' show messages.
        If Not LoadComplete Then Exit Sub
        ' Rejects an impossible date before a Date is built, because building one would throw. For
        ' example, day 30 of month 2 in 2023 exceeds 28, so the message shows.
        If (System.DateTime.DaysInMonth(Integer.Parse(cmbPODSPYear.Text), Integer.Parse(cmbPODSPMonth.Text)) < Integer.Parse(cmbPODSPDay.Text)) Then
            MessageBox.Show("The Date is not present on this month Please Select Another", StrProductName)
            cmbPODSPDay.Focus()
        Else
            ' The date is built from its year, month and day parts.
            txtPODSpouseAge.Text = Common.ageCalculation_IA(New Date(Integer.Parse(cmbPODSPYear.Text), Integer.Parse(cmbPODSPMonth.Text), Integer.Parse(cmbPODSPDay.Text))).ToString
        End If
    End Sub

    ''' <summary>
    ''' Maps the payment mode to payments per year: Yearly 1, Half-Yearly 2, the listed monthly
    ''' modes 12, and any other text also 12. Only FreqMult is returned.
    ''' </summary>
    Function getPPFreqMult() As Integer
        Dim FreqMult, IntFreqMult As Integer
        If cmbPaymentMode.Text = "Yearly" Then
            IntFreqMult = 1
            FreqMult = 1
        ElseIf cmbPaymentMode.Text = "Half-Yearly" Then
            IntFreqMult = 1
            FreqMult = 2
        ElseIf cmbPaymentMode.Text = "Monthly-Cash" Or cmbPaymentMode.Text = "Monthly-Cheque" Or cmbPaymentMode.Text = "Monthly-Demand Draft" Or cmbPaymentMode.Text = "Monthly-PDC" Then
            IntFreqMult = 4
            FreqMult = 12
        Else
            IntFreqMult = 2
            FreqMult = 12
        End If
        Return FreqMult
    End Function

    Function calcBackDateInterest() As Double
        If txtModalPremium.Text = "" Then
            txtModalPremium.Text = 0
        End If
        ' CInt rounds the premium to an Integer before it is passed with the backdation date text,
        ' and the resulting interest is rounded again.
        backdationInterestM = System.Math.Round(Common.InterestAmt_new(CInt(Convert.ToDouble(txtModalPremium.Text)), cmbPODPCDay.Text, cmbPODPCMonth.Text, cmbPODPCYear.Text))
        ' For example, a monthly interest of 40 with Half-Yearly mode gives 80.
        backdationInterestA = backdationInterestM * getPPFreqMult()
        ' For example, a premium of 1000.6 plus interest of 40 returns 1041.
        Return System.Math.Round(Convert.ToDouble(txtModalPremium.Text) + backdationInterestM)
    End Function

    Private Sub ComboBox1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtModalPremium.TextChanged, cmbBackDation.SelectedIndexChanged, cmbPODPCYear.SelectedIndexChanged, cmbPODPCMonth.SelectedIndexChanged, cmbPODPCDay.SelectedIndexChanged
        If txtModalPremium.Text = "" Then
            txtModalPremium.Text = 0
        End If

        If cmbBackDation.Text.ToUpper.Contains("YES") Then
            ' The backdated date must fall on or after April 1 that starts the current financial
            ' year (April 1 of the year three months back), whatever the culture. If it does not,
            ' only the message shows, and the date controls and amount to collect stay as they were.
            If Not (Common.dtBackDatedDate(cmbPODPCDay.Text, cmbPODPCMonth.Text, cmbPODPCYear.Text) >= New Date(DatePart("yyyy", Now.AddMonths(-3)), 4, 1)) Then

                MsgBox("The BackDated Policy should not beyond Financial Year")
            Else
                ' Only a date accepted by the check above shows the date controls and charges the
                ' premium plus interest.
                cmbPODPCDay.Visible = True
                cmbPODPCYear.Visible = True
                cmbPODPCMonth.Visible = True
                lblBackdationDate.Visible = True

                txtPremToCollect.Text = System.Math.Round(calcBackDateInterest())
            End If

        Else
            ' With no backdation, the amount to collect is simply the modal premium.
            cmbPODPCDay.Visible = False
            cmbPODPCYear.Visible = False
            cmbPODPCMonth.Visible = False
            lblBackdationDate.Visible = False
            txtPremToCollect.Text = txtModalPremium.Text
        End If
    End Sub

    Private Sub cmbPPT_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbPPT.SelectedIndexChanged
        ' The list always holds a single entry, the premium paying term plus 10 (a PPT of 5 gives
        ' 15).
        cmbPolicyTerm.Items.Clear()
        cmbPolicyTerm.Items.Add(Convert.ToDouble(cmbPPT.Text) + 10)
        cmbPolicyTerm.SelectedIndex = 0
    End Sub

    Class itsEvents
        Inherits PdfPageEventHelper

        Public Overrides Sub OnStartPage(ByVal writer As PdfWriter, ByVal document As Document)
            MyBase.OnStartPage(writer, document)

        End Sub
        ''' <summary>
        ''' Strokes only a 3-point black outline. It sits 5 points outside the left margin, 5 inside
        ''' the right margin, 5 above the top margin, and on the bottom margin.
        ''' </summary>
        Public Overrides Sub OnEndPage(ByVal writer As PdfWriter, ByVal document As Document)
            MyBase.OnEndPage(writer, document)

            Dim cb As PdfContentByte = writer.DirectContent
            Dim rect As New Rectangle(document.PageSize)
            cb.SetLineWidth(3)
            rect.BackgroundColor = BaseColor.LightGray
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

        ''' <summary>
        ''' Draws a 1-point outline with corner radius 5 around the cell on the table's line canvas.
        ''' </summary>
        Public Sub CellLayout(ByVal cell As PdfPCell, ByVal rect As Rectangle, ByVal canvas As PdfContentByte())
            Dim initialCanvas As PdfContentByte = canvas(PdfPTable.LINECANVAS)
            initialCanvas.RoundRectangle(rect.Left, rect.Bottom, rect.Width, rect.Height, 5)
            initialCanvas.SetLineWidth(1)
            initialCanvas.SetCMYKColorStrokeF(0, 0, 0, 255)
            initialCanvas.Stroke()
        End Sub

        ''' <summary>
        ''' The interface entry point, which only forwards to CellLayout.
        ''' </summary>
        Public Sub CellLayout1(ByVal cell As PdfPCell, ByVal position As Rectangle, ByVal canvases As PdfContentByte()) Implements IPdfPCellEvent.CellLayout
            CellLayout(cell, position, canvases)
        End Sub
    End Class
End Class
