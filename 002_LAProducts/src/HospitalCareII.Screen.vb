' Runs the Hospital Care II product screen. On load it reads age and term limits from
' EBIParameters, fills the payment-mode, proof and date-of-birth dropdowns, sets default member
' details and computes the modal premium. Changes to the shared applicant details (date of birth,
' name, gender, marital status) arrive through the overridden change methods, which update this
' screen's controls and usually recompute the premium. The EBI and QPE buttons both run
' ValidateInputData first; EBI then writes one row to the HCII table and opens its report, while
' QPE builds the quote and opens its report only if a status check passes. When
' blnShowDeleteButton is False the screen records its payment mode and ECS city in
' BaseProdPaymentMode and BaseProdECSCityIndex; when it is True it takes the ECS city from them.
Partial Public Class HospitalCareII
    Inherits Product


#Region "FormLevelDeclartion"

#End Region


#Region "All Form Related Function is Kept Here "
    ''' <summary>
    ''' When Form Is Loaded Call this Function
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub HCII_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' LoadComplete stays False until the end of loading, so ValidateInputData and the handlers
        ' that test it treat the form as not ready while the index changes below raise their
        ' events.
        LoadComplete = False
        ' The same flag that shows the delete button decides later whether this screen records the
        ' shared payment mode or follows it.
        btnDelete.Visible = blnShowDeleteButton
        objParameterToRead = New EBIParameters
        ' Each limit is read by key from EBIParameters; the parameter object is released once all
        ' of them are read.
        iMinAge = objParameterToRead.getValueForSArray("HCII_MinApplicantAge", 0)
        iMaxAge = objParameterToRead.getValueForSArray("HCII_MaxApplicantAge", 0)
        iMaxTerm = objParameterToRead.getValueForSArray("HCII_MaxTerm", 0)
        iMaxMaturityAge = objParameterToRead.getValueForSArray("HCII_MaxVestingAge", 0)
        iMinChildAge = objParameterToRead.getValueForSArray("HCII_MinChildAge", 0)
        iMaxChildAge = objParameterToRead.getValueForSArray("HCII_MaxChildAge", 0)
        iMinApplicantAgeFamilyFloater = objParameterToRead.getValueForSArray("HCII_MinApplicantAgeFF", 0)
        ' These minimum premiums are fixed in code rather than read from parameters: zero overall,
        ' 3000 half-yearly and 500 monthly.
        iMinPrem = 0
        iMinHalfYearlyPrem = 3000
        iMinMonthlyPrem = 500
        iAge = Age
        ' Val reads the leading number of the term text, so "15" gives 15 and text with no leading
        ' digits gives 0.
        iTerm = Val(cmbPODTermofIllustration.Text)
        objParameterToRead = Nothing

        ' Only the payment-mode list passes blnShowDeleteButton to PopulatePayModeRP; the other
        ' lists pass True.
        PopulatePayModeRP(cmbPODPaymentMode, DropDownName.Health, blnShowDeleteButton)
        PopulatePayModeRP(cmbLAPayModeFPD, DropDownName.PayModeFPD, True)
        PopulatePayModeRP(cmbPODECSCity, DropDownName.ECS, True)
        PopulatePayModeRP(cmbLAIncomeProof, DropDownName.IncomeProof, True)
        PopulatePayModeRP(cmbLAAddressProof, DropDownName.AddressProof, True)
        PopulatePayModeRP(cmbLAIdentityProof, DropDownName.IdentityProof, True)
        'Populate DateofBirth Of LA-------------
        For i As Integer = Date.Today.Year To Date.Today.Year - 100 Step -1
            cmbSelfYear.Items.Add(i)
            cmbSpouseYear.Items.Add(i)
            cmbChild1Year.Items.Add(i)
            cmbChild2Year.Items.Add(i)
            cmbChild3Year.Items.Add(i)
        Next
        'End---------------
        cmbSelfDay.SelectedIndex = 11
        cmbSelfMonth.SelectedIndex = 4
        cmbSelfYear.SelectedIndex = 26
        ' The age is parsed only when CheckDOB accepts the three parts, and Age is then set from
        ' it, so PopulateTerm below picks plans for this default age.
        If CheckDOB(cmbSelfDay.Text, cmbSelfMonth.Text, cmbSelfYear.Text) Then
            ' The string is built month first and read month first whatever the culture.
            txtSelfCurrentAge.Text = ageCalculation(Date.Parse(cmbSelfMonth.Text & "/" & cmbSelfDay.Text & "/" & cmbSelfYear.Text, System.Globalization.CultureInfo.InvariantCulture)).ToString
            Age = txtSelfCurrentAge.Text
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
        cmbPODInstitutionalSales.SelectedIndex = 0
        ' These run with the current checkbox states so each member's controls start consistent
        ' with its checkbox.
        DisablEnableOnChkSpouse()
        DisablEnableOnChkChild1()
        DisablEnableOnChkChild2()
        DisablEnableOnChkChild3()

        blnLoadDateFirstTime = True
        txtSelf.Text = "KUMAR"
        ' The member checkboxes start disabled; MaritalChange near the end of loading enables them
        ' according to marital status.
        chkSpouse.Enabled = False
        chkChild1.Enabled = False
        chkChild2.Enabled = False
        chkChild3.Enabled = False
        cmbPODPlan.SelectedIndex = 0
        cmbPODPaymentMode.SelectedIndex = 0
        cmbPODADHBOption.SelectedIndex = 1

        ' PopulateTerm fills the plan list for the current Age and restores or defaults the term
        ' selection.
        PopulateTerm()

        ' Stored applicant data is applied only when blnSetData is set.
        If blnSetData Then UpdateLASection()

        ' When the screen has blnShowDeleteButton set and the shared payment mode is Monthly-ECS,
        ' it uses the shared ECS city and locks the list.
        If blnShowDeleteButton And BaseProdPaymentMode = "Monthly-ECS" Then
            cmbPODECSCity.SelectedIndex = BaseProdECSCityIndex
            cmbPODECSCity.Enabled = False
        End If
        ' Called directly so ECS visibility, the shared payment mode and the premium follow the
        ' current selection whether or not setting the index earlier raised the event.
        cmbPODPaymentMode_SelectedIndexChanged(sender, e)
        cmbPODInstitutionalSales.SelectedIndex = 1
        Gender = "Male"
        MaritalChange()
        ' LoadComplete and LoadEXE are set before the final calculation so it runs with the form
        ' marked ready.
        LoadComplete = True

        LoadEXE = True
        CalcModalPremium(True)

    End Sub

#End Region

#Region "Misc Functions"
    ''' <summary>
    ''' Runs the checks in order and returns False at the first failure after its message; while
    ''' loading is incomplete it exits early and returns the default False.
    ''' </summary>
    Public Overrides Function ValidateInputData() As Boolean
        If LoadComplete = False Then Exit Function

        ValidateInputData = True

        ' A True result from ValidateBasicInput means the basic input failed, so validation stops
        ' here.
        If objFrmProduct.ValidateBasicInput() Then
            ValidateInputData = False
            Exit Function
        End If

        If cmbPODPaymentMode.SelectedIndex = -1 Then
            MessageBox.Show("Please Select the Payment Mode", StrProductName)
            ValidateInputData = False
            Exit Function
        End If
        If cmbPODTermofIllustration.SelectedIndex = -1 Then
            MessageBox.Show("Please Select the Term", StrProductName)
            ValidateInputData = False
            Exit Function
        End If


        If cmbPODPaymentMode.Text = "Monthly-ECS" And cmbPODECSCity.SelectedIndex = -1 Then
            MessageBox.Show("Please Select ECS City", StrProductName)
            ValidateInputData = False
            Exit Function
        End If

        ' A True result from AgeProofType means the age proof is not a standard one.
        If AgeProofType(AgeProof) Then
            MessageBox.Show("Please select standard Age Proof", StrProductName)
            ValidateInputData = False
            Exit Function
        End If

        If Not CheckValidAge() Then ValidateInputData = False : Exit Function
        If CheckNameExist() = False Then ValidateInputData = False : Exit Function

        ' The premium is recalculated during validation, so the values written by EBI_Generate
        ' come from this calculation.
        If Not CalcModalPremium(True) Then ValidateInputData = False : Exit Function

        If CheckInstitutionalSales() = False Then
            ValidateInputData = False
            Exit Function
        End If
    End Function

    ''' <summary>
    ''' Doubles each single quote so a value such as O'Neil becomes O''Neil and stays inside its
    ''' quoted SQL literal.
    ''' </summary>
    Private Function SqlText(ByVal value As Object) As String
        Return Convert.ToString(value).Replace("'", "''")
    End Function

#End Region

#Region "Button Click Functions"
    ''' <summary>
    ''' When Ebi Button is Click Call This Function
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub btnGenerateEBI_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGenerateEBI.Click
        Combo = False
        If ValidateInputData() = False Then Exit Sub
        ' When ShowPopUp returns True the product form's popup gets focus and nothing is
        ' generated.
        If ShowPopUp() = True Then objFrmProduct.ComboShowPopUpFocus() : Exit Sub

        Me.Cursor = Cursors.WaitCursor
        ' EBI_Generate fills the HCII table that the report named "HCII" then reads.
        Call EBI_Generate()
        Call CReport("HCII")
        Me.Cursor = Cursors.Default

    End Sub

    ''' <summary>
    ''' Adds the product to the combined summary, then replaces the whole HCII table with one row
    ''' for this illustration.
    ''' </summary>
    Public Overrides Sub EBI_Generate()
        Call InsertProdToCombo()

        ' The table is emptied first so it holds only the current illustration's row.
        sarrdbsql(0) = "Delete * from HCII"
        objDB.ExecuteNonSql(sarrdbsql)
        ' The insert has no column list, so the values must follow the HCII table's column order
        ' exactly.
        sarrdbsql(0) = "Insert into HCII"


        ' Only the names pass through SqlText; every other value is concatenated as it is.
        sarrdbsql(0) += " values('" & SqlText(FirstName) & " " & SqlText(LastName) & "','" & DateOfBirth & "','" & txtSelfCurrentAge.Text & "','" & Gender & "','" & cmbPODPaymentMode.Text.ToString() & "',"

        sarrdbsql(0) += " '" & iTerm & "','" & cmbPODPlan.Text & "','" & dFinalPremium & "','" & dServiceTax & "','" & dEduCess & "',"

        sarrdbsql(0) += " '" & dTotalFirstPremium & "','" & strProductCode & "','" & StrProductName & "','" & cmbPODADHBOption.Text & "','" & strSpouseSelected & "','" & iChildCount & "','" & dFinalADHBPremium & "',"


        sarrdbsql(0) += " '" & dTotalModalPremium & "','" & SqlText(strSpouseName) & "','" & strSpouseGender & "','" & dtSpouseDOB & "','" & intSpouseAge & "',"

        sarrdbsql(0) += " '" & SqlText(strChild1Name) & "','" & strChild1Gender & "','" & dtChild1DOB & "','" & intChild1Age & "',"

        sarrdbsql(0) += " '" & SqlText(strChild2Name) & "','" & strChild2Gender & "','" & dtChild2DOB & "','" & intChild2Age & "',"

        ' Institutional sales is written from the combo only while the combo is enabled; otherwise
        ' "No" is stored.
        sarrdbsql(0) += " '" & SqlText(strChild3Name) & "','" & strChild3Gender & "','" & dtChild3DOB & "','" & intChild3Age & "','" & IIf(cmbPODInstitutionalSales.Enabled = True, cmbPODInstitutionalSales.Text, "No") & "')"

        objDB.ExecuteNonSql(sarrdbsql)

    End Sub

    Public Overrides Sub InsertProdToCombo()

        ' Passes the product name, total first premium, payment mode and base premium to the
        ' combined summary.
        InsertIntoCombo(StrProductName, dTotalFirstPremium, cmbPODPaymentMode.Text, dBase_PremAmt)
    End Sub

#End Region

#Region "GetTerm/GetPremiumAmount"
    ''' <summary>
    ''' Get the Minimum Term Variables Through GetTerm Function
    ''' </summary>
    ''' <remarks></remarks>
    Public Overrides Sub PopulateTerm()
        ' The current term text is saved before the plan list is rebuilt so the term choice can be
        ' restored afterwards.
        Dim strTempTerm As String
        Dim iPosiTempTerm As Integer

        strTempTerm = cmbPODTermofIllustration.Text

        cmbPODPlan.Items.Clear()
        ' Plans follow Age: 18 or older gets Plans A to D, so an age of 17 gets only A and B; Plan
        ' A is always selected.
        If Age >= 18 Then
            cmbPODPlan.Items.Add("Plan A")
            cmbPODPlan.Items.Add("Plan B")
            cmbPODPlan.Items.Add("Plan C")
            cmbPODPlan.Items.Add("Plan D")
        Else
            cmbPODPlan.Items.Add("Plan A")
            cmbPODPlan.Items.Add("Plan B")
        End If
        cmbPODPlan.SelectedIndex = 0


        ' "Select" is treated as no choice, so the first term is selected; otherwise GetComboText
        ' finds the saved term's position.
        If strTempTerm <> "" And strTempTerm <> "Select" Then
            iPosiTempTerm = GetComboText(strTempTerm, cmbPODTermofIllustration)
            cmbPODTermofIllustration.SelectedIndex = iPosiTempTerm
        Else
            cmbPODTermofIllustration.SelectedIndex = 0
        End If
    End Sub
#End Region

#Region "Click QPE "
    ''' <summary>
    ''' Uses the same validation and popup check as the EBI button, then builds the quote; applicant
    ''' data is stored as "QPE" and the report opened only when BREStatus(False) returns True.
    ''' </summary>
    Public Sub btnGenerateQPE_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGenerateQPE.Click
        Combo = False

        If ValidateInputData() Then

            If ShowPopUp() Then
                objFrmProduct.ComboShowPopUpFocus()
                Exit Sub
            End If

            Me.Cursor = Cursors.WaitCursor

            GenerateQPE(True)
            If BREStatus(False) Then
                InsertApplicantData("QPE", 1)
                OpenReport("QPE\QPE_HC2.rpt", IsIcareII)
            End If
            Me.Cursor = Cursors.Default
        End If



    End Sub

#End Region


#Region "cmbPODPCD_SelectedIndexChanged"


    Private Sub cmbPODPCD_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        AgeorPCDChange()
        ' PopulateUpfront runs only after loading has finished and LoadEXE is set.
        If LoadComplete And LoadEXE Then PopulateUpfront()
    End Sub

#End Region


#Region "LATextChange"

#Region "cmbSelfDay_SelectedIndexChanged"
    ''' <summary>
    ''' Copies the shared date of birth into the day, month and year lists by text.
    ''' </summary>
    Public Overrides Sub DateOfBirthChange()

        cmbSelfDay.Text = DateOfBirth.Day
        cmbSelfMonth.Text = DateOfBirth.Month
        cmbSelfYear.Text = DateOfBirth.Year
    End Sub
#End Region

#Region "txtSelf_TextChanged"
    Public Overrides Sub PersonalDetailChange()

        txtSelf.Text = FirstName & " " & LastName

    End Sub
#End Region

#Region "cmbSelfGender_SelectedIndexChanged"
    ''' <summary>
    ''' Spouse gender is set to the opposite of the applicant's: Male gives Female and any other
    ''' value gives Male; the premium is then recomputed.
    ''' </summary>
    Public Overrides Sub GenderChange()
        cmbSelfGender.Text = Gender
        cmbSpouseGender.Text = "Male"
        If Gender.ToString.toUpper = "MALE" Then
            cmbSpouseGender.Text = "Female"
        End If
        CalcModalPremium(True)
    End Sub
#End Region

#Region "cmbSelfMaritalStatus_SelectedIndexChanged"
    ''' <summary>
    ''' All four checkboxes are disabled first; married enables spouse and first child, single,
    ''' divorced or widowed enables first child only, and any other or missing status leaves all
    ''' disabled.
    ''' </summary>
    Public Overrides Sub MaritalChange()


        chkSpouse.Enabled = False
        chkChild1.Enabled = False
        chkChild2.Enabled = False
        chkChild3.Enabled = False

        If Not IsNothing(MaritalStatus) Then
            If MaritalStatus.ToString.ToUpper = "MARRIED" Then
                chkSpouse.Checked = False
                chkSpouse.Enabled = True
                chkChild1.Checked = False
                chkChild1.Enabled = True
                chkChild2.Checked = False
                chkChild3.Checked = False

                DisablEnableOnChkSpouse()

            ElseIf MaritalStatus.ToString.ToUpper = "SINGLE" Or MaritalStatus.ToString.ToUpper = "DIVORCED" Or MaritalStatus.ToString.ToUpper = "WIDOWED" Then
                chkSpouse.Enabled = False
                chkSpouse.Checked = False
                chkChild1.Enabled = True
                chkChild1.Checked = False
                chkChild2.Checked = False
                chkChild3.Checked = False

                DisablEnableOnChkChild2()
                DisablEnableOnChkChild3()


            End If

        End If

    End Sub

#End Region


#End Region

#Region "Payment Mode"

    Private Sub cmbPODPaymentMode_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbPODPaymentMode.SelectedIndexChanged

        ' Only when blnShowDeleteButton is False is the chosen mode recorded in the shared
        ' BaseProdPaymentMode.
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
        ' After the user leaves the list, a screen with blnShowDeleteButton False asks the product
        ' form to update payment modes.
        If blnShowDeleteButton = False Then objFrmProduct.UpdatePayMode()
    End Sub

    ''' <summary>
    ''' Rebuilds the payment-mode list, maps the previous index through SetPayModeIndex, and locks
    ''' the ECS city to the shared one when the shared mode is Monthly-ECS.
    ''' </summary>
    Public Sub UpdateMode()
        Dim temp As Short = cmbPODPaymentMode.SelectedIndex
        PopulatePayModeRP(cmbPODPaymentMode, DropDownName.Health, blnShowDeleteButton)
        cmbPODPaymentMode.SelectedIndex = SetPayModeIndex(temp)

        cmbPODECSCity.Enabled = True
        If BaseProdPaymentMode = "Monthly-ECS" Then
            cmbPODECSCity.SelectedIndex = BaseProdECSCityIndex
            cmbPODECSCity.Enabled = False
        End If
    End Sub

#End Region


#Region "ECSCity"
    Private Sub cmbPODECSCity_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbPODECSCity.SelectedIndexChanged
        ' The ECS city index is shared only by a screen with blnShowDeleteButton False that is in
        ' Monthly-ECS mode.
        If blnShowDeleteButton = False And cmbPODPaymentMode.Text = "Monthly-ECS" Then
            BaseProdECSCityIndex = cmbPODECSCity.SelectedIndex
        End If
    End Sub
#End Region

    ''' <summary>
    ''' The result of CheckInstitutionalSales is ignored here; ValidateInputData checks it again
    ''' before generating.
    ''' </summary>
    Private Sub cmbPODInstitutionalSales_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbPODInstitutionalSales.SelectedIndexChanged
        CheckInstitutionalSales()
        CalcModalPremium(True)
    End Sub
End Class
