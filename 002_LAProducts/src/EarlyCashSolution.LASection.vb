' The class links the section's proof, code and check-box controls so that any edit pushes the
' section's values out through SetLADetails and objFrmProduct, while UpdateLASection does the
' reverse by loading stored values into those controls and locking them. Premium entry is
' recomputed on each edit: annual premium is the modal premium times intPremiumFrequency, sum
' assured is annual premium times the multiple, and tax and cess are added to give a rounded
' first-premium total. The collected first premium and its pay mode decide whether the PAN, Form
' 60 and NRI boxes are usable. Two nested iTextSharp helpers draw a page border after page one and
' a rounded border around table cells.
Imports iTextSharp.text
Imports iTextSharp.text.pdf
Imports System.Data.OleDb

Partial Public Class EarlyCashSolution : Inherits Product
    '*************************************************************************
    ' Combined Age variables for all Single Premium Products: 
    '       EarlyCashAdvantage.Vb, EASTS.VB
    ' EarlyCashSolution Vb
    ' EasyCashSolution Vb
    ' EducationCashAdvantage Vb
    ' EducationRidership Vb
    '*************************************************************************

    ''****
    ' to density the controls on the sectionf proposer
    ''*****
    Private Sub ChangeInLASection()
        ' Shared by every edit handler below: it clears blnSetData, runs SetLADetails, then has
        ' objFrmProduct carry the LA data into all products, in that order.
        blnSetData = False
        SetLADetails()
        objFrmProduct.UpdateLADataINALLPRODUCT()
    End Sub

    ''' <summary>
    ''' Setting SelectedIndex in code also raises this event when the index really changes, so
    ''' UpdateLASection's assignments can reach ChangeInLASection as well.
    ''' </summary>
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
    ''' Each stored field is written into its control through the matching property, and the control
    ''' is then disabled, leaving the section read-only. A SelectedIndex outside -1 to item count
    ''' minus one throws ArgumentOutOfRangeException.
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

    ''' <summary>
    ''' Nothing is recalculated until both LoadComplete and LoadEXE are true, so edits made while
    ''' the form is still loading are ignored.
    ''' </summary>
    Public Overrides Sub PopulateUpfront()
        If LoadComplete And LoadEXE Then
            ValidateInputData()
            AllocateUpfrontValues()
        End If
    End Sub

    ''' <summary>
    ''' Uses the same arithmetic as txtPODModalPremium_TextChanged. For example, a modal premium of
    ''' 10000 with intPremiumFrequency 2 gives 20000 annual, and a multiple of 5 gives a sum assured
    ''' of 100000.
    ''' </summary>
    Private Function AllocateUpfrontValues()

        ' Double.Parse throws FormatException on empty or non-numeric text. The later Int32.Parse
        ' needs the annual figure to be a whole number.
        txtAnnualPremium.Text = Convert.ToString((Double.Parse(txtPODModalPremium.Text)) * intPremiumFrequency)

        'Line modified on 19 Nov 2004

        txtSumAssured.Text = Int32.Parse(txtAnnualPremium.Text) * Int32.Parse(cmbSAMult.Text)


        ' With NoServiceTax set, both the tax and the cess are zero and the total is the bare
        ' premium.
        If NoServiceTax = True Then
            dServiceTax = 0
            dEduCess = 0
        Else
            dServiceTax = GetServiceTax_Trad(Convert.ToInt64(txtPODModalPremium.Text))
            dEduCess = GetEducationCess_Trad(Convert.ToInt64(txtPODModalPremium.Text))
        End If

        ' Upper-casing the text makes the mode check case-insensitive. Any mode other than yearly
        ' or half-yearly falls to the doubled branch.
        If ((cmbPODPaymentMode.Text.ToUpper = "YEARLY") Or (cmbPODPaymentMode.Text.ToUpper = "HALF-YEARLY")) Then
            dTotalFirstPremWOXRT = Convert.ToInt64(txtPODModalPremium.Text) + dServiceTax + dEduCess
        Else
            ' For example, a monthly premium of 1000 with no tax gives a first-premium total of
            ' 2000.
            dTotalFirstPremWOXRT = (Convert.ToInt64(txtPODModalPremium.Text) + dServiceTax + dEduCess) * 2
        End If

        ' Math.Round on a Double rounds midpoints to the even number, so 2500.5 becomes 2500.
        txtTotalFirstPremium.Text = Math.Round(dTotalFirstPremWOXRT)
    End Function

    ''' <summary>
    ''' Although named for the modal premium, this handles the annual-premium box. A True from
    ''' onlynumber marks the key as handled, so it is not typed.
    ''' </summary>
    Private Sub txtPODModalPremium_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtAnnualPremium.KeyPress
        Dim code As Integer
        code = Asc(e.KeyChar)
        e.Handled = onlynumber(code)
    End Sub

    Private Sub txtLACollectedFirstPremium_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtLACollectedFirstPremium.TextChanged
        Enable_PAn()
    End Sub
    Private Sub cmbLAPayModeFPD_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbLAPayModeFPD.SelectedIndexChanged
        Enable_PAn()
    End Sub

    ''' <summary>
    ''' Runs whenever the collected premium or its pay mode changes. Nothing happens while TotalFPD
    ''' is empty. At pay-mode index 0 a total of 45000 enables the three boxes, while 44999 disables
    ''' them and clears all three flags.
    ''' </summary>
    Public Sub Enable_PAn()
        If TotalFPD <> "" Then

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
    ''' This handler and the two below clear the other two flags when their own flag is true.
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

    Public Overrides Sub MaritalChange()
        If (UCase(MaritalStatus) = "MARRIED") Then
        End If

    End Sub

    'Substitute for Populate UpFront
    Private Sub txtPODModalPremium_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtPODModalPremium.TextChanged, cmbPODPaymentMode.SelectedIndexChanged
        ' Handles both modal-premium edits and payment-mode changes. Empty text is replaced by 0,
        ' which raises this event again with "0" so that the nested call does the calculation. The
        ' outer call then goes on to compute the tax and the total from "0".
        If LoadComplete = True Then
            If String.Equals(txtPODModalPremium.Text, String.Empty) Then
                txtPODModalPremium.Text = 0
            Else
                txtAnnualPremium.Text = Convert.ToString(Double.Parse(txtPODModalPremium.Text) * intPremiumFrequency)
                'Line modified on 19 Nov 2004
                txtSumAssured.Text = Int32.Parse(txtAnnualPremium.Text) * Int32.Parse(cmbSAMult.Text)
            End If

            If NoServiceTax = True Then
                dServiceTax = 0
                dEduCess = 0
            Else
                dServiceTax = GetServiceTax_Trad(Convert.ToInt64(txtPODModalPremium.Text))
                dEduCess = GetEducationCess_Trad(Convert.ToInt64(txtPODModalPremium.Text))
            End If
            'First Frequency
            If (cmbPODPaymentMode.Text.ToUpper = "YEARLY") Or (cmbPODPaymentMode.Text.ToUpper = "HALF-YEARLY") Then
                dTotalFirstPremWOXRT = Convert.ToInt64(txtPODModalPremium.Text) + dServiceTax + dEduCess
            Else
                dTotalFirstPremWOXRT = (Convert.ToInt64(txtPODModalPremium.Text) + dServiceTax + dEduCess) * 2
            End If

            txtTotalFirstPremium.Text = Math.Round(dTotalFirstPremWOXRT)
        End If

    End Sub

    ''' <summary>
    ''' VB compares the text numerically here, so non-numeric text throws InvalidCastException. A
    ''' start year of 6 or 8 sets its own premium and age limits, and any other value keeps the
    ''' earlier limits. The limits are set before PopulateUpfront so that its validation sees them.
    ''' </summary>
    Private Sub cmbCashStartYear_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbCashStartYear.SelectedIndexChanged
        If cmbCashStartYear.Text = 6 Then
            iMinAnnualPremium = 45000
            iMinAge = 3
            iMaxAge = 60
            iMinMaturityAge = 23
            iMaxMaturityAge = 80

        ElseIf cmbCashStartYear.Text = 8 Then
            iMinAnnualPremium = 36000
            iMinAge = 1
            iMaxAge = 60
            iMinMaturityAge = 21
            iMaxMaturityAge = 60
        End If
        PopulateUpfront()
    End Sub

    Private Sub cmbPODECSCity_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbPODECSCity.SelectedIndexChanged
        ' The ECS city index is saved only when the delete button is not shown and the mode is
        ' exactly "Monthly-ECS". This check is case-sensitive, unlike the mode checks above.
        If Not blnShowDeleteButton And cmbPODPaymentMode.Text = "Monthly-ECS" Then
            BaseProdECSCityIndex = cmbPODECSCity.SelectedIndex
        End If
    End Sub

    Private Sub lblPODAnnualPremium_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblPODAnnualPremium.Click

    End Sub

    ''' <summary>
    ''' Applies the same onlynumber key filter to the modal-premium box.
    ''' </summary>
    Private Sub txtPODModalPremium_KeyPress1(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtPODModalPremium.KeyPress
        Dim code As Integer
        code = Asc(e.KeyChar)
        e.Handled = onlynumber(code)
    End Sub

    Private Sub gmbValue(ByVal saOption As Integer, ByVal iAge As Integer, ByVal colNo As Integer)

    End Sub

    Protected Overrides Sub OnHandleDestroyed(ByVal e As EventArgs)
        MyBase.OnHandleDestroyed(e)
    End Sub

    ''' <summary>
    ''' An iTextSharp page event that draws a rectangle inside the margins on each page.
    ''' </summary>
    Class itsEvents : Inherits PdfPageEventHelper
        Public Overrides Sub OnStartPage(ByVal writer As PdfWriter, ByVal document As Document)
            MyBase.OnStartPage(writer, document)
        End Sub 'OnStartPage

        Public Overrides Sub OnEndPage(ByVal writer As PdfWriter, ByVal document As Document)
            MyBase.OnEndPage(writer, document)
            ' The first page gets no border.
            If document.PageNumber = 1 Then
                Exit Sub
            End If
            'Set up our 'template' to draw the background
            'Note, we have to use the PdfContentByte 
            'object that is passed to get this to work
            Dim cb As PdfContentByte = writer.DirectContent

            'Rectangle is a drawing object that accepts the lower 
            '(x,y) cordinates
            'and the dimensions
            Dim rectGlobe As Rectangle = New Rectangle(document.PageSize)

            ' The border is stroked with a line width of 3.
            cb.SetLineWidth(3)

            rectGlobe.BackgroundColor = iTextSharp.text.BaseColor.LightGray

            'Move our box in on both sides according to the 
            'marginds of the document
            With rectGlobe
                ' For a 595 by 842 page with 36-point margins, the box runs from x 31 to 554 and
                ' from y 36 to 811.
                .Left += (document.LeftMargin - 5)
                .Right -= (document.RightMargin + 5)

                'Move the box down and 
                ' up respectively
                .Top -= (document.TopMargin - 5)
                .Bottom += document.BottomMargin
            End With

            cb.SetColorStroke(iTextSharp.text.BaseColor.Black)
            ' Rectangle takes the lower-left corner plus width and height, which here come from
            ' the adjusted edges.
            cb.Rectangle(rectGlobe.Left, rectGlobe.Bottom, rectGlobe.Width, rectGlobe.Height)
            cb.Stroke()

        End Sub 'OnEndPage

    End Class 'itsEvents
    ''' <summary>
    ''' A table-cell event that draws a rounded border with a corner radius of 5 around the cell's
    ''' area.
    ''' </summary>
    Public Class RoundRectangle : Implements iTextSharp.text.pdf.IPdfPCellEvent
        Public Sub CellLayout(ByVal cell As iTextSharp.text.pdf.PdfPCell, ByVal rect As Rectangle, ByVal canvas() As PdfContentByte)
            Dim cb As PdfContentByte

            ' the canvasses are defined as follows:
            ' 0 = background; 1 = background text; 
            ' 2 = content; 3 = content text
            ' here, we need the 2 (= content)
            cb = canvas(2)
            ' Drawing goes on canvas 2, the content layer, so the border sits with the cell
            ' content rather than behind it.
            cb.RoundRectangle(rect.Left, rect.Bottom, rect.Width, rect.Height, 5)
            cb.SetLineWidth(1)
            cb.SetCMYKColorStrokeF(0, 0, 0, 255)
            cb.Stroke()
        End Sub
        ''' <summary>
        ''' The Implements clause makes this the method that iTextSharp calls for each cell, and it
        ''' passes straight through to CellLayout.
        ''' </summary>
        Public Sub CellLayout1(ByVal cell As iTextSharp.text.pdf.PdfPCell, ByVal position As iTextSharp.text.Rectangle, ByVal canvases() As iTextSharp.text.pdf.PdfContentByte) Implements iTextSharp.text.pdf.IPdfPCellEvent.CellLayout
            CellLayout(cell, position, canvases)
        End Sub
    End Class 'RoundRect

End Class
