' Handles the life-assured (LA) and premium-details part of the product form and draws borders for
' iTextSharp PDFs. Every LA-section change handler runs ChangeInLASection, which pushes the edited
' details on through objFrmProduct; UpdateLASection goes the other way, loading the values held in
' Common and locking those controls. The premium handlers derive annual premium, sum assured,
' taxes and total first premium from the modal premium, payment mode and intPremiumFrequency, and
' most of them do nothing until LoadComplete is set. The PAN, Form 60 and NRI options are enabled
' by pay mode and first-premium amount, and only one of them stays set at a time. The two nested
' classes draw a page border and a rounded cell outline.
Option Strict Off
Option Explicit On

Imports System.Data.SqlClient
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports iTextSharp.text.pdf
Imports iTextSharp.text

Partial Public Class RetirementIncomeSolutionIV
    Inherits Product

    'Indicates that the form has loaded fully


#Region "LA SECTION"
    ''' <summary>
    ''' Shared by every LA change handler so each edit follows one sequence: clear
    ''' Common.blnSetData, copy the section with SetLADetails, then call
    ''' objFrmProduct.UpdateLADataINALLPRODUCT, so the update runs after the details are set.
    ''' </summary>
    Private Sub ChangeInLASection()
        Common.blnSetData = False

        SetLADetails()
        objFrmProduct.UpdateLADataINALLPRODUCT()

    End Sub
    ''' <summary>
    ''' This and the seven handlers after it, down to chkLANomProposerAppointee, only forward to
    ''' ChangeInLASection, so any LA proof, MICR, PIN or check box edit goes through the same path.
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
    ''' Copies the LA values kept in Common back onto this form and disables each control, leaving
    ''' the section read-only. Setting SelectedIndex raises SelectedIndexChanged when the index
    ''' changes, so these assignments can run ChangeInLASection. Each Common index must be -1 or
    ''' within its combo's item range, or WinForms throws ArgumentOutOfRangeException.
    ''' </summary>
    Overloads Sub UpdateLASection()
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

    ''' <summary>
    ''' Recalculates only when both LoadComplete and LoadEXE are True. Validation runs before
    ''' allocation, so the allocation sees validated input.
    ''' </summary>
    Public Overrides Sub PopulateUpfront()

        If LoadComplete And LoadEXE Then
            ValidateInputData()
            AllocateUpfrontValues()
        End If
    End Sub

    ''' <summary>
    ''' Derives the premium figures from the modal premium. With modal premium 1000,
    ''' intPremiumFrequency 12 and multiplier 10, annual premium becomes "12000" and sum assured
    ''' 120000. The modal premium text must be a whole number for Convert.ToInt64 and Integer.Parse
    ''' to succeed, and the function returns no value.
    ''' </summary>
    Private Function AllocateUpfrontValues()
        txtAnnualPremium.Text = Convert.ToString(Double.Parse(txtPODModalPremium.Text) * intPremiumFrequency)
        txtSumAssured.Text = Integer.Parse(txtAnnualPremium.Text) * Convert.ToDouble(cmbSAMult.Text)

        ' With NoServiceTax set, both tax parts are zero, so the total first premium is just the
        ' modal premium or twice it.
        If NoServiceTax = True Then
            dServiceTax = 0
            dEduCess = 0
        Else
            dServiceTax = GetServiceTax_Trad(Convert.ToInt64(txtPODModalPremium.Text))
            dEduCess = GetEducationCess_Trad(Convert.ToInt64(txtPODModalPremium.Text))
        End If

        ' Upper-casing makes the mode match case-insensitive. Yearly and half-yearly modes collect
        ' one instalment plus taxes. The three monthly modes collect two, so a monthly modal
        ' premium of 1000 with no tax gives 2000. Any other mode leaves dTotalFirstPremWOXRT at
        ' its previous value.
        If cmbPODPaymentMode.Text.ToUpper = "YEARLY" Or cmbPODPaymentMode.Text.ToUpper = "HALF-YEARLY" Then
            dTotalFirstPremWOXRT = Convert.ToInt64(txtPODModalPremium.Text) + dServiceTax + dEduCess
        End If
        If cmbPODPaymentMode.Text.ToUpper = "MONTHLY-ECS" Or cmbPODPaymentMode.Text.ToUpper = "MONTHLY-DIRECT DEBIT" Or cmbPODPaymentMode.Text.ToUpper = "MONTHLY-CREDIT CARD" Then
            dTotalFirstPremWOXRT = (Convert.ToInt64(txtPODModalPremium.Text) + dServiceTax + dEduCess) * 2
        End If
        ' Math.Round defaults to banker's rounding, so 2500.5 becomes 2500 and 2501.5 becomes
        ' 2502.
        txtTotalFirstPremium.Text = System.Math.Round(dTotalFirstPremWOXRT)
        ' Annual premium and sum assured are computed again here, this time with Integer.Parse on
        ' the multiplier. A multiplier with a fraction is accepted on the earlier line but throws
        ' FormatException here, and this second pass decides the values left in the boxes.
        txtAnnualPremium.Text = Convert.ToString(Double.Parse(txtPODModalPremium.Text) * intPremiumFrequency)

        txtSumAssured.Text = Integer.Parse(txtAnnualPremium.Text) * Integer.Parse(cmbSAMult.Text)

    End Function

    ''' <summary>
    ''' Although named for the modal premium, this handler is bound to txtAnnualPremium. Setting
    ''' e.Handled to True suppresses the typed character, so Common.onlynumber's result for the
    ''' character code decides whether each key is kept.
    ''' </summary>
    Private Sub txtPODModalPremium_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtAnnualPremium.KeyPress
        Dim keyAscii As Integer = Asc(e.KeyChar)
        e.Handled = Common.onlynumber(keyAscii)
    End Sub

    Private Sub txtLACollectedFirstPremium_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtLACollectedFirstPremium.TextChanged
        Enable_PAn()
    End Sub
    Private Sub cmbLAPayModeFPD_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbLAPayModeFPD.SelectedIndexChanged
        Enable_PAn()
    End Sub
    ''' <summary>
    ''' Does nothing while TotalFPD is empty, so the check boxes keep their current state. The
    ''' options are enabled only for the first pay mode (index 0) with a total of at least 45000.
    ''' For example, 45000 enables them, while 44999 disables them and clears all three flags. Text
    ''' in TotalFPD that is not empty and not numeric makes Double.Parse throw.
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
    ''' This and the next two handlers keep the PAN, Form 60 and NRI declaration flags mutually
    ''' exclusive: setting one to True clears the other two, and clearing a flag changes nothing
    ''' else.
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
    ''' The spouse birth-date pickers, age box and labels are shown only when MaritalStatus
    ''' upper-cases to "MARRIED". Any other value, including empty, hides them.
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


    ''' <summary>
    ''' Limited Pay offers payment terms 5, 7, 10 and 12 and selects the first. Any other option
    ''' text resets the policy term list to 10 through 30 and locks the payment term to the chosen
    ''' policy term, so both start at 10. Unlike the later handlers, this compares the option text
    ''' case-sensitively. Setting SelectedIndex can raise the term handlers below before
    ''' ValidateInputData runs.
    ''' </summary>
    Private Sub cmbPremiumPaymentOption_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbPremiumPaymentOption.SelectedIndexChanged
        If LoadComplete = False Then
            Exit Sub
        End If
        If cmbPremiumPaymentOption.Text = "Limited Pay" Then
            cmbPremiumPaymentTerm.Items.Clear()
            cmbPremiumPaymentTerm.Items.AddRange(New Object() {"5", "7", "10", "12"})
            cmbPremiumPaymentTerm.Enabled = True
            cmbPremiumPaymentTerm.SelectedIndex = 0
        Else
            cmbPolicyTerm.Items.Clear()
            cmbPolicyTerm.Items.AddRange(New Object() {"10", "11", "12", "13", "14", "15", "16", _
        "17", "18", "19", "20", "21", "22", "23", "24", "25", "26", "27", _
        "28", "29", "30"})
            cmbPolicyTerm.SelectedIndex = 0
            cmbPremiumPaymentTerm.Items.Clear()
            cmbPremiumPaymentTerm.Items.AddRange(New Object() {cmbPolicyTerm.Text})
            cmbPremiumPaymentTerm.SelectedIndex = 0
            cmbPremiumPaymentTerm.Enabled = False
            cmbPremiumPaymentTerm.Text = cmbPolicyTerm.Text
        End If
        ValidateInputData()
    End Sub


    ''' <summary>
    ''' Bound to both the payment-mode change and modal-premium edits, so changing either recomputes
    ''' the figures. An emptied box is set to 0, which raises this handler again for "0" before the
    ''' outer call goes on to the tax step. The rest mirrors AllocateUpfrontValues, with the annual
    ''' premium and sum assured computed once using an integer multiplier.
    ''' </summary>
    Private Sub txtPODModalPremium_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbPODPaymentMode.SelectedIndexChanged, txtPODModalPremium.TextChanged


        If LoadComplete = False Then
            Exit Sub
        End If

        If String.Equals(txtPODModalPremium.Text, String.Empty) Then
            txtPODModalPremium.Text = 0
        Else
            txtAnnualPremium.Text = Convert.ToString(Double.Parse(txtPODModalPremium.Text) * intPremiumFrequency)
            txtSumAssured.Text = Integer.Parse(txtAnnualPremium.Text) * Integer.Parse(cmbSAMult.Text)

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
        End If
        If cmbPODPaymentMode.Text.ToUpper = "MONTHLY-ECS" Or cmbPODPaymentMode.Text.ToUpper = "MONTHLY-DIRECT DEBIT" Or cmbPODPaymentMode.Text.ToUpper = "MONTHLY-CREDIT CARD" Then
            dTotalFirstPremWOXRT = (Convert.ToInt64(txtPODModalPremium.Text) + dServiceTax + dEduCess) * 2
        End If
        txtTotalFirstPremium.Text = System.Math.Round(dTotalFirstPremWOXRT)
    End Sub


    ''' <summary>
    ''' Runs for any of the three spouse date combos, and all three must hold numeric text. The day
    ''' is checked against Date.DaysInMonth, so month 2 of a non-leap year gives 28 and day 30 is
    ''' rejected with a message, focus returns to the day box, and the age is not updated.
    ''' </summary>
    Private Sub cmbPODSPAge_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbPODSPYear.SelectedIndexChanged, cmbPODSPMonth.SelectedIndexChanged, cmbPODSPDay.SelectedIndexChanged
        If LoadComplete = False Then
            Exit Sub
        End If
        If Date.DaysInMonth(Integer.Parse(cmbPODSPYear.Text), Integer.Parse(cmbPODSPMonth.Text)) < Integer.Parse(cmbPODSPDay.Text) Then
            MessageBox.Show("The Date is not present on this month Please Select Another", StrProductName)
            cmbPODSPDay.Focus()
            Exit Sub
        End If
        ' Date.Parse reads this month/day/year string with the invariant culture.
        txtPODSpouseAge.Text = Common.ageCalculation_IA(Date.Parse(cmbPODSPMonth.Text & "/" & cmbPODSPDay.Text & "/" & cmbPODSPYear.Text, System.Globalization.CultureInfo.InvariantCulture)).ToString()
    End Sub

    ''' <summary>
    ''' Remembers the ECS city index only when blnShowDeleteButton is False and the mode text is
    ''' exactly "Monthly-ECS", compared case-sensitively.
    ''' </summary>
    Private Sub cmbPODECSCity_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbPODECSCity.SelectedIndexChanged
        If blnShowDeleteButton = False And cmbPODPaymentMode.Text = "Monthly-ECS" Then
            BaseProdECSCityIndex = cmbPODECSCity.SelectedIndex
        End If
    End Sub

    Private Sub lblPODAnnualPremium_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblPODAnnualPremium.Click

    End Sub


    Private Sub txtPODModalPremium_KeyPress1(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtPODModalPremium.KeyPress
        Dim keyAscii As Integer = Asc(e.KeyChar)
        e.Handled = Common.onlynumber(keyAscii)
    End Sub

    Private Sub gmbValue(ByVal saOption As Integer, ByVal iAge As Integer, ByVal colNo As Integer)

    End Sub

    ''' <summary>
    ''' Rewrites the planned retirement age as Age plus the policy term whenever its own text
    ''' changes.
    ''' </summary>
    Private Sub txtPlannedRetiredAge_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtPlannedRetiredAge.TextChanged
        txtPlannedRetiredAge.Text = Age + cmbPolicyTerm.Text

    End Sub
    Private Sub txtPPT_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
    End Sub
    Private Sub txtAnnualPremium_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtAnnualPremium.TextChanged
    End Sub
    Private Sub txtSumAssured_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtSumAssured.TextChanged
    End Sub

    Public Sub cmbSalesChannel_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbSalesChannel.SelectedIndexChanged
        ' A fresh EBIParameters object is created on every channel change, whether or not the pay
        ' mode list is rebuilt.
        objParameterToRead = New EBIParameters
        ' The pay mode list is rebuilt only when Common.B_OBTERO_SaleChannel is set. Channels 1
        ' and 3 get the PayModeCAB list, the others PayModeRP. The first mode is then selected,
        ' which also triggers the premium recalculation.
        If Common.B_OBTERO_SaleChannel Then
            If cmbSalesChannel.SelectedIndex = 1 Or cmbSalesChannel.SelectedIndex = 3 Then
                PopulatePayModeRP(cmbPODPaymentMode, DropDownName.PayModeCAB, True)
            Else
                PopulatePayModeRP(cmbPODPaymentMode, DropDownName.PayModeRP, blnShowDeleteButton)
            End If
            cmbPODPaymentMode.SelectedIndex = 0
        End If
    End Sub

    ''' <summary>
    ''' Under Limited Pay, any payment-term change resets the policy term to its first entry, which
    ''' can raise cmbPolicyTerm_SelectedIndexChanged.
    ''' </summary>
    Private Sub cmbPremiumPaymentTerm_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbPremiumPaymentTerm.SelectedIndexChanged
        If cmbPremiumPaymentOption.Text.ToUpper = "LIMITED PAY" Then
            If cmbPremiumPaymentTerm.Text.Trim(" ") = "5" Then
            ElseIf cmbPremiumPaymentTerm.Text.Trim(" ") = "10" Then
            End If
            cmbPolicyTerm.SelectedIndex = 0
        End If
    End Sub

    ''' <summary>
    ''' Under Regular Pay, the payment term is locked to the policy term and the modal premium is
    ''' set from a 12000 annual minimum. Frequency 12 gives 1000 and frequency 2 gives 6000. That
    ''' assignment raises the modal premium TextChanged handler, which recomputes the totals. The
    ''' planned retirement age is refreshed for every option.
    ''' </summary>
    Private Sub cmbPolicyTerm_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbPolicyTerm.SelectedIndexChanged
        If cmbPremiumPaymentOption.Text.ToUpper = "REGULAR PAY" Then
            iMinAnnualPremium = 12000
            cmbPremiumPaymentTerm.Items.Clear()
            cmbPremiumPaymentTerm.Items.AddRange(New Object() {cmbPolicyTerm.Text})
            cmbPremiumPaymentTerm.SelectedIndex = 0
            cmbPremiumPaymentTerm.Enabled = False

            txtPODModalPremium.Text = iMinAnnualPremium / intPremiumFrequency
        End If

        txtPlannedRetiredAge.Text = Age + cmbPolicyTerm.Text

    End Sub
    Private Sub cmbSAMult_BindingContextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbSAMult.BindingContextChanged

    End Sub
    ''' <summary>
    ''' Page event helper for iTextSharp that draws a border on each page except the first when a
    ''' page ends.
    ''' </summary>
    Public Class itsEvents
        Inherits iTextSharp.text.pdf.PdfPageEventHelper
        Public Overrides Sub OnStartPage(ByVal writer As PdfWriter, ByVal document As Document)
            MyBase.OnStartPage(writer, document)

        End Sub
        Public Overrides Sub OnEndPage(ByVal writer As PdfWriter, ByVal document As Document)
            MyBase.OnEndPage(writer, document)
            If Not (document.PageNumber = 1) Then

                Dim cb1 As PdfContentByte = writer.DirectContent

                ' The border is a copy of the page size moved in from each edge. With 36-point
                ' margins, the left edge sits at 31, the right at width minus 41, the top at
                ' height minus 31 and the bottom at 36. Only the outline is stroked, 3 points wide
                ' in black.
                Dim copyRectangle As New iTextSharp.text.Rectangle(document.PageSize)

                cb1.SetLineWidth(3)
                copyRectangle.BackgroundColor = iTextSharp.text.BaseColor.LightGray
                copyRectangle.Left += (document.LeftMargin - 5)
                copyRectangle.Right -= (document.RightMargin + 5)
                copyRectangle.Top -= (document.TopMargin - 5)
                copyRectangle.Bottom += document.BottomMargin
                cb1.SetColorStroke(iTextSharp.text.BaseColor.Black)
                cb1.Rectangle(copyRectangle.Left, copyRectangle.Bottom, copyRectangle.Width, copyRectangle.Height)
                cb1.Stroke()
            End If


        End Sub
    End Class

    Public Class RoundRectangle
        Implements IPdfPCellEvent

        ''' <summary>
        ''' Takes the line canvas of the cell's table and strokes a 1-point outline with corner
        ''' radius 5 around the given rectangle.
        ''' </summary>
        Public Sub CellLayout(ByVal cell As PdfPCell, ByVal rect As iTextSharp.text.Rectangle, ByVal canvas As PdfContentByte())
            Dim cb As PdfContentByte = canvas(PdfPTable.LINECANVAS)
            cb.SetLineWidth(1)
            cb.SetCMYKColorStrokeF(0, 0, 0, 255)
            cb.RoundRectangle(rect.Left, rect.Bottom, rect.Width, rect.Height, 5)
            cb.Stroke()

        End Sub

        Public Sub CellLayout1(ByVal cell As PdfPCell, ByVal position As iTextSharp.text.Rectangle, ByVal canvases As PdfContentByte()) Implements iTextSharp.text.pdf.IPdfPCellEvent.CellLayout

        End Sub
    End Class

End Class
