' Handles the life-assured (LA) section and the premium inputs of the IncomeForever form. Every
' change to an LA proof combo, the MICR or PIN box, or an LA checkbox goes through
' ChangeInLASection, which passes the LA data to objFrmProduct; UpdateLASection goes the other
' way, loading stored values into those controls and locking them. Premium entry flows from
' txtPODModalPremium into txtAnnualPremium and into a total first premium of modal premium plus
' service tax and education cess, with both taxes zero when NoServiceTax is set. The payment mode
' sets the minimum modal premium and annualises the premium, and two nested classes draw page
' frames and rounded cell outlines for iTextSharp PDF output.
Option Strict Off
Option Explicit On

Imports System.Text
Imports iTextSharp.text
Imports iTextSharp.text.pdf
Imports iTextSharp.text.html
Imports System.Drawing.Color
Partial Public Class IncomeForever
    Inherits Product

    ''' <summary>
    ''' Shared by all eight LA change handlers below. The order is fixed: blnSetData is cleared,
    ''' then SetLADetails runs, then objFrmProduct.UpdateLADataINALLPRODUCT is called.
    ''' </summary>
    Private Sub ChangeInLASection()
        blnSetData = False
        SetLADetails()
        objFrmProduct.UpdateLADataINALLPRODUCT()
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
    ''' Copies the stored application values into the LA controls and disables each one. Setting
    ''' SelectedIndex on a proof combo can raise its SelectedIndexChanged handler, which calls
    ''' ChangeInLASection. The stored indices must lie between -1 and the item count minus one, or
    ''' WinForms throws ArgumentOutOfRangeException.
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
        chkLAEBIProofProvided.Enabled = False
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
        ' Does nothing until both LoadComplete and LoadEXE are set, and validation runs before the
        ' upfront totals are computed.
        If LoadComplete And LoadEXE Then
            ValidateInputData()
            AllocateUpfrontValues()
        End If
    End Sub

    ''' <summary>
    ''' Copies the modal premium into txtAnnualPremium unchanged, whatever the payment mode.
    ''' Convert.ToInt64 needs whole-number text, so an empty or decimal value throws
    ''' FormatException. Example: a modal premium of 10000 with NoServiceTax gives a total of 10000;
    ''' otherwise the total is 10000 plus whatever GetServiceTax_Trad and GetEducationCess_Trad
    ''' return for 10000.
    ''' </summary>
    Private Function AllocateUpfrontValues()
        txtAnnualPremium.Text = txtPODModalPremium.Text
        If NoServiceTax = True Then
            dServiceTax = 0
            dEduCess = 0
        Else
            dServiceTax = GetServiceTax_Trad(System.Convert.ToInt64(txtPODModalPremium.Text))
            dEduCess = GetEducationCess_Trad(System.Convert.ToInt64(txtPODModalPremium.Text))
        End If

        dTotalFirstPremWOXRT = System.Convert.ToInt64(txtPODModalPremium.Text) + dServiceTax + dEduCess
        ' Math.Round rounds halves to even by default, so a sum of 10500.5 shows as 10500. Option
        ' Strict Off lets the Double go into Text as a string.
        txtTotalFirstPremium.Text = Math.Round(dTotalFirstPremWOXRT)
    End Function

    ''' <summary>
    ''' When onlynumber returns True, setting e.Handled discards the keystroke, so only the keys it
    ''' accepts reach the box.
    ''' </summary>
    Private Sub txtPODModalPremium_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtAnnualPremium.KeyPress
        Dim Kasc As Integer = Asc(e.KeyChar)
        e.Handled = onlynumber(Kasc)
    End Sub

    Private Sub txtLACollectedFirstPremium_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtLACollectedFirstPremium.TextChanged
        Enable_PAn()
    End Sub

    Private Sub cmbLAPayModeFPD_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbLAPayModeFPD.SelectedIndexChanged
        Enable_PAn()
    End Sub

    ''' <summary>
    ''' Enables the PAN, Form 60 and NRI checkboxes only when pay mode index 0 is selected and
    ''' TotalFPD parses to at least 45000; in every other case it disables them and clears all three
    ''' flags. Example: "50000" at index 0 enables them, while "44999", or index 1, clears them. An
    ''' empty TotalFPD leaves everything as it was, and non-numeric text makes Double.Parse throw.
    ''' </summary>
    Sub Enable_PAn()
        If TotalFPD <> "" Then
            If cmbLAPayModeFPD.SelectedIndex = 0 AndAlso Double.Parse(TotalFPD) >= CDbl(45000) Then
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
    ''' This handler and the two below keep the PAN, Form 60 and NRI declaration flags mutually
    ''' exclusive: setting one clears the other two, and unsetting one leaves the others alone.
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

    ''' <summary>
    ''' Runs on Validated, when focus leaves the box, not on every keystroke. Empty text becomes 0,
    ''' which skips both the annual premium copy and ValidateInputData; the taxes and total are then
    ''' worked out as in AllocateUpfrontValues.
    ''' </summary>
    Private Sub txtPODModalPremium_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtPODModalPremium.Validated
        If LoadComplete = True Then
            If String.Equals(txtPODModalPremium.Text, String.Empty) Then
                ' Option Strict Off turns the integer 0 into the string "0", so the Int64
                ' conversions below succeed on a cleared box.
                txtPODModalPremium.Text = 0
            Else
                txtAnnualPremium.Text = txtPODModalPremium.Text
                ValidateInputData()
            End If
            If NoServiceTax = True Then
                dServiceTax = 0
                dEduCess = 0
            Else
                dServiceTax = GetServiceTax_Trad(System.Convert.ToInt64(txtPODModalPremium.Text))
                dEduCess = GetEducationCess_Trad(System.Convert.ToInt64(txtPODModalPremium.Text))
            End If

            dTotalFirstPremWOXRT = System.Convert.ToInt64(txtPODModalPremium.Text) + dServiceTax + dEduCess
            txtTotalFirstPremium.Text = Math.Round(dTotalFirstPremWOXRT)
        End If
    End Sub

    Private Sub cmbPODECSCity_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If Not blnShowDeleteButton And EbiInput.PremiumPaymentFrequencyDesc = "Monthly-ECS" Then
        End If

    End Sub

    Private Sub lblPODAnnualPremium_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblPODAnnualPremium.Click

    End Sub

    ''' <summary>
    ''' Same keystroke filter as the annual premium box, applied to the modal premium.
    ''' </summary>
    Private Sub txtPODModalPremium_KeyPress1(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtPODModalPremium.KeyPress
        Dim Kasc As Integer = Asc(e.KeyChar)
        e.Handled = onlynumber(Kasc)
    End Sub

    Private Sub gmbValue(ByVal saOption As Integer, ByVal iAge As Integer, ByVal colNo As Integer)

    End Sub


    Private Sub IncomeForever_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Click

    End Sub

    Private Sub GPLG_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GPLG.Enter

    End Sub



    Private Sub Label3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    ''' <summary>
    ''' Sender is late-bound under Option Strict Off, so any control with a Text property works
    ''' here; blank text is reset to 0.
    ''' </summary>
    Private Sub TxtBalancedFund_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

        If Equals(sender.Text, String.Empty) Then
            sender.Text = 0
        Else

        End If


    End Sub

    Private Sub TxtSecureFund_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub



    Private Sub TextBox1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtInvestmentDuration.TextChanged

    End Sub

    ''' <summary>
    ''' Shared by the spouse day, month and year combos. DaysInMonth checks the date before it is
    ''' built: for year 2023, month 2 and day 30 it gives 28, which is less than 30, so the user is
    ''' warned and focus returns to the day combo instead of New Date throwing. Integer.Parse throws
    ''' if any combo text is not a number.
    ''' </summary>
    Private Sub cmbPODSPAge_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbPODSPMonth.SelectedIndexChanged, cmbPODSPYear.SelectedIndexChanged, cmbPODSPDay.SelectedIndexChanged

        If LoadComplete = False Then
            Exit Sub
        End If

        If Date.DaysInMonth(Integer.Parse(cmbPODSPYear.Text), Integer.Parse(cmbPODSPMonth.Text)) < Integer.Parse(cmbPODSPDay.Text) Then
            MessageBox.Show("The Date is not present on this month Please Select Another", StrProductName)
            cmbPODSPDay.Focus()
        Else

            ' Only a valid date reaches ageCalculation_IA, and its result is shown as text.
            txtPODSpouseAge.Text = ageCalculation_IA(New Date(Integer.Parse(cmbPODSPYear.Text), Integer.Parse(cmbPODSPMonth.Text), Integer.Parse(cmbPODSPDay.Text))).ToString()
        End If
    End Sub

    ''' <summary>
    ''' UCase makes the comparison ignore case, so "married" also shows the six spouse date-of-birth
    ''' and age controls; any other status hides all six.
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

    Private Sub btnGenerateEBI_ChangeUICues(ByVal sender As System.Object, ByVal e As System.Windows.Forms.UICuesEventArgs) Handles btnGenerateEBI.ChangeUICues

    End Sub

    ''' <summary>
    ''' Passes every argument through to dbUtility.getNGSVRate in order, inserting the fixed code
    ''' "CA" between scenario and saOption.
    ''' </summary>
    Public Function ngsvLookupFactor(ByVal scenario As Integer, ByVal saOption As Integer, ByVal ppt As Integer, ByVal term As Integer, ByVal age As Integer, ByVal policyYear As Integer) As Double
        Return dbUtility.getNGSVRate(scenario, "CA", saOption, ppt, term, age, policyYear)

    End Function
    ''' <summary>
    ''' Ignored until LoadComplete. The ECS city picker is shown only for Monthly-ECS and defaults
    ''' to the first city when none is selected. Each mode then sets iMinModalPremium and annualises
    ''' the modal premium: Yearly multiplies by 1 with a minimum of 50000, Half Yearly by 2 with
    ''' 25000, and the monthly modes by 12 with 4200. Example: a monthly premium of 5000 gives an
    ''' annual premium of 60000. Mode text not listed here leaves both values unchanged.
    ''' </summary>
    Private Sub cmbPODPaymentMode_SelectedIndexChanged1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbPODPaymentMode.SelectedIndexChanged
        If Not LoadComplete Then
            Exit Sub
        End If
        If cmbPODPaymentMode.Text = "Monthly-ECS" Then
            lblPODECSCity.Visible = True
            cmbPODECSCity.Visible = True
            If cmbPODECSCity.SelectedIndex = -1 Then
                cmbPODECSCity.SelectedIndex = 0
            End If
        Else
            lblPODECSCity.Visible = False
            cmbPODECSCity.Visible = False
        End If

        If cmbPODPaymentMode.Text = "Yearly" Then
            txtAnnualPremium.Text = Convert.ToString(Double.Parse(txtPODModalPremium.Text) * 1)
            iMinModalPremium = 50000
        ElseIf cmbPODPaymentMode.Text = "Half Yearly" Or cmbPODPaymentMode.Text = "Half-Yearly" Then
            txtAnnualPremium.Text = Convert.ToString(Double.Parse(txtPODModalPremium.Text) * 2)
            iMinModalPremium = 25000
        ElseIf cmbPODPaymentMode.Text = "Monthly-Cash" Or cmbPODPaymentMode.Text = "Monthly-Cheque" Or cmbPODPaymentMode.Text = "Monthly-Demand Draft" Then
            iMinModalPremium = 4200
            txtAnnualPremium.Text = Convert.ToString(Double.Parse(txtPODModalPremium.Text) * 12)
        ElseIf cmbPODPaymentMode.Text = "Monthly-ECS" Or cmbPODPaymentMode.Text = "Monthly-Direct Debit" Or _
               cmbPODPaymentMode.Text = "Monthly-CC" Or cmbPODPaymentMode.Text = "MonthlyPDC" Or cmbPODPaymentMode.Text = "Monthly-DD" Then
            iMinModalPremium = 4200
            txtAnnualPremium.Text = Convert.ToString(Double.Parse(txtPODModalPremium.Text) * 12)
        End If
    End Sub
    Class itsEvents
        Inherits PdfPageEventHelper
        Public Overrides Sub OnStartPage(ByVal writer As iTextSharp.text.pdf.PdfWriter, ByVal document As Document)
            MyBase.OnStartPage(writer, document)

        End Sub
        ''' <summary>
        ''' After the base call, strokes a 3-point black frame for every page. Its left and top
        ''' edges sit 5 points out into the left and top margins, its right edge 5 points inside the
        ''' right margin, and its bottom on the bottom margin. Example: on a 595-wide page with
        ''' 36-point margins, the frame runs from x 31 to x 554.
        ''' </summary>
        Public Overrides Sub OnEndPage(ByVal writer As iTextSharp.text.pdf.PdfWriter, ByVal document As Document)
            MyBase.OnEndPage(writer, document)
            Dim cb As PdfContentByte = writer.DirectContent
            Dim rec As New iTextSharp.text.Rectangle(document.PageSize)
            cb.SetLineWidth(3)
            rec.BackgroundColor = iTextSharp.text.BaseColor.LightGray
            rec.Left = rec.Left + (document.LeftMargin - 5)
            rec.Right = rec.Right - (document.RightMargin + 5)
            rec.Top = rec.Top - (document.TopMargin - 5)
            rec.Bottom = rec.Bottom + document.BottomMargin
            cb.SetColorStroke(iTextSharp.text.BaseColor.Black)
            cb.Rectangle(rec.Left, rec.Bottom, rec.Width, rec.Height)

            cb.Stroke()

        End Sub
    End Class
    Class RoundRectangle
        Implements IPdfPCellEvent

        ''' <summary>
        ''' Draws a 1-point rounded outline with corner radius 5 around the cell bounds, on the
        ''' table's LINECANVAS layer taken from the canvas array.
        ''' </summary>
        Public Sub CellLayout(ByVal cell As PdfPCell, ByVal rect As Rectangle, ByVal canvas() As PdfContentByte)
            Dim cb As PdfContentByte = canvas(PdfPTable.LINECANVAS)
            cb.RoundRectangle( _
                rect.Left, rect.Bottom, _
                rect.Width, rect.Height, 5)
            cb.SetLineWidth(1)
            cb.SetCMYKColorStrokeF(0, 0, 0, 255)
            cb.Stroke()
        End Sub
        Public Sub CellLayout1(ByVal cell As PdfPCell, ByVal position As Rectangle, ByVal canvases() As PdfContentByte) Implements IPdfPCellEvent.CellLayout
        End Sub
    End Class
End Class
