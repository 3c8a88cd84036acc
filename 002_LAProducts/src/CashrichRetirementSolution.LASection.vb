' Keeps this product form's LA section, upfront premium figures, PAN/Form 60/NRI choices and
' spouse age in step with user input, and supplies iTextSharp helpers that draw page borders and
' cell outlines. Each LA control change goes through ChangeInLASection, which refreshes the stored
' LA details and then asks the owning form to pass them to every product. UpdateLASection goes the
' other way: it copies stored values back into the section and locks it. Premium handlers read the
' modal premium text and write annual premium, sum assured and total first premium, and act only
' once LoadComplete is set. The first-premium total controls whether the PAN, Form 60 and NRI
' options can be used.
Imports iTextSharp.text
Imports iTextSharp.text.pdf
Imports iTextSharp.text.html
Imports VB = Microsoft.VisualBasic
Imports System.Configuration
Imports System.Security.Cryptography

Partial Public Class CashrichRetirementSolution : Inherits Product

    Private Sub ChangeInLASection()
        ' Clears blnSetData first, then calls SetLADetails before UpdateLADataINALLPRODUCT, so the
        ' form-wide update sees whatever SetLADetails has just produced.
        blnSetData = False
        SetLADetails()
        objFrmProduct.UpdateLADataINALLPRODUCT()
    End Sub

    Private Sub cmbLAAddressProof_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbLAAddressProof.SelectedIndexChanged
        Call ChangeInLASection()
    End Sub

    Private Sub cmbLAIdentityProof_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbLAIdentityProof.SelectedIndexChanged
        Call ChangeInLASection()
    End Sub

    Private Sub cmbLAIncomeProof_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbLAIncomeProof.SelectedIndexChanged
        Call ChangeInLASection()
    End Sub

    Private Sub txtLAMICRCode_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtLAMICRCode.TextChanged
        Call ChangeInLASection()
    End Sub

    Private Sub txtLAPinCode_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtLAPinCode.TextChanged
        Call ChangeInLASection()
    End Sub

    Private Sub chkLAEBIProofProvided_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkLAEBIProofProvided.CheckedChanged
        Call ChangeInLASection()
    End Sub

    Private Sub chkLAHtWt_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkLAHtWt.CheckedChanged
        Call ChangeInLASection()
    End Sub

    Private Sub chkLANomProposerAppointee_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkLANomProposerAppointee.CheckedChanged
        Call ChangeInLASection()
    End Sub

    ''' <summary>
    ''' Setting SelectedIndex to a different value raises SelectedIndexChanged, so the proof combos
    ''' below can run ChangeInLASection while this method is filling them in.
    ''' </summary>
    Public Sub UpdateLASection()
        ' Populates the LA Section data with that in the memory
        AppNo = strApplicationNumber
        txtLAApplicationNo.Enabled = False

        ' LA & PROPOSAL FORM DATA
        cmbLAAddressProof.SelectedIndex = intAddressOrPhotoProof
        cmbLAAddressProof.Enabled = False

        cmbLAIdentityProof.SelectedIndex = intIdentityProof
        cmbLAIdentityProof.Enabled = False


        cmbLAIncomeProof.SelectedIndex = intIncomeProof
        cmbLAIncomeProof.Enabled = False

        IsSignedBI = blnEBIProof
        MicrCode = strMICRCode
        txtLAMICRCode.Enabled = False

        PinCode = strPINCode
        txtLAPinCode.Enabled = False

        IsHtWtSubmitted = blnHTWT
        chkLAHtWt.Enabled = False

        IsNomPropAppointee = blnNominee
        chkLANomProposerAppointee.Enabled = False

    End Sub

    Public Overrides Sub PopulateUpfront()
        ' Does nothing until both LoadComplete and LoadEXE are set; validation runs before the
        ' figures are derived from the modal premium text.
        If LoadComplete And LoadEXE Then
            ValidateInputData()
            AllocateUpfrontValues()
        End If
    End Sub
    Private Function AllocateUpfrontValues()
        ' Annual premium is modal premium times intPremiumFrequency, e.g. 5000 with a frequency of
        ' 4 gives 20000.
        txtAnnualPremium.Text = Convert.ToString(Double.Parse(txtPODModalPremium.Text) * intPremiumFrequency)
        ' A fixed sum assured is written here, whereas the modal premium TextChanged handler
        ' derives it from the premium.
        txtSumAssured.Text = 320000


        If NoServiceTax = True Then
            dServiceTax = 0
            dEduCess = 0
        Else
            dServiceTax = GetServiceTax_Trad(Convert.ToInt64(txtPODModalPremium.Text))
            dEduCess = GetEducationCess_Trad(Convert.ToInt64(txtPODModalPremium.Text))
        End If
        ' Only 40% of service tax and cess is added. For yearly or half-yearly modes the sum is
        ' taken once; any other mode doubles it. E.g. premium 10000, tax 1500, cess 30 gives 10000
        ' + 600 + 12 = 10612, or 21224 when doubled.
        If EbiInput.PremiumPaymentFrequencyDesc.ToUpper = "YEARLY" Or EbiInput.PremiumPaymentFrequencyDesc.ToUpper = "HALF-YEARLY" Then
            dTotalFirstPremWOXRT = Convert.ToInt64(txtPODModalPremium.Text) + dServiceTax * 0.4 + dEduCess * 0.4
        Else
            dTotalFirstPremWOXRT = (Convert.ToInt64(txtPODModalPremium.Text) + dServiceTax * 0.4 + dEduCess * 0.4) * 2
        End If

        txtTotalFirstPremium.Text = Math.Round(dTotalFirstPremWOXRT)

    End Function

    ''' <summary>
    ''' Despite its name, this handler is wired to the annual premium box; a True result from
    ''' onlynumber marks the key handled, which suppresses it.
    ''' </summary>
    Private Sub txtPODModalPremium_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtAnnualPremium.KeyPress

        Dim asciicode As Integer = Asc(e.KeyChar)
        e.Handled = onlynumber(asciicode)

    End Sub

    Private Sub txtLACollectedFirstPremium_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtLACollectedFirstPremium.TextChanged
        Enable_PAn()
    End Sub

    Private Sub cmbLAPayModeFPD_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbLAPayModeFPD.SelectedIndexChanged
        Enable_PAn()
    End Sub

    ''' <summary>
    ''' With TotalFPD empty nothing changes. A non-numeric value makes Double.Parse throw.
    ''' </summary>
    Public Sub Enable_PAn()

        If TotalFPD <> "" Then
            ' The options open only for pay mode index 0 with a total of at least 45000. E.g.
            ' 45000 enables them, while 44999 disables them and clears all three flags, so no
            ' stale choice survives.
            If (cmbLAPayModeFPD.SelectedIndex = 0 AndAlso Double.Parse(TotalFPD) >= 45000) Then
                ChkPan.Enabled = True
                chkFrm60.Enabled = True
                ChkNRI.Enabled = True
            Else
                ChkPan.Enabled = False
                chkFrm60.Enabled = False
                IsPan = False
                IsForm60 = False
                IsPanDeclarationNRI = False
                ChkNRI.Enabled = False
            End If
        End If
    End Sub

    ''' <summary>
    ''' The PAN, Form 60 and NRI handlers keep at most one flag set; each acts only when its own
    ''' flag is True, so clearing the others does no further clearing here.
    ''' </summary>
    Private Sub ChkPan_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ChkPan.CheckedChanged
        If IsPan = True Then
            IsForm60 = False
            IsPanDeclarationNRI = False
        End If
    End Sub
    Private Sub chkFrm60_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkFrm60.CheckedChanged
        If IsForm60 = True Then
            IsPan = False
            IsPanDeclarationNRI = False
        End If
    End Sub
    Private Sub chkNRI_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ChkNRI.CheckedChanged
        If IsPanDeclarationNRI = True Then
            IsPan = False
            IsForm60 = False
        End If
    End Sub
    Private Sub txtPODModalPremium_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtPODModalPremium.TextChanged
        If LoadComplete Then
            ' An empty box is replaced by "0". Setting Text raises TextChanged again, so the
            ' nested call computes from 0, and this call then goes on with "0" as well.
            If String.Equals(txtPODModalPremium.Text, String.Empty) Then
                txtPODModalPremium.Text = 0
            Else
                txtAnnualPremium.Text = Convert.ToString(Double.Parse(txtPODModalPremium.Text) * intPremiumFrequency)
                ' Sum assured is modal premium times EbiInput.SAOption times 0.4, e.g. 10000 with
                ' option 10 gives 40000.
                txtSumAssured.Text = Convert.ToDouble(txtPODModalPremium.Text) * EbiInput.SAOption * 0.4

            End If

            If NoServiceTax = True Then
                dServiceTax = 0
                dEduCess = 0
            Else
                dServiceTax = GetServiceTax_Trad(Convert.ToInt64(txtPODModalPremium.Text))
                dEduCess = GetEducationCess_Trad(Convert.ToInt64(txtPODModalPremium.Text))
            End If
            ' Same first-premium rule as AllocateUpfrontValues: 40% of tax and cess is added, and
            ' the sum is doubled for any mode other than yearly or half-yearly.
            If EbiInput.PremiumPaymentFrequencyDesc.ToUpper = "YEARLY" Or EbiInput.PremiumPaymentFrequencyDesc.ToUpper = "HALF-YEARLY" Then
                dTotalFirstPremWOXRT = Convert.ToInt64(txtPODModalPremium.Text) + dServiceTax * 0.4 + dEduCess * 0.4
            Else
                dTotalFirstPremWOXRT = (Convert.ToInt64(txtPODModalPremium.Text) + dServiceTax * 0.4 + dEduCess * 0.4) * 2
            End If

            txtTotalFirstPremium.Text = Math.Round(dTotalFirstPremWOXRT)

        End If
    End Sub

    Private Sub cmbPODECSCity_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        If blnShowDeleteButton = False And EbiInput.PremiumPaymentFrequencyDesc = "Monthly-ECS" Then
        End If

    End Sub

    Private Sub lblPODAnnualPremium_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblPODAnnualPremium.Click

    End Sub

    Private Sub txtPODModalPremium_KeyPress1(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtPODModalPremium.KeyPress

        Dim asciicode As Integer = Asc(e.KeyChar)
        e.Handled = onlynumber(asciicode)

    End Sub

    Private Sub gmbValue(ByVal saOption As Integer, ByVal iAge As Integer, ByVal colNo As Integer)


    End Sub

    Private Sub CashrichRetirementSolution_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Click

    End Sub

    Private Sub lblInfo_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblInfo.Click

    End Sub

    Private Sub GPLG_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GPLG.Enter

    End Sub

    Private Sub Label3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label3.Click

    End Sub


    Private Sub TxtBalancedFund_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtBalancedFund.TextChanged

        ' An emptied box is reset to 0. The assignment raises TextChanged once more, and that
        ' second call finds text and does nothing.
        If Equals(sender.Text, String.Empty) Then
            sender.Text = 0
        Else
        End If
    End Sub

    Private Sub TxtSecureFund_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtSecureFund.TextChanged

    End Sub


    Private Sub TextBox1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox1.TextChanged

    End Sub

    Private Sub txtSumAssured_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtSumAssured.TextChanged

    End Sub
    Private Sub cmbPODSPAge_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbPODSPYear.SelectedIndexChanged, cmbPODSPDay.SelectedIndexChanged, cmbPODSPMonth.SelectedIndexChanged
        ' The date combos change during form loading, so the check and age calculation are skipped
        ' until LoadComplete.
        If LoadComplete = False Then
            Exit Sub
        End If
        ' Rejects a day the chosen month lacks, e.g. day 30 in February, and keeps the old age.
        ' Integer.Parse throws if any combo's text is empty or non-numeric.
        If System.DateTime.DaysInMonth(Integer.Parse(cmbPODSPYear.Text), Integer.Parse(cmbPODSPMonth.Text)) < (Integer.Parse(cmbPODSPDay.Text)) Then
            MessageBox.Show("The Date is not present on this month Please Select Another", StrProductName)
            cmbPODSPDay.Focus()
            Exit Sub
        End If
        ' The date text is built as month/day/year and read in that order, whatever the machine's
        ' date format.
        txtPODSpouseAge.Text = ageCalculation_IA(System.DateTime.Parse(cmbPODSPMonth.Text + "/" + cmbPODSPDay.Text + "/" + cmbPODSPYear.Text, System.Globalization.CultureInfo.InvariantCulture)).ToString()

    End Sub
    Public Overrides Sub MaritalChange()
        ' UCase makes the comparison case-insensitive; any status other than "MARRIED" hides the
        ' spouse date-of-birth and age controls.
        If UCase(MaritalStatus) = "MARRIED" Then
            cmbPODSPMonth.Visible = True
            cmbPODSPDay.Visible = True
            cmbPODSPYear.Visible = True
            lblPODSpouseDataofBirth.Visible = True
            txtPODSpouseAge.Visible = True
            lblSpouseAGe.Visible = True
        Else
            lblPODSpouseDataofBirth.Visible = False
            cmbPODSPMonth.Visible = False
            cmbPODSPDay.Visible = False
            cmbPODSPYear.Visible = False
            txtPODSpouseAge.Visible = False
            lblSpouseAGe.Visible = False

        End If
    End Sub

    Private Sub btnGenerateEBI_ChangeUICues(ByVal sender As Object, ByVal e As System.Windows.Forms.UICuesEventArgs) Handles btnGenerateEBI.ChangeUICues

    End Sub

    ''' <summary>
    ''' Page event helper: iTextSharp calls these methods as each page of the PDF starts and ends.
    ''' </summary>
    Public Class itsEvents : Inherits iTextSharp.text.pdf.PdfPageEventHelper
        Public Overrides Sub OnStartPage(ByVal writer As iTextSharp.text.pdf.PdfWriter, ByVal document As iTextSharp.text.Document)
            MyBase.OnStartPage(writer, document)
        End Sub
        Public Overrides Sub OnEndPage(ByVal writer As iTextSharp.text.pdf.PdfWriter, ByVal document As iTextSharp.text.Document)
            MyBase.OnEndPage(writer, document)
            ' The first page gets no border.
            If document.PageNumber = 1 Then
                Exit Sub
            End If
            Dim content As iTextSharp.text.pdf.PdfContentByte = writer.DirectContent
            Dim rectangle As New iTextSharp.text.Rectangle(document.PageSize)

            content.SetLineWidth(3) 'Create a new Line width in the PDF
            rectangle.BackgroundColor = iTextSharp.text.BaseColor.LightGray
            ' The border sits 5 points outside the left, right and top margins and on the bottom
            ' margin. E.g. an A4 page 595 by 842 with 36-point margins gives x from 31 to 554 and
            ' y from 36 to 811.
            rectangle.Left += document.LeftMargin - 5 'setting the position of the Line
            rectangle.Right -= document.RightMargin + 5
            rectangle.Top -= document.TopMargin - 5
            rectangle.Bottom += document.BottomMargin
            content.SetColorStroke(iTextSharp.text.BaseColor.Black)
            ' Only the rectangle's coordinates reach the content byte, and Stroke paints the
            ' outline at width 3 in black.
            content.Rectangle(rectangle.Left, rectangle.Bottom, rectangle.Width, rectangle.Height) 'Rectangle des pages
            content.Stroke()
        End Sub
    End Class
    ''' <summary>
    ''' Cell event for PdfPTable cells that holds a rounded-outline drawing routine.
    ''' </summary>
    Public Class RoundRectangle : Implements iTextSharp.text.pdf.IPdfPCellEvent

        Public Sub CellLayout(ByVal cell As iTextSharp.text.pdf.PdfPCell, ByVal rect As iTextSharp.text.Rectangle, ByVal canvas As iTextSharp.text.pdf.PdfContentByte())
            ' Draws on the table's line canvas. The path is laid out before the width and colour
            ' are set; these still apply because PDF uses the graphics state in force when Stroke
            ' paints the path.
            Dim cb As iTextSharp.text.pdf.PdfContentByte = canvas(iTextSharp.text.pdf.PdfPTable.LINECANVAS)
            cb.RoundRectangle(rect.Left, rect.Bottom, rect.Width, rect.Height, 5)
            cb.SetLineWidth(1.0F)
            cb.SetCMYKColorStrokeF(0, 0, 0, 255)
            cb.Stroke()
        End Sub
        Public Sub CellLayout1(ByVal cell As iTextSharp.text.pdf.PdfPCell, ByVal position As iTextSharp.text.Rectangle, ByVal canvases As iTextSharp.text.pdf.PdfContentByte())
        End Sub

        ''' <summary>
        ''' iTextSharp calls this interface method for each cell the event is attached to; it
        ''' forwards to CellLayout1 and does not call CellLayout.
        ''' </summary>
        Private Sub IPdfPCellEvent_CellLayout(cell As iTextSharp.text.pdf.PdfPCell, position As iTextSharp.text.Rectangle, canvases() As iTextSharp.text.pdf.PdfContentByte) Implements iTextSharp.text.pdf.IPdfPCellEvent.CellLayout
            Me.CellLayout1(cell, position, canvases)
        End Sub
    End Class

End Class
