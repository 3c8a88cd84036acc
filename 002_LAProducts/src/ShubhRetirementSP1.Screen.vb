' Holds the input screen for one product. On load it fills the sales-channel, policy-term and
' spouse birth-date lists, fixes the age, maturity and premium limits, and reads spouse age limits
' from an EBIParameters object that exists only while load runs. ValidateInputData checks a yearly
' premium, the life assured's age and age plus term against those limits. It also sets
' dblAnnualPremium, which EBI_Generate later copies into a new EBIInputParameters object. The
' generate button validates first, then either returns focus to the parent's popup or runs
' EBI_Generate and builds the report with CReport.
Partial Public Class ShubhRetirementSP1
    Inherits Product

    ' Variables for EBI

    Private Sub GincomePlan_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Kept False while the lists are filled so that handlers gated on LoadComplete, such as
        ' AgeorPCDChange, do nothing until load finishes.
        LoadComplete = False
        btnDelete.Visible = blnShowDeleteButton

        Dim i As Integer

        ' Populate LA Details Section – Start
        If blnSetData = True Then
            UpdateLASection()
        End If

        'update sales channel
        cmbSalesChannel.Items.Clear()
        ' The flag picks one of two fixed channel lists, and index 0 is then selected from
        ' whichever list was loaded.
        If B_OBTERO_SaleChannel = False Then
            cmbSalesChannel.Items.AddRange(New Object() {"Proprietary", "Agency", "CA, Brokers & Others"})
        Else
            cmbSalesChannel.Items.AddRange(New Object() {"OBTERO Bank", "Bluechip", "OBTERO Securities", "Brokers"})
        End If
        cmbSalesChannel.SelectedIndex = 0

        ' The category is locked on its second entry, so the user cannot change it.
        cmbCategory.Enabled = False
        cmbCategory.SelectedIndex = 1
        cmbPolicyTerm.SelectedIndex = 0
        ''**************For EBI**************************
        txtModalPremium.Text = Convert.ToString(24000)

        ' Must be created before the spouse age limits are read below, and is released again near
        ' the end of load.
        objParameterToRead = New EBIParameters

        cmbSalesChannel.SelectedIndex = 0
        cmbAnnuityOption.SelectedIndex = 0
        'Setting minimum & maximum age entry

        ' Setting Term
        cmbPolicyTerm.Items.Clear()
        cmbPolicyTerm.Items.Add(10)
        cmbPolicyTerm.Items.Add(15)
        cmbPolicyTerm.Items.Add(20)
        cmbPolicyTerm.Items.Add(25)
        cmbPolicyTerm.Items.Add(30)
        cmbPolicyTerm.SelectedIndex = 0
        ' These limits drive ValidateInputData. For example, age 70 with a 25-year term gives 95,
        ' which is over the maturity limit of 90, so it is rejected.
        iMinAge = 35
        iMaxAge = 80
        iMinMaturityAge = 45
        iMaxMaturityAge = 90
        iMinAnnualPremium = 24000
        intMinRiderEntryAge = 18
        intMaxRiderEntryAge = 65
        intMinRiderSA = 50000
        intMaxRiderSA = 2500000
        intRiderExitAge = 75
        iMinSpouseAge = CInt(objParameterToRead.getValueForSArray("LTI_MinSpouseAge", 0))
        iMaxSpouseAge = CInt(objParameterToRead.getValueForSArray("LTI_MaxSpouseAge", 0))
        ' The day list is zero-based, so on the 31st index 30 is selected, and the month is
        ' handled the same way.
        cmbPODSPDay.SelectedIndex = DatePart("d", Now) - 1
        cmbPODSPMonth.SelectedIndex = DatePart("M", Format(Now, "dd/MMMM/yyyy")) - 1

        Dim intStart As Integer

        ' The year list runs from the current year minus the maximum spouse age up to the current
        ' year minus the minimum, so index 0 is the oldest allowed spouse.
        intStart = Integer.Parse(DatePart(DateInterval.Year, Now)) - iMaxSpouseAge
        Dim intFinish As Integer

        intFinish = Integer.Parse(DatePart(DateInterval.Year, Now)) - iMinSpouseAge
        For i = intStart To intFinish
            cmbPODSPYear.Items.Add(i)
        Next
        cmbPODSPYear.SelectedIndex = 0
        ' Clamps the day to the length of the chosen month. Day index 30 (the 31st) in a 30-day
        ' month becomes 29.
        cmbPODSPDay.SelectedIndex = Math.Min(cmbPODSPDay.SelectedIndex, DateTime.DaysInMonth(Integer.Parse(cmbPODSPYear.Text), cmbPODSPMonth.SelectedIndex + 1) - 1)
        ' The text is built as month/day/year and parsed with the invariant culture, so the result
        ' does not depend on the machine's date settings.
        txtPODSpouseAge.Text = ageCalculation(Date.Parse(cmbPODSPMonth.Text & "/" & cmbPODSPDay.Text & "/" & cmbPODSPYear.Text, System.Globalization.CultureInfo.InvariantCulture)).ToString

        Call MaritalChange()

        PopulatePayModeRP(cmbLAIncomeProof, DropDownName.IncomeProof, True)
        PopulatePayModeRP(cmbLAAddressProof, DropDownName.AddressProof, True)
        PopulatePayModeRP(cmbLAIdentityProof, DropDownName.IdentityProof, True)
        PopulatePayModeRP(cmbLAPayModeFPD, DropDownName.PayModeFPD, True)

        ' When the delete button is hidden, the base product's payment mode is forced to Yearly.
        If blnShowDeleteButton = False Then BaseProdPaymentMode = "Yearly"

        Call cmbPODPaymentMode_SelectedIndexChanged(sender, e)

        objParameterToRead = Nothing
        LoadComplete = True

        ' Saved data is loaded only after LoadComplete is True, so change handlers react to the
        ' loaded values.
        If objFrmProduct.Tag.ToString = "Edit" Then LoadDataonProduct(strApplicationNumber_ForLoad)
    End Sub

    Private Sub cmbPODECSCity_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs)
    End Sub

    Private Sub cmbPODPaymentMode_Validated(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Pushes the pay mode to the parent form only when the delete button is hidden, matching
        ' the Yearly default set on load.
        If blnShowDeleteButton = False Then objFrmProduct.UpdatePayMode()
    End Sub

    Public Sub UpdateMode()
    End Sub

    Public Overrides Sub PopulateTerm()
    End Sub

    Private Sub cmbPODPCD_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        AgeorPCDChange()
        ''to update the upfront amount 
        If LoadComplete And LoadEXE Then PopulateUpfront()
    End Sub

    Public Overrides Sub AgeorPCDChange()
        If LoadComplete = True Then Call Fill_SumAssuredMultiple()
    End Sub

    Public Overrides Sub DateOfBirthChange()

        iAge = Age

    End Sub

    Private Function ValidateSA(ByVal txtBox As TextBox) As Boolean
        Return True

    End Function

    Private Sub txtFRDRiderSumAssured_Validated(ByVal sender As Object, ByVal e As System.EventArgs)
    End Sub
    Private Sub SumAssured_Changed()

    End Sub

    Private Sub cmbPODPaymentMode_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs)
    End Sub

    Public Overrides Function ValidateInputData() As Boolean

        Dim multiFactor As Integer = 1


        ' With multiFactor at 1 the annual premium equals the modal premium, so a text of 24000
        ' gives 24000.
        dblAnnualPremium = Double.Parse(Double.Parse(txtModalPremium.Text) * multiFactor)


        ' A True result from the parent's basic check means the input failed, so validation stops
        ' here.
        If objFrmProduct.ValidateBasicInput Then Return False

        If dblAnnualPremium < iMinAnnualPremium Then
            MessageBox.Show("Premium should not be less than " & iMinAnnualPremium, StrProductName, MessageBoxButtons.OK)
            ' After the warning the box is reset to the minimum premium so the user can retry from
            ' a valid value.
            txtModalPremium.Text = iMinAnnualPremium
            Return False
        End If

        If Age > iMaxAge Then
            MessageBox.Show("Maximum Age is " & iMaxAge, StrProductName, MessageBoxButtons.OK)
            Return False
        End If
        If Age < iMinAge Then
            MessageBox.Show("Minimum Age is  " & iMinAge, StrProductName, MessageBoxButtons.OK)

            Return False
        End If


        ' Maturity age is entry age plus the selected term. Both limits are checked, so age 35
        ' with a 10-year term gives 45 and passes the minimum.
        If (Age + Convert.ToInt64(cmbPolicyTerm.Text)) > iMaxMaturityAge Then
            MessageBox.Show("Maximum Maturity Age   is " & iMaxMaturityAge, StrProductName, MessageBoxButtons.OK)
            Return False
        End If
        If (Age + Convert.ToInt64(cmbPolicyTerm.Text)) < iMinMaturityAge Then
            MessageBox.Show("Minimum Maturity Age  is " & iMinMaturityAge, StrProductName, MessageBoxButtons.OK)
            Return False
        End If

        Return True
    End Function

    Private Sub EDRiders()

    End Sub

    Private Sub txtPODSumAssured_Validated(ByVal sender As Object, ByVal e As System.EventArgs)
        SumAssured_Changed()
        Call PopulateUpfront()
    End Sub

    Private Sub txtNumeric_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim KeyAscii As Integer = Asc(e.KeyChar)
        ' onlynumber's result becomes Handled, so a True result suppresses the typed key.
        e.Handled = onlynumber(KeyAscii)

    End Sub

    Private Sub txtNumeric_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        With sender
            ' An emptied box is set back to 0, which keeps later numeric parsing from meeting an
            ' empty string.
            If Equals(.Text, String.Empty) Then
                .Text = 0
            End If
        End With

    End Sub
    Public Sub btnGenerateQPE_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnGenerateQPE.Click
        Call QPE(objFrmProduct, "QPE\QPE_ULIP.rpt")
    End Sub

    Private Sub PureProtect_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Disposed
        objParameterToRead = Nothing
    End Sub

    'for EBI
    Private Sub btnGenerateEBI_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnGenerateEBI.Click
        ' Combo is cleared before validation for this single-product run.
        Combo = False
        If ValidateInputData() = False Then Exit Sub
        If ShowPopUp() = True Then
            objFrmProduct.ComboShowPopUpFocus()
        Else
            ' The wait cursor covers both generation and report building and is reset only if
            ' neither throws.
            Me.Cursor = Cursors.WaitCursor
            EBI_Generate()
            CReport("SRSP")
            Me.Cursor = Cursors.Default
        End If
    End Sub

    Public Overrides Sub InsertProdToCombo()
        ' Both branches pass the same arguments, with the premium used as both amounts and the
        ' mode fixed to Yearly.
        If Common.AgeProofType(AgeProof) = True Then
            InsertIntoCombo(StrProductName, txtModalPremium.Text, "Yearly", txtModalPremium.Text)
        Else
            InsertIntoCombo(StrProductName, txtModalPremium.Text, "Yearly", txtModalPremium.Text)
        End If

    End Sub
    Public Overrides Sub EBI_Generate()
        InsertProdToCombo()
        EbiInput = New EBIInputParameters

        '**************************************************************************
        EbiInput.LoginAssistant = True
        sName_LSWII = FirstName & " " & LastName
        EbiInput.FirstName = FirstName
        EbiInput.LastName = LastName
        EbiInput.Age = Age

        ' The term and the premium-paying term both come from the one term list, so premiums are
        ' paid for the whole term.
        EbiInput.Term = Integer.Parse(cmbPolicyTerm.Text)
        EbiInput.PremiumPaymentTerm = Convert.ToInt32(Val(cmbPolicyTerm.Text))
        EbiInput.PremiumPaymentFrequencyDesc = UCase("Yearly")
        EbiInput.ModalPremium = (Val(txtModalPremium.Text))
        ' dblAnnualPremium is set in ValidateInputData, so that must run before this method, as
        ' the generate button does.
        EbiInput.PremiumAmount = (dblAnnualPremium)
        EbiInput.SalesChannel = cmbSalesChannel.Text

        EbiInput.PremiumPaymentFrequency = 0

        ' Any gender text other than MALE, in any case, is mapped to code 2 with the Ms. prefix.
        If UCase(Gender) = "MALE" Then
            EbiInput.Gender = 1
            EbiInput.GenderID = 1
            EbiInput.FirstName = "Mr." & FirstName
        Else
            EbiInput.Gender = 2
            EbiInput.GenderID = 2
            EbiInput.FirstName = "Ms." & FirstName
        End If


        EbiInput.RequiredYield = True
        ' Empties the output table before GenerateEBI, so the report shows only this run's rows.
        sarrdbsql(0) = "Delete * from SRSP"
        objDB.ExecuteNonSql(sarrdbsql)

        GenerateEBI()
    End Sub

End Class
