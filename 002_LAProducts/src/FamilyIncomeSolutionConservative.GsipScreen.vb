' Screen logic for the Family Income Solution Conservative product: it validates GSIP inputs, adds
' the product's premium to the combo, keeps the LA (life assured) section in step with the shared
' Common values, and gates the PAN, Form 60 and NRI options. Edits to LA controls run
' ChangeInLASection, which pushes the section to every product through objFrmProduct.
' UpdateLASection goes the other way: it loads Common values into the controls and locks them. The
' three PAN-related handlers and Enable_PAn share the IsPan, IsForm60 and IsPanDeclarationNRI
' flags, so at most one of them stays set.
Imports System.Data.SqlClient
Imports System.Text

Partial Public Class FamilyIncomeSolutionConservative
    Inherits Product

    Public Overrides Sub InsertProdToCombo()
        ' The combo premium is recalculated first, so txtModalPremium holds the current figure
        ' before it is read.
        CalculateComboPremium()
        ' The modal premium text is passed both as the premium and as the yearly amount.
        ' Convert.ToInt64 needs whole-number text, which the KeyPress and TextChanged handlers
        ' below help ensure.
        InsertIntoCombo(StrProductName, CInt(Convert.ToInt64(txtModalPremium.Text)), "Yearly", CInt(Convert.ToInt64(txtModalPremium.Text)))
    End Sub


    ''' <summary>
    ''' Parses the trimmed XML text into a DataSet, inferring the schema. Any read error gives
    ''' Nothing instead of an exception, so callers must check for Nothing.
    ''' </summary>
    Function create_dataSet(ByVal str As StringBuilder) As DataSet
        Dim ds As New DataSet
        Dim xmlreader As System.Xml.XmlTextReader
        xmlreader = New System.Xml.XmlTextReader(New System.IO.StringReader(str.ToString().Trim()))
        Try
            ds.ReadXml(xmlreader, XmlReadMode.Auto)
            Return ds
        Catch ex As Exception
            ds = Nothing
            Return ds
        End Try
    End Function

    ''' <summary>
    ''' Turns a per-instalment premium into an annual amount by frequency code. 0 gives ×1 and 1
    ''' gives ×2; every other code gives ×12. For example, 1500 with code 1 gives 3000, and with
    ''' code 3 gives 18000.
    ''' </summary>
    Private Function CalcAnnualPremium_GSIP(ByVal dAnnualPremium_GSIP As Double, ByVal iPremFrequency_GSIP As Integer) As Double
        If iPremFrequency_GSIP = "0" Then
            Return dAnnualPremium_GSIP * 1
        ElseIf iPremFrequency_GSIP = "1" Then
            Return dAnnualPremium_GSIP * 2
        Else
            Return dAnnualPremium_GSIP * 12
        End If
    End Function


    ''' <summary>
    ''' Deletes every row of the GSIP table. It returns True unless the database call throws, in
    ''' which case it returns False.
    ''' </summary>
    Public Function ClearGSIP() As Boolean
        Dim str As String
        ' The array has two slots, but only the first gets a statement.
        Dim aryQuery(1) As String
        ClearGSIP = True
        Try
            str = "Delete * from GSIP"
            aryQuery(0) = str
            objDB.ExecuteNonSql(aryQuery)
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Collects every failed rule as a "; "-terminated message, so an empty string results when all
    ''' checks pass. isValid is never returned; it only controls whether the two term-specific
    ''' premium checks add their messages.
    ''' </summary>
    Public Function ValidateInputs_GSIP(ByVal objTradInput As TradInputParameter) As String
        Dim Msg As New StringBuilder("")
        Dim isValid As Boolean = True
        'Validations on Premium Payment Term
        If (objTradInput.PremiumPaymentTerm <> 7 And objTradInput.PremiumPaymentTerm <> 10) Then
            Msg.Append("Premium Payment Term should be either 7 or 10 years; ")
            isValid = False
        End If
        ' Premium term 7 requires term 15 and premium term 10 requires term 20. For any other
        ' premium term, the third branch only checks that the term is 15 or 20.
        If objTradInput.PremiumPaymentTerm = 7 And objTradInput.Term <> 15 Then
            isValid = False
            Msg.Append("Invalid Term, it should be 15 for a Premium Payment term of 7 years; ")
        ElseIf objTradInput.PremiumPaymentTerm = 10 And objTradInput.Term <> 20 Then
            isValid = False
            Msg.Append("Invalid Term, it should be 20 for a Premium Payment term of 10 years; ")
        ElseIf objTradInput.Term <> 20 And objTradInput.Term <> 15 Then
            isValid = False
            Msg.Append("Invalid Term, it should be 20 or 15 years; ")
        ElseIf objTradInput.PremiumPaymentTerm = 10 And objTradInput.Term = 20 Then
            isValid = True
        ElseIf objTradInput.PremiumPaymentTerm = 7 And objTradInput.Term = 15 Then
            isValid = True
        End If
        'validations on Age
        If objTradInput.Age >= 0 And objTradInput.Age <= 60 Then
            If objTradInput.Age + objTradInput.Term < 18 Then
                isValid = False
                Msg.Append("Maturity age cannot be less then 18; ")
            End If
        Else
            isValid = False
            Msg.Append("Invalid entry Age; ")
        End If
        'validations on Annual Premium
        If objTradInput.AnnualPremium < 12000 Then
            isValid = False
            Msg.Append("Annual Premium cannot be less then 12000; ")
        End If
        If (objTradInput.AnnualPremium < 12000) And (objTradInput.PremiumPaymentTerm = 10) And (isValid) Then
            isValid = False
            Msg.Append("Min Annual Premium for 10 yers term cannot be less then 12000; ")
        End If
        ' Runs only when no earlier rule failed. For example, premium term 7, term 15, age 30,
        ' premium 15000 and death benefit 105000 pass every earlier rule, then fail here because
        ' 15000 is below 18000.
        If (objTradInput.AnnualPremium < 18000) And (objTradInput.PremiumPaymentTerm = 7) And (isValid) Then
            isValid = False
            Msg.Append("Min Annual Premium for 7 yers term cannot be less then 18000; ")
        End If
        'validations on Death Benefit
        If objTradInput.AnnualPremium * objTradInput.PremiumPaymentTerm <> objTradInput.DeathBenefit Then
            isValid = False
            Msg.Append("Invalid Death Benefit; ")
        End If

        Return (Msg.ToString)
    End Function


    ''' <summary>
    ''' Clears Common.blnSetData before SetLADetails and the product form's update run, then lets
    ''' objFrmProduct copy the LA data into all products.
    ''' </summary>
    Private Sub ChangeInLASection()
        Common.blnSetData = False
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
    ''' Copies the shared Common values into the LA fields and disables each control, so this
    ''' product cannot change them. Setting a combo's SelectedIndex to a new value raises
    ''' SelectedIndexChanged, which re-runs ChangeInLASection.
    ''' </summary>
    Sub UpdateLASection()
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
    Public Overrides Sub PopulateUpfront()
        ' Upfront values are validated and allocated only after the screen has loaded and the
        ' LoadEXE flag is set.
        If LoadComplete And LoadEXE Then
            ValidateInputData()
            AllocateUpfrontValues()
        End If
    End Sub

    Private Function AllocateUpfrontValues()

    End Function

    Public Overrides Sub MaritalChange()
        ' The comparison ignores case. Only "MARRIED" shows the spouse date-of-birth and age
        ' controls; any other status hides them.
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


    Private Sub txtModalPremium_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Replaces an emptied box with 0, so the whole-number conversion in InsertProdToCombo
        ' always has a number to read.
        If (Object.Equals(sender.Text, String.Empty)) Then
            sender.Text = 0
        End If
    End Sub

    Private Sub txtModalPremium_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim keyAscii As Integer = Asc(e.KeyChar)
        ' Common.onlynumber's result becomes Handled, and a True result drops the key.
        e.Handled = Common.onlynumber(keyAscii)
    End Sub

    Private Sub txtLACollectedFirstPremium_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtLACollectedFirstPremium.TextChanged
        Enable_PAn()
    End Sub

    Private Sub cmbLAPayModeFPD_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbLAPayModeFPD.SelectedIndexChanged
        Enable_PAn()
    End Sub


    Public Sub Enable_PAn()
        ' An empty TotalFPD leaves the checkboxes as they are. Otherwise the PAN options are
        ' enabled only when payment mode index 0 is selected and the total is at least 45000. For
        ' example, 50000 enables them; 44999 disables them and clears all three flags.
        If TotalFPD <> "" Then
            If (Me.cmbLAPayModeFPD.SelectedIndex = 0) And (Double.Parse(TotalFPD) >= 45000.0) Then
                Me.ChkPan.Enabled = True
                Me.chkFrm60.Enabled = True
                Me.ChkNRI.Enabled = True
            Else
                Me.ChkPan.Enabled = False
                Me.chkFrm60.Enabled = False
                Me.IsPan = False
                Me.IsForm60 = False
                Me.IsPanDeclarationNRI = False
                Me.ChkNRI.Enabled = False
            End If
        End If
    End Sub


    Private Sub ChkPan_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ChkPan.CheckedChanged
        ' Choosing PAN clears Form 60 and the NRI declaration. The two handlers below do the same
        ' for their own option, so only one choice stays set.
        If Me.IsPan = True Then
            Me.IsForm60 = False
            Me.IsPanDeclarationNRI = False
        End If
    End Sub

    Private Sub chkFrm60_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkFrm60.CheckedChanged
        If Me.IsForm60 = True Then
            Me.IsPan = False
            Me.IsPanDeclarationNRI = False
        End If
    End Sub

    Private Sub chkNRI_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ChkNRI.CheckedChanged
        If Me.IsPanDeclarationNRI = True Then
            Me.IsPan = False
            Me.IsForm60 = False
        End If
    End Sub

End Class
