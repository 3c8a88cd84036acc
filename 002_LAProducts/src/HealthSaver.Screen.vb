' Drives the data-entry screen for a health product. On load it fills the dropdowns and birth-year
' lists, sets default dates and family-member state, and only then sets LoadComplete so the event
' handlers start recalculating. Premium handling starts from the modal premium and the payment
' mode. ValidateModalPremium looks up a minimum from the annual limit, the oldest insured age and
' the family size, and UpDatePremiumAmount derives the annual and first-premium totals.
' ValidateInputData chains the basic, age, mode, premium, fund, age-proof and name checks, and it
' gates illustration generation. The overrides copy the personal details held on the base Product
' into this screen's controls.
Partial Public Class HealthSaver
    Inherits Product

    ''' <summary>
    ''' Builds the screen with LoadComplete held False, so the SelectedIndexChanged handlers fired
    ''' by the many index assignments below skip premium validation; it is set True only as the very
    ''' last step.
    ''' </summary>
    Private Sub HealthSaver_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        LoadComplete = False

        ' The list is cleared first so a repeated load does not append duplicates; which channel
        ' set is added depends on B_OBTERO_SaleChannel.
        cmbSalesChannel.Items.Clear()
        If Not B_OBTERO_SaleChannel Then
            cmbSalesChannel.Items.AddRange(New Object() {"Proprietary", "Agency", "CA and Brokers"})
        Else
            cmbSalesChannel.Items.AddRange(New Object() {"OBTERO Bank", "Bluechip", "OBTERO Securities", "Brokers", "Bajaj Capital"})
        End If
        btnDelete.Visible = blnShowDeleteButton
        ' The payment-mode list passes blnShowDeleteButton while the other lists pass True;
        ' UpdateMode rebuilds this same list later.
        Call PopulatePayModeRP(cmbPODPaymentMode, DropDownName.Health, blnShowDeleteButton)
        Call PopulatePayModeRP(cmbLAPayModeFPD, DropDownName.PayModeFPD, True)
        Call PopulatePayModeRP(cmbPODECSCity, DropDownName.ECS, True)
        Call PopulatePayModeRP(cmbLAIncomeProof, DropDownName.IncomeProof, True)
        Call PopulatePayModeRP(cmbLAAddressProof, DropDownName.AddressProof, True)
        Call PopulatePayModeRP(cmbLAIdentityProof, DropDownName.IdentityProof, True)

        Dim intYear, intMinPersonYear As Integer

        ' Year lists run from the current year down to 100 years back, newest first, so index n
        ' means n years before this year; for example, index 26 is the current year minus 26.
        intYear = Date.Today.Year
        intMinPersonYear = Date.Today.Year - 100

        Do While intYear >= intMinPersonYear
            cmbSelfYear.Items.Add(intYear)
            cmbSpouseYear.Items.Add(intYear)
            cmbChild1Year.Items.Add(intYear)
            cmbChild2Year.Items.Add(intYear)
            cmbChild3Year.Items.Add(intYear)
            intYear = intYear - 1
        Loop

        ' Default dates are positional: the year indexes place the self entry 26 years back, the
        ' spouse 25, and the children 7, 6 and 5 years back.
        cmbSelfDay.SelectedIndex = 11
        cmbSelfMonth.SelectedIndex = 4
        cmbSelfYear.SelectedIndex = 26

        ' Age is filled only when CheckDOB accepts the combos; the text is joined as
        ' month/day/year and parsed with the invariant culture, which reads that order. Age then
        ' feeds PopulateTerm and the premium bands.
        If CheckDOB(cmbSelfDay.Text, cmbSelfMonth.Text, cmbSelfYear.Text) Then
            txtSelfCurrentAge.Text = (ageCalculation(Date.Parse(cmbSelfMonth.Text & "/" & cmbSelfDay.Text & "/" & cmbSelfYear.Text, System.Globalization.CultureInfo.InvariantCulture)).ToString)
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

        Call DisablEnableOnChkSpouse()
        Call DisablEnableOnChkChild1()
        Call DisablEnableOnChkChild2()
        Call DisablEnableOnChkChild3()

        blnLoadDateFirstTime = True

        txtSelf.Text = "SAMPLE"

        ' The member check boxes start disabled; MaritalChange below re-enables them according to
        ' MaritalStatus.
        chkSpouse.Enabled = False
        chkChild1.Enabled = False
        chkChild2.Enabled = False
        chkChild3.Enabled = False

        cmbPODAnnualLimit.SelectedIndex = 0

        cmbPODPaymentMode.SelectedIndex = 0

        ' PopulateTerm must run after Age has been set from the default birth date.
        Call PopulateTerm()

        cmbPODPortfolioStratergy.SelectedIndex = 0

        cmbSalesChannel.SelectedIndex = 0

        If blnSetData = True Then
            UpdateLASection()
        End If

        ' Called directly while LoadComplete is still False, so it skips premium validation and
        ' only records the base payment mode when the delete button is hidden.
        cmbPODPaymentMode_SelectedIndexChanged(sender, e)

        'Gender
        Gender = "Male"

        MaritalChange()

        chkRGF.Visible = flgRGF

        'Test Code
        txtPODModalPremium.Text = "10000"
        txtPODAnnualPremium.Text = "10000"

        ' In Edit mode the saved data for strApplicationNumber_ForLoad is loaded over the
        ' defaults, still before LoadComplete is set.
        If objFrmProduct.Tag.ToString = "Edit" Then
            LoadDataonProduct(strApplicationNumber_ForLoad)
        End If

        LoadComplete = True

    End Sub
    ''' <summary>
    ''' Returns False without checking anything while the form is loading, because Exit Function
    ''' leaves the Boolean result at its default. Otherwise it refreshes the premium totals and runs
    ''' the checks in order, showing one message and returning False at the first failure; the True
    ''' set at the start survives only if every check passes.
    ''' </summary>
    Public Overrides Function ValidateInputData() As Boolean

        If LoadComplete = False Then Exit Function

        ValidateInputData = True
        Call UpDatePremiumAmount()

        'common
        If Me.objFrmProduct.ValidateBasicInput Then
            ValidateInputData = False
            Exit Function
        End If

        'Age Check
        If Age < intMinApplicantAge Or Age > intMaxApplicantAge Then
            MessageBox.Show("Minimum Primary Insured age is " & intMinApplicantAge & " years and Maximum Primary Insured age is " & intMaxApplicantAge & " years.", StrProductName, MessageBoxButtons.OK)
            ValidateInputData = False
            Exit Function
        End If

        'Validate Spouse Age
        If chkSpouse.Checked And (Integer.Parse(Val(txtSpouseCurrentAge.Text)) < 18 Or Integer.Parse(Val(txtSpouseCurrentAge.Text)) > intMaxApplicantAge) Then
            MessageBox.Show("Spouse Age should be between 18 and 55", StrProductName, MessageBoxButtons.OK)
            ValidateInputData = False
            Exit Function
        End If

        'Payment Mode
        If cmbPODPaymentMode.SelectedIndex = -1 Then
            MessageBox.Show("Please Select the Payment Mode", StrProductName)
            ValidateInputData = False
            Exit Function
        End If

        If cmbPODAnnualLimit.SelectedIndex = -1 Then
            MessageBox.Show("Please Select the No of Units", StrProductName)
            ValidateInputData = False
            Exit Function
        End If

        'Validate Modal Premium
        If Double.Parse(txtPODModalPremium.Text) = 0 Then
            MessageBox.Show("Please Enter Modal Premium", StrProductName, MessageBoxButtons.OK)
            txtPODModalPremium.Focus()
            ValidateInputData = False
            Exit Function
        End If

        If ValidateFunds(txtFRDGrowth, txtFRDBalance, txtFRDProtecter, txtFRDPreserver, StrProductName) = False Then
            ValidateInputData = False
            Exit Function
        End If

        ' ValidateModalPremium may also rewrite the modal premium to the bound it broke before
        ' returning False.
        If ValidateModalPremium() = False Then
            ValidateInputData = False
            Exit Function
        End If

        'Validate Age Proof
        If AgeProofType(AgeProof) = True Then
            MessageBox.Show("Please select standard Age Proof", StrProductName)
            ValidateInputData = False
            Exit Function
        Else
            If CheckValidAge() = False Then
                ValidateInputData = False
                Exit Function
            End If
        End If

        If CheckNameExist() = False Then
            ValidateInputData = False
            Exit Function
        End If

    End Function
    ''' <summary>
    ''' Combo is cleared before validation. If ShowPopUp reports True, focus moves to the product
    ''' form's combo popup and no report is made; otherwise the illustration is generated and the
    ''' report run while the wait cursor shows.
    ''' </summary>
    Private Sub btnGenerateEBI_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGenerateEBI.Click

        Combo = False

        If ValidateInputData() = True Then
            If ShowPopUp() = True Then
                Me.objFrmProduct.ComboShowPopUpFocus()
                Exit Sub
            End If
            Me.Cursor = Cursors.WaitCursor
            EBI_Generate()
            CReport("HS")
            Me.Cursor = Cursors.Default
        End If

    End Sub
    Public Overrides Sub InsertProdToCombo()

        ' Sends the product name, total first premium, mode text and modal premium; Int32.Parse
        ' needs both premium boxes to hold whole numbers.
        Call InsertIntoCombo(StrProductName, Int32.Parse(txtPODTotalFirstPremium.Text), cmbPODPaymentMode.Text, Int32.Parse(txtPODModalPremium.Text))

    End Sub
    Public Overrides Sub PopulateTerm()

        ' The term runs to age 100: for example, Age 26 gives 74.
        txtPODTerm.Text = (100 - Age)

    End Sub
    Public Sub btnGenerateQPE_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnGenerateQPE.Click

        QPE(objFrmProduct, "QPE\QPE_HS.rpt")

    End Sub

    Public Overrides Sub DateOfBirthChange()

        cmbSelfDay.Text = DateOfBirth.Day
        cmbSelfMonth.Text = DateOfBirth.Month
        cmbSelfYear.Text = DateOfBirth.Year

    End Sub
    Public Overrides Sub PersonalDetailChange()

        txtSelf.Text = FirstName & " " & LastName

    End Sub
    Public Overrides Sub GenderChange()

        ' The spouse gender defaults to the opposite: Female when Gender is Male in any letter
        ' case, otherwise Male.
        cmbSelfGender.Text = Gender
        cmbSpouseGender.Text = "Male"
        If Gender.ToString.ToUpper = "MALE" Then cmbSpouseGender.Text = "Female"

    End Sub
    ''' <summary>
    ''' All four member boxes are disabled first, so a status that is Nothing or not listed leaves
    ''' them disabled. Married enables the spouse and first child; single, divorced or widowed
    ''' enables only the first child. Each branch clears every check before calling the
    ''' DisablEnableOnChk routines.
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

                Call DisablEnableOnChkSpouse()

            ElseIf MaritalStatus.ToString.ToUpper = "SINGLE" Or MaritalStatus.ToString.ToUpper = "DIVORCED" Or MaritalStatus.ToString.ToUpper = "WIDOWED" Then

                chkSpouse.Enabled = False
                chkSpouse.Checked = False
                chkChild1.Enabled = True
                chkChild1.Checked = False
                chkChild2.Checked = False
                chkChild3.Checked = False

                Call DisablEnableOnChkChild2()
                Call DisablEnableOnChkChild3()

            End If

        End If

    End Sub
    ''' <summary>
    ''' Premium checks run only after load completes. Empty premium text is set to 0 before
    ''' UpDatePremiumAmount so its parse has a number. The mode text is copied to
    ''' Product.BaseProdPaymentMode only when the delete button is hidden.
    ''' </summary>
    Private Sub cmbPODPaymentMode_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbPODPaymentMode.SelectedIndexChanged

        If LoadComplete = True Then
            Call ValidateModalPremium()
            If String.Equals(txtPODModalPremium.Text, String.Empty) = True Then
                txtPODModalPremium.Text = 0
            End If
            Call UpDatePremiumAmount()
        End If

        If blnShowDeleteButton = False Then Product.BaseProdPaymentMode = cmbPODPaymentMode.Text

    End Sub
    Private Sub txtPODModalPremium_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtPODModalPremium.TextChanged

        ' Setting the text to 0 raises TextChanged once more, which then finds non-empty text and
        ' stops.
        If String.Equals(txtPODModalPremium.Text, String.Empty) = True Then
            txtPODModalPremium.Text = 0
        End If

    End Sub
    ''' <summary>
    ''' Shared by the four fund boxes; sender is late-bound, so .Text is resolved at run time and an
    ''' empty box becomes 0.
    ''' </summary>
    Private Sub FundTextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtFRDPreserver.TextChanged, txtFRDProtecter.TextChanged, txtFRDBalance.TextChanged, txtFRDGrowth.TextChanged

        If Object.Equals(sender.Text, String.Empty) = True Then
            sender.Text = 0
        End If

    End Sub
    Private Sub FundKeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtFRDPreserver.KeyPress, txtFRDProtecter.KeyPress, txtFRDBalance.KeyPress, txtFRDGrowth.KeyPress, txtPODModalPremium.KeyPress

        ' Setting Handled to True drops the key, so onlynumber decides which characters reach the
        ' fund boxes and the modal premium.
        e.Handled = onlynumber(Asc(e.KeyChar))

    End Sub
    ''' <summary>
    ''' Runs on leaving the premium box: the bounds may rewrite the value, and the totals are then
    ''' recomputed from the final text.
    ''' </summary>
    Private Sub txtPODModalPremium_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtPODModalPremium.Validated

        Call ValidateModalPremium()

        Call UpDatePremiumAmount()

    End Sub
    Private Sub cmbPODPaymentMode_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbPODPaymentMode.Validated

        If blnShowDeleteButton = False Then
            objFrmProduct.UpdatePayMode()
        End If

    End Sub
    Public Sub UpdateMode()

        Dim iSelectedIdx As Int16
        ' The index is saved before the list is rebuilt from the Health list used at load, then
        ' mapped back through SetPayModeIndex.
        iSelectedIdx = CShort(Me.cmbPODPaymentMode.SelectedIndex)

        Me.PopulatePayModeRP(cmbPODPaymentMode, Product.DropDownName.Health, blnShowDeleteButton)
        cmbPODPaymentMode.SelectedIndex = SetPayModeIndex(iSelectedIdx)

        cmbPODECSCity.Enabled = True

    End Sub

    Private Sub cmbPODECSCity_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbPODECSCity.SelectedIndexChanged

        If blnShowDeleteButton = False Then
            ' The chosen city index is kept on Product only when the delete button is hidden.
            Product.BaseProdECSCityIndex = cmbPODECSCity.SelectedIndex
        End If

    End Sub
    Private Sub cmbPODPortfolioStratergy_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbPODPortfolioStratergy.SelectedIndexChanged

        ' Fund allocation applies only to strategies other than Lifecycle Based, so its panel is
        ' hidden for that one.
        If cmbPODPortfolioStratergy.Text = "Lifecycle Based" Then
            pnlFundAllocation.Visible = False
        Else
            pnlFundAllocation.Visible = True
        End If

    End Sub
    ''' <summary>
    ''' Derives the totals from the modal premium. Yearly gives annual = first = modal; Half-Yearly
    ''' gives annual = 2 × modal and first = modal. Any other mode text falls to the last branch:
    ''' annual = 12 × modal and first = 2 × modal. For example, a premium of 2084 in that branch
    ''' gives annual 25008 and first 4168.
    ''' </summary>
    Private Sub UpDatePremiumAmount()

        If cmbPODPaymentMode.Text = "Yearly" Then
            txtPODAnnualPremium.Text = Convert.ToString(Double.Parse(txtPODModalPremium.Text))
            txtPODTotalFirstPremium.Text = Convert.ToString(Double.Parse(txtPODModalPremium.Text))
        ElseIf cmbPODPaymentMode.Text = "Half-Yearly" Then
            txtPODAnnualPremium.Text = Convert.ToString(Double.Parse(txtPODModalPremium.Text) * 2)
            txtPODTotalFirstPremium.Text = Convert.ToString(Double.Parse(txtPODModalPremium.Text))
        Else
            txtPODAnnualPremium.Text = Convert.ToString(Double.Parse(txtPODModalPremium.Text) * 12)
            txtPODTotalFirstPremium.Text = Convert.ToString(Double.Parse(txtPODModalPremium.Text) * 2)
        End If


    End Sub
    ''' <summary>
    ''' Finds the allowed range for the modal premium. If the entry falls outside it, the method
    ''' shows a message, replaces the text with the bound it broke and returns False. intMaxCal
    ''' holds the lower bound and intMinCal the upper one. The lower bound comes from an annual
    ''' minimum chosen by annual limit, age band and member count; the upper comes from the 100000
    ''' annual cap; each is divided by the installments per year.
    ''' </summary>
    Private Function ValidateModalPremium() As Boolean

        ValidateModalPremium = True

        Dim blnFamily As Boolean
        blnFamily = False

        Dim intMinPrem, intTotalMembers, intAge, intMaxPrem As Integer
        Dim intMaxCal, intMinCal As Double

        intMaxPrem = 100000

        If chkSpouse.Checked Or chkChild1.Checked Or chkChild2.Checked Or chkChild3.Checked Then
            blnFamily = True
        End If

        ' SetFamilyMembersDetail is called before intSpouseAge is read below.
        Call SetFamilyMembersDetail()

        ' The age band uses the older of self and a checked spouse; children never raise it.
        If chkSpouse.Checked = True And intSpouseAge > Age Then
            intAge = intSpouseAge
        Else
            intAge = Age
        End If

        ' Counts the primary insured plus each checked member, so intTotalMembers - 1 runs from 0
        ' to 4 and picks the Select Case branch.
        intTotalMembers = 1

        If chkSpouse.Checked Then
            intTotalMembers = intTotalMembers + 1
        End If

        If chkChild1.Checked Then
            intTotalMembers = intTotalMembers + 1
        End If

        If chkChild2.Checked Then
            intTotalMembers = intTotalMembers + 1
        End If

        If chkChild3.Checked Then
            intTotalMembers = intTotalMembers + 1
        End If


        ' Annual limits up to 500000 use the first table and higher limits use the second. An age
        ' above intMaxApplicantAge matches no band and leaves intMinPrem at 0. For example, limit
        ' 500000, age 42, spouse and one child give case 2 and 25000.
        If Int32.Parse(cmbPODAnnualLimit.Text) <= 500000 Then
            If intAge <= 39 Then
                Select Case intTotalMembers - 1
                    Case 0
                        intMinPrem = 10000
                    Case 1
                        intMinPrem = 15000
                    Case 2
                        intMinPrem = 18000
                    Case 3
                        intMinPrem = 22000
                    Case 4
                        intMinPrem = 25000
                End Select
            ElseIf intAge >= 40 And intAge <= 45 Then
                Select Case intTotalMembers - 1
                    Case 0
                        intMinPrem = 15000
                    Case 1
                        intMinPrem = 25000
                    Case 2
                        intMinPrem = 25000
                    Case 3
                        intMinPrem = 28000
                    Case 4
                        intMinPrem = 31000
                End Select
            ElseIf intAge >= 46 And intAge <= 50 Then
                Select Case intTotalMembers - 1
                    Case 0
                        intMinPrem = 20000
                    Case 1
                        intMinPrem = 28000
                    Case 2
                        intMinPrem = 32000
                    Case 3
                        intMinPrem = 35000
                    Case 4
                        intMinPrem = 38000
                End Select
            ElseIf intAge >= 51 And intAge <= intMaxApplicantAge Then
                Select Case intTotalMembers - 1
                    Case 0
                        intMinPrem = 22000
                    Case 1
                        intMinPrem = 32000
                    Case 2
                        intMinPrem = 36000
                    Case 3
                        intMinPrem = 40000
                    Case 4
                        intMinPrem = 45000
                End Select
            End If
        ElseIf Int32.Parse(cmbPODAnnualLimit.Text) > 500000 Then
            If intAge <= 39 Then
                Select Case intTotalMembers - 1
                    Case 0
                        intMinPrem = 12000
                    Case 1
                        intMinPrem = 20000
                    Case 2
                        intMinPrem = 21000
                    Case 3
                        intMinPrem = 25000
                    Case 4
                        intMinPrem = 28000
                End Select
            ElseIf intAge >= 40 And intAge <= 45 Then
                Select Case intTotalMembers - 1
                    Case 0
                        intMinPrem = 18000
                    Case 1
                        intMinPrem = 30000
                    Case 2
                        intMinPrem = 30000
                    Case 3
                        intMinPrem = 32000
                    Case 4
                        intMinPrem = 35000
                End Select
            ElseIf intAge >= 46 And intAge <= 50 Then
                Select Case intTotalMembers - 1
                    Case 0
                        intMinPrem = 21000
                    Case 1
                        intMinPrem = 32000
                    Case 2
                        intMinPrem = 36000
                    Case 3
                        intMinPrem = 40000
                    Case 4
                        intMinPrem = 44000
                End Select
            ElseIf intAge >= 51 And intAge <= intMaxApplicantAge Then
                Select Case intTotalMembers - 1
                    Case 0
                        intMinPrem = 24000
                    Case 1
                        intMinPrem = 38000
                    Case 2
                        intMinPrem = 42000
                    Case 3
                        intMinPrem = 45000
                    Case 4
                        intMinPrem = 50000
                End Select
            End If
        End If

        ' Bounds per installment: yearly keeps the annual figures, half-yearly halves them, and
        ' any other mode divides by 12. For 25000 in that last branch, Math.Round(2083.33) gives
        ' 2083, and the upper bound is Math.Round(8333.33) = 8333.
        Select Case UCase(cmbPODPaymentMode.Text)
            Case "YEARLY"
                intMaxCal = intMinPrem
                intMinCal = intMaxPrem
            Case "HALF-YEARLY"
                intMaxCal = System.Math.Round(intMinPrem / 2, 0)
                intMinCal = System.Math.Round(intMaxPrem / 2, 0)
            Case Else
                intMaxCal = System.Math.Round(intMinPrem / 12)
                intMinCal = System.Math.Round(intMaxPrem / 12)
        End Select

        ' Outside yearly and half-yearly, rounding down can leave twelve installments short of the
        ' annual minimum (2083 × 12 = 24996 < 25000). So when the entry is below the bound, the
        ' bound is raised by 1 to 2084.
        If UCase(cmbPODPaymentMode.Text) <> "YEARLY" And UCase(cmbPODPaymentMode.Text) <> "HALF-YEARLY" Then

            If Double.Parse(txtPODModalPremium.Text) < intMaxCal And intMinPrem > (intMaxCal * 12) Then
                intMaxCal = intMaxCal + 1
            End If

        End If

        ' Both checks run in turn. Every table minimum is below the 100000 cap, so text raised to
        ' the lower bound cannot then exceed the upper bound.
        If Double.Parse(txtPODModalPremium.Text) < intMaxCal Then
            MessageBox.Show("Your Modal Premium cannot be less than Rs. " & intMaxCal, StrProductName)
            txtPODModalPremium.Text = intMaxCal.ToString
            ValidateModalPremium = False
        End If
        If Double.Parse(txtPODModalPremium.Text) > intMinCal Then
            MessageBox.Show("Your Modal Premium cannot be Greater than Rs. " & intMinCal, StrProductName)
            txtPODModalPremium.Text = intMinCal.ToString
            ValidateModalPremium = False
        End If

        ' The totals are recomputed from the premium, which may have been rewritten above.
        Call UpDatePremiumAmount()

    End Function


End Class
