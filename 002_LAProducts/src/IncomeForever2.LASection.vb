' Builds the LA (life assured) part of the IncomeForever2 product form, works out the premium
' figures shown up front, and draws PDF page borders and rounded cell outlines for the EBI report.
' Changes to LA controls are sent on through SetLADetails and objFrmProduct, while UpdateLASection
' does the reverse: it reads the values held in Common back into the controls and locks them. The
' modal premium text feeds the annual premium, the service tax, the education cess and the rounded
' total first premium. The PAN, Form 60 and NRI check boxes are enabled only above a first-premium
' threshold and are kept mutually exclusive.
Imports iTextSharp.text
Imports iTextSharp.text.pdf

Partial Public Class IncomeForever2
    Inherits Product


#Region " Code for Blank LA "
#Region "AllControlEventHandler"

    ''' <summary>
    ''' Every LA control handler below sends its change through here, so one edit reaches
    ''' SetLADetails and then objFrmProduct.UpdateLADataINALLPRODUCT in that order;
    ''' Common.blnSetData is cleared before either call runs.
    ''' </summary>
    Private Sub ChangeInLASection()
        Common.blnSetData = False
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
#End Region

    ''' <summary>
    ''' Reverses ChangeInLASection: it loads each LA control from the shared Common fields and then
    ''' disables it. This keeps the user from editing those values here.
    ''' </summary>
    Public Sub UpdateLASection()
        AppNo = Common.strApplicationNumber
        txtLAApplicationNo.Enabled = False

        ' The stored integers are used directly as combo indexes, so they must lie within each
        ' combo's item range.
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

#Region "Code for PopulateUpfront"
    ''' <summary>
    ''' Runs only after the form has finished loading and Product.LoadEXE is set, so validation and
    ''' the premium figures are never worked out on half-filled controls.
    ''' </summary>
    Public Overrides Sub PopulateUpfront()
        If LoadComplete And Product.LoadEXE Then
            ValidateInputData()
            AllocateUpfrontValues()
        End If
    End Sub

    ''' <summary>
    ''' Fills the annual and total first premium boxes from the modal premium; Convert.ToInt64 and
    ''' Double.Parse expect txtPODModalPremium to hold plain digits.
    ''' </summary>
    Private Function AllocateUpfrontValues()

        ' Annual premium is the modal premium times intPremiumFrequency, for example 5000 with a
        ' frequency of 2 gives 10000.
        txtAnnualPremium.Text = Convert.ToString(Double.Parse(txtPODModalPremium.Text) * intPremiumFrequency)
        If NoServiceTax = True Then
            dServiceTax = 0
            dEduCess = 0
        Else
            dServiceTax = GetServiceTax_Trad(Convert.ToInt64(txtPODModalPremium.Text))
            dEduCess = GetEducationCess_Trad(Convert.ToInt64(txtPODModalPremium.Text))
        End If
        ' Yearly and half-yearly take the modal premium once, and every other frequency doubles
        ' the sum. With NoServiceTax and a modal premium of 10000, yearly gives 10000 and monthly
        ' gives 20000; 40% of each tax amount is added before the doubling.
        If EbiInput.PremiumPaymentFrequencyDesc.ToUpper = "YEARLY" Or
           EbiInput.PremiumPaymentFrequencyDesc.ToUpper = "HALF-YEARLY" Then
            dTotalFirstPremWOXRT = Convert.ToInt64(txtPODModalPremium.Text) + (dServiceTax * (40 / 100)) + (dEduCess * (40 / 100))
        Else
            dTotalFirstPremWOXRT = (Convert.ToInt64(txtPODModalPremium.Text) + (dServiceTax * (40 / 100)) + (dEduCess * (40 / 100))) * 2
        End If


        ' Math.Round uses banker's rounding by default, so a total of 10000.5 shows as 10000.
        txtTotalFirstPremium.Text = Math.Round(dTotalFirstPremWOXRT)


    End Function
    ''' <summary>
    ''' Passes the key code to Common.onlynumber, and the key is dropped whenever that call returns
    ''' True.
    ''' </summary>
    Private Sub txtPODModalPremium_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtAnnualPremium.KeyPress
        Dim KeyAscii As Integer = Asc(e.KeyChar)
        e.Handled = Common.onlynumber(KeyAscii)
    End Sub


#End Region

#Region "Event Handler for PAN"
    Private Sub txtLACollectedFirstPremium_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtLACollectedFirstPremium.TextChanged
        Enable_PAn()
    End Sub
    Private Sub cmbLAPayModeFPD_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbLAPayModeFPD.SelectedIndexChanged
        Enable_PAn()
    End Sub

    ''' <summary>
    ''' Does nothing while TotalFPD is empty. Otherwise it enables the three PAN options only when
    ''' pay mode index 0 is chosen and the total is at least 45000.
    ''' </summary>
    Public Sub Enable_PAn()

        If TotalFPD <> "" Then
            ' For example, "45000" with index 0 enables the options, while "44999", or any other
            ' pay mode, disables them.
            If cmbLAPayModeFPD.SelectedIndex = 0 AndAlso Double.Parse(TotalFPD) >= 45000 Then
                ChkPan.Enabled = True
                chkFrm60.Enabled = True
                ChkNRI.Enabled = True
            Else
                ChkPan.Enabled = False
                chkFrm60.Enabled = False
                ' Disabling also clears all three flags, so no PAN choice stays recorded once the
                ' box can no longer be changed.
                IsPan = False
                IsForm60 = False
                IsPanDeclarationNRI = False
                ChkNRI.Enabled = False

            End If
        End If

    End Sub
    ''' <summary>
    ''' Each of these three handlers acts only when its own flag is True, so clearing the other two
    ''' flags never makes them clear anything further.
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
#End Region
    ''' <summary>
    ''' Recomputes the same upfront figures on every keystroke, but here the annual premium is
    ''' copied from the modal premium without multiplying by intPremiumFrequency.
    ''' </summary>
    Private Sub txtPODModalPremium_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtPODModalPremium.TextChanged
        If LoadComplete Then
            If String.Equals(txtPODModalPremium.Text, String.Empty) Then
                ' Writing "0" back into the empty box raises TextChanged again, and that second
                ' pass takes the Else branch with a value that parses.
                txtPODModalPremium.Text = 0
            Else
                txtAnnualPremium.Text = txtPODModalPremium.Text
            End If

            If NoServiceTax = True Then
                dServiceTax = 0
                dEduCess = 0
            Else
                dServiceTax = GetServiceTax_Trad(Convert.ToInt64(txtPODModalPremium.Text))
                dEduCess = GetEducationCess_Trad(Convert.ToInt64(txtPODModalPremium.Text))
            End If


            If EbiInput.PremiumPaymentFrequencyDesc.ToUpper = "YEARLY" Or
               EbiInput.PremiumPaymentFrequencyDesc.ToUpper = "HALF-YEARLY" Then
                dTotalFirstPremWOXRT = Convert.ToInt64(txtPODModalPremium.Text) + (dServiceTax * (40 / 100)) + (dEduCess * (40 / 100))
            Else
                dTotalFirstPremWOXRT = (Convert.ToInt64(txtPODModalPremium.Text) + (dServiceTax * (40 / 100)) + (dEduCess * (40 / 100))) * 2
            End If


            txtTotalFirstPremium.Text = Math.Round(dTotalFirstPremWOXRT)

        End If
    End Sub
    Private Sub cmbPODECSCity_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        If Not blnShowDeleteButton And EbiInput.PremiumPaymentFrequencyDesc = "Monthly-ECS" Then
        End If
    End Sub

    Private Sub lblPODAnnualPremium_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblPODAnnualPremium.Click

    End Sub

    ''' <summary>
    ''' Filters keys for the modal premium box so its text stays convertible by Convert.ToInt64 in
    ''' the premium calculations.
    ''' </summary>
    Private Sub txtPODModalPremium_KeyPress1(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtPODModalPremium.KeyPress
        Dim KeyAscii As Integer = Asc(e.KeyChar)
        e.Handled = Common.onlynumber(KeyAscii)
    End Sub

    Private Sub gmbValue(ByVal saOption As Integer, ByVal iAge As Integer, ByVal colNo As Integer)

    End Sub

    Private Sub IncomeForever_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Click

    End Sub

    Private Sub GPLG_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles GPLG.Enter

    End Sub

    Private Sub Label3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub TxtBalancedFund_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

        If String.Equals(sender.Text, String.Empty) Then
            sender.Text = 0
        Else

        End If
    End Sub
    Private Sub TxtSecureFund_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub
    Private Sub TextBox1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtInvestmentDuration.TextChanged

    End Sub

    ''' <summary>
    ''' One handler covers all three spouse date-of-birth combos; the LoadComplete guard stops
    ''' parsing while the combos are still being filled.
    ''' </summary>
    Private Sub cmbPODSPAge_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbPODSPYear.SelectedIndexChanged, cmbPODSPDay.SelectedIndexChanged, cmbPODSPMonth.SelectedIndexChanged
        If Not LoadComplete Then Return
        ' Rejects days the month lacks, for example day 31 in month 4 where DaysInMonth is 30, and
        ' puts focus back on the day combo.
        If (DateTime.DaysInMonth(Integer.Parse(cmbPODSPYear.Text), Integer.Parse(cmbPODSPMonth.Text)) < Integer.Parse(cmbPODSPDay.Text)) Then
            MessageBox.Show("The Date is not present on this month Please Select Another", StrProductName)
            cmbPODSPDay.Focus()
            Exit Sub
        End If
        ' Builds the date as month/day/year and parses it with InvariantCulture, so the order does
        ' not depend on the machine's regional settings.
        txtPODSpouseAge.Text = Common.ageCalculation_IA(DateTime.Parse(cmbPODSPMonth.Text & "/" & cmbPODSPDay.Text & "/" & cmbPODSPYear.Text, System.Globalization.CultureInfo.InvariantCulture)).ToString()
    End Sub

    ''' <summary>
    ''' The comparison ignores case, so "Married" and "MARRIED" both show the spouse date-of-birth
    ''' controls and age; any other status hides them.
    ''' </summary>
    Public Overrides Sub MaritalChange()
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

#Region "Generate EBI Report"

    Private Sub btnGenerateEBI_ChangeUICues(sender As Object, e As UICuesEventArgs) Handles btnGenerateEBI.ChangeUICues

    End Sub
    ''' <summary>
    ''' Page event helper whose OnEndPage strokes a 3-point black border around each page's content
    ''' area.
    ''' </summary>
    Public Class itsEvents
        Inherits iTextSharp.text.pdf.PdfPageEventHelper
        Public Overrides Sub OnStartPage(ByVal writer As PdfWriter, ByVal document As Document)
            MyBase.OnStartPage(writer, document)

        End Sub

        Public Overrides Sub OnEndPage(ByVal writer As PdfWriter, ByVal document As Document)
            MyBase.OnEndPage(writer, document)
            Dim cb As PdfContentByte = writer.DirectContent
            Dim rect As iTextSharp.text.Rectangle = New iTextSharp.text.Rectangle(document.PageSize)


            cb.SetLineWidth(3)

            rect.BackgroundColor = iTextSharp.text.BaseColor.LightGray

            ' The border sits 5 points outside the left and top margins, 5 points inside the right
            ' margin and on the bottom margin. For a 595 by 842 page with 36-point margins this
            ' gives left 31, right 554, top 811 and bottom 36.
            rect.Left += document.LeftMargin - 5
            rect.Right -= document.RightMargin + 5
            rect.Top -= document.TopMargin - 5
            rect.Bottom += document.BottomMargin
            cb.SetColorStroke(iTextSharp.text.BaseColor.Black)
            cb.Rectangle(rect.Left, rect.Bottom, rect.Width, rect.Height)
            cb.Stroke()
        End Sub
    End Class
    '******* To Draw a Rectangle Class
    Public Class RoundRectangle
        Implements IPdfPCellEvent

        ''' <summary>
        ''' Adds a rounded-rectangle path with radius 5 on the table's line canvas. The line width
        ''' and colour are set before Stroke paints the path, so they still apply to it.
        ''' </summary>
        Public Sub CellLayout(ByVal cell As PdfPCell, ByVal rect As iTextSharp.text.Rectangle, ByVal canvas() As PdfContentByte)
            Dim cb As PdfContentByte = canvas(PdfPTable.LINECANVAS)
            cb.RoundRectangle(rect.Left, rect.Bottom, rect.Width, rect.Height, 5)
            cb.SetLineWidth(1.0F)
            cb.SetCMYKColorStrokeF(0, 0, 0, 255)
            cb.Stroke()
        End Sub
        Public Sub CellLayout1(ByVal cell As PdfPCell, ByVal position As iTextSharp.text.Rectangle, ByVal canvases() As PdfContentByte) Implements IPdfPCellEvent.CellLayout
        End Sub
    End Class

#End Region

End Class
