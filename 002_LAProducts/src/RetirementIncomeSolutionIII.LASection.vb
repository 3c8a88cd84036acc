' Keeps the life-assured (LA) section of this product form in step with shared state in Common and
' works out the upfront premium figures. Edits to any LA control run ChangeInLASection, which
' pushes this form's LA details out to every product, while UpdateLASection copies the shared
' values back in and locks the controls. The modal premium, payment mode and sum-assured
' multiplier give the annual premium, sum assured, tax and first-premium total, and the
' first-premium total decides whether the PAN, Form 60 and NRI checkboxes can be used. The two
' nested classes are iTextSharp callbacks that draw borders on PDF pages and table cells.
Option Strict Off
Option Explicit On

Imports iTextSharp.text
Imports iTextSharp.text.pdf
Imports iTextSharp.text.xml

Imports LAProducts.Common
Imports CrystalDecisions
Imports CrystalDecisions.Shared
Imports CrystalDecisions.CrystalReports
Imports CrystalDecisions.CrystalReports.Engine
Imports LAProducts.BI

Partial Public Class RetirementIncomeSolutionIII
    Inherits Product



#Region " LifeAsia Events "

    ''' <summary>
    ''' Shared by every LA change handler. The flag in Common is cleared before SetLADetails runs,
    ''' and UpdateLADataINALLPRODUCT comes last so that other products receive the details just set.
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


#Region " UpdateSection "

    ''' <summary>
    ''' Copies each shared value from Common into its control and then disables that control, so the
    ''' LA fields become read-only here. When a combo's SelectedIndex actually changes, WinForms
    ''' raises SelectedIndexChanged, which runs ChangeInLASection through the handlers above.
    ''' </summary>
    Public Sub UpdateLASection()

        'Update Application no
        AppNo = Common.strApplicationNumber
        txtLAApplicationNo.Enabled = False

        'Update Address Proof
        cmbLAAddressProof.SelectedIndex = Common.intAddressOrPhotoProof
        cmbLAAddressProof.Enabled = False

        'Update Identity Proof
        cmbLAIdentityProof.SelectedIndex = Common.intIdentityProof
        cmbLAIdentityProof.Enabled = False

        'Update Income Proof
        cmbLAIncomeProof.SelectedIndex = Common.intIncomeProof
        cmbLAIncomeProof.Enabled = False

        'Update Is Eb Proof Signed
        IsSignedBI = Common.blnEBIProof
        chkLAEBIProofProvided.Enabled = False


        'Update MICR Code
        MicrCode = Common.strMICRCode
        txtLAMICRCode.Enabled = False

        'Update PIN Code
        PinCode = Common.strPINCode
        txtLAPinCode.Enabled = False

        'Update Is Health And FInancial info Submitted
        IsHtWtSubmitted = Common.blnHTWT
        chkLAHtWt.Enabled = False

        'Is Nominee of Proposer ToBe appointee ?
        IsNomPropAppointee = Common.blnNominee
        chkLANomProposerAppointee.Enabled = False

    End Sub
#End Region


#Region " Allocate Premium, SA"


    Public Overrides Sub PopulateUpfront()
        ' Runs only after the form has finished loading and Product.LoadEXE is set.
        ' ValidateInputData runs before any figure is allocated.
        If LoadComplete = True And Product.LoadEXE Then
            ValidateInputData()
            AllocateUpfrontValues()
        End If
    End Sub

    Private Function AllocateUpfrontValues()

        ' Annual premium is the modal premium times the payment frequency. For example, a modal
        ' premium of 10000 with a frequency of 2 gives 20000, and with a multiplier of 10 the sum
        ' assured is 200000.
        txtAnnualPremium.Text = Convert.ToString(Double.Parse(txtPODModalPremium.Text) * intPremiumFrequency)
        txtSumAssured.Text = CInt(Integer.Parse(txtAnnualPremium.Text) * Integer.Parse(cmbSAMult.Text))


        ' With NoServiceTax set, both tax parts are zero, so the first-premium total is the bare
        ' modal premium, or double it for other modes.
        If NoServiceTax = True Then
            dServiceTax = 0
            dEduCess = 0
        Else
            dServiceTax = GetServiceTax_Trad(Convert.ToInt64(txtPODModalPremium.Text))
            dEduCess = GetEducationCess_Trad(Convert.ToInt64(txtPODModalPremium.Text))

        End If


        ' Yearly and half-yearly modes collect one instalment up front. Any other mode collects
        ' two. For example, a modal premium of 1000 with taxes of 30 and 1 gives 1031 for yearly
        ' and 2062 for any other mode.
        If cmbPODPaymentMode.Text.ToUpper = "YEARLY" Or cmbPODPaymentMode.Text.ToUpper = "HALF-YEARLY" Then
            dTotalFirstPremWOXRT = (Convert.ToInt64(txtPODModalPremium.Text)) + dServiceTax + dEduCess
        Else
            dTotalFirstPremWOXRT = (Convert.ToInt64(txtPODModalPremium.Text) + dServiceTax + dEduCess) * 2
        End If
        ' Math.Round uses banker's rounding by default, so 2062.5 shows as 2062 and 2063.5 as
        ' 2064.
        txtTotalFirstPremium.Text = Math.Round(dTotalFirstPremWOXRT)


    End Function

    ''' <summary>
    ''' Attached to the annual premium box. e.Handled takes onlynumber's result, so when that result
    ''' is True the keystroke is discarded.
    ''' </summary>
    Private Sub txtPODModalPremium_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtAnnualPremium.KeyPress
        Dim KeyAscii As Integer = Strings.Asc(e.KeyChar)
        e.Handled = Common.onlynumber(KeyAscii)
    End Sub


    Private Sub txtLACollectedFirstPremium_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtLACollectedFirstPremium.TextChanged
        Enable_PAn()
    End Sub
    Private Sub cmbLAPayModeFPD_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbLAPayModeFPD.SelectedIndexChanged
        Enable_PAn()
    End Sub
    ''' <summary>
    ''' Does nothing while TotalFPD is empty, so the checkbox states and flags stay as they were.
    ''' Otherwise the PAN options are enabled only when the pay mode is at index 0 and the amount is
    ''' at least 45000. For example, 45000 enables them and 44999 disables them and clears all three
    ''' flags.
    ''' </summary>
    Public Sub Enable_PAn()
        'To Enable PAN inputs if First premium amount is >= 45000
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
    ''' PAN, Form 60 and NRI declaration are kept mutually exclusive. Ticking one clears the other
    ''' two, and unticking does nothing. Clearing a flag raises that box's own handler, but its flag
    ''' is then False, so no further clearing follows.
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


    Public Overrides Sub MaritalChange()
        Select Case UCase(MaritalStatus)
            Case "MARRIED"
                Exit Sub

        End Select
    End Sub


    ''' <summary>
    ''' Handles both the payment mode change and modal premium edits, and repeats
    ''' AllocateUpfrontValues' arithmetic without ValidateInputData.
    ''' </summary>
    Private Sub txtPODModalPremium_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbPODPaymentMode.SelectedIndexChanged, txtPODModalPremium.TextChanged

        If LoadComplete Then
            If String.Equals(txtPODModalPremium.Text, String.Empty) Then
                ' Assigning "0" raises TextChanged again, so the nested call fills the annual
                ' premium and sum assured from zero. This call then continues with the tax steps
                ' using "0".
                txtPODModalPremium.Text = 0
            Else
                txtAnnualPremium.Text = Convert.ToString(Double.Parse(txtPODModalPremium.Text) * intPremiumFrequency)
                txtSumAssured.Text = CInt(Integer.Parse(txtAnnualPremium.Text) * Integer.Parse(cmbSAMult.Text))


            End If
            If NoServiceTax = True Then
                dServiceTax = 0
                dEduCess = 0
            Else
                dServiceTax = GetServiceTax_Trad(Convert.ToInt64(txtPODModalPremium.Text))
                dEduCess = GetEducationCess_Trad(Convert.ToInt64(txtPODModalPremium.Text))
            End If

            If cmbPODPaymentMode.Text.ToUpper = "YEARLY" Or cmbPODPaymentMode.Text.ToUpper = "HALF-YEARLY" Then
                dTotalFirstPremWOXRT = (Convert.ToInt64(txtPODModalPremium.Text)) + dServiceTax + dEduCess
            Else
                dTotalFirstPremWOXRT = (Convert.ToInt64(txtPODModalPremium.Text) + dServiceTax + dEduCess) * 2
            End If
            txtTotalFirstPremium.Text = Math.Round(dTotalFirstPremWOXRT)

        End If

    End Sub

    ''' <summary>
    ''' The mode test is an exact, case-sensitive match, unlike the ToUpper comparisons used for the
    ''' premium totals.
    ''' </summary>
    Private Sub cmbPODECSCity_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbPODECSCity.SelectedIndexChanged
        'Storing City index if payment mode is Monthly-ECS
        If blnShowDeleteButton = False And cmbPODPaymentMode.Text = "Monthly-ECS" Then
            BaseProdECSCityIndex = cmbPODECSCity.SelectedIndex
        End If
    End Sub
    Private Sub lblPODAnnualPremium_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblPODAnnualPremium.Click

    End Sub

    ''' <summary>
    ''' Same digit filter as the annual premium box, applied to the modal premium box.
    ''' </summary>
    Private Sub txtPODModalPremium_KeyPress1(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtPODModalPremium.KeyPress
        Dim KeyAscii As Integer = Strings.Asc(e.KeyChar)
        e.Handled = Common.onlynumber(KeyAscii)
    End Sub

    Private Sub gmbValue(ByVal saOption As Integer, ByVal iAge As Integer, ByVal colNo As Integer)

    End Sub


#End Region
    Public Class itsEvents
        Inherits PdfPageEventHelper
        Public Overrides Sub OnStartPage(ByVal writer As PdfWriter, ByVal document As Document)
            MyBase.OnStartPage(writer, document)

        End Sub

        ''' <summary>
        ''' Strokes a frame on every page as it ends. Left is set 5 points outside the left margin,
        ''' right 5 points inside the right margin, top 5 points above the top margin, and bottom on
        ''' the bottom margin.
        ''' </summary>
        Public Overrides Sub OnEndPage(ByVal writer As PdfWriter, ByVal document As Document)
            MyBase.OnEndPage(writer, document)

            Dim cb As PdfContentByte = writer.DirectContent

            ' Create a rectangle      
            Dim rect As New iTextSharp.text.Rectangle(document.PageSize)

            ' The line width and stroke colour set here apply to the Stroke call below. Only the
            ' outline path is drawn, so the rectangle's own BackgroundColor is not painted by this
            ' code.
            cb.SetLineWidth(3)
            ' Add a BackgroundColor to rectangle
            rect.BackgroundColor = iTextSharp.text.BaseColor.LightGray

            rect.Left += document.LeftMargin - 5
            rect.Right -= document.RightMargin + 5
            rect.Top -= document.TopMargin - 5
            rect.Bottom += document.BottomMargin

            'add rectangle border color 

            cb.SetColorStroke(iTextSharp.text.BaseColor.Black)

            ' Draw the rectangle      
            cb.Rectangle(rect.Left, rect.Bottom, rect.Width, rect.Height)
            cb.Stroke()


        End Sub
    End Class
    Public Class RoundRectangle
        Implements IPdfPCellEvent
        ''' <summary>
        ''' Draws a 1-point black rounded border with a corner radius of 5 around the cell's
        ''' rectangle, on the table's line canvas so it sits with the cell borders.
        ''' </summary>
        Public Sub CellLayout(ByVal cell As PdfPCell, ByVal rect As iTextSharp.text.Rectangle, ByVal canvas As iTextSharp.text.pdf.PdfContentByte())

            ' first we get the content to draw graphics on a cell  basis   
            ' We create a round rectangle -    
            ' a border for a small table to hold  the labels.  


            Dim cb As PdfContentByte = canvas(PdfPTable.LINECANVAS)

            'now we use the PdfContentByte int the Rectangle class       
            'to draw a round rectangle with a line width of 1 points      

            ' Line width and colour are set before the path is begun.
            cb.SetLineWidth(1)

            ' we set the stroke color to black     
            cb.SetCMYKColorStrokeF(0, 0, 0, 255)
            cb.RoundRectangle(rect.Left, rect.Bottom, rect.Width, rect.Height, 5)
            cb.Stroke()
        End Sub

        Public Sub CellLayout1(ByVal cell As PdfPCell, ByVal position As iTextSharp.text.Rectangle, ByVal canvases As iTextSharp.text.pdf.PdfContentByte()) Implements iTextSharp.text.pdf.IPdfPCellEvent.CellLayout

        End Sub

    End Class


End Class
