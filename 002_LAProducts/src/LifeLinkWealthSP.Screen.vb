' Drives the data-entry screen for a single-premium product. The Load handler reads age, term and
' premium limits from EBIParameters into shared fields, fills the sales-channel, term and
' sum-assured-percentage lists, and sets default premiums before loading a saved application in
' edit mode. Keystroke, TextChanged and Validated handlers keep the premium and fund boxes
' numeric, and keep the sum assured and total first premium in step with the single premium.
' ValidateInputData checks age, premium and fund split against the limits read at load.
' EBI_Generate copies the screen values into EbiInput, empties the LLW table and calls
' GenerateEBI_LLW.
Imports System.Data.OleDb
Partial Public Class LifeLinkWealthSP
    Inherits Product
    ' This is altogether a new product so didnt try to inherit templates but use own coding. the topup part also codedtogether

    Private Sub LifeLinkSuperPension_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        btnDelete.Visible = blnShowDeleteButton
        PopulatePayModeRP(cmbLAPayModeFPD, DropDownName.PayModeFPD, True)
        ' When Common.blnSetData is set, the life-assured section is refreshed before the limits
        ' and lists below are built.
        If Common.blnSetData Then UpdateLASection()
        flgRGF = False
        cmbSalesChannel.Items.Clear()
        ' The sales channel list depends on Common.B_OBTERO_SaleChannel, and the first entry
        ' becomes the default below.
        If Not Common.B_OBTERO_SaleChannel Then
            cmbSalesChannel.Items.AddRange(New Object() {"Proprietary", "Agency", "CA and Brokers"})
        Else
            cmbSalesChannel.Items.AddRange(New Object() {"OBTERO Bank", "Bluechip", "OBTERO Securities", "Brokers", "Bajaj Capital"})
        End If
        ' Each limit is read from EBIParameters with index 0 and kept in fields that PopulateTerm,
        ' ValidateInputData and the premium handlers read later.
        objParameterToRead = New EBIParameters
        iMinVestingAge = objParameterToRead.getValueForSArray("LLW_MinVestingAge", 0)
        iMaxVestingAge = objParameterToRead.getValueForSArray("LLW_MaxVestingAge", 0)
        iMaxAge = objParameterToRead.getValueForSArray("LLW_MaxApplicantAge", 0)
        iMinAge = objParameterToRead.getValueForSArray("LLW_MinApplicantAge", 0)
        iMinTerm = objParameterToRead.getValueForSArray("LLW_MinTerm", 0)
        ' This replaces the minimum age just read, so the lower-age test in ValidateInputData
        ' rejects only negative ages.
        iMinAge = 0
        iMinMaturityAge = objParameterToRead.getValueForSArray("LLW_MinMaturityAge", 0)
        iMaxMaturityAge = objParameterToRead.getValueForSArray("LLW_MaxMaturityAge", 0)
        iMinAP = objParameterToRead.getValueForSArray("LLW_MinAP", 0)
        cmbPODTerm.Items.Clear()
        Dim term As Integer
        term = 10
        ' Only terms 10, 20 and 30 are offered, and a term is kept when Age plus term falls within
        ' the maturity-age limits. For example, with Age 40 and a maximum maturity age of 65,
        ' terms 10 and 20 qualify, but 30 gives 70 and is dropped.
        Do While term <= 30
            If (term + Int32.Parse(Age) >= iMinMaturityAge And term + Int32.Parse(Age) <= iMaxMaturityAge) Then
                cmbPODTerm.Items.Add(term)
            End If
            term = term + 10
        Loop

        If cmbPODTerm.Items.Count > 0 Then
            cmbPODTerm.SelectedIndex = 0
        End If

        ' Both boxes start at 40000. Setting the single premium raises its TextChanged handler,
        ' which also fills the sum assured if a percentage is already selected.
        txtPODSinglePremium.Text = "40000"
        txtPODTotalFirstPremium.Text = "40000"

        MaritalChange()

        cmbPODPortfolioStratergy.SelectedIndex = 0
        cmbSalesChannel.SelectedIndex = 0

        chkFRDRGF.Visible = flgRGF
        btnTopUp.Visible = Common.flgTopUp

        cmbPODSAPerc.Items.Clear()
        ' 125 is the only sum-assured percentage, so the sum assured is always 1.25 times the
        ' single premium.
        cmbPODSAPerc.Items.Add(125)

        cmbPODSAPerc.SelectedIndex = 0
        PopulatePayModeRP(cmbLAIncomeProof, DropDownName.IncomeProof, True)
        PopulatePayModeRP(cmbLAAddressProof, DropDownName.AddressProof, True)
        PopulatePayModeRP(cmbLAIdentityProof, DropDownName.IdentityProof, True)

        If Not blnShowDeleteButton Then
            ' When no delete button is shown, the base payment mode is fixed to Yearly.
            BaseProdPaymentMode = "Yearly"
        End If

        ' In edit mode the saved application is loaded last, so its values overwrite the defaults
        ' set above.
        If objFrmProduct.Tag.ToString = "Edit" Then
            LoadDataonProduct(strApplicationNumber_ForLoad)
        End If

    End Sub

    Public Overrides Sub MaritalChange()
    End Sub

    ''' <summary>
    ''' Rebuilds the term list with the same rule as the Load handler, and disables the list when no
    ''' term fits the maturity-age limits.
    ''' </summary>
    Public Overrides Sub PopulateTerm()
        cmbPODTerm.Items.Clear()
        Dim term As Integer
        term = 10
        Do While term <= 30
            If (term + Int32.Parse(Age) >= iMinMaturityAge And term + Int32.Parse(Age) <= iMaxMaturityAge) Then
                cmbPODTerm.Items.Add(term)
            End If
            term = term + 10
        Loop
        If cmbPODTerm.Items.Count > 0 Then
            cmbPODTerm.Enabled = True
            cmbPODTerm.SelectedIndex = 0
        Else
            cmbPODTerm.Enabled = False
        End If
        ' Below age 7 the percentage is locked to the first entry, which is 125.
        If Age < 7 Then
            cmbPODSAPerc.SelectedIndex = 0
            cmbPODSAPerc.Enabled = False
        Else
            cmbPODSAPerc.Enabled = True
        End If
    End Sub

    Sub btnGenerateQPE_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGenerateQPE.Click
        QPE(objFrmProduct, "QPE\QPE_ULIP.rpt")
    End Sub

    Public Overrides Function ValidateInputData() As Boolean
        If objFrmProduct.ValidateBasicInput Then Return False
        ' Age is checked against the limits read at load, and the message shows the full allowed
        ' range.
        If Age < iMinAge Then
            MessageBox.Show("Invalid Age, valid age " & iMinAge & " to " & iMaxAge, StrProductName, MessageBoxButtons.OK)
            Return False
        End If
        If Age > iMaxAge Then
            MessageBox.Show("Invalid Age, valid age " & iMinAge & " to " & iMaxAge, StrProductName, MessageBoxButtons.OK)
            Return False
        End If
        If (Double.Parse(txtPODSinglePremium.Text) = 0) Then
            MessageBox.Show("Please Enter Single Premium", StrProductName, MessageBoxButtons.OK)
            txtPODSinglePremium.Focus()
            Return False
        End If
        ' The fund split is checked by ValidateNewFunds7, using the seven fund boxes and the
        ' selected strategy index narrowed to Short.
        If Not (ValidateNewFunds7(txtFRDGrowth, txtFRDBalance, txtFRDProtecter, txtFRDPreserver, txtFRDMultiplier, txtFRDRICH, txtFRDFlexiBal, StrProductName, CShort(cmbPODPortfolioStratergy.SelectedIndex))) Then Return False
        Return True
    End Function
    Private Sub cmbPODVestingAge_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbPODVestingAge.SelectedIndexChanged
    End Sub

    Private Sub CalculateTerm()
        ' The term is the vesting age minus Age, for example 60 minus 35 gives 25. Nothing is
        ' written when no vesting age is selected.
        If Age >= 0 And cmbPODVestingAge.SelectedIndex <> -1 Then txtPODTermofpolicy.Text = (Int32.Parse(cmbPODVestingAge.Text) - Int32.Parse(Age)).ToString
    End Sub


    Private Sub txtPODSinglePremium_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtPODSinglePremium.Validated
        ' A premium below the minimum is reset to the minimum in both premium boxes, and focus
        ' returns to the box.
        If (Double.Parse(txtPODSinglePremium.Text)) < iMinAP Then
            MessageBox.Show("Your Premium cannot be less than Rs. " & iMinAP, StrProductName)
            txtPODSinglePremium.Text = iMinAP
            txtPODTotalFirstPremium.Text = iMinAP
            txtPODSinglePremium.Focus()
        Else
            If txtPODSinglePremium.Text <> "" Then
                txtPODSinglePremium.Text = Trim(txtPODSinglePremium.Text)
            End If
            txtPODTotalFirstPremium.Text = txtPODSinglePremium.Text
        End If
        ' A remainder is dropped down to the next lower hundred, and the sum assured is
        ' recomputed. For example, 40150 becomes 40100, and the sum assured becomes 40100 × 125 /
        ' 100 = 50125.
        If Double.Parse(txtPODSinglePremium.Text) Mod 100 > 0 Then
            MessageBox.Show("Premium amount should be multiple of 100, ", StrProductName)
            txtPODSinglePremium.Text = Double.Parse(txtPODSinglePremium.Text) - (Double.Parse(txtPODSinglePremium.Text) Mod 100)
            txtPODSA.Text = Math.Round(Double.Parse(txtPODSinglePremium.Text) * (Int32.Parse(cmbPODSAPerc.Text) / 100), 0)
            txtPODTotalFirstPremium.Text = txtPODSinglePremium.Text
        End If
    End Sub
    Private Sub txtPODSinglePremium_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtPODSinglePremium.KeyPress, txtPODTotalFirstPremium.KeyPress
        Dim sKeyAscii As Integer = Asc(e.KeyChar)
        ' The key is discarded whenever Common.onlynumber returns True for its character code.
        e.Handled = Common.onlynumber(sKeyAscii)
    End Sub
    Private Sub txtFRDGrowth_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtFRDGrowth.KeyPress, txtFRDBalance.KeyPress, txtFRDFlexiBal.KeyPress, txtFRDMultiplier.KeyPress, txtFRDPreserver.KeyPress, txtFRDProtecter.KeyPress, txtFRDRICH.KeyPress
        Dim sKeyAscii As Integer = Asc(e.KeyChar)
        e.Handled = Common.onlynumber(sKeyAscii)
    End Sub
    Private Sub txtFRDGrowth_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtFRDGrowth.TextChanged, txtFRDBalance.TextChanged, txtFRDFlexiBal.TextChanged, txtFRDMultiplier.TextChanged, txtFRDPreserver.TextChanged, txtFRDProtecter.TextChanged, txtFRDRICH.TextChanged
        Try
            ' An empty box is set to 0. This raises TextChanged again, and the new text then
            ' passes the numeric checks.
            If Equals(sender.Text, String.Empty) Then
                sender.Text = 0
                Exit Sub
            End If
            If IsNumeric(sender.Text) Then
                If Double.Parse(sender.Text) < 0 Then
                    MessageBox.Show("Negative values not allowed in Fund value.", StrProductName)
                    ' A negative entry is replaced by its absolute value, for example -15 becomes
                    ' 15. That change raises TextChanged once more.
                    sender.Text = Math.Abs(CInt(sender.Text))
                    Exit Sub
                End If
                ' A value with a fraction is replaced by CInt, which rounds it, for example 12.5
                ' becomes 12 under banker's rounding.
                If Double.Parse(sender.Text) Mod 1 > 0 Then
                    MessageBox.Show("Decimals not allowed in Fund value.", StrProductName)
                    sender.Text = CInt(sender.Text)
                    Exit Sub
                End If
            Else
                MessageBox.Show("Invalid Data, only numeric values allowed.", StrProductName)
                sender.Text = "0"
                Exit Sub
            End If
        Catch ex As Exception
            MessageBox.Show("Invalid Data, only numeric values allowed.", StrProductName)
            sender.Text = "0"
            Exit Sub
        End Try
    End Sub


    Private Sub txtPODSinglePremium_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtPODSinglePremium.TextChanged
        Try
            ' Each valid change keeps the sum assured and total first premium derived from the
            ' single premium. A zero premium, or no selected percentage, leaves both unchanged.
            If IsNumeric(sender.Text) Then
                If String.Equals(txtPODSinglePremium.Text, String.Empty) Then
                    txtPODSinglePremium.Text = 0
                    txtPODSA.Text = 0
                    txtPODTotalFirstPremium.Text = 0
                Else
                    If Double.Parse(txtPODSinglePremium.Text) > 0 And cmbPODSAPerc.Text.Length > 0 Then
                        txtPODSA.Text = Math.Round(Double.Parse(txtPODSinglePremium.Text) * (Int32.Parse(cmbPODSAPerc.Text) / 100), 0)
                        txtPODTotalFirstPremium.Text = txtPODSinglePremium.Text
                    End If
                End If
            Else
                MessageBox.Show("Invalid Data, only numeric values allowed.", StrProductName)
                sender.Text = "0"
                txtPODSA.Text = 0
                txtPODTotalFirstPremium.Text = 0
            End If
        Catch ex As Exception
            MessageBox.Show("Invalid Data, only numeric values allowed.", StrProductName)
            sender.Text = 0
            txtPODSA.Text = 0
            txtPODTotalFirstPremium.Text = 0
            Exit Sub
        End Try
    End Sub

    Private Sub optFRDAnnuityJointWRPP_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
    End Sub

    Private Sub optFRDAnnuityJointWoRPP_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
    End Sub

    Private Sub optFRDAnnuityLifeGuarented_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
    End Sub
    Public Sub UpdateMode()
        Dim index As Int16
        index = cmbLAPayModeFPD.SelectedIndex
        ' The list is refilled with the regular-premium modes, and the earlier position is
        ' restored through SetPayModeIndex.
        PopulatePayModeRP(cmbLAPayModeFPD, DropDownName.PayModeRP, blnShowDeleteButton)
        cmbLAPayModeFPD.SelectedIndex = SetPayModeIndex(index)
    End Sub

    Public Overrides Sub InsertProdToCombo()
        ' Int32.Parse needs both premium boxes to hold whole numbers. The product is always
        ' recorded as Yearly.
        InsertIntoCombo(StrProductName, Int32.Parse(txtPODTotalFirstPremium.Text), "Yearly", Int32.Parse(txtPODSinglePremium.Text))
    End Sub

    Public Overrides Sub EBI_Generate()
        InsertProdToCombo()
        EbiInput.LastName = LastName
        EbiInput.Age = Age
        ' Val reads the leading number from the term text, so an empty selection gives a term of
        ' 0.
        EbiInput.Term = Convert.ToInt32(Val(cmbPODTerm.Text))
        ' A single premium is paid once, so the payment term is 1 and the modal premium equals the
        ' single premium.
        EbiInput.PremiumPaymentTerm = 1
        EbiInput.DeathBenefit = Double.Parse(txtPODSA.Text)
        EbiInput.PremiumAmount = Double.Parse(txtPODSinglePremium.Text)
        EbiInput.ModalPremium = Double.Parse(txtPODSinglePremium.Text)
        EbiInput.PortfolioStratery = cmbPODPortfolioStratergy.SelectedIndex
        EbiInput.PremiumPaymentFrequencyDesc = "Single Premium"

        ' Each fund box holds a whole-number percentage, which is turned into a fraction, for
        ' example 40 becomes 0.40.
        EbiInput.MultiCapGrowthPCT = Val(txtFRDGrowth.Text) / 100
        EbiInput.BluechipPCT = Val(txtFRDRICH.Text) / 100
        EbiInput.OpportunityPCT = Val(txtFRDMultiplier.Text) / 100
        EbiInput.DynamicPEPCT = Val(txtFRDFlexiBal.Text) / 100
        EbiInput.MultiCapBalPCT = Val(txtFRDBalance.Text) / 100
        EbiInput.IncomePCT = Val(txtFRDProtecter.Text) / 100
        EbiInput.MoneyMarketPCT = Val(txtFRDPreserver.Text) / 100

        EbiInput.ServiceTaxNotApplicable = ServiceTaxNotApplicable
        If EbiInput.ServiceTaxNotApplicable Then EbiInput.ULIPTaxPercent = 1.0# Else EbiInput.ULIPTaxPercent = 1.236

        EbiInput.RGF = IIf(chkFRDRGF.Checked, True, False)
        ' This is the tax value EbiInput holds when GenerateEBI_LLW runs, 0 or 0.1236.
        If EbiInput.ServiceTaxNotApplicable Then EbiInput.ULIPTaxPercent = 0 Else EbiInput.ULIPTaxPercent = 0.1236
        If chkFRDRGF.Checked Then EbiInput.RGFTerm = Convert.ToInt32(cmbRGFTerm.Text) Else EbiInput.RGFTerm = 0
        ' Gender is compared without regard to case. Any value other than MALE is given GenderID 2
        ' and the title Ms.
        Select Case UCase(Gender)
            Case "MALE"
                EbiInput.GenderID = 1
                EbiInput.FirstName = "Mr." & FirstName
            Case Else
                EbiInput.GenderID = 2
                EbiInput.FirstName = "Ms." & FirstName
        End Select
        ' The LLW table is emptied before GenerateEBI_LLW runs.
        strSQL(0) = "Delete * from LLW"
        objDB.ExecuteNonSql(strSQL)
        GenerateEBI_LLW()
    End Sub

End Class
