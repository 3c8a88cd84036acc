' Drives one product's data-entry screen. It adds the product and its premium to the product combo
' and parses XML text into a DataSet. It validates GSIP inputs and clears the GSIP table. It
' pushes or locks the LA (Life Assured) section fields, switches the fund panels, shows spouse
' fields by marital status, and gates the PAN, Form 60 and NRI checkboxes on the first premium.
' Every LA control handler goes through ChangeInLASection, which pushes the edit to all products
' through objFrmProduct. UpdateLASection instead copies the saved session values back and disables
' those controls. Option Strict Off allows the late-bound sender.Text calls and the
' Integer-to-String comparisons below.
Option Strict Off
Option Explicit On 
Imports System.Data.SqlClient
Imports System.IO
Imports System.Xml
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports System.Text
Partial Public Class FamilyIncomeSolutionAggressive
    Inherits Product

    Public Overrides Sub InsertProdToCombo()
        ' Insertion of Product Name in Combo Box in Product screen
        CalculateComboPremium()
        InsertIntoCombo(StrProductName, Convert.ToInt64(txtModalPremium.Text), "Yearly", Convert.ToInt64(txtModalPremium.Text))
    End Sub

    Function create_dataSet(ByVal str As System.Text.StringBuilder) As DataSet

        Dim ds As New DataSet
        Dim strreader As StringReader
        Dim xmlreader As XmlTextReader
        strreader = New StringReader(str.ToString.Trim)
        xmlreader = New XmlTextReader(strreader)
        ' With no resolver, the reader resolves no external DTDs or entities that the XML text
        ' refers to.
        xmlreader.XmlResolver = Nothing
        Try
            ds.ReadXml(xmlreader, XmlReadMode.Auto)
            ' On success the caller gets a DataSet whose schema is inferred from the XML. On any
            ' parse error the caller gets Nothing instead of an exception, so callers must test
            ' for Nothing.
            create_dataSet = ds
        Catch ex As Exception
            ds = Nothing
            create_dataSet = ds
        End Try
    End Function

#Region "GSIP"
    ''' <summary>
    ''' The modal premium is multiplied by the number of payments in a year. Frequency 0 gives ×1, 1
    ''' gives ×2, and any other value gives ×12, so 1000 at frequency 1 gives 2000.
    ''' </summary>
    Private Function CalcAnnualPremium_GSIP(ByVal dAnnualPremium_GSIP As Double, ByVal iPremFrequency_GSIP As Integer) As Double
        'Function to Calculate Regular Premium
        If iPremFrequency_GSIP = "0" Then
            'Yearly Mode
            CalcAnnualPremium_GSIP = dAnnualPremium_GSIP * 1
        ElseIf iPremFrequency_GSIP = "1" Then
            'Half Yearly Mode
            CalcAnnualPremium_GSIP = dAnnualPremium_GSIP * 2
        Else
            'Monthly Mode
            CalcAnnualPremium_GSIP = dAnnualPremium_GSIP * 12
        End If

    End Function

    Public Function ClearGSIP() As Boolean
        ' The array has two slots, but only slot 0 is filled; slot 1 stays Nothing when it is
        ' passed to ExecuteNonSql.
        Dim strSql(1) As String

        ' The result starts as True and turns False only if ExecuteNonSql throws.
        ClearGSIP = True

        'Deleting all records from table GSIP
        Try
            strSql(0) = "Delete * from GSIP"
            objDB.ExecuteNonSql(strSql)
        Catch ex As Exception
            ClearGSIP = False
            Exit Function
        End Try
    End Function

    ''' <summary>
    ''' Returns an empty string when every rule passes; otherwise it returns all failing messages
    ''' joined, each ending in "; ". The caller decides validity from the string alone, since
    ''' bPTCorrect is never returned.
    ''' </summary>
    Function ValidateInputs_GSIP(ByVal objTradInput As TradInputParameter) As String
        'Function to validate the input parameters.
        Dim strValidationMsg As New System.Text.StringBuilder("")
        Dim bPTCorrect As Boolean = True

        With objTradInput
            If .PremiumPaymentTerm <> 7 And .PremiumPaymentTerm <> 10 Then
                strValidationMsg.Append("Premium Payment Term should be either 7 or 10 years; ")
                bPTCorrect = False
            End If
            ' Only two term pairs are accepted: a payment term of 7 needs a term of 15, and 10
            ' needs 20. Any other payment term falls through to the generic term check.
            If .PremiumPaymentTerm = 7 And .Term <> 15 Then
                bPTCorrect = False
                strValidationMsg.Append("Invalid Term, it should be 15 for a Premium Payment term of 7 years; ")
            ElseIf .PremiumPaymentTerm = 10 And .Term <> 20 Then
                bPTCorrect = False
                strValidationMsg.Append("Invalid Term, it should be 20 for a Premium Payment term of 10 years; ")
            ElseIf .Term <> 20 And .Term <> 15 Then
                bPTCorrect = False
                strValidationMsg.Append("Invalid Term, it should be 20 or 15 years; ")
            ElseIf .PremiumPaymentTerm = 10 And .Term = 20 Then
                'Validation, when premium paying term is 10 years
                bPTCorrect = True
            ElseIf .PremiumPaymentTerm = 7 And .Term = 15 Then
                'Validation, when premium paying term is 7 years
                bPTCorrect = True
            End If

            ' Age must lie from 0 to 60, and age plus term must reach at least 18. For example,
            ' age 2 with term 15 gives 17 and fails.
            If .Age >= 0 And .Age <= 60 Then
                If .Age + .Term < 18 Then
                    bPTCorrect = False
                    strValidationMsg.Append("Maturity age cannot be less then 18; ")
                End If
            Else
                bPTCorrect = False
                strValidationMsg.Append("Invalid entry Age; ")
            End If

            If .AnnualPremium < 12000 Then
                bPTCorrect = False
                strValidationMsg.Append("Annual Premium cannot be less then 12000; ")

            End If

            ' The bPTCorrect = True guard means the minimum-premium checks for a specific term add
            ' a message only when no earlier rule has failed.
            If .AnnualPremium < 12000 And .PremiumPaymentTerm = 10 And bPTCorrect = True Then
                bPTCorrect = False
                strValidationMsg.Append("Min Annual Premium for 10 yers term cannot be less then 12000; ")
            End If

            ' With a 7-year payment term, an annual premium of 15000 passes the general 12000
            ' floor but fails this 18000 floor.
            If .AnnualPremium < 18000 And .PremiumPaymentTerm = 7 And bPTCorrect = True Then
                bPTCorrect = False
                strValidationMsg.Append("Min Annual Premium for 10 yers term cannot be less then 18000; ")

            End If


            ' The death benefit must exactly equal annual premium × payment term. For example,
            ' 18000 × 7 requires 126000.
            If .AnnualPremium * .PremiumPaymentTerm <> .DeathBenefit Then

                bPTCorrect = False
                strValidationMsg.Append("Invalid Death Benefit; ")

            End If

        End With


        Return strValidationMsg.ToString

    End Function

    Private Sub ChangeInLASection()
        'This Function will update LA record.
        'If value of altered textbox on the LA Section is altered by insured, this function is called to update the values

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

    Public Sub UpdateLASection()
        'This function puts applicationnumber to LA Section.
        ' As application number is entered and saved by Insured, entry in textbox on the LA section is disabled.
        ' The value wil remain same for entire session of the application

        'Setting the application number in the class variabe
        AppNo = strApplicationNumber

        txtLAApplicationNo.Enabled = False


        ' Assigning SelectedIndex raises the SelectedIndexChanged handlers above whenever the
        ' index actually changes, so ChangeInLASection can run during this update.
        cmbLAAddressProof.SelectedIndex = intAddressOrPhotoProof
        cmbLAAddressProof.Enabled = False
        cmbLAIdentityProof.SelectedIndex = intIdentityProof
        cmbLAIdentityProof.Enabled = False
        cmbLAIncomeProof.SelectedIndex = intIncomeProof
        cmbLAIncomeProof.Enabled = False

        ' Each value saved for the session is written back, and its control is disabled, so the LA
        ' section can no longer be edited for this application.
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
#End Region

#Region "FUND"
    Public Overrides Sub PopulateUpfront()

        'This function is called from the frmscr007 to populate Cash value fields in the frmScrFundDetailsNew
        'Only when the screen is used to edit data

        'Test if data is loaded from exe

        If LoadComplete And LoadEXE Then
            ValidateInputData()
            AllocateUpfrontValues()
        End If

    End Sub

    Private Function AllocateUpfrontValues()

    End Function
    Private Sub RdbFundAllc_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles RdbFundAllc.CheckedChanged
        PnlATPATS.Visible = False
        PnlFundAllc.Visible = True
        ' The fund lists are emptied here because RdbATPATS_CheckedChanged appends items without
        ' clearing. Without this step the lists would gain duplicates each time ATP/ATS is chosen.
        cmbFunds.Items.Clear()
        txtFundName.Text = ""
        CmbAtpFund.Items.Clear()
        CmbTransferMonth.Items.Clear()
    End Sub

    Private Sub cmbFunds_SelectedIndexChanged1(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbFunds.SelectedIndexChanged
        txtFundName.Text = cmbFunds.Text
    End Sub

    Private Sub RdbATPATS_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles RdbATPATS.CheckedChanged

        PnlATPATS.Visible = True
        PnlFundAllc.Visible = False

        ' Items are appended on every call, so the lists stay single only if
        ' RdbFundAllc_CheckedChanged cleared them in between.
        cmbFunds.Items.Add("Income Fund")

        CmbAtpFund.Items.Add("Bluechip Fund")
        CmbAtpFund.Items.Add("Multicapgrowth Fund")
        CmbAtpFund.Items.Add("Maximiser V")
        CmbAtpFund.Items.Add("Opportunities Fund")


        CmbTransferMonth.Items.Add("1")
        CmbTransferMonth.Items.Add("15")

        ' Every fund-distribution box is reset to 0 when ATP/ATS is chosen.
        txtFRDGrowth.Text = CStr(0)
        txtFRDMultiplier.Text = CStr(0)
        txtFRDRICH.Text = CStr(0)
        txtFRDFlexiBal.Text = CStr(0)
        txtFRDBalance.Text = CStr(0)
        txtFRDProtecter.Text = CStr(0)
        txtFRDPreserver.Text = CStr(0)
        txtFRDRGFFund5.Text = CStr(0)
        txtFRDRGFFund10.Text = CStr(0)
        txtFRDMaxV.Text = CStr(0)

        CmbAtpFund.SelectedIndex = 0
        ' Selecting index 0 raises cmbFunds_SelectedIndexChanged1, which copies "Income Fund" into
        ' txtFundName.
        cmbFunds.SelectedIndex = 0
        CmbTransferMonth.SelectedIndex = 0


    End Sub
#End Region


    Public Overrides Sub MaritalChange()
        'POS
        Select Case UCase(MaritalStatus)
            Case "MARRIED"
                cmbPODSPMonth.Visible = True
                cmbPODSPDay.Visible = True
                cmbPODSPYear.Visible = True
                lblPODSpouseDataofBirth.Visible = True
                txtPODSpouseAge.Visible = True
                lblSpouseAGe.Visible = True
            Case Else
                lblPODSpouseDataofBirth.Visible = False
                cmbPODSPMonth.Visible = False
                cmbPODSPDay.Visible = False
                cmbPODSPYear.Visible = False
                txtPODSpouseAge.Visible = False
                lblSpouseAGe.Visible = False
        End Select

    End Sub

    Private Sub txtModalPremium_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        'UC 017 Changes
        If sender.Text = String.Empty Then
            sender.Text = 0
        End If
    End Sub
    Private Sub txtModalPremium_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        'UC 017 Changes
        Dim asci As Integer
        asci = Asc(e.KeyChar)
        ' The return value of onlynumber sets Handled; True stops the key from reaching the text
        ' box.
        e.Handled = onlynumber(asci)
    End Sub
    Private Sub txtLACollectedFirstPremium_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtLACollectedFirstPremium.TextChanged
        Enable_PAn()
    End Sub

    Private Sub cmbLAPayModeFPD_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbLAPayModeFPD.SelectedIndexChanged
        Enable_PAn()
    End Sub
    ' Index of the first-premium pay mode in cmbLAPayModeFPD (Cheque, Cash, Demand Draft, ...).
    Private Enum Payment_Mode
        By_Cheque = 0
    End Enum
    Sub Enable_PAn()
        ' An empty TotalFPD leaves the checkboxes and flags as they are; a non-empty value must
        ' parse as a Double.
        If TotalFPD <> "" Then
            ' The checkboxes are enabled only for payment by cheque with a total of at least
            ' 45000. For example, 50000 by cheque enables them, while 50000 in another mode
            ' disables them and clears all three flags.
            If cmbLAPayModeFPD.SelectedIndex = Payment_Mode.By_Cheque AndAlso Double.Parse(TotalFPD) >= 45000 Then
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
    Private Sub ChkPan_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ChkPan.CheckedChanged
        ' The three declaration flags are kept mutually exclusive: whichever becomes True clears
        ' the other two. Each handler tests its flag rather than the checkbox state.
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

End Class
