' Drives the life-assured section and the upfront premium figures of a product form, and adds two
' iText PDF drawing helpers. Each change to a life-assured control goes through ChangeInLASection,
' which rebuilds the LA details and passes them to objFrmProduct. UpdateLASection does the
' reverse: it loads stored values into those controls and locks them. Typing a modal premium
' recalculates the annual premium, sum assured, taxes, total and the two split portions. The split
' option resets those figures to defaults. The first-premium pay mode and amount decide whether
' the three mutually exclusive PAN, Form 60 and NRI declarations can be chosen.
Imports LAProducts.Common
Imports iTextSharp.text
Imports iTextSharp.text.pdf
Partial Public Class CashrichWealthSolution
    Inherits Product

    ''' <summary>
    ''' Page event handler that frames the body of each page in a black border as the page is
    ''' finished.
    ''' </summary>
    Public Class itsEvents
        Inherits PdfPageEventHelper

        Public Overrides Sub OnStartPage(ByVal writer As PdfWriter, ByVal document As Document)
            MyBase.OnStartPage(writer, document)
        End Sub

        Public Overrides Sub OnEndPage(ByVal writer As PdfWriter, ByVal document As Document)
            MyBase.OnEndPage(writer, document)

            ' Declare a PDF ContentByte object
            Dim cb As PdfContentByte = writer.DirectContent
            ' Starts from the full page size, then moves each edge inward by its margin. For
            ' example, on a 595-wide page with 36 margins, left becomes 31 (5 outside the margin)
            ' and right becomes 554 (5 inside it). Top sits 5 above the top margin and bottom sits
            ' on the bottom margin.
            Dim one As New Rectangle(document.PageSize)

            cb.SetLineWidth(3F)
            one.BackgroundColor = iTextSharp.text.BaseColor.LightGray
            ' Boxes drawn
            one.Left += (document.LeftMargin - 5)
            one.Right -= (document.RightMargin + 5)
            one.Top -= (document.TopMargin - 5)
            one.Bottom += (document.BottomMargin + 0)
            cb.SetColorStroke(iTextSharp.text.BaseColor.Black)
            ' Only the outline is stroked, using the adjusted coordinates.
            cb.Rectangle(one.Left, one.Bottom, one.Width, one.Height)
            cb.Stroke()
        End Sub
    End Class

    Public Class RoundRectangle
        Implements IPdfPCellEvent

        ''' <summary>
        ''' Draws a rounded border with corner radius 5 around a table cell on the table's line
        ''' canvas. Its name does not bind it to the interface, so iText reaches it only if it is
        ''' called by name.
        ''' </summary>
        Public Sub CellLayout(ByVal cell As PdfPCell, ByVal rect As Rectangle, ByVal canvas As PdfContentByte())


            Dim cb As PdfContentByte = canvas(PdfPTable.LINECANVAS)
            cb.RoundRectangle(rect.Left, rect.Bottom, rect.Width, rect.Height, 5)
            cb.SetLineWidth(1)
            cb.SetCMYKColorStrokeF(0, 0, 0, &HFF)
            cb.Stroke()
        End Sub

        ''' <summary>
        ''' This is the member iText calls for the cell event through IPdfPCellEvent.CellLayout.
        ''' </summary>
        Public Sub CellLayout1(ByVal cell As PdfPCell, ByVal position As Rectangle, ByVal canvases As PdfContentByte()) Implements iTextSharp.text.pdf.IPdfPCellEvent.CellLayout

        End Sub

    End Class


#Region "Handle LA Section"

    ''' <summary>
    ''' Common path for every life-assured control change. It clears blnSetData before SetLADetails
    ''' runs, then propagates the refreshed LA data to the other products through objFrmProduct.
    ''' </summary>
    Private Sub ChangeInLASection()
        blnSetData = False
        SetLADetails()
        objFrmProduct.UpdateLADataINALLPRODUCT()
    End Sub

    Private Sub cmbLAAddressProof_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbLAAddressProof.SelectedIndexChanged
        ChangeInLASection()
    End Sub

    Private Sub cmbLAIdentityProof_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbLAIdentityProof.SelectedIndexChanged
        ChangeInLASection()
    End Sub

    Private Sub cmbLAIncomeProof_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbLAIncomeProof.SelectedIndexChanged
        ChangeInLASection()
    End Sub

    Private Sub txtLAMICRCode_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtLAMICRCode.TextChanged
        ChangeInLASection()
    End Sub

    Private Sub txtLAPinCode_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtLAPinCode.TextChanged
        ChangeInLASection()
    End Sub

    Private Sub chkLAEBIProofProvided_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkLAEBIProofProvided.CheckedChanged


        ChangeInLASection()
    End Sub

    Private Sub chkLAHtWt_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkLAHtWt.CheckedChanged
        ChangeInLASection()
    End Sub

    Private Sub chkLANomProposerAppointee_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkLANomProposerAppointee.CheckedChanged
        ChangeInLASection()
    End Sub

    ''' <summary>
    ''' Copies the stored application values into the LA controls and disables each one. Setting a
    ''' combo's SelectedIndex to a different value raises SelectedIndexChanged, which runs
    ''' ChangeInLASection during this load.
    ''' </summary>
    Public Sub UpdateLASection()
        AppNo = strApplicationNumber

        Me.txtLAApplicationNo.Enabled = False

        cmbLAAddressProof.SelectedIndex = intAddressOrPhotoProof
        Me.cmbLAAddressProof.Enabled = False

        cmbLAIdentityProof.SelectedIndex = intIdentityProof
        Me.cmbLAIdentityProof.Enabled = False

        Me.cmbLAIncomeProof.SelectedIndex = intIncomeProof
        Me.cmbLAIncomeProof.Enabled = False

        IsSignedBI = blnEBIProof

        MicrCode = strMICRCode
        Me.txtLAMICRCode.Enabled = False

        PinCode = strPINCode
        Me.txtLAPinCode.Enabled = False

        IsHtWtSubmitted = blnHTWT
        Me.chkLAHtWt.Enabled = False

        IsNomPropAppointee = blnNominee
        Me.chkLANomProposerAppointee.Enabled = False
    End Sub
#End Region
    ''' <summary>
    ''' Recalculates upfront values only when both LoadComplete and LoadEXE are set. Validation runs
    ''' first, so the figures are derived from checked input.
    ''' </summary>
    Public Overrides Sub PopulateUpfront()
        If LoadComplete And LoadEXE Then
            ValidateInputData()
            AllocateUpfrontValues()
        End If
    End Sub

    Private Function AllocateUpfrontValues()

        ' The annual premium equals the modal premium times one.
        txtAnnualPremium.Text = Convert.ToString(((Double.Parse((txtModalPremium.Text))) * 1))
        ' With NoServiceTax set, both tax parts are zero, so the total equals the modal premium.
        ' For example, 50000 gives 50000.
        If NoServiceTax = True Then
            dServiceTax = 0
            dEduCess = 0
        Else
            dServiceTax = GetServiceTax_Trad(Convert.ToInt64(txtModalPremium.Text))
            dEduCess = GetEducationCess_Trad(Convert.ToInt64(txtModalPremium.Text))
        End If
        ' The total first premium is the modal premium, as a whole number, plus service tax and
        ' education cess, rounded for display.
        dTotalFirstPremWOXRT = (Convert.ToInt64(txtModalPremium.Text) + dServiceTax + dEduCess)
        txtTotalFirstPremium.Text = Math.Round(dTotalFirstPremWOXRT)

    End Function
    ''' <summary>
    ''' Filters keystrokes in the annual premium box. When onlynumber returns True, e.Handled
    ''' suppresses the key.
    ''' </summary>
    Private Sub txtModalPremium_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtAnnualPremium.KeyPress
        Dim KeyAscii As Integer = Asc(e.KeyChar)
        e.Handled = onlynumber(KeyAscii)
    End Sub

    Private Sub txtLACollectedFirstPremium_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtLACollectedFirstPremium.TextChanged
        Enable_PAn()
    End Sub

    Private Sub cmbLAPayModeFPD_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbLAPayModeFPD.SelectedIndexChanged
        Enable_PAn()
    End Sub

    ''' <summary>
    ''' Enables the PAN, Form 60 and NRI checkboxes only when the pay mode is the first entry (index
    ''' 0) and TotalFPD is at least 45000. For example, 45000 enables them and 44999.99 disables
    ''' them and clears all three flags. An empty TotalFPD leaves every control and flag unchanged.
    ''' </summary>
    Public Sub Enable_PAn()
        If TotalFPD <> "" Then
            If cmbLAPayModeFPD.SelectedIndex = 0 AndAlso Double.Parse(TotalFPD) >= 45000 Then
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
    ''' The three declarations are mutually exclusive: choosing one clears the other two flags. The
    ''' next two handlers do the same for Form 60 and NRI.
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

    ''' <summary>
    ''' Assigning "0" to an empty box raises this handler again, so the recalculation runs on the
    ''' zero value. After that, the sum assured is the annual premium times the multiplier chosen in
    ''' cmbSaMult.
    ''' </summary>
    Private Sub txtModalPremium_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtModalPremium.TextChanged
        If LoadComplete = True Then
            If (String.Equals(Me.txtModalPremium.Text, String.Empty)) Then
                txtModalPremium.Text = 0
            Else
                txtAnnualPremium.Text = Convert.ToString(((Double.Parse((txtModalPremium.Text))) * 1))
                txtSumAssured.Text = (Convert.ToDouble(txtAnnualPremium.Text) * (Convert.ToDouble(cmbSaMult.Text)))
            End If

            If NoServiceTax = True Then
                dServiceTax = 0
                dEduCess = 0
            Else
                dServiceTax = GetServiceTax_Trad(Convert.ToInt64(txtModalPremium.Text))
                dEduCess = GetEducationCess_Trad(Convert.ToInt64(txtModalPremium.Text))
            End If
            dTotalFirstPremWOXRT = (Convert.ToInt64(txtModalPremium.Text) + dServiceTax + dEduCess)
            txtTotalFirstPremium.Text = Math.Round(dTotalFirstPremWOXRT)

        End If

        ' The split runs even before LoadComplete. Enhanced Cash gives 75/25: for 96000, that is
        ' 72000 to CA and 24000 to WBII. Any other option splits 50/50.
        If cmbPrmSplitOption.Text.ToUpper() = "ENHANCED CASH" Then
            modalPremiumCA = 0.75 * (Me.txtModalPremium.Text)
            modalPremiumWBII = 0.25 * (Me.txtModalPremium.Text)
        Else
            modalPremiumCA = 0.5 * (Me.txtModalPremium.Text)
            modalPremiumWBII = 0.5 * (Me.txtModalPremium.Text)
        End If

    End Sub


    Private Sub cmbPODECSCity_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        If blnShowDeleteButton = False And EbiInput.PremiumPaymentFrequencyDesc = "Monthly-ECS" Then

        End If
    End Sub

    Private Sub lblPODAnnualPremium_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblPODAnnualPremium.Click

    End Sub

    Private Sub txtModalPremium_KeyPress1(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtModalPremium.KeyPress
        Dim KeyAsciiModal As Integer = Asc(e.KeyChar)
        e.Handled = onlynumber(KeyAsciiModal)
    End Sub

    Private Sub gmbValue(ByVal saOption As Integer, ByVal iAge As Integer, ByVal colNo As Integer)


    End Sub

    Private Sub CashrichRetirementSolution_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Click

    End Sub

    Private Sub lblInfo_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblInfo.Click

    End Sub

    Private Sub GPLG_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles GPLG.Enter

    End Sub

    Private Sub Label3_Click(ByVal sender As Object, ByVal e As System.EventArgs)

    End Sub

    ''' <summary>
    ''' This handler has no Handles clause, so it runs only if it is wired up elsewhere. sender is
    ''' an Object, so its Text property is resolved at run time. Empty text is replaced with 0.
    ''' </summary>
    Private Sub TxtBalancedFund_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        If Object.Equals(sender.Text, String.Empty) Then
            sender.Text = 0
        End If
    End Sub

    Private Sub TxtSecureFund_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs)

    End Sub


    Private Sub TextBox1_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.TextChanged

    End Sub

    Private Sub txtSumAssured_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtSumAssured.TextChanged

    End Sub

    ''' <summary>
    ''' Setting txtModalPremium.Text first triggers its TextChanged recalculation. This handler then
    ''' overwrites the annual premium and the sum assured, so the sum assured ends up as ten times
    ''' the annual premium whatever cmbSaMult shows.
    ''' </summary>
    Private Sub cmbPrmSplitOption_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbPrmSplitOption.SelectedIndexChanged
        If cmbPrmSplitOption.Text.ToUpper() = "ENHANCED CASH" Then
            ' Enhanced Cash defaults to 96000, giving a sum assured of 960000 and a 72000/24000
            ' split.
            txtModalPremium.Text = 96000
            txtAnnualPremium.Text = Convert.ToDouble(Me.txtModalPremium.Text)
            txtSumAssured.Text = Convert.ToDouble(Me.txtAnnualPremium.Text) * 10
            modalPremiumCA = 0.75 * (Me.txtModalPremium.Text)
            modalPremiumWBII = 0.25 * (Me.txtModalPremium.Text)
        Else
            ' Any other option defaults to 50000, giving a sum assured of 500000 and a 25000/25000
            ' split.
            txtModalPremium.Text = 50000
            txtAnnualPremium.Text = Convert.ToDouble(Me.txtModalPremium.Text)
            txtSumAssured.Text = Convert.ToDouble(Me.txtAnnualPremium.Text) * 10
            modalPremiumCA = 0.5 * (Me.txtModalPremium.Text)
            modalPremiumWBII = 0.5 * (Me.txtModalPremium.Text)
        End If
    End Sub

    Private Sub btnGenerateEBI_ChangeUICues(ByVal sender As Object, ByVal e As System.Windows.Forms.UICuesEventArgs) Handles btnGenerateEBI.ChangeUICues

    End Sub
End Class
