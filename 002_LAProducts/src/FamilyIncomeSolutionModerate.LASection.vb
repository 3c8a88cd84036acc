' Runs the life-assured (LA) section of a product form and supplies its helpers: adding the
' product to a combo, turning an XML string into a DataSet, annualizing and validating GSIP
' premiums, clearing the GSIP table, and gating the PAN/Form 60/NRI checkboxes. Every LA control
' change goes through ChangeInLASection, which rebuilds the LA details and pushes them to all
' products via objFrmProduct. UpdateLASection goes the other way: it loads the stored LA values
' into the controls and locks them. Enable_PAn and the three checkbox handlers share the IsPan,
' IsForm60 and IsPanDeclarationNRI flags, which keep at most one of those declarations set.
Imports ProductLibrary.CalPrem.clsLifeGen.clsLifeGen
Imports CrystalDecisions.CrystalReports
Imports CrystalDecisions.Windows.Forms
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports VB = Microsoft.VisualBasic
Imports iTextSharp.text.pdf
Imports iTextSharp.text
Imports System.Text
Imports System.IO

Partial Public Class FamilyIncomeSolutionModerate
    Inherits Product

    ''' <summary>
    ''' CalculateComboPremium runs first so txtModalPremium holds a current value before it is read.
    ''' The premium is passed twice with a "Yearly" mode, and its text must be a whole number or
    ''' Convert.ToInt64 throws.
    ''' </summary>
    Public Overrides Sub InsertProdToCombo()
        CalculateComboPremium()
        InsertIntoCombo(StrProductName, Convert.ToInt64(txtModalPremium.Text), "Yearly", Convert.ToInt64(txtModalPremium.Text))
    End Sub

    Public Function create_dataSet(ByVal str As StringBuilder) As DataSet
        Dim ds As New DataSet 'Variable For DataSet
        Dim xmlRead As New System.Xml.XmlTextReader(New StringReader(str.ToString.Trim))
        ' With no resolver, the reader fetches no external resources such as DTDs or referenced
        ' entities while parsing.
        xmlRead.XmlResolver = Nothing

        Try
            ' Auto mode uses an inline schema if one is present and otherwise infers tables and
            ' columns from the XML.
            ds.ReadXml(xmlRead, XmlReadMode.Auto) 'Reads The Xml Stream
            Return ds

        Catch ex As Exception
            ' On any parse failure the method returns Nothing instead of throwing, so callers must
            ' check for Nothing.
            ds = Nothing
            Return ds

        End Try
    End Function

    ''' <summary>
    ''' Converts a per-instalment premium to a yearly amount by frequency code: 0 gives ×1, 1 gives
    ''' ×2, and any other code is treated as monthly (×12). For example, 1000 with code 2 gives
    ''' 12000.
    ''' </summary>
    Private Function CalcAnnualPremium_GSIP(ByVal dAnnualPremium_GSIP As Double, ByVal iPremFrequency_GSIP As Integer) As Double
        If iPremFrequency_GSIP = "0" Then
            CalcAnnualPremium_GSIP = dAnnualPremium_GSIP * 1
        ElseIf iPremFrequency_GSIP = "1" Then
            CalcAnnualPremium_GSIP = dAnnualPremium_GSIP * 2
        Else
            ' monthly mode
            CalcAnnualPremium_GSIP = dAnnualPremium_GSIP * 12
        End If
    End Function

    Public Function ClearGSIP() As Boolean
        ' Only the first slot of the statement array is filled before the array is handed to
        ' ExecuteNonSql.
        Dim strsql(1) As String
        Dim blnValue As Boolean = True
        Try
            strsql(0) = "Delete * from GSIP"
            objDB.ExecuteNonSql(strsql)
        Catch ex As Exception
            ' Any exception from the delete is swallowed and reported only as a False return.
            blnValue = False
        End Try
        Return blnValue
    End Function

    ''' <summary>
    ''' Gathers every failed rule into one "; "-separated message, so an empty string means the
    ''' inputs passed.
    ''' </summary>
    Public Function ValidateInputs_GSIP(ByVal objTradInput As TradInputParameter) As String
        Dim strMessage As New StringBuilder("")
        Dim blnStatus As Boolean = True

        If objTradInput.PremiumPaymentTerm <> 7 And objTradInput.PremiumPaymentTerm <> 10 Then
            strMessage.Append("Premium Payment Term should be either 7 or 10 years; ")
            blnStatus = False
        End If

        If objTradInput.PremiumPaymentTerm = 7 And objTradInput.Term <> 15 Then
            blnStatus = False
            strMessage.Append("Invalid Term, it should be 15 for a Premium Payment term of 7 years; ")
        ElseIf objTradInput.PremiumPaymentTerm = 10 And objTradInput.Term <> 20 Then
            blnStatus = False
            strMessage.Append("Invalid Term, it should be 20 for a Premium Payment term of 10 years; ")
        ElseIf (objTradInput.Term <> 20) And (objTradInput.Term <> 15) Then
            blnStatus = False
            strMessage.Append("Invalid Term, it should be 20 or 15 years; ")
        ElseIf objTradInput.PremiumPaymentTerm = 10 And objTradInput.Term = 20 Then
            blnStatus = True
        ElseIf (objTradInput.PremiumPaymentTerm = 7 And objTradInput.Term = 15) Then
            blnStatus = True
        End If

        'chk age validity
        If objTradInput.Age >= 0 And objTradInput.Age <= 60 Then 'check for entry age
            If (objTradInput.Age + objTradInput.Term) < 18 Then 'check for maturity age
                blnStatus = False
                strMessage.Append("Maturity age cannot be less then 18; ")
            End If
        Else
            blnStatus = False
            strMessage.Append("Invalid entry Age; ")
        End If

        If objTradInput.AnnualPremium < 12000 Then
            blnStatus = False
            strMessage.Append("Annual Premium cannot be less then 12000; ")
        End If

        If objTradInput.AnnualPremium < 12000 And objTradInput.PremiumPaymentTerm = 10 And blnStatus Then
            blnStatus = False
            strMessage.Append("Min Annual Premium for 10 yers term cannot be less then 12000; ")
        End If

        ' This rule adds its message only if no earlier check failed. For example, term 7/15, age
        ' 30, premium 15000 and death benefit 105000 produce only this message.
        If objTradInput.AnnualPremium < 18000 And objTradInput.PremiumPaymentTerm = 7 And blnStatus Then
            blnStatus = False
            strMessage.Append("Min Annual Premium for 7 yers term cannot be less then 18000; ")
        End If

        ' The death benefit must equal the annual premium times the payment term, e.g. 12000 × 10
        ' = 120000.
        If (objTradInput.AnnualPremium * objTradInput.PremiumPaymentTerm) <> objTradInput.DeathBenefit Then
            blnStatus = False
            strMessage.Append("Invalid Death Benefit; ")
        End If

        Return strMessage.ToString()
    End Function

    Private Sub ChangeInLASection()
        ' blnSetData is cleared before SetLADetails runs, and the update is then copied to every
        ' product.
        blnSetData = False
        SetLADetails()
        Call objFrmProduct.UpdateLADataINALLPRODUCT()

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
    ''' Copies the stored proof, MICR, PIN, BI, height/weight and nominee values into the LA
    ''' controls and disables each one, making the section read-only. Changing a combo's
    ''' SelectedIndex raises its SelectedIndexChanged handler, which calls ChangeInLASection.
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
        ' Nothing happens until both LoadComplete and LoadEXE are set, and validation runs before
        ' allocation.
        If LoadComplete And LoadEXE Then
            ValidateInputData()
            AllocateUpfrontValues()
        End If
    End Sub

    Private Function AllocateUpfrontValues()

    End Function

    Public Overrides Sub MaritalChange()
        ' The case-insensitive match means "Married" or "married" also shows the spouse
        ' date-of-birth and age controls. Any other status hides them.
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

    Private Sub txtModalPremium_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If Object.Equals(sender.Text, String.Empty) Then
            ' Setting the text to 0 raises TextChanged again, but the new text is not empty, so
            ' the handler does not loop.
            sender.Text = 0
        End If
    End Sub

    Private Sub txtModalPremium_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim iKeyAscii As Integer
        iKeyAscii = Asc(e.KeyChar)
        ' The key is suppressed whenever Common.onlynumber returns True for its character code.
        e.Handled = Common.onlynumber(iKeyAscii)
    End Sub

    ''' <summary>
    ''' A change to either the collected premium or the payment mode re-evaluates whether the PAN
    ''' declarations are allowed.
    ''' </summary>
    Private Sub txtLACollectedFirstPremium_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtLACollectedFirstPremium.TextChanged
        Enable_PAn()
    End Sub

    Private Sub cmbLAPayModeFPD_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbLAPayModeFPD.SelectedIndexChanged
        Enable_PAn()
    End Sub

    Sub Enable_PAn()
        ' When TotalFPD is empty, the checkboxes and flags are left unchanged. Any other text must
        ' parse as a number, or Double.Parse throws.
        If TotalFPD <> "" Then
            ' Enabled only for payment mode index 0 with a total of at least 45000. For example,
            ' 50000 enables the checkboxes, while 44999 disables them and clears all three flags.
            If (cmbLAPayModeFPD.SelectedIndex = 0 AndAlso Double.Parse(TotalFPD) >= 45000) Then
                Me.ChkPan.Enabled = True
                Me.chkFrm60.Enabled = True
                Me.ChkNRI.Enabled = True
            Else
                Me.ChkPan.Enabled = False
                Me.chkFrm60.Enabled = False
                IsPan = False
                IsForm60 = False
                IsPanDeclarationNRI = False
                Me.ChkNRI.Enabled = False
            End If
        End If
    End Sub

    Private Sub ChkPan_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChkPan.CheckedChanged
        ' Selecting PAN clears Form 60 and NRI. Unchecking changes nothing, and the next two
        ' handlers apply the same rule to their own flag.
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
End Class
