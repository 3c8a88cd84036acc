' Drives the entry screen for a retirement product. On load it sets age and premium limits, fills
' the sales-channel and proof drop-downs, and seeds a spouse birth date. It also derives a sum
' assured from the modal premium and an age-based multiple held in EbiInput.SAOption. Later age or
' payment-mode changes recompute that multiple and the sum assured, and refresh upfront values
' only once both LoadComplete and LoadEXE are set. ValidateInputData turns the payment-frequency
' text into a frequency count and mode loading, then checks age, minimum modal premium and fund
' split before the EBI button generates output.
Partial Public Class CashrichRetirementSolution

    Inherits Product

    Private Sub GincomePlan_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Dim i As Integer
        ' Kept False until the end of loading so that change handlers fired while controls are
        ' being filled skip their recalculation.
        LoadComplete = False
        btnDelete.Visible = blnShowDeleteButton
        If Common.blnSetData = True Then
            'REPLICATE THE SAME FUNCTIONALITY AS IN SET DATA
            Call UpdateLASection()
        End If

        ' The frequency text is fixed to "Yearly", which ValidateInputData maps to a frequency of
        ' 1 with no mode loading.
        EbiInput.PremiumPaymentFrequencyDesc = "Yearly"
        ' The multiple is 10 for ages 35 to 54 and 7 for ages 55 to 60; any other age gives 0. At
        ' age 40 with a premium of 80000 this gives 80000 × 0.4 × 10 = 320000.
        If Age >= 35 And Age <= 54 Then
            EbiInput.SAOption = (10)
            txtSumAssured.Text = (Convert.ToDouble(txtPODModalPremium.Text) * 0.4) * (10)
        ElseIf Age >= 55 And Age <= 60 Then
            EbiInput.SAOption = (7)
            txtSumAssured.Text = (Convert.ToDouble(txtPODModalPremium.Text) * 0.4) * (7)
        Else
            EbiInput.SAOption = 0
        End If
        objParameterToRead = New EBIParameters
        Dim strLocalProductName As String

        cmbSalesChannel.SelectedIndex = 0
        ' These limits feed ValidateInputData: an age range of 35 to 60 and a minimum annual
        ' premium of 80000, divided by the frequency there.
        iMinAnnualPremium = 80000
        iMinAge = 35
        iMaxAge = 60
        iMinMaturityAge = 45
        iMaxMaturityAge = 80

        txtSumAssured.Text = 0
        txtPODModalPremium.Text = iMinAnnualPremium
        txtSumAssured.Text = strLocalProductName
        ' This is the sum assured left after loading: the minimum premium set above × SAOption ×
        ' 0.4. At age 58 that is 80000 × 7 × 0.4 = 224000, and outside the age bands it is 0.
        txtSumAssured.Text = (Convert.ToDouble(txtPODModalPremium.Text)) * EbiInput.SAOption * 0.4

        cmbSalesChannel.Items.Clear()
        If Common.B_OBTERO_SaleChannel = False Then
            cmbSalesChannel.Items.AddRange(New Object() {"Proprietary", "Agency", "CA, Brokers & Others"})
        Else
            'For OBTERO Sales Channel Designation
            cmbSalesChannel.Items.AddRange(New Object() {"OBTERO Bank", "Bluechip", "OBTERO Securities", "Brokers", "Bajaj Capital"})
        End If

        ' The index is set again because the list was cleared and refilled after the earlier
        ' selection.
        cmbSalesChannel.SelectedIndex = 0
        If blnShowDeleteButton = False Then
            BaseProdPaymentMode = EbiInput.PremiumPaymentFrequencyDesc
        End If

        PopulatePayModeRP(cmbLAIncomeProof, DropDownName.IncomeProof, True)
        PopulatePayModeRP(cmbLAAddressProof, DropDownName.AddressProof, True)
        PopulatePayModeRP(cmbLAIdentityProof, DropDownName.IdentityProof, True)
        PopulatePayModeRP(cmbLAPayModeFPD, DropDownName.PayModeFPD, True)
        iMaxSpouseAge = 99
        iMinSpouseAge = 20
        ' Combo indexes are zero-based, so the 15th of the month selects index 14.
        cmbPODSPDay.SelectedIndex = DatePart("d", Now) - 1
        cmbPODSPMonth.SelectedIndex = DatePart("M", Format(Now, "dd/MMMM/yyyy")) - 1

        ' Years run from the current year minus 99 up to the current year minus 20, oldest first,
        ' which gives 80 entries. Index 0 on the next step therefore selects the oldest year.
        For i = Int32.Parse(DatePart(DateInterval.Year, Now)) - iMaxSpouseAge To Int32.Parse(DatePart(DateInterval.Year, Now)) - iMinSpouseAge
            cmbPODSPYear.Items.Add(i)
        Next
        cmbPODSPYear.SelectedIndex = 0

        ' The date string is built as month/day/year and read in that order, whatever the
        ' machine's date format.
        txtPODSpouseAge.Text = ageCalculation(DateTime.Parse(cmbPODSPMonth.Text & "/" & cmbPODSPDay.Text & "/" & cmbPODSPYear.Text, System.Globalization.CultureInfo.InvariantCulture)).ToString
        Call MaritalChange()
        objParameterToRead = Nothing
        LoadComplete = True
        LoadEXE = True
        AllocateUpfrontValues()
        ' For an existing application, the saved data loads after all defaults are set, so the
        ' saved values replace them.
        If objFrmProduct.Tag.ToString = "Edit" Then
            LoadDataonProduct(strApplicationNumber_ForLoad)
        End If
    End Sub

    Private Sub cmbPODPaymentMode_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' Only the base product, shown without a delete button, passes the mode change on to the
        ' parent form.
        If blnShowDeleteButton = False Then
            objFrmProduct.UpdatePayMode()
        End If
    End Sub

    Sub UpdateMode()

    End Sub

    Public Overrides Sub PopulateTerm()

    End Sub

    Private Sub cmbPODPCD_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Call AgeorPCDChange()
        If LoadComplete And LoadEXE Then
            PopulateUpfront()
        End If
    End Sub

    Overrides Sub DateOfBirthChange()

    End Sub

    ''' <summary>
    ''' Uses the same age bands as loading. For an age outside them, SAOption becomes 0 but the
    ''' sum-assured text keeps its previous value.
    ''' </summary>
    Overrides Sub AgeorPCDChange()

        If Age >= 35 And Age <= 54 Then
            EbiInput.SAOption = 10
            txtSumAssured.Text = (Convert.ToDouble(txtPODModalPremium.Text) * 0.4) * 10
        ElseIf Age >= 55 And Age <= 60 Then
            EbiInput.SAOption = 7
            txtSumAssured.Text = (Convert.ToDouble(txtPODModalPremium.Text) * 0.4) * 7
        Else
            EbiInput.SAOption = 0
        End If

    End Sub


    Private Function ValidateSA(ByVal txtBox As System.Windows.Forms.TextBox) As Boolean
        Return True
    End Function

    Private Sub cmbPODPaymentMode_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

        If LoadComplete = True Then
            If blnShowDeleteButton = False Then BaseProdPaymentMode = EbiInput.PremiumPaymentFrequencyDesc

            If LoadComplete And LoadEXE Then
                PopulateUpfront()
            End If

            ' The annual premium is the modal premium × the frequency last set by
            ' ValidateInputData. For example, 40000 half-yearly gives 80000.
            txtAnnualPremium.Text = Convert.ToString(Double.Parse(txtPODModalPremium.Text) * (intPremiumFrequency))
            ' Here the sum assured is the annual premium × SAOption without the 0.4 factor, so
            ' 80000 at a multiple of 10 gives 800000.
            txtSumAssured.Text = Int32.Parse(txtAnnualPremium.Text) * EbiInput.SAOption

            If blnShowDeleteButton = False Then BaseProdPaymentMode = EbiInput.PremiumPaymentFrequencyDesc
        End If
    End Sub


    Public Overrides Function ValidateInputData() As Boolean
        Dim intTotalFund As Integer = 0

        ' The two fund percentages are parsed with Convert.ToInt64, so an empty or non-numeric box
        ' throws before any message is shown.
        intTotalFund = Convert.ToInt64(TxtBalancedFund.Text) + Convert.ToInt64(TxtSecureFund.Text)

        Dim sMode As String
        sMode = EbiInput.PremiumPaymentFrequencyDesc.ToUpper
        ' Matching uses the upper-cased description. Half-yearly gives 2 payments with 2.5%
        ' loading, every monthly variant gives 12 with 4.5%, and anything unrecognised is treated
        ' as yearly.
        Select Case sMode
            Case "ANNUAL", "YEARLY"
                intPremiumFrequency = 1
                dblMode = 0
            Case "HALF-YEARLY"
                intPremiumFrequency = 2
                dblMode = 2.5 / 100
            Case "MONTHLY-CASH/CHEQUE", "MONTHLY-CASH", "MONTHLY-CHEQUE", "MONTHLY-DEMAND DRAFT", "MONTHLY-PDC"
                intPremiumFrequency = 12
                dblMode = 4.5 / 100
            Case "MONTHLY-CREDIT CARD", "MONTHLY-DIRECT DEBIT", "MONTHLY-ECS", "MONTHLY-CC", "MONTHLY-DD"
                intPremiumFrequency = 12
                dblMode = 4.5 / 100
            Case Else
                intPremiumFrequency = 1
                dblMode = 0
        End Select

        ' When the shared basic check returns True, Exit Function returns the Boolean default,
        ' False, and the product checks below are skipped.
        If objFrmProduct.ValidateBasicInput() Then
            Exit Function
        End If

        If Age < iMinAge Then
            MessageBox.Show("Minimum age should be " & iMinAge, StrProductName, MessageBoxButtons.OK)
            Return False
        ElseIf Age > iMaxAge Then
            MessageBox.Show("Maximum age should be " & iMaxAge, StrProductName, MessageBoxButtons.OK)
            Return False
        ElseIf Int32.Parse(txtPODModalPremium.Text) < Math.Round(iMinAnnualPremium / intPremiumFrequency) Then
            MessageBox.Show("Modal Premium should not be less than  " & Math.Round(iMinAnnualPremium / intPremiumFrequency), StrProductName)
            txtPODModalPremium.Focus()
            txtPODModalPremium.Text = Math.Round(iMinAnnualPremium / intPremiumFrequency)
            Return False
        ElseIf intTotalFund = 0 Then
            MessageBox.Show("Please enter Fund Allocation", StrProductName, MessageBoxButtons.OK)
            TxtBalancedFund.Focus()
            Return False
        ElseIf intTotalFund <> 100 Then
            ' For example, fund values of 60 and 30 report "adding up to 90%".
            MessageBox.Show("Your fund allocation is adding up to " & intTotalFund & "% instead of 100%. Please re-enter values", StrProductName, MessageBoxButtons.OK)
            Return False
        End If
        Return True
    End Function


    Private Sub txtPODSumAssured_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs)
        PopulateUpfront()
    End Sub
    Private Sub txtNumeric_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim KeyAscii As Integer = Asc(e.KeyChar)
        ' The result of onlynumber goes into Handled; True stops the key from reaching the text
        ' box.
        e.Handled = onlynumber(KeyAscii)
    End Sub

    Sub btnGenerateQPE_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Call QPE(objFrmProduct, "QPE\QPE_ULIP.rpt")
    End Sub

    Private Sub PureProtect_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Disposed
        objParameterToRead = Nothing
    End Sub

    Private Sub btnGenerateEBI_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGenerateEBI.Click
        Combo = False
        ' EBI_Generate runs only after validation passes, with the wait cursor shown while it
        ' works.
        If ValidateInputData() = False Then
            Exit Sub
        End If
        Cursor = Cursors.WaitCursor
        EBI_Generate()
        Cursor = Cursors.Default
    End Sub


    Public Overrides Sub InsertProdToCombo()

        If AgeProofType(AgeProof) Then
            InsertIntoCombo(StrProductName, txtPODModalPremium.Text, EbiInput.PremiumPaymentFrequencyDesc, txtPODModalPremium.Text)
        Else
            InsertIntoCombo(StrProductName, txtPODModalPremium.Text, EbiInput.PremiumPaymentFrequencyDesc, txtPODModalPremium.Text)
        End If

    End Sub

End Class
