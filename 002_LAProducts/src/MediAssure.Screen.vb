' Drives the MediAssure product screen: it fills its dropdowns with defaults, keeps self, spouse
' and child details in step with the shared applicant data, and recalculates the premium as inputs
' change. On load, ProductChange reads the age, term and premium limits, then MaritalChange
' enables the family checkboxes and CalcModalPremium runs. LoadComplete stays False until the load
' ends, so validation before then returns False. The shared fields BaseProdPaymentMode and
' BaseProdECSCityIndex are written only when the delete button is hidden, and are read back to
' lock the ECS city when it is shown.
Imports LAProducts.Common

Partial Public Class MediAssure
    Inherits LAProducts.Product

    Private Sub MediAssure_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim i As Integer
        LoadComplete = False
        btnDelete.Visible = blnShowDeleteButton
        ProductChange()
        Me.PopulatePayModeRP(cmbPODPaymentMode, DropDownName.Health, blnShowDeleteButton)
        Me.PopulatePayModeRP(cmbLAPayModeFPD, DropDownName.PayModeFPD, True)
        Me.PopulatePayModeRP(cmbPODECSCity, DropDownName.ECS, True)
        Me.PopulatePayModeRP(cmbLAIncomeProof, DropDownName.IncomeProof, True)
        Me.PopulatePayModeRP(cmbLAAddressProof, DropDownName.AddressProof, True)
        Me.PopulatePayModeRP(cmbLAIdentityProof, DropDownName.IdentityProof, True)

        ' Each year combo gets 101 years in descending order, so index n is the current year minus
        ' n.
        For i = Date.Today.Year To Date.Today.Year - 100 Step -1
            cmbSelfYear.Items.Add(i)
            cmbSpouseYear.Items.Add(i)

            cmbChild1Year.Items.Add(i)
            cmbChild2Year.Items.Add(i)
            cmbChild3Year.Items.Add(i)
        Next

        cmbSelfDay.SelectedIndex = 11
        cmbSelfMonth.SelectedIndex = 4
        ' Index 26 is 26 years before the current year, so the default applicant is 26 years old.
        ' The spouse and children below get 25, 7, 6 and 5 years back.
        cmbSelfYear.SelectedIndex = 26
        ' The date is only built once CheckDOB accepts the day, month and year. It is built
        ' from the numeric parts, so the current culture does not affect it.
        If CheckDOB(CInt(cmbSelfDay.Text), CInt(cmbSelfMonth.Text), CInt(cmbSelfYear.Text)) = True Then
            Me.txtSelfCurrentAge.Text = ageCalculation(New Date(Integer.Parse(cmbSelfYear.Text), Integer.Parse(cmbSelfMonth.Text), Integer.Parse(cmbSelfDay.Text))).ToString
            Me.Age = Me.txtSelfCurrentAge.Text
        End If
        cmbSpouseDay.SelectedIndex = 11
        cmbSpouseMonth.SelectedIndex = 4
        cmbSpouseYear.SelectedIndex = 25

        cmbChild1Day.SelectedIndex = 11
        cmbChild1Month.SelectedIndex = 4
        cmbChild1Year.SelectedIndex = 7

        cmbChild2Day.SelectedIndex = 11
        cmbChild2Month.SelectedIndex = 4
        cmbChild2Year.SelectedIndex = 6

        cmbChild3Day.SelectedIndex = 11
        cmbChild3Month.SelectedIndex = 4
        cmbChild3Year.SelectedIndex = 5

        cmbSelfGender.SelectedIndex = 0
        cmbSpouseGender.SelectedIndex = 0

        cmbChild1Gender.SelectedIndex = 0
        cmbChild2Gender.SelectedIndex = 0
        cmbChild3Gender.SelectedIndex = 0

        DisablEnableOnChkSpouse()
        DisablEnableOnChkChild1()
        DisablEnableOnChkChild2()
        DisablEnableOnChkChild3()

        blnLoadDateFirstTime = True

        txtSelf.Text = "SAMPLE"

        ' All four checkboxes start disabled; MaritalChange at the end of the load enables those
        ' the marital status allows.
        chkSpouse.Enabled = False
        chkChild1.Enabled = False
        chkChild2.Enabled = False
        chkChild3.Enabled = False

        cmbPODNoOfUnits.SelectedIndex = 0
        cmbPODPaymentMode.SelectedIndex = 0
        cboSilverGold.SelectedIndex = 0
        cboZone.SelectedIndex = 0

        PopulateTerm()

        If blnSetData Then
            UpdateLASection()
        End If

        ' When the delete button is shown and the base product pays Monthly-ECS, the ECS city is
        ' copied from BaseProdECSCityIndex and locked.
        If blnShowDeleteButton And BaseProdPaymentMode = "Monthly-ECS" Then
            cmbPODECSCity.SelectedIndex = CInt(BaseProdECSCityIndex)
            cmbPODECSCity.Enabled = False
        End If

        ' The handler is called directly because setting SelectedIndex to 0 raises no change event
        ' when the index is already 0. This call sets the ECS city's visibility for the first
        ' mode.
        cmbPODPaymentMode_SelectedIndexChanged(sender, e)

        Me.Gender = "Male"
        MaritalChange()
        SetDOI()
        CalcModalPremium(True)
        LoadComplete = True
    End Sub
    Private Sub ProductChange()
        ' The parameter reader is created only for these reads and is released at the end of the
        ' method.
        objParameterToRead = New EBIParameters
        lblInfo.Text = "OBTERO Talnerix MediAssure (T19)"
        iMinAge = objParameterToRead.getValueForSArray("MA_MinApplicantAge", 0) 'Arr
        iMaxAge = objParameterToRead.getValueForSArray("MA_MaxApplicantAge", 0) 'Arr
        iMaxTerm = objParameterToRead.getValueForSArray("MA_MaxTerm", 0)
        iMaxMaturityAge = objParameterToRead.getValueForSArray("MA_MaxVestingAge", 0) 'Arr

        iMinHalfYearlyPrem = objParameterToRead.getValueForSArray("MA_MinHalfYearlyPremium", 0)
        iMinMonthlyPrem = objParameterToRead.getValueForSArray("MA_MinMonthlyPremium", 0)
        iAge = CInt(Me.Age)
        ' Val returns 0 for an empty or "Select" term, so iTerm is 0 until a numeric term is
        ' chosen.
        iTerm = Val(cmbPODTermofIllustration.Text)
        objParameterToRead = Nothing
    End Sub

    Public Overrides Function ValidateInputData() As Boolean
        ' Exit Function leaves the result at its default, so any call made before the load
        ' finishes returns False.
        If LoadComplete = False Then Exit Function
        ValidateInputData = True
        If objFrmProduct.ValidateBasicInput Then Return False
        ' The checks run in order. The first one that fails shows its message and returns False.
        If cmbPODPaymentMode.SelectedIndex = -1 Then
            MessageBox.Show("Please Select the Payment Mode", StrProductName)
            Return False
        End If
        If cmbPODNoOfUnits.SelectedIndex = -1 Then
            MessageBox.Show("Please Select the No of Units", StrProductName)
            Return False
        End If
        If cmbPODTermofIllustration.SelectedIndex = -1 Then
            MessageBox.Show("Please Select the Term", StrProductName)
            Return False
        End If
        ' An ECS city is required only for the Monthly-ECS mode.
        If cmbPODPaymentMode.Text = "Monthly-ECS" And cmbPODECSCity.SelectedIndex = -1 Then
            MessageBox.Show("Please Select ECS City", StrProductName)
            Return False
        End If
        If AgeProofType(CStr(AgeProof)) Then
            MessageBox.Show("Please select standard Age Proof", StrProductName)
            Return False
        End If
        If Not CheckValidAge() Then
            Return False
        End If
        If CheckNameExist() = False Then
            Return False
        Else
            ' The premium is calculated only after every other check passes. A failed calculation
            ' fails the validation.
            If Not CalcModalPremium(True) Then Return False
        End If
    End Function

    Private Sub btnGenerateEBI_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGenerateEBI.Click
        ' Combo is cleared before validation, so both generate buttons start from the same state.
        Combo = False
        If ValidateInputData() = False Then
            Exit Sub
        Else
            Me.Cursor = Cursors.WaitCursor
            EBI_Generate()
            CReport("MA")
            Me.Cursor = Cursors.Default
        End If
    End Sub

    Private Function SqlQuote(ByVal value As Object) As String
        ' Doubles each single quote, so O'Neil becomes O''Neil. Convert.ToString turns Nothing
        ' into an empty string.
        Return Convert.ToString(value).Replace("'", "''")
    End Function

    Public Overrides Sub EBI_Generate()
        InsertProdToCombo()
        ' The table is emptied first, so it holds only this one quotation's row.
        sarrdbsql(0) = "Delete * from MediAssure"
        objDB.ExecuteNonSql(sarrdbsql)

        sarrdbsql(0) = "Insert into MediAssure"
        ' The values are positional and must follow the table's column order. Dates and numbers
        ' are joined with their default string conversion and are not quoted by SqlQuote.
        sarrdbsql(0) = sarrdbsql(0) & " values('" & SqlQuote(Me.FirstName) & " " & SqlQuote(Me.LastName) & "','" & Me.DateOfBirth & "','" & SqlQuote(txtSelfCurrentAge.Text) & "','" & SqlQuote(Me.Gender) & "','" & SqlQuote(cmbPODPaymentMode.Text.ToString()) & "',"
        sarrdbsql(0) = sarrdbsql(0) & " '" & Me.iTerm & "','" & SqlQuote(cmbPODNoOfUnits.Text) & "','" & Me.dFinalPremium & "','" & Me.dServiceTax & "','" & Me.dEduCess & "',"
        sarrdbsql(0) = sarrdbsql(0) & " '" & Me.dTotalFirstPremium & "','" & Me.strProductCode & "','" & SqlQuote(Me.StrProductName) & "','" & SqlQuote(cboSilverGold.Text) & "','" & SqlQuote(Me.strSpouseSelected) & "','" & Me.iChildCount & "','" & SqlQuote(cboZone.Text) & "',"
        sarrdbsql(0) = sarrdbsql(0) & " '" & Me.dTotalModalPremium & "','" & SqlQuote(Me.strSpouseName) & "','" & SqlQuote(Me.strSpouseGender) & "','" & Me.dtSpouseDOB & "','" & Me.intSpouseAge & "',"
        sarrdbsql(0) = sarrdbsql(0) & " '" & SqlQuote(Me.strChild1Name) & "','" & SqlQuote(Me.strChild1Gender) & "','" & Me.dtChild1DOB & "','" & Me.intChild1Age & "',"
        sarrdbsql(0) = sarrdbsql(0) & " '" & SqlQuote(Me.strChild2Name) & "','" & SqlQuote(Me.strChild2Gender) & "','" & Me.dtChild2DOB & "','" & Me.intChild2Age & "',"
        sarrdbsql(0) = sarrdbsql(0) & " '" & SqlQuote(Me.strChild3Name) & "','" & SqlQuote(Me.strChild3Gender) & "','" & Me.dtChild3DOB & "','" & Me.intChild3Age & "')"

        objDB.ExecuteNonSql(sarrdbsql)

    End Sub

    Public Overrides Sub InsertProdToCombo()
        ' CInt rounds to the nearest whole number and sends ties to the even number, so 2.5
        ' becomes 2.
        Me.InsertIntoCombo(StrProductName, CInt(dTotalFirstPremium), cmbPODPaymentMode.Text, CInt(dBase_PremAmt))
    End Sub

    Public Overrides Sub PopulateTerm()
        Select Case cmbPODTermofIllustration.Text
            ' An empty or "Select" term falls back to the first item. Any other text is looked up
            ' by GetComboText.
            Case "", "Select"
                cmbPODTermofIllustration.SelectedIndex = 0
            Case Else
                cmbPODTermofIllustration.SelectedIndex = GetComboText(cmbPODTermofIllustration.Text, cmbPODTermofIllustration)
        End Select
    End Sub

    Public Sub btnGenerateQPE_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGenerateQPE.Click
        Combo = False
        If Not Me.ValidateInputData() Then
            Exit Sub
        Else
            Me.Cursor = Cursors.WaitCursor
            GenerateQPE(True)
            ' The applicant data is stored and the QPE report opened only when BREStatus(False)
            ' passes.
            If BREStatus(False) Then
                InsertApplicantData("QPE", 1)
                OpenReport("QPE\QPE_MA.rpt", IsIcareII)
            End If
            Me.Cursor = Cursors.Default
        End If
    End Sub

    Private Sub cmbPODProductType_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.ProductChange()
        Dim i As Integer
        ' Rebuilds the units list from iMinNoOfUnitsCoverage to iMaxNoOfUnitsCoverage, inclusive.
        ' For example, 1 to 3 gives three items. Selecting index 0 needs at least one item.
        cmbPODNoOfUnits.Items.Clear()
        For i = iMinNoOfUnitsCoverage To iMaxNoOfUnitsCoverage
            cmbPODNoOfUnits.Items.Add(i)
        Next i
        cmbPODNoOfUnits.SelectedIndex = 0
    End Sub

    Private Sub cmbPODPCD_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ''Labels and Text changes
        AgeorPCDChange()

        ''Calculate Upfront
        If LoadComplete And LoadEXE Then PopulateUpfront()

    End Sub
    Public Overrides Sub DateOfBirthChange()
        ' Copies the shared DateOfBirth into the self day, month and year combos by their text.
        cmbSelfDay.Text = DateOfBirth.Day
        cmbSelfMonth.Text = DateOfBirth.Month
        cmbSelfYear.Text = DateOfBirth.Year
    End Sub

    Public Overrides Sub PersonalDetailChange()
        txtSelf.Text = Me.FirstName & " " & Me.LastName
    End Sub

    Public Overrides Sub GenderChange()
        cmbSelfGender.Text = Me.Gender
        ' The spouse gender defaults to Male. It becomes Female only when the applicant's gender
        ' is MALE, compared without regard to case.
        cmbSpouseGender.Text = "Male"
        If Me.Gender.ToString.ToUpper = "MALE" Then
            cmbSpouseGender.Text = "Female"
        End If

        CalcModalPremium(True)
    End Sub

    Public Overrides Sub MaritalChange()
        ' Every checkbox is disabled first. A status other than the listed ones, or Nothing,
        ' leaves them all disabled with their checked state unchanged.
        chkSpouse.Enabled = False
        chkChild1.Enabled = False
        chkChild2.Enabled = False
        chkChild3.Enabled = False

        If Not IsNothing(MaritalStatus) Then
            Select Case MaritalStatus.ToString.ToUpper
                Case "MARRIED"
                    ' For a married applicant only the spouse and first child can be ticked, and
                    ' all four are cleared.
                    chkSpouse.Checked = False
                    chkSpouse.Enabled = True
                    chkChild1.Checked = False
                    chkChild1.Enabled = True
                    chkChild2.Checked = False
                    chkChild3.Checked = False

                    Call DisablEnableOnChkSpouse()

                Case "SINGLE", "DIVORCED", "WIDOWED"
                    ' Without a spouse only the first child is enabled, and all four boxes are
                    ' cleared.
                    chkSpouse.Enabled = False
                    chkSpouse.Checked = False
                    chkChild1.Enabled = True
                    chkChild1.Checked = False
                    chkChild2.Checked = False
                    chkChild3.Checked = False

                    Call DisablEnableOnChkChild2()
                    Call DisablEnableOnChkChild3()

            End Select

        End If
    End Sub

    Private Sub cmbPODPaymentMode_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbPODPaymentMode.SelectedIndexChanged
        ' Only when the delete button is hidden does the chosen mode become BaseProdPaymentMode.
        ' Load and UpdateMode read it to decide whether to lock the ECS city.
        If blnShowDeleteButton = False Then BaseProdPaymentMode = cmbPODPaymentMode.Text
        If cmbPODPaymentMode.Text = "Monthly-ECS" Then
            lblPODECSCity.Visible = True
            cmbPODECSCity.Visible = True
        Else
            lblPODECSCity.Visible = False
            cmbPODECSCity.Visible = False
        End If
        CalcModalPremium(True)
    End Sub

    Private Sub cmbPODPaymentMode_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbPODPaymentMode.Validated
        ' The product form is told of the new mode only when the delete button is hidden.
        If blnShowDeleteButton = False Then objFrmProduct.UpdatePayMode()
    End Sub

    Public Sub UpdateMode()
        Dim iMode As Int16
        ' The old index is saved before the list is refilled. SetPayModeIndex then maps it to a
        ' position in the new list.
        iMode = cmbPODPaymentMode.SelectedIndex
        Me.PopulatePayModeRP(cmbPODPaymentMode, DropDownName.Health, blnShowDeleteButton)
        cmbPODPaymentMode.SelectedIndex = SetPayModeIndex(iMode)

        ' The ECS city is re-enabled first, so it ends up locked only while the base mode is
        ' Monthly-ECS.
        cmbPODECSCity.Enabled = True
        If BaseProdPaymentMode = "Monthly-ECS" Then
            cmbPODECSCity.SelectedIndex = CInt(BaseProdECSCityIndex)
            cmbPODECSCity.Enabled = False
        End If

    End Sub

    Private Sub cmbPODECSCity_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbPODECSCity.SelectedIndexChanged
        ' The city index is recorded only when the delete button is hidden and the mode is
        ' Monthly-ECS. This is the value that the load and UpdateMode apply.
        If blnShowDeleteButton = False And cmbPODPaymentMode.Text = "Monthly-ECS" Then BaseProdECSCityIndex = cmbPODECSCity.SelectedIndex
    End Sub

End Class
