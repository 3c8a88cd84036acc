' Drives the IncomeForever product screen, a Windows Forms product page. On load it fixes the
' payment frequency to Yearly, sets the sum-assured option from the age band and sets fixed age
' and premium limits. It also fills the channel, proof and ECS lists, builds a spouse birth-year
' list and computes the spouse age. LoadComplete and LoadEXE stay off until the lists are filled,
' so the PCD and payment-mode handlers call PopulateUpfront only after loading. ValidateInputData
' sets intPremiumFrequency and dblMode from the frequency text, then checks basic input, age and
' minimum modal premium, and EBI generation runs only when it passes.
Partial Public Class IncomeForever
    Inherits Product


    Private Sub GincomePlan_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim iCount As Integer
        ' Held False while the controls are filled, so the change handlers skip their
        ' recalculation until it is set True near the end.
        LoadComplete = False

        btnDelete.Visible = blnShowDeleteButton

        If blnSetData = True Then UpdateLASection()

        EbiInput.PremiumPaymentFrequencyDesc = "Yearly"
        ' Same bands as AgeorPCDChange: Age 40 gives 10, Age 57 gives 7, and Age 30 or 61 gives 0.
        If Age >= 35 And Age <= 54 Then
            EbiInput.SAOption = 10
        ElseIf Age >= 55 And Age <= 60 Then
            EbiInput.SAOption = 7
        Else
            EbiInput.SAOption = 0
        End If

        objParameterToRead = New EBIParameters

        ' The sales channel list is cleared and refilled below, so its selection is set again
        ' after the refill.
        cmbSalesChannel.SelectedIndex = 0
        cmbCashBenefitMode.SelectedIndex = 0

        'Read the MIN values for LA / PO and Set the variables
        iMinAnnualPremium = 50000
        iMinModalPremium = 50000
        iMinAge = 25
        iMaxAge = 50
        iMinMaturityAge = 45
        iMaxMaturityAge = 80

        'Load LAs Details
        'basic plan details
        txtPODModalPremium.Text = iMinAnnualPremium
        ' With a yearly frequency the annual premium equals the modal premium, 50000 at start.
        txtAnnualPremium.Text = txtPODModalPremium.Text

        cmbSalesChannel.Items.Clear()
        ' B_OBTERO_SaleChannel decides which of the two channel lists is shown.
        If B_OBTERO_SaleChannel = False Then
            cmbSalesChannel.Items.AddRange(New Object() {"Proprietary", "Agency", "CA, Brokers & Others"})
        Else
            cmbSalesChannel.Items.AddRange(New Object() {"OBTERO Bank", "Bluechip", "OBTERO Securities", "Brokers", "Bajaj Capital"})
        End If

        cmbSalesChannel.SelectedIndex = 0

        ' BaseProdPaymentMode is taken from this product only when the delete button is hidden.
        If blnShowDeleteButton = False Then
            BaseProdPaymentMode = EbiInput.PremiumPaymentFrequencyDesc
        End If

        cmbPODPaymentMode.SelectedIndex = 0

        PopulatePayModeRP(cmbLAIncomeProof, DropDownName.IncomeProof, True)
        PopulatePayModeRP(cmbLAAddressProof, DropDownName.AddressProof, True)
        PopulatePayModeRP(cmbLAIdentityProof, DropDownName.IdentityProof, True)
        PopulatePayModeRP(cmbLAPayModeFPD, DropDownName.PayModeFPD, True)

        iMaxSpouseAge = 99
        iMinSpouseAge = 20

        ' The combos index from zero, so day 15 of the month selects index 14.
        cmbPODSPDay.SelectedIndex = DatePart("d", Now) - 1
        cmbPODSPMonth.SelectedIndex = DatePart("M", Format(Now(), "dd/MMMM/yyyy")) - 1

        Dim iSPMinYear, iSPMaxYear As Integer

        ' For a current year Y the list runs from Y-99 to Y-20, which is 80 years with the
        ' earliest selected first.
        iSPMaxYear = Integer.Parse(DatePart(DateInterval.Year, Now)) - iMaxSpouseAge
        iSPMinYear = Integer.Parse(DatePart(DateInterval.Year, Now)) - iMinSpouseAge

        For iCount = iSPMaxYear To iSPMinYear
            cmbPODSPYear.Items.Add(iCount)
        Next

        cmbPODSPYear.SelectedIndex = 0
        ' Clamps the day to the length of the chosen month, so a 31st in a 30-day month becomes
        ' the 30th and the 29th in a non-leap February becomes the 28th.
        cmbPODSPDay.SelectedIndex = Math.Min(cmbPODSPDay.SelectedIndex, DateTime.DaysInMonth(Integer.Parse(cmbPODSPYear.Text), cmbPODSPMonth.SelectedIndex + 1) - 1)

        ' The date is built month first and read month first whatever the culture.
        txtPODSpouseAge.Text = ageCalculation(DateTime.Parse(cmbPODSPMonth.Text & "/" & cmbPODSPDay.Text & "/" & cmbPODSPYear.Text, System.Globalization.CultureInfo.InvariantCulture)).ToString

        MaritalChange()

        PopulatePayModeRP(cmbPODECSCity, DropDownName.ECS, True)

        cmbPODECSCity.SelectedIndex = 0

        objParameterToRead = Nothing

        ' Both flags are set before AllocateUpfrontValues and the edit load, so any handler fired
        ' while saved data is loaded runs PopulateUpfront.
        LoadComplete = True
        LoadEXE = True
        AllocateUpfrontValues()

        ' A parent form tagged "Edit" reloads the saved application named by
        ' strApplicationNumber_ForLoad.
        If objFrmProduct.Tag.ToString = "Edit" Then
            LoadDataonProduct(strApplicationNumber_ForLoad)
        End If


    End Sub

    Private Sub cmbPODPaymentMode_Validated(ByVal sender As Object, ByVal e As System.EventArgs)

        'Calculate the Base Premium Instalement as per selected Payment Mode
        If blnShowDeleteButton = False Then
            ' Only when the delete button is hidden does the parent form recompute the instalment
            ' for the chosen mode.
            objFrmProduct.UpdatePayMode()
        End If

    End Sub

    Sub UpdateMode()

    End Sub

    Private Sub cmbPODPCD_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        AgeorPCDChange()

        ' After the SA option is recalculated, upfront values are refreshed only once loading has
        ' finished and LoadEXE is set.
        If LoadComplete = True And LoadEXE Then
            PopulateUpfront()
        End If

    End Sub

    Public Overrides Sub AgeorPCDChange()
        If Age >= 35 And Age <= 54 Then
            EbiInput.SAOption = 10
        ElseIf Age >= 55 And Age <= 60 Then
            EbiInput.SAOption = 7
        Else
            EbiInput.SAOption = 0
        End If
    End Sub

    Private Function ValidateSA(ByVal txtBox As TextBox) As Boolean

        Return True

    End Function

    Private Sub cmbPODPaymentMode_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

        ' The whole body is skipped during load. BaseProdPaymentMode is set both before and after
        ' PopulateUpfront, and the annual premium is copied from the modal premium.
        If LoadComplete = True Then
            If blnShowDeleteButton = False Then
                BaseProdPaymentMode = EbiInput.PremiumPaymentFrequencyDesc
            End If
            If LoadComplete = True And LoadEXE Then
                PopulateUpfront()
            End If
            txtAnnualPremium.Text = txtPODModalPremium.Text

            If blnShowDeleteButton = False Then
                BaseProdPaymentMode = EbiInput.PremiumPaymentFrequencyDesc
            End If
        End If



    End Sub

    Public Overrides Function ValidateInputData() As Boolean

        ' Maps the frequency text to instalments per year and a mode loading. For example,
        ' "Half-Yearly" upper-cases to HALF-YEARLY, which gives 2 and 0.025, and every monthly
        ' variant gives 12 and 0.045. Unmatched text falls back to the yearly values. These are
        ' set even when the checks below fail.
        Select Case EbiInput.PremiumPaymentFrequencyDesc.ToUpper
            Case "ANNUAL", "YEARLY"
                intPremiumFrequency = 1
                dblMode = 0
            Case "HALF-YEARLY"
                intPremiumFrequency = 2
                dblMode = 0.025
            Case "MONTHLY-CASH/CHEQUE", "MONTHLY-CASH", "MONTHLY-CHEQUE", "MONTHLY-DEMAND DRAFT", "MONTHLY-PDC"
                intPremiumFrequency = 12
                dblMode = 0.045
            Case "MONTHLY-CREDIT CARD", "MONTHLY-DIRECT DEBIT", "MONTHLY-ECS", "MONTHLY-CC", "MONTHLY-DD"
                intPremiumFrequency = 12
                dblMode = 0.045
            Case Else
                intPremiumFrequency = 1
                dblMode = 0
        End Select


        ' A True result from ValidateBasicInput is treated as failure here.
        If objFrmProduct.ValidateBasicInput Then Return False

        ' The limits are the 25 and 50 set at load.
        If Age < iMinAge Then
            MessageBox.Show("Minimum age should be " & iMinAge, StrProductName, MessageBoxButtons.OK)
            Return False
        End If

        If Age > iMaxAge Then
            MessageBox.Show("Maximum age should be " & iMaxAge, StrProductName, MessageBoxButtons.OK)
            Return False
        End If

        ' Integer.Parse throws on text that is not a whole number. An entry of 40000 shows the
        ' message, focuses the box, resets it to 50000 and returns False.
        If Integer.Parse(txtPODModalPremium.Text) < Math.Round(iMinModalPremium) Then
            MessageBox.Show("Modal Premium should not be less than  " & Math.Round(iMinModalPremium), StrProductName)
            txtPODModalPremium.Focus()
            txtPODModalPremium.Text = Math.Round(iMinModalPremium)
            Return False
        End If

        Return True
    End Function

    Private Sub txtPODSumAssured_Validated(ByVal sender As Object, ByVal e As System.EventArgs)
        PopulateUpfront()
    End Sub

    Private Sub txtNumeric_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim lngKeyPressed As Integer
        lngKeyPressed = Asc(e.KeyChar)
        ' When onlynumber returns True, the key press is discarded.
        e.Handled = onlynumber(lngKeyPressed)
    End Sub

    Sub btnGenerateQPE_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        QPE(objFrmProduct, "QPE\QPE_ULIP.rpt")
    End Sub

    Private Sub PureProtect_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Disposed
        objParameterToRead = Nothing
    End Sub

    Private Sub btnGenerateEBI_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGenerateEBI.Click
        ' Combo is cleared before validation. The wait cursor is shown only while EBI_Generate
        ' runs on valid input.
        Combo = False
        If ValidateInputData() = True Then
            Me.Cursor = Cursors.WaitCursor

            EBI_Generate()

            Me.Cursor = Cursors.Default
        End If


    End Sub

    Public Overrides Sub InsertProdToCombo()
        If AgeProofType(AgeProof) = True Then
            'txtPODModalPremium stands for Modal Premium

            InsertIntoCombo(StrProductName, CInt(txtPODModalPremium.Text), EbiInput.PremiumPaymentFrequencyDesc, CInt(txtPODModalPremium.Text))

        Else
            ' The modal premium text goes through CInt and is passed as both premium arguments
            ' with the current frequency description.
            InsertIntoCombo(StrProductName, CInt(txtPODModalPremium.Text), EbiInput.PremiumPaymentFrequencyDesc, CInt(txtPODModalPremium.Text))
        End If
    End Sub

End Class
