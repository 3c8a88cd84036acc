' Keeps the life-assured (LA) section and the premium fields of this product form in step. Any
' change to an LA proof combo, the MICR or PIN text, or an LA checkbox goes through
' ChangeInLASection, which reapplies the LA details and then makes a late-bound call on
' objFrmProduct to push LA data to all products. UpdateLASection goes the other way: it loads
' stored values into those controls and locks them. Premium edits recompute annual premium, sum
' assured, tax, cess and total first premium. PAN, Form 60 and NRI checkboxes depend on the
' first-premium total, and two nested classes draw PDF borders through iTextSharp events.
Imports Common
Imports System.Data.SqlClient
Imports CrystalDecisions
Imports iTextSharp.text
Imports iTextSharp.text.pdf

Partial Public Class AssetBuilderSolution
    Inherits Product

#Region "Change in LA Details"
    ''' <summary>
    ''' blnSetData is cleared before SetLADetails runs, and the broadcast to all products happens
    ''' only after SetLADetails returns.
    ''' </summary>
    Private Sub ChangeInLASection()
        blnSetData = False
        SetLADetails()

        ' Holding the form in an Object variable makes UpdateLADataINALLPRODUCT a late-bound call,
        ' resolved at run time; a form without that member fails only when this line runs.
        Dim objNewPolicy As Object
        objNewPolicy = objFrmProduct
        objNewPolicy.UpdateLADataINALLPRODUCT()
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
    ''' Setting SelectedIndex to a value different from the current one raises SelectedIndexChanged,
    ''' and changing a Text raises TextChanged, so loading values here can fire the handlers above
    ''' and run ChangeInLASection before each control is disabled.
    ''' </summary>
    Public Sub UpdateLASection()
        AppNo = strApplicationNumber
        txtLAApplicationNo.Enabled = False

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

    ''' <summary>
    ''' Both LoadComplete and LoadEXE must be True; otherwise the upfront values stay as they are.
    ''' </summary>
    Public Overrides Sub PopulateUpfront()
        If LoadComplete And LoadEXE Then
            ValidateInputData()
            AllocateUpfrontValues()
        End If
    End Sub
    ''' <summary>
    ''' Example: modal premium 5000 with intPremiumFrequency 2 gives annual 10000, and cmbSAMult
    ''' "10" gives sum assured 100000. The annual text is read back with Integer.Parse, so it must
    ''' be a whole number.
    ''' </summary>
    Private Function AllocateUpfrontValues()

        txtAnnualPremium.Text = Convert.ToString(Double.Parse(txtPODModalPremium.Text) * intPremiumFrequency)
        txtSumAssured.Text = Integer.Parse(txtAnnualPremium.Text) * Convert.ToDouble(cmbSAMult.Text)

        '---To avoid Service tax calculation in NSV Recovery
        If NoServiceTax = True Then
            dServiceTax = 0
            dEduCess = 0
        Else
            dServiceTax = GetServiceTax_Trad(Convert.ToInt64(txtPODModalPremium.Text))
            dEduCess = GetEducationCess_Trad(Convert.ToInt64(txtPODModalPremium.Text))
        End If

        ' The mode is compared in upper case. For Yearly or Half-Yearly the total is premium plus
        ' tax plus cess; any other mode doubles it, so a Monthly premium of 1000 with zero tax and
        ' cess gives 2000.
        If cmbPODPaymentMode.Text.ToUpper = "YEARLY" Or cmbPODPaymentMode.Text.ToUpper = "HALF-YEARLY" Then
            dTotalFirstPremWOXRT = Convert.ToInt64(txtPODModalPremium.Text) + dServiceTax + dEduCess
        Else
            dTotalFirstPremWOXRT = (Convert.ToInt64(txtPODModalPremium.Text) + dServiceTax + dEduCess) * 2
        End If

        ' Math.Round uses banker's rounding by default, so 2500.5 shows as 2500 and 2501.5 as
        ' 2502.
        txtTotalFirstPremium.Text = Math.Round(dTotalFirstPremWOXRT)
        Exit Function

    End Function


#End Region

    ''' <summary>
    ''' Despite its name, this handles txtAnnualPremium. Whatever onlynumber returns becomes
    ''' e.Handled, and True discards the keystroke.
    ''' </summary>
    Private Sub txtPODModalPremium_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtAnnualPremium.KeyPress
        Dim keyascii As Integer

        keyascii = Asc(e.KeyChar)
        e.Handled = onlynumber(keyascii)
    End Sub

    Private Sub txtLACollectedFirstPremium_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtLACollectedFirstPremium.TextChanged
        Enable_PAn()

    End Sub
    Private Sub cmbLAPayModeFPD_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbLAPayModeFPD.SelectedIndexChanged
        Enable_PAn()
    End Sub

    ''' <summary>
    ''' Does nothing while TotalFPD is empty. With pay mode index 0, a total of 45000 enables the
    ''' three choices, while 44999 disables them and clears all three flags. A non-numeric TotalFPD
    ''' makes Double.Parse throw.
    ''' </summary>
    Public Sub Enable_PAn()

        If TotalFPD <> "" Then
            If cmbLAPayModeFPD.SelectedIndex = 0 AndAlso Double.Parse(CStr(TotalFPD)) >= 45000 Then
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
    ''' Checking PAN clears the Form 60 and NRI flags; the two handlers below do the same for their
    ''' own choice, so the last one checked wins.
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
    ''' Runs for both a payment-mode change and a modal-premium edit, but only after LoadComplete is
    ''' set.
    ''' </summary>
    Private Sub txtPODModalPremium_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbPODPaymentMode.SelectedIndexChanged, txtPODModalPremium.TextChanged


        If LoadComplete = True Then

            Dim boolGrtVal As Boolean = String.Equals(txtPODModalPremium.Text, String.Empty)
            If boolGrtVal = True Then
                ' Writing "0" into the box raises TextChanged again, so this handler re-enters
                ' with "0" before the outer call goes on to the tax steps.
                txtPODModalPremium.Text = 0
            Else

                '-------------------------------------------

                txtAnnualPremium.Text = Convert.ToString(Double.Parse(txtPODModalPremium.Text) * intPremiumFrequency)

                ' Unlike AllocateUpfrontValues, the multiplier here goes through Integer.Parse, so
                ' a value such as "1.5" throws here but not there.
                txtSumAssured.Text = Integer.Parse(txtAnnualPremium.Text) * Integer.Parse(cmbSAMult.Text)

            End If

            '---To avoid Service tax calculation in NSV Recovery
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
                dTotalFirstPremWOXRT = (Convert.ToInt64(txtPODModalPremium.Text) + dServiceTax + dEduCess) * 2
            End If

            txtTotalFirstPremium.Text = Math.Round(dTotalFirstPremWOXRT)
        End If
    End Sub

    ''' <summary>
    ''' The mode text must match "Monthly-ECS" exactly, case included. The index is kept only when
    ''' blnShowDeleteButton is False.
    ''' </summary>
    Private Sub cmbPODECSCity_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbPODECSCity.SelectedIndexChanged
        If Not blnShowDeleteButton And cmbPODPaymentMode.Text = "Monthly-ECS" Then
            BaseProdECSCityIndex = cmbPODECSCity.SelectedIndex
        End If
    End Sub

    Private Sub lblPODAnnualPremium_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblPODAnnualPremium.Click

    End Sub

    Private Sub txtPODModalPremium_KeyPress1(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtPODModalPremium.KeyPress
        Dim intKeyChar As Integer

        intKeyChar = Asc(e.KeyChar)
        e.Handled = onlynumber(intKeyChar)
    End Sub

    Private Sub gmbValue(ByVal saOption As Int32, ByVal iAge As Integer, ByVal colNo As Integer)

    End Sub

    Private Sub txtPPT_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub txtAnnualPremium_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtAnnualPremium.TextChanged

    End Sub

    Private Sub txtSumAssured_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtSumAssured.TextChanged

    End Sub


    ''' <summary>
    ''' Channel index 1 or 3 loads the CAB pay-mode list with True; any other index loads the RP
    ''' list with blnShowDeleteButton. Both paths only run when B_OBTERO_SaleChannel is True.
    ''' </summary>
    Public Sub cmbSalesChannel_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbSalesChannel.SelectedIndexChanged
        objParameterToRead = New EBIParameters
        ' The minimum annual premium is reloaded on every channel change, even when
        ' B_OBTERO_SaleChannel is False.
        iMinAnnualPremium = objParameterToRead.getValueForSArray("SnPR_MinAP", 0)

        If B_OBTERO_SaleChannel = True Then
            If cmbSalesChannel.SelectedIndex = 1 Or cmbSalesChannel.SelectedIndex = 3 Then
                'CAB - Non Cheque


                PopulatePayModeRP(cmbPODPaymentMode, DropDownName.PayModeCAB, True)
            Else
                PopulatePayModeRP(cmbPODPaymentMode, DropDownName.PayModeRP, blnShowDeleteButton)

            End If
            ' If this changes the index, it raises cmbPODPaymentMode.SelectedIndexChanged, which
            ' recomputes the premium fields through the handler above.
            cmbPODPaymentMode.SelectedIndex = 0


        End If
    End Sub



    Private Sub cmbPolicyTerm_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbPolicyTerm.SelectedIndexChanged
        ' Resets the modal premium to the minimum annual premium split by frequency, for example
        ' 24000 / 12 = 2000. The new text then drives the premium recalculation.
        txtPODModalPremium.Text = iMinAnnualPremium / intPremiumFrequency

    End Sub

    Private Sub cmbSAMult_BindingContextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbSAMult.BindingContextChanged

    End Sub

    '---------------------change for modal premium-----------------
    Private Sub txtPremiumPaymentTerm_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtPremiumPaymentTerm.TextChanged
        ' Forces the premium payment term back to 5 on every edit. Writing the same text again
        ' does not raise TextChanged, so this settles after one extra pass.
        txtPremiumPaymentTerm.Text = 5
        txtPODModalPremium.Text = iMinAnnualPremium / intPremiumFrequency


    End Sub

    ''' <summary>
    ''' Resets the mode to its first entry. If that entry reads "MONTHLY", the annual premium
    ''' becomes 12 × modal (500 gives 6000). Resetting the modal premium next reruns the
    ''' recalculation, which rewrites the annual premium.
    ''' </summary>
    Private Sub cmbIncomeReplaceMode_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbIncomeReplaceMode.SelectedIndexChanged
        cmbIncomeReplaceMode.SelectedIndex = 0
        If cmbIncomeReplaceMode.Text.ToUpper = "MONTHLY" Then
            txtAnnualPremium.Text = (12 * CDbl(txtPODModalPremium.Text))
        End If
        txtPODModalPremium.Text = iMinAnnualPremium / intPremiumFrequency

    End Sub

    ''' <summary>
    ''' On each page end, strokes a 3-point black border around the text area. On a 595 × 842 page
    ''' with 36-point margins, the left edge lands at 31, right at 554, top at 811 and bottom at 36.
    ''' The gray BackgroundColor is set on the rectangle object but never drawn, since only the
    ''' stroked path reaches the canvas.
    ''' </summary>
    Public Class itsEvents
        Inherits PdfPageEventHelper

        Public Overrides Sub OnStartPage(ByVal writer As PdfWriter, ByVal document As iTextSharp.text.Document)
            MyBase.OnStartPage(writer, document)
        End Sub

        Public Overrides Sub OnEndPage(ByVal writer As PdfWriter, ByVal document As iTextSharp.text.Document)
            MyBase.OnEndPage(writer, document)
            Dim cb As PdfContentByte = writer.DirectContent
            Dim pageRect As New iTextSharp.text.Rectangle(document.PageSize)
            cb.SetLineWidth(3)
            pageRect.BackgroundColor = iTextSharp.text.BaseColor.LightGray
            pageRect.Left += (document.LeftMargin - 5)
            pageRect.Right -= (document.RightMargin + 5)
            pageRect.Top -= (document.TopMargin - 5)
            pageRect.Bottom += document.BottomMargin
            cb.SetColorStroke(iTextSharp.text.BaseColor.Black)
            cb.Rectangle(pageRect.Left, pageRect.Bottom, pageRect.Width, pageRect.Height)
            cb.Stroke()
        End Sub
    End Class

    ''' <summary>
    ''' Draws a rounded border of radius 5 on canvas index 2, the table line canvas.
    ''' IPdfPCellEvent.CellLayout is bound to the empty CellLayout1, so a cell registered with this
    ''' event runs that body, and CellLayout runs only when called by name.
    ''' </summary>
    Public Class RoundRectangle
        Implements IPdfPCellEvent

        Public Sub CellLayout(ByVal cell As PdfPCell, ByVal rect As iTextSharp.text.Rectangle, ByVal canvas() As PdfContentByte)
            Dim cb As PdfContentByte = canvas(2)
            cb.RoundRectangle(rect.Left, rect.Bottom, rect.Width, rect.Height, 5)
            cb.SetLineWidth(1)
            cb.SetCMYKColorStrokeF(0, 0, 0, 255)
            cb.Stroke()
        End Sub

        Public Sub CellLayout1(ByVal cell As PdfPCell, ByVal position As iTextSharp.text.Rectangle, ByVal canvases() As PdfContentByte) Implements IPdfPCellEvent.CellLayout

        End Sub
    End Class

End Class
