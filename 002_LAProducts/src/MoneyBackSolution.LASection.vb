' Handles the life-assured (LA) section and the premium section of this product form, and also
' holds two PDF drawing helpers. Any edit to an LA proof, code or checkbox goes through
' ChangeInLASection, which writes the LA details and then refreshes every product from them.
' UpdateLASection loads those same controls from the shared Common values and locks them. Premium
' handlers work out annual premium, sum assured and first premium with tax from the modal premium.
' PAN handlers enable the PAN, Form 60 and NRI choices from the first-premium amount and keep
' those three flags mutually exclusive.
Imports System.Data.SqlClient
Imports iTextSharp.text
Imports iTextSharp.text.pdf
Imports iTextSharp.text.html
Imports System.Net.Mail
Imports CrystalDecisions.CrystalReports
Imports CrystalDecisions.Shared

Partial Public Class MoneyBackSolution
    Inherits Product
#Region "Global Declarations"

#End Region

#Region "Controls"
#End Region

#Region "Events of MONEY BACK TAB"

#Region "Events of LAPRODUCT TAB"

    ''' <summary>
    ''' Every LA control handler below funnels here. The shared flag is cleared first, then
    ''' SetLADetails runs, and only after that is the LA data pushed to all products.
    ''' </summary>
    Private Sub ChangeInLASection()
        Common.blnSetData = False
        SetLADetails()
        objFrmProduct.UpdateLADataINALLPRODUCT()  'Update the LA based information wrt all products.
    End Sub

    Private Sub cmbLAAddressProof_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbLAAddressProof.SelectedIndexChanged
        ChangeInLASection()
    End Sub

    Private Sub cmbLAIdentityProof_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbLAIdentityProof.SelectedIndexChanged
        ChangeInLASection()
    End Sub

    Private Sub cmbLAIncomeProof_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbLAIncomeProof.SelectedIndexChanged
        ChangeInLASection()
    End Sub

    Private Sub txtLAMICRCode_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtLAMICRCode.TextChanged
        ChangeInLASection()
    End Sub

    Private Sub txtLAPinCode_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtLAPinCode.TextChanged
        ChangeInLASection()
    End Sub

    Private Sub chkLAEBIProofProvided_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkLAEBIProofProvided.CheckedChanged
        ChangeInLASection()
    End Sub

    Private Sub chkLAHtWt_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkLAHtWt.CheckedChanged
        ChangeInLASection()
    End Sub

    Private Sub chkLANomProposerAppointee_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkLANomProposerAppointee.CheckedChanged
        ChangeInLASection()
    End Sub

    ''' <summary>
    ''' Copies the shared Common values into the LA controls and disables each one so it becomes
    ''' read-only. Assigning a SelectedIndex that differs from the current one raises the matching
    ''' SelectedIndexChanged handler above, which runs ChangeInLASection during this load.
    ''' </summary>
    Public Sub UpdateLASection()
        AppNo = Common.strApplicationNumber
        txtLAApplicationNo.Enabled = False

        cmbLAAddressProof.SelectedIndex = Common.intAddressOrPhotoProof
        cmbLAAddressProof.Enabled = False
        cmbLAIdentityProof.SelectedIndex = Common.intIdentityProof
        cmbLAIdentityProof.Enabled = False
        cmbLAIncomeProof.SelectedIndex = Common.intIncomeProof
        cmbLAIncomeProof.Enabled = False
        IsSignedBI = Common.blnEBIProof
        chkLAEBIProofProvided.Enabled = False
        MicrCode = Common.strMICRCode
        txtLAMICRCode.Enabled = False
        PinCode = Common.strPINCode
        txtLAPinCode.Enabled = False
        IsHtWtSubmitted = Common.blnHTWT
        chkLAHtWt.Enabled = False
        IsNomPropAppointee = Common.blnNominee

        chkLANomProposerAppointee.Enabled = False
    End Sub
#End Region

#Region "Premium Details"

    ''' <summary>
    ''' Recalculates only after both load flags are set. Input is validated before the upfront
    ''' values are allocated.
    ''' </summary>
    Public Overrides Sub PopulateUpfront()
        If LoadComplete And LoadEXE Then
            ValidateInputData()
            AllocateUpfrontValues()
        End If
    End Sub


    Private Function AllocateUpfrontValues()
        If LoadComplete Then
            txtAnnualPremium.Text = Convert.ToString(Double.Parse(txtPODModalPremium.Text) * intPremiumFrequency)
            txtSumAssured.Text = Int32.Parse(txtAnnualPremium.Text) * Convert.ToDouble(cmbSAMult.Text)

            ' With NoServiceTax set, the first premium is the bare modal premium; otherwise both
            ' tax helpers are applied to the modal premium.
            If NoServiceTax = True Then
                dServiceTax = 0
                dEduCess = 0
            Else
                dServiceTax = GetServiceTax_Trad(Convert.ToInt64(txtPODModalPremium.Text))
                dEduCess = GetEducationCess_Trad(Convert.ToInt64(txtPODModalPremium.Text))

            End If

            ' Say the helpers return 50 and 1 on a modal premium of 1000. Yearly or half-yearly
            ' gives 1051, while any other mode, monthly ECS included, charges two instalments and
            ' gives 2102.
            If cmbPODPaymentMode.Text.ToUpper = "YEARLY" Or cmbPODPaymentMode.Text.ToUpper = "HALF-YEARLY" Then
                dTotalFirstPremWOXRT = Convert.ToInt64(txtPODModalPremium.Text) + dServiceTax + dEduCess
            Else
                'For monthly frequencies including ecs we generate 2 months.
                dTotalFirstPremWOXRT = (Convert.ToInt64(txtPODModalPremium.Text) + dServiceTax + dEduCess) * 2
            End If

            ' Math.Round with no mode rounds halves to even, so 1050.5 becomes 1050 and 1051.5
            ' becomes 1052.
            txtTotalFirstPremium.Text = Math.Round(dTotalFirstPremWOXRT)
        End If
    End Function

    ''' <summary>
    ''' Although named for the modal premium, this is bound to the annual-premium box. The keystroke
    ''' is dropped whenever Common.onlynumber returns True for its character code.
    ''' </summary>
    Private Sub txtPODModalPremium_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtAnnualPremium.KeyPress
        Dim KeyAscii As Integer = Asc(e.KeyChar)
        e.Handled = Common.onlynumber(KeyAscii)
    End Sub

#End Region


#Region "Pan Validation"
    Private Sub txtLACollectedFirstPremium_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtLACollectedFirstPremium.TextChanged
        Enable_PAn()
    End Sub

    Private Sub cmbLAPayModeFPD_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbLAPayModeFPD.SelectedIndexChanged
        Enable_PAn()
    End Sub

    ''' <summary>
    ''' Runs when either the collected first premium or its pay mode changes, and does nothing while
    ''' TotalFPD is empty. The three declaration checkboxes open only for pay-mode index 0 with a
    ''' total of at least 45000. So 45000 enables them, while 44999.99 or any other mode disables
    ''' them and clears all three flags.
    ''' </summary>
    Sub Enable_PAn()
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
    ''' PAN, Form 60 and the NRI declaration exclude one another: setting one flag clears the other
    ''' two. Unchecking leaves the others untouched.
    ''' </summary>
    Private Sub ChkPan_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChkPan.CheckedChanged
        If IsPan = True Then
            IsForm60 = False
            IsPanDeclarationNRI = False
        End If
    End Sub

    Private Sub chkFrm60_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkFrm60.CheckedChanged
        If IsForm60 = True Then
            IsPan = False
            IsPanDeclarationNRI = False
        End If
    End Sub


    Private Sub chkNRI_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChkNRI.CheckedChanged
        If IsPanDeclarationNRI = True Then
            IsPan = False
            IsForm60 = False
        End If
    End Sub
#End Region


#Region "Tab Events"


    ''' <summary>
    ''' Also bound to the payment-mode combo, so changing the mode recomputes the same totals as
    ''' AllocateUpfrontValues.
    ''' </summary>
    Private Sub txtPODModalPremium_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtPODModalPremium.TextChanged, cmbPODPaymentMode.SelectedIndexChanged
        If LoadComplete = True Then
            If txtPODModalPremium.Text = String.Empty Then
                ' An empty box is replaced with 0. That assignment raises TextChanged again, so
                ' the nested call fills annual premium and sum assured from 0 before this call
                ' goes on to the tax steps.
                txtPODModalPremium.Text = 0
            Else
                txtAnnualPremium.Text = Convert.ToString(Double.Parse(txtPODModalPremium.Text) * intPremiumFrequency)
                ' Unlike AllocateUpfrontValues, the multiple here is parsed as an integer.
                txtSumAssured.Text = Int32.Parse(txtAnnualPremium.Text) * Int32.Parse(cmbSAMult.Text)

            End If

            If NoServiceTax = True Then
                dServiceTax = 0
                dEduCess = 0
            Else
                dServiceTax = GetServiceTax_Trad(Convert.ToInt64(txtPODModalPremium.Text))
                dEduCess = GetEducationCess_Trad(Convert.ToInt64(txtPODModalPremium.Text))

            End If


            If cmbPODPaymentMode.Text.ToUpper = "YEARLY" Or cmbPODPaymentMode.Text.ToUpper = "HALF-YEARLY" Then
                dTotalFirstPremWOXRT = Convert.ToInt64(txtPODModalPremium.Text) + dServiceTax + dEduCess
            Else
                'For monthly frequencies including ecs we generate 2 months.
                dTotalFirstPremWOXRT = (Convert.ToInt64(txtPODModalPremium.Text) + dServiceTax + dEduCess) * 2
            End If

            txtTotalFirstPremium.Text = Math.Round(dTotalFirstPremWOXRT)
        End If
    End Sub

    Private Sub cmbPODECSCity_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbPODECSCity.SelectedIndexChanged
        ' The ECS city index is stored only when the delete button flag is off and the mode text
        ' is exactly "Monthly-ECS". This comparison is case-sensitive, unlike the upper-cased mode
        ' checks above.
        If blnShowDeleteButton = False And cmbPODPaymentMode.Text = "Monthly-ECS" Then
            BaseProdECSCityIndex = cmbPODECSCity.SelectedIndex
        End If
    End Sub

    Private Sub lblPODAnnualPremium_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblPODAnnualPremium.Click

    End Sub

    Private Sub txtPODModalPremium_KeyPress1(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtPODModalPremium.KeyPress
        Dim KeyAscii As Integer = Asc(e.KeyChar)
        e.Handled = Common.onlynumber(KeyAscii)
    End Sub

    Private Sub gmbValue(ByVal saOption As Integer, ByVal iAge As Integer, ByVal colNo As Integer)
    End Sub

    Private Sub txtPPT_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
    End Sub


    Private Sub txtAnnualPremium_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtAnnualPremium.TextChanged
    End Sub

    Private Sub txtSumAssured_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtSumAssured.TextChanged
    End Sub

    ''' <summary>
    ''' Shared by the sales-channel and income-mode combos, and creates fresh EBIParameters on each
    ''' call. When the shared channel flag is set, channel index 1 or 3 loads the PayModeCAB list
    ''' with True. Any other index loads PayModeRP with the delete-button flag.
    ''' </summary>
    Sub cmbSalesChannel_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbSalesChannel.SelectedIndexChanged, cmbIncomeMode.SelectedIndexChanged
        objParameterToRead = New EBIParameters

        If Common.B_OBTERO_SaleChannel = True Then
            If cmbSalesChannel.SelectedIndex = 1 Or cmbSalesChannel.SelectedIndex = 3 Then
                PopulatePayModeRP(cmbPODPaymentMode, DropDownName.PayModeCAB, True)
            Else
                PopulatePayModeRP(cmbPODPaymentMode, DropDownName.PayModeRP, blnShowDeleteButton)
            End If
            ' Selecting the first mode after the list is reloaded can raise the payment-mode
            ' handler and recompute the premiums.
            cmbPODPaymentMode.SelectedIndex = 0
        End If
    End Sub

    Private Sub cmbSAMult_BindingContextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbSAMult.BindingContextChanged, cmbPPOption.BindingContextChanged
    End Sub

#End Region

#End Region

#Region "For Bullets in Customer's Pay Slip Comments"
    ''' <summary>
    ''' Page event helper for the pay-slip PDF; the start-page override adds nothing to the base
    ''' behaviour.
    ''' </summary>
    Public Class itsEvents
        Inherits PdfPageEventHelper
        Public Overrides Sub OnStartPage(ByVal writer As iTextSharp.text.pdf.PdfWriter, ByVal document As _
        iTextSharp.text.Document)
            MyBase.OnStartPage(writer, document)
        End Sub

        ''' <summary>
        ''' Strokes a 3-unit black frame on each finished page. The frame starts 5 units outside the
        ''' left and top margins, ends 5 units inside the right margin and sits on the bottom
        ''' margin. On a 595 by 842 page with 36-unit margins, the corners fall at 31,36 and
        ''' 554,811.
        ''' </summary>
        Public Overrides Sub OnEndPage(ByVal writer As iTextSharp.text.pdf.PdfWriter, ByVal document As iTextSharp.text.Document)
            MyBase.OnEndPage(writer, document)
            Dim cb As PdfContentByte = writer.DirectContent
            ' A new Rectangle is built from the page size, so the margin offsets change only this
            ' local frame.
            Dim rec As New iTextSharp.text.Rectangle(document.PageSize)
            cb.SetLineWidth(3)
            rec.BackgroundColor = iTextSharp.text.BaseColor.LightGray
            rec.Left += document.LeftMargin - 5
            rec.Right -= (document.RightMargin + 5)
            rec.Top -= document.TopMargin - 5
            rec.Bottom += document.BottomMargin
            cb.SetColorStroke(iTextSharp.text.BaseColor.Black)
            cb.Rectangle(rec.Left, rec.Bottom, rec.Width, rec.Height)
            cb.Stroke()
        End Sub
    End Class
#End Region

    ''' <summary>
    ''' Cell event that outlines each cell with a rounded border of corner radius 5 and line width
    ''' 1.
    ''' </summary>
    Public Class RoundRectangle
        Implements iTextSharp.text.pdf.IPdfPCellEvent

        Public Sub CellLayout(ByVal cell As iTextSharp.text.pdf.PdfPCell, ByVal rect As iTextSharp.text.Rectangle, _
                    ByVal canvas() As iTextSharp.text.pdf.PdfContentByte)
            ' Drawn on the table's line canvas.
            Dim cb1 As PdfContentByte = canvas(PdfPTable.LINECANVAS)
            cb1.RoundRectangle(rect.Left, rect.Bottom, rect.Width, rect.Height, 5)
            cb1.SetLineWidth(1)

            cb1.SetCMYKColorStrokeF(0.0F, 0.0F, 0.0F, 255.0F)

            cb1.Stroke()
        End Sub

        ''' <summary>
        ''' The interface member is the one iText calls, and it forwards to CellLayout.
        ''' </summary>
        Public Sub CellLayout1(ByVal cell As PdfPCell, ByVal position As iTextSharp.text.Rectangle, ByVal canvases As PdfContentByte()) Implements IPdfPCellEvent.CellLayout
            CellLayout(cell, position, canvases)
        End Sub
    End Class

End Class
