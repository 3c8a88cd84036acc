' Partial form class for an installment-based product that validates its plan inputs, keeps the
' life-assured section in step with the owning product form, and switches between two fund panels.
' Edits to life-assured controls go through ChangeInLASection, which re-reads the section with
' SetLADetails and then pushes it to every product through objFrmProduct. UpdateLASection runs the
' other way: it copies stored values into the controls and locks them. A second cluster of
' handlers enables the PAN, Form 60 and NRI declaration options from the first-premium total and
' pay mode, and keeps those three flags mutually exclusive.
Imports System.Text
Imports System.IO
Imports System.Xml

Partial Public Class InstallmentBasedSolution
    Inherits Product

    Public Overrides Sub InsertProdToCombo()

        ' Premium is recalculated first; an empty result is then replaced by 0, which VB turns
        ' into the text "0", so later numeric reads see a number.
        Call CalculateComboPremium()
        If txtModalPremium.Text = "" Then
            txtModalPremium.Text = 0
        End If
    End Sub
    ''' <summary>
    ''' Trims the built XML text and loads it into a new DataSet, letting ReadXml infer or read the
    ''' schema. Any parse failure is swallowed and Nothing is returned, so callers must test the
    ''' result before use.
    ''' </summary>
    Function create_dataSet(ByVal str As StringBuilder) As DataSet
        Dim dSet As New DataSet()
        Dim reader As XmlTextReader
        Dim strReader As New StringReader(str.ToString.Trim())
        reader = New XmlTextReader(strReader)
        Try
            dSet.ReadXml(reader, XmlReadMode.Auto)
            Return dSet
        Catch e As Exception
            dSet = Nothing
            Return dSet
        End Try


    End Function
    ''' <summary>
    ''' Maps a frequency code to a multiplier applied to the premium: 0 gives x1, 1 gives x2, and
    ''' any other code gives x12. For example, 1000 with code 1 returns 2000, and with code 5
    ''' returns 12000. The Integer is compared against string literals, which VB converts before
    ''' comparing.
    ''' </summary>
    Private Function CalcAnnualPremium_GSIP(ByVal dAnnualPremium_GSIP As Double, ByVal iPremFrequency_GSIP As Integer) As Double
        Dim dFinalPrem As Double
        If (iPremFrequency_GSIP = "0") Then
            'Yearly 
            dFinalPrem = dAnnualPremium_GSIP * 1
        Else
            If (iPremFrequency_GSIP = "1") Then
                dFinalPrem = dAnnualPremium_GSIP * 2
            Else
                'Monthly
                dFinalPrem = dAnnualPremium_GSIP * 12
            End If
        End If
        Return dFinalPrem
    End Function


    Public Function ClearGSIP() As Boolean
        Dim bResult As Boolean = True
        Dim sSQL(1) As String
        Try
            ' Removes every row from the GSIP table; any exception from the database call makes
            ' the function return False instead of propagating.
            sSQL(0) = "Delete * from GSIP"
            objDB.ExecuteNonSql(sSQL)
        Catch ex As Exception
            bResult = False
        End Try
        Return bResult
    End Function

    ''' <summary>
    ''' Collects every failed rule as a message ending in "; " and returns the joined text. An empty
    ''' string means all checks passed.
    ''' </summary>
    Public Function ValidateInputs_GSIP(ByVal objTradInput As TradInputParameter) As String
        Dim sb As New StringBuilder("")
        Dim bResult As Boolean = True
        ' Allowed combinations are term 7 with policy term 15, and term 10 with policy term 20. If
        ' the premium term is neither 7 nor 10, the ElseIf chain only checks that the policy term
        ' is 15 or 20. For example, premium term 8 with policy term 15 yields just the first
        ' message.
        If objTradInput.PremiumPaymentTerm <> 7 And objTradInput.PremiumPaymentTerm <> 10 Then
            sb.Append("Premium Payment Term should be either 7 or 10 years; ")
            bResult = False
        End If

        If (objTradInput.PremiumPaymentTerm = 7) And (objTradInput.Term <> 15) Then
            bResult = False
            sb.Append("Invalid Term, it should be 15 for a Premium Payment term of 7 years; ")
        ElseIf (objTradInput.PremiumPaymentTerm = 10) And (objTradInput.Term <> 20) Then
            bResult = False
            sb.Append("Invalid Term, it should be 20 for a Premium Payment term of 10 years; ")
        ElseIf objTradInput.Term <> 20 And objTradInput.Term <> 15 Then
            bResult = False
            sb.Append("Invalid Term, it should be 20 or 15 years; ")
        ElseIf (objTradInput.PremiumPaymentTerm = 10 And objTradInput.Term = 20) Then
            bResult = True
        ElseIf (objTradInput.PremiumPaymentTerm = 7 And objTradInput.Term = 15) Then
            bResult = True
        End If

        ' Age must be within 0 to 60 inclusive, and Age plus Term must reach 18. With term 15, an
        ' entry age of 2 fails (17) and an age of 3 passes.
        If (objTradInput.Age >= 0 And objTradInput.Age <= 60) Then
            If (objTradInput.Age + objTradInput.Term) < 18 Then
                bResult = False
                sb.Append("Maturity age cannot be less then 18; ")
            End If
        Else
            bResult = False
            sb.Append("Invalid entry Age; ")
        End If

        If objTradInput.AnnualPremium < 12000.0 Then
            bResult = False
            sb.Append("Annual Premium cannot be less then 12000; ")
        End If


        If objTradInput.AnnualPremium < 12000.0 And objTradInput.PremiumPaymentTerm = 10 And bResult = True Then
            bResult = False
            sb.Append("Min Annual Premium for 10 yers term cannot be less then 12000; ")
        End If

        ' Fires only when no earlier rule failed. For example, premium term 7, policy term 15, age
        ' 30 and annual premium 15000 pass the general 12000 floor but get this message.
        If objTradInput.AnnualPremium < 18000.0 And objTradInput.PremiumPaymentTerm = 7 And bResult = True Then
            bResult = False
            sb.Append("Min Annual Premium for 7 yers term cannot be less then 18000; ")
        End If

        ' Death benefit must equal annual premium times premium term exactly, as a Double
        ' comparison: 12000 over 10 years needs exactly 120000.
        If Not (objTradInput.AnnualPremium * objTradInput.PremiumPaymentTerm = objTradInput.DeathBenefit) Then
            bResult = False
            sb.Append("Invalid Death Benefit; ")
        End If
        Return sb.ToString()
    End Function

    Private Sub ChangeInLASection()
        ' Clears the flag before SetLADetails re-reads the section; the refreshed details are then
        ' handed to the owning form, which applies them to all products.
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
    ''' Loads the stored application values into the section and disables each control so the
    ''' section becomes read-only. Changing a combo's SelectedIndex raises its SelectedIndexChanged,
    ''' which runs ChangeInLASection.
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
    'Validates the input data and allocates the upfront values
    Public Overrides Sub PopulateUpfront()
        ' Both load flags must be set, so nothing is validated while the form is still loading.
        If LoadComplete And LoadEXE Then
            ValidateInputData()
            Call AllocateUpfrontValues()
        End If
    End Sub

    Private Function AllocateUpfrontValues()

    End Function



    Private Sub RdbFundAllc_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RdbFundAllc.CheckedChanged
        PnlATPATS.Visible = False
        PnlFundAllc.Visible = True
        ' Emptying these lists leaves them clean for RdbATPATS_CheckedChanged, which adds its
        ' entries without checking for existing ones.
        cmbFunds.Items.Clear()
        txtFundName.Text = ""
        CmbAtpFund.Items.Clear()
        CmbTransferMonth.Items.Clear()
    End Sub

    Private Sub cmbFunds_SelectedIndexChanged1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbFunds.SelectedIndexChanged
        txtFundName.Text = cmbFunds.Text
    End Sub

    Private Sub RdbATPATS_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RdbATPATS.CheckedChanged
        PnlATPATS.Visible = True
        PnlFundAllc.Visible = False
        ' Fills the fund, ATP fund and transfer-day lists, resets every FRD share to 0, then
        ' selects the first entry of each list. Selecting index 0 in cmbFunds raises
        ' cmbFunds_SelectedIndexChanged1, which copies "Income Fund" into txtFundName.
        cmbFunds.Items.Add("Income Fund")
        CmbAtpFund.Items.Add("Bluechip Fund")
        CmbAtpFund.Items.Add("Multicapgrowth Fund")
        CmbAtpFund.Items.Add("Maximiser V")
        CmbAtpFund.Items.Add("Opportunities Fund")
        CmbTransferMonth.Items.Add("1")
        CmbTransferMonth.Items.Add("15")
        txtFRDGrowth.Text = Convert.ToString(0)
        txtFRDMultiplier.Text = Convert.ToString(0)
        txtFRDRICH.Text = Convert.ToString(0)
        txtFRDFlexiBal.Text = Convert.ToString(0)
        txtFRDBalance.Text = Convert.ToString(0)
        txtFRDProtecter.Text = Convert.ToString(0)
        txtFRDPreserver.Text = Convert.ToString(0)
        txtFRDRGFFund5.Text = Convert.ToString(0)
        txtFRDRGFFund10.Text = Convert.ToString(0)
        txtFRDMaxV.Text = Convert.ToString(0)
        CmbAtpFund.SelectedIndex = 0
        cmbFunds.SelectedIndex = 0
        CmbTransferMonth.SelectedIndex = 0
    End Sub

    Public Overrides Sub MaritalChange()
        ' Comparison ignores case. Any status other than married, including empty, hides the
        ' spouse date-of-birth and age controls.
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

        ' Sender is used late-bound. An empty box is reset to "0"; the TextChanged raised by that
        ' assignment finds text present and stops.
        If Object.Equals(sender.Text, String.Empty) Then
            sender.Text = 0
        End If
    End Sub
    Private Sub txtModalPremium_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtFRDProtecter.KeyPress, txtFRDBalance.KeyPress, txtFRDGrowth.KeyPress, txtFRDRGFFund5.KeyPress, txtFRDRGFFund10.KeyPress, txtFRDFlexiBal.KeyPress, txtFRDRICH.KeyPress, txtFRDMultiplier.KeyPress, txtFRDMaxV.KeyPress, txtFRDPreserver.KeyPress
        Dim asciicode As Integer
        ' Passes the character code to onlynumber; when it returns True the key is marked handled
        ' and never reaches the box. The same filter serves all ten FRD share boxes.
        asciicode = Asc(e.KeyChar)
        e.Handled = onlynumber(asciicode)
    End Sub
    Private Sub txtLACollectedFirstPremium_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtLACollectedFirstPremium.TextChanged
        Enable_PAn()
    End Sub

    Private Sub cmbLAPayModeFPD_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbLAPayModeFPD.SelectedIndexChanged
        Enable_PAn()
    End Sub

    Public Sub Enable_PAn()
        ' Nothing changes while TotalFPD is empty. Otherwise the three options are enabled only
        ' when pay mode index 0 is chosen and the total is at least 45000. For example, 50000
        ' enables them, while 40000 disables them and clears all three flags.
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


    Private Sub ChkPan_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChkPan.CheckedChanged
        ' The three declarations are mutually exclusive: setting one clears the other two. If
        ' clearing a flag unticks its box, that box's handler finds its own flag False and does
        ' nothing, so the handlers do not loop.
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
