' Drives the data-entry screen for this product: loading fills the dropdowns, seeds default birth
' dates, builds the vesting-age list and terms, and reloads a saved application in edit mode.
' Payment mode, modal premium and dependents feed UpDatePremiumAmount, which derives annual and
' first premiums, and ValidateModalPremium, which enforces a minimum premium. ValidateInputData
' chains every check before EBI generation or combo insertion. The flags LoadComplete and
' blnShowDeleteButton and the shared fields Age, BaseProdPaymentMode and BaseProdECSCityIndex tie
' the handlers together. Validation stays blocked until Load has finished.
Option Strict Off
Option Explicit On 
Imports System.Data.SqlClient
Imports System.Math
Imports System.Drawing.Color
Partial Public Class HSFutureSecure
    Inherits Product

#Region "Variables Declaration"


#End Region

#Region " Web Form Designer Generated Code "

#End Region


    Private Sub HSFutureSecure_Load(ByVal sender As Object, _
    ByVal e As System.EventArgs) Handles MyBase.Load

        ' Cleared first and set again only at the end of Load, so ValidateInputData returns False
        ' for anything triggered while the controls are still being filled.
        LoadComplete = False

        ' blnShowDeleteButton marks this screen as an added product rather than the base one. It
        ' shows the delete button, is passed into the payment-mode list, and elsewhere decides
        ' whether this screen copies or records the base product's payment mode and ECS city.
        btnDelete.Visible = blnShowDeleteButton
        PopulatePayModeRP(cmbPODPaymentMode, DropDownName.PayModeRP, blnShowDeleteButton)
        PopulatePayModeRP(cmbLAPayModeFPD, DropDownName.PayModeFPD, True)
        PopulatePayModeRP(cmbPODECSCity, DropDownName.ECS, True)
        PopulatePayModeRP(cmbLAIncomeProof, DropDownName.IncomeProof, True)
        PopulatePayModeRP(cmbLAAddressProof, DropDownName.AddressProof, True)
        PopulatePayModeRP(cmbLAIdentityProof, DropDownName.IdentityProof, True)
        Dim i As Integer

        ' Fills each year combo from the current year down to 100 years earlier, 101 entries in
        ' all, so year index n means n years before the current year.
        For i = Date.Today.Year To Date.Today.Year - 100 Step -1
            cmbSelfYear.Items.Add(i)
            cmbSpouseYear.Items.Add(i)
            cmbChild1Year.Items.Add(i)
            cmbChild2Year.Items.Add(i)
            cmbChild3Year.Items.Add(i)
        Next
        ' The year indexes give default birth years of 26 years ago for self, 25 for the spouse
        ' and 7, 6 and 5 for the three children. The day and month indexes pick preset entries
        ' from lists filled elsewhere.
        cmbSelfDay.SelectedIndex = 11
        cmbSelfMonth.SelectedIndex = 4
        cmbSelfYear.SelectedIndex = 26
        ' The date is built as month/day/year and parsed with the invariant culture so the order
        ' does not depend on the machine locale. Age is set only when CheckDOB accepts the
        ' combination.
        If CheckDOB(cmbSelfDay.Text, cmbSelfMonth.Text, cmbSelfYear.Text) Then
            txtSelfCurrentAge.Text = ageCalculation(Date.Parse(cmbSelfMonth.Text & "/" & cmbSelfDay.Text & "/" & cmbSelfYear.Text, System.Globalization.CultureInfo.InvariantCulture)).ToString()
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
        ' Applies the enable/disable rules that go with each dependent checkbox's current state
        ' before the checkboxes themselves are disabled below.
        DisablEnableOnChkSpouse()
        DisablEnableOnChkChild1()
        DisablEnableOnChkChild2()
        DisablEnableOnChkChild3()
        blnLoadDateFirstTime = True

        txtSelf.Text = "DOE"
        chkSpouse.Enabled = False
        chkChild1.Enabled = False
        chkChild2.Enabled = False
        chkChild3.Enabled = False
        cmbPODPaymentMode.SelectedIndex = 0

        ' The vesting-age list starts at the later of Age + 5 and intMinVestingAge and runs to
        ' intMaxVestingAge. For example, with Age 26 it starts at 31 unless intMinVestingAge is
        ' higher.
        If Age + 5 < intMinVestingAge Then
            For i = intMinVestingAge To intMaxVestingAge
                cmbVestingAge.Items.Add(i)
            Next
        Else
            For i = Age + 5 To intMaxVestingAge
                cmbVestingAge.Items.Add(i)
            Next
        End If
        cmbVestingAge.SelectedIndex = 0
        cmbPODAnnualLimit.SelectedIndex = 0
        cmbOption.SelectedIndex = 0
        ' The term is the first vesting age minus the current age.
        txtTerm.Text = CStr(Int32.Parse(cmbVestingAge.GetItemText(cmbVestingAge.SelectedItem)) - Age)

        ' PopulateTerm clears and rebuilds the vesting list, recomputes both terms with the
        ' spouse's age taken into account, and runs AnnualLimitatVesting.
        PopulateTerm()
        cmbPODPortfolioStratergy.SelectedIndex = 0
        If blnSetData Then
            UpdateLASection()
        End If

        ' When this is an added product and the base product pays Monthly-ECS, the ECS city is
        ' copied from the base product and locked.
        If blnShowDeleteButton And BaseProdPaymentMode = "Monthly-ECS" Then
            cmbPODECSCity.SelectedIndex = BaseProdECSCityIndex
            cmbPODECSCity.Enabled = False
        End If
        ' Runs the payment-mode handler directly, so the premium fields and ECS visibility match
        ' the state left after the ECS city was set.
        Call cmbPODPaymentMode_SelectedIndexChanged(sender, e)

        Gender = "Male"

        MaritalChange()

        ' In edit mode the saved application is loaded over the defaults set above.
        If objFrmProduct.Tag().ToString = "Edit" = True Then
            LoadDataonProduct(strApplicationNumber_ForLoad)
        End If

        LoadComplete = True
    End Sub

#Region "Validation While Genrate EBI as well as Save Data"
    ''' <summary>
    ''' Returns True only when every check passes. The first failing check shows its message, where
    ''' it has one, and returns False, so the order of the checks decides which message the user
    ''' sees.
    ''' </summary>
    Public Overrides Function ValidateInputData() As Boolean
        ValidateInputData = False
        If LoadComplete = False Then
            Exit Function
        End If
        ValidateInputData = True
        ' Recomputes the annual and first premiums from the current modal premium before any check
        ' reads them.
        UpDatePremiumAmount()
        ' A True result from ValidateBasicInput counts as a failure here.
        If objFrmProduct.ValidateBasicInput() Then
            ValidateInputData = False
            Exit Function
        End If
        If Age < intMinApplicantAge Or Age > intMaxApplicantAge Then
            MessageBox.Show("Minimum Primary Insured age is " & intMinApplicantAge & " years and Maximum Primary Insured age is " & intMaxApplicantAge & " years.", StrProductName, MessageBoxButtons.OK)
            ValidateInputData = False
            Exit Function
        End If

        ' Val turns a blank age into 0, which then fails the lower bound whenever the spouse
        ' checkbox is ticked.
        If chkSpouse.Checked = True And (Int32.Parse(Val(txtSpouseCurrentAge.Text)) < intMinApplicantAge Or Int32.Parse(Val(txtSpouseCurrentAge.Text)) > intMaxApplicantAge) Then
            MessageBox.Show("Spouse Age should be between 18 and 60", StrProductName, MessageBoxButtons.OK)
            ValidateInputData = False
            Exit Function
        End If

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

        If cmbPODPaymentMode.Text = "Monthly-ECS" And cmbPODECSCity.SelectedIndex = -1 Then
            MessageBox.Show("Please Select ECS City", StrProductName)
            ValidateInputData = False
            Exit Function
        End If

        If Not ValidateFunds(txtFRDGrowth, txtFRDBalance, txtFRDProtecter, txtFRDPreserver, StrProductName) Then 'Validate Fund Allocatoin
            ValidateInputData = False
            Exit Function
        End If
        ' On failure this also overwrites the modal premium with the minimum, so pressing the
        ' button again can pass.
        If ValidateModalPremium() = False Then
            ValidateInputData = False
            Exit Function
        End If
        ' A True result from AgeProofType means the selected age proof is not accepted.
        If AgeProofType(AgeProof) Then
            MessageBox.Show("Please select standard Age Proof", StrProductName)
            ValidateInputData = False
            Exit Function
        End If
        If CheckValidAge() = False Then
            ValidateInputData = False
            Exit Function
        End If

        If CheckNameExist() = False Then
            ValidateInputData = False
            Exit Function
        End If
    End Function
#End Region

#Region "Generate EBI"
    ''' <summary>
    ''' Combo is reset before validating. If ShowPopUp reports a pending popup, focus moves to it
    ''' and no illustration is produced. Otherwise the EBI is generated and the report is built
    ''' under a wait cursor.
    ''' </summary>
    Private Sub btnGenerateEBI_Click(ByVal sender As Object, _
    ByVal e As System.EventArgs) Handles btnGenerateEBI.Click
        Combo = False
        If ValidateInputData() Then
            If ShowPopUp() Then
                objFrmProduct.ComboShowPopUpFocus()
            Else
                Cursor = Cursors.WaitCursor
                EBI_Generate()
                CReport("HSFS")
                Cursor = Cursors.Default
            End If
        End If
    End Sub
#End Region

#Region "Insert Product to Combo"
    Public Overrides Sub InsertProdToCombo()
        ' Passes the first-installment total and the modal premium as integers, along with the
        ' chosen payment mode.
        InsertIntoCombo(StrProductName, Int32.Parse(txttotalfirstpremium.Text), cmbPODPaymentMode.Text, Int32.Parse(txtmodalpremium.Text))
    End Sub
#End Region

#Region "Populate Terms/Vesting age"
    ''' <summary>
    ''' When the spouse is covered and older, the spouse's age replaces Age for both terms. For
    ''' example, self 30, spouse 32 and vesting age 35 give a policy term of 100 − 32 = 68 and a
    ''' term of 35 − 32 = 3.
    ''' </summary>
    Public Overrides Sub PopulateTerm()
        Dim i As Integer

        cmbVestingAge.Items.Clear()

        If Age + 5 < intMinVestingAge Then
            For i = intMinVestingAge To intMaxVestingAge
                cmbVestingAge.Items.Add(i)
            Next
        Else
            For i = Age + 5 To intMaxVestingAge
                cmbVestingAge.Items.Add(i)
            Next
        End If
        cmbVestingAge.SelectedIndex = 0

        If (chkSpouse.Checked = True And txtSpouseCurrentAge.Text <> "") Then
            If (Int32.Parse(txtSpouseCurrentAge.Text) > Int32.Parse(txtSelfCurrentAge.Text)) Then
                txtPODTerm.Text = CStr(100 - (Int32.Parse(txtSpouseCurrentAge.Text)))
                If cmbVestingAge.Text <> "" Then
                    txtTerm.Text = Int32.Parse(cmbVestingAge.Text) - Int32.Parse(txtSpouseCurrentAge.Text)
                End If
            Else
                txtPODTerm.Text = CStr(100 - Age)
                If cmbVestingAge.Text <> "" Then
                    txtTerm.Text = CStr(Int32.Parse(cmbVestingAge.Text) - Age)
                End If
            End If
        Else
            txtPODTerm.Text = CStr(100 - Age)
            If cmbVestingAge.Text <> "" Then
                txtTerm.Text = CStr(Int32.Parse(cmbVestingAge.Text) - Age)
            End If
        End If
        ' Runs after both terms are set, so it sees the updated vesting age and term.
        AnnualLimitatVesting()
    End Sub
#End Region

#Region "Generate QPE"
    Sub btnGenerateQPE_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnGenerateQPE.Click
        ' Builds the quotation report from the HSFS report file in the QPE folder.
        QPE(objFrmProduct, "QPE\" + "QPE_HSFS.rpt")
    End Sub
#End Region

#Region "Change of DOB"
    ''' <summary>
    ''' Pushes the shared DateOfBirth into the self date combos as text, one part at a time.
    ''' </summary>
    Public Overrides Sub DateOfBirthChange()
        Me.cmbSelfDay.Text = DateOfBirth.Day
        Me.cmbSelfMonth.Text = DateOfBirth.Month
        Me.cmbSelfYear.Text = DateOfBirth.Year
    End Sub
#End Region

#Region "PersonalDetailChange"
    Public Overrides Sub PersonalDetailChange()
        txtSelf.Text = FirstName & " " & LastName
    End Sub
#End Region

#Region "Gender Change"
    ''' <summary>
    ''' The spouse's gender defaults to the opposite of the proposer's: Female when self is male,
    ''' Male for any other value.
    ''' </summary>
    Public Overrides Sub GenderChange()
        Me.cmbSelfGender.Text = Me.Gender
        Me.cmbSpouseGender.Text = "Male"
        If (Me.Gender.ToString().ToUpper() = "MALE") Then Me.cmbSpouseGender.Text = "Female"

    End Sub
#End Region

#Region "Marital Status Change - Enable/Disable controls based on selection of Marital status"
    ''' <summary>
    ''' Every dependent checkbox is disabled first. Married enables spouse and first child. Single,
    ''' divorced or widowed enables only the first child. Nothing or any other status leaves all
    ''' four disabled. In both matched branches every checkbox is unticked.
    ''' </summary>
    Public Overrides Sub MaritalChange()
        chkSpouse.Enabled = False
        chkChild1.Enabled = False
        chkChild2.Enabled = False
        chkChild3.Enabled = False
        If Not IsNothing(MaritalStatus) Then
            If MaritalStatus.ToString.ToUpper() = "MARRIED" Then
                chkSpouse.Checked = False
                chkSpouse.Enabled = True
                chkChild1.Checked = False
                chkChild1.Enabled = True
                chkChild2.Checked = False
                chkChild3.Checked = False
                DisablEnableOnChkSpouse()
            ElseIf MaritalStatus.ToString.ToUpper() = "SINGLE" Or MaritalStatus.ToString.ToUpper() = "DIVORCED" Or MaritalStatus.ToString.ToUpper() = "WIDOWED" Then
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

#Region " Update Modal Premium on Selection of Payment Mode"
    ''' <summary>
    ''' Recomputes the derived premiums for the new mode. Only the base product records its mode in
    ''' BaseProdPaymentMode, which added products later copy.
    ''' </summary>
    Private Sub cmbPODPaymentMode_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbPODPaymentMode.SelectedIndexChanged
        UpDatePremiumAmount()
        If blnShowDeleteButton = False Then
            BaseProdPaymentMode = cmbPODPaymentMode.Text
        End If
    End Sub
#End Region

#Region "Generic function - Set value as Zero on blank value in Fund Allocation"
    ''' <summary>
    ''' Puts 0 back into a cleared box so the Double.Parse calls in the premium routines never see
    ''' an empty string. The sender is late-bound, which relies on Option Strict Off.
    ''' </summary>
    Private Sub FundTextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtFRDPreserver.TextChanged, txtFRDProtecter.TextChanged, txtFRDBalance.TextChanged, txtFRDGrowth.TextChanged, txtmodalpremium.TextChanged
        If Equals(sender.Text, String.Empty) Then
            sender.Text = 0
        End If
    End Sub
#End Region

#Region "Generic function - Allow only nummeric values in Fund Allocatiion"
    ''' <summary>
    ''' onlynumber returns True for keys to reject, and setting Handled discards that keystroke.
    ''' </summary>
    Private Sub FundKeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtFRDPreserver.KeyPress, txtFRDProtecter.KeyPress, txtFRDBalance.KeyPress, txtFRDGrowth.KeyPress, txtPODAnnualPremium.KeyPress, txtmodalpremium.KeyPress
        Dim KeyAscii As Integer = Asc(e.KeyChar)
        e.Handled = onlynumber(KeyAscii)
    End Sub
#End Region

#Region " Validate Modal premium and if lower than minimum , populate the Modal premium with minimum allowed modal Premium"
    ''' <summary>
    ''' The minimum check may raise the modal premium, so the derived premiums are recomputed
    ''' afterwards.
    ''' </summary>
    Private Sub txtPODModalPremium_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtmodalpremium.Validated
        ValidateModalPremium()
        UpDatePremiumAmount()
    End Sub

#End Region

#Region "Update Payment in Combobox object everry time a change occcurs"

    ''' <summary>
    ''' Only the base product pushes its payment mode to the parent form.
    ''' </summary>
    Private Sub cmbPODPaymentMode_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbPODPaymentMode.Validated
        If Not blnShowDeleteButton Then
            objFrmProduct.UpdatePayMode()
        End If
    End Sub
#End Region

#Region "Update Payment in Combobox object everry time a change occcurs"
    ''' <summary>
    ''' Refills the payment modes and maps the previous selection onto the new list through
    ''' SetPayModeIndex. The ECS city is unlocked, then locked again to the base product's city when
    ''' the base pays Monthly-ECS.
    ''' </summary>
    Public Sub UpdateMode()
        Dim i As Short = cmbPODPaymentMode.SelectedIndex
        PopulatePayModeRP(cmbPODPaymentMode, DropDownName.PayModeRP, blnShowDeleteButton)
        cmbPODPaymentMode.SelectedIndex = SetPayModeIndex(i)
        cmbPODECSCity.Enabled = True
        If BaseProdPaymentMode = "Monthly-ECS" Then
            cmbPODECSCity.SelectedIndex = BaseProdECSCityIndex
            cmbPODECSCity.Enabled = False
        End If
    End Sub
#End Region

#Region "Update Data to Class"
    ''' <summary>
    ''' The base product stores its ECS city index so added products can copy and lock it.
    ''' </summary>
    Private Sub cmbPODECSCity_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbPODECSCity.SelectedIndexChanged
        If blnShowDeleteButton = False And cmbPODPaymentMode.Text = "Monthly-ECS" Then
            BaseProdECSCityIndex = cmbPODECSCity.SelectedIndex
        End If
    End Sub
#End Region

#Region "Select Portfolio Strategy"
    ''' <summary>
    ''' The Lifecycle Based strategy hides the manual fund split, and every other strategy shows it.
    ''' </summary>
    Private Sub cmbPODPortfolioStratergy_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbPODPortfolioStratergy.SelectedIndexChanged
        If cmbPODPortfolioStratergy.Text = "Lifecycle Based" Then
            pnlFundAllocation.Visible = False
        Else
            pnlFundAllocation.Visible = True
        End If
    End Sub
#End Region

#Region "Show Modal premium amount "
    ''' <summary>
    ''' Derives the annual premium and the amount due at the start from the modal premium. Yearly
    ''' gives 1× and 1×. Half-Yearly gives 2× annual and 1× first. Monthly cash, cheque and draft
    ''' give 12× and 4×. Any other mode, including Monthly-ECS, gives 12× and 2×. For example, a
    ''' modal premium of 1000 gives a first payment of 4000 for Monthly-Cash and 2000 for
    ''' Monthly-ECS.
    ''' </summary>
    Private Sub UpDatePremiumAmount()
        If cmbPODPaymentMode.Text = "Monthly-ECS" Then
            lblPODECSCity.Visible = True
            cmbPODECSCity.Visible = True
            ' Defaults the ECS city to the first entry, so the ECS check in ValidateInputData
            ' passes unless the list is empty.
            If cmbPODECSCity.SelectedIndex = -1 Then
                cmbPODECSCity.SelectedIndex = 0
            End If
        Else
            lblPODECSCity.Visible = False
            cmbPODECSCity.Visible = False
        End If

        If cmbPODPaymentMode.Text = "Yearly" Then
            txtPODAnnualPremium.Text = Convert.ToString(Double.Parse(txtmodalpremium.Text))
            txttotalfirstpremium.Text = Convert.ToString(Double.Parse(txtmodalpremium.Text))
        ElseIf cmbPODPaymentMode.Text = "Half-Yearly" Then
            txtPODAnnualPremium.Text = Convert.ToString(Double.Parse(txtmodalpremium.Text) * 2)
            txttotalfirstpremium.Text = Convert.ToString(Double.Parse(txtmodalpremium.Text))
        ElseIf cmbPODPaymentMode.Text = "Monthly-Cash" Or cmbPODPaymentMode.Text = "Monthly-Cheque" Or cmbPODPaymentMode.Text = "Monthly-Demand Draft" Then
            txtPODAnnualPremium.Text = Convert.ToString(Double.Parse(txtmodalpremium.Text) * 12)
            txttotalfirstpremium.Text = Convert.ToString(Double.Parse(txtmodalpremium.Text) * 4)
        Else
            txtPODAnnualPremium.Text = Convert.ToString(Double.Parse(txtmodalpremium.Text) * 12)
            txttotalfirstpremium.Text = Convert.ToString(Double.Parse(txtmodalpremium.Text) * 2)
        End If

    End Sub
#End Region

#Region "Validate modal premium Amount"
    ''' <summary>
    ''' Works out a minimum annual premium from the option, the older of self and covered spouse,
    ''' whether any dependent is ticked and the annual limit. It converts that to a modal minimum,
    ''' and if the entered premium is lower it warns, replaces the premium with the minimum and
    ''' returns False.
    ''' </summary>
    Private Function ValidateModalPremium() As Boolean

        Dim intAge_As_per_condition As Integer
        Dim blnDepdnent_Covered As Boolean
        Dim dblAnnual_premium As Integer
        Dim dblModal_Premium As Double

        ValidateModalPremium = True

        blnDepdnent_Covered = False
        If chkSpouse.Checked Or chkChild1.Checked Or chkChild2.Checked Or chkChild3.Checked Then
            blnDepdnent_Covered = True
        End If

        If chkSpouse.Checked = True And txtSpouseCurrentAge.Text <> "" Then
            If Int32.Parse(txtSpouseCurrentAge.Text) > Age Then
                intAge_As_per_condition = Int32.Parse(txtSpouseCurrentAge.Text)
            Else
                intAge_As_per_condition = Age
            End If
        Else
            intAge_As_per_condition = Age
        End If


        ' Option "NO" fixes the minimum at 10000 whatever the age or dependents. Otherwise the age
        ' bands split at 40.
        If cmbOption.Text.ToUpper = "NO" Then
            dblAnnual_premium = 10000
        Else
            If intAge_As_per_condition < 40 And blnDepdnent_Covered = False Then
                dblAnnual_premium = 12000
            ElseIf intAge_As_per_condition >= 40 And blnDepdnent_Covered = False Then
                dblAnnual_premium = 15000
            ElseIf (intAge_As_per_condition < 40 And blnDepdnent_Covered = True) And Int32.Parse(cmbPODAnnualLimit.Text) <= 500000 Then
                dblAnnual_premium = 15000
            ElseIf (intAge_As_per_condition >= 40 And blnDepdnent_Covered = True) And Int32.Parse(cmbPODAnnualLimit.Text) <= 500000 Then
                dblAnnual_premium = 25000
            ElseIf (intAge_As_per_condition < 40 And blnDepdnent_Covered = True) And Int32.Parse(cmbPODAnnualLimit.Text) >= 500000 Then
                dblAnnual_premium = 20000
            ElseIf (intAge_As_per_condition >= 40 And blnDepdnent_Covered = True) And Int32.Parse(cmbPODAnnualLimit.Text) >= 500000 Then
                dblAnnual_premium = 30000
            End If
        End If

        ' Every mode other than Yearly and Half-Yearly is treated as monthly and rounded up. For
        ' example, a 25000 annual minimum gives 12500 half-yearly and Ceiling(2083.33) = 2084
        ' monthly.
        Select Case UCase(cmbPODPaymentMode.Text)
            Case "YEARLY"
                dblModal_Premium = dblAnnual_premium
            Case "HALF-YEARLY"
                dblModal_Premium = Math.Round(dblAnnual_premium / 2, 0)
            Case Else
                dblModal_Premium = Math.Ceiling(dblAnnual_premium / 12)
        End Select

        If Double.Parse(txtmodalpremium.Text) < dblModal_Premium Then
            MessageBox.Show("Your Modal Premium cannot be less than Rs. " & dblModal_Premium, StrProductName)
            txtmodalpremium.Text = dblModal_Premium.ToString()

            ValidateModalPremium = False
        End If

    End Function
#End Region

End Class
