' Manages the family-member section of the product form: it enables and disables the spouse and
' child controls, works out each person's current age from the day, month and year combos, and
' checks the ages and names against the product's rules. The child boxes must be ticked in order.
' Unticking Child2 also unticks and disables Child3. Age boxes show years, or months when the
' years come out as 0, and the matching month label tells CheckValidAge which unit is in use.
' Spouse-age and option changes recompute txtTerm, txtPODTerm and the annual limit at vesting,
' using the spouse's age when it is greater than the self age and Age otherwise.
Partial Public Class HSFutureSecure
    Inherits Product

    ''' <summary>
    ''' Ticking Child2 before Child1 only shows a message and exits, so chkChild2 stays ticked and
    ''' none of the resets below run.
    ''' </summary>
    Private Sub chkChild2_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkChild2.CheckedChanged
        If chkChild1.CheckState = CheckState.Unchecked And chkChild2.CheckState = CheckState.Checked Then
            MessageBox.Show("Please select the Child1", StrProductName, MessageBoxButtons.OK)
            Exit Sub
        End If
        ' Child3 is unticked and disabled on every change, and re-enabled only if Child2 ends up
        ' ticked. Clearing a ticked Child3 raises chkChild3_CheckedChanged, which resets Child3's
        ' own fields.
        chkChild3.Enabled = False
        chkChild3.Checked = False
        ' This runs for both ticking and unticking, so the typed Child2 name is cleared either
        ' way.
        Call DisablEnableOnChkChild2()
        txtChild2CurrentAge.Text = ""
        lblChild2Month.Visible = False
        If chkChild2.Checked Then
            chkChild3.Enabled = True
            ' The age is computed only when CheckDOB accepts the combo values. Otherwise the age
            ' box stays empty, as it was cleared above.
            If CheckDOB(cmbChild2Day.Text, cmbChild2Month.Text, cmbChild2Year.Text) Then
                ' DateTime.Parse reads this month/day/year string in the invariant culture's
                ' month-first date format.
                txtChild2CurrentAge.Text = Common.ageCalculation(DateTime.Parse(cmbChild2Month.Text & "/" & cmbChild2Day.Text & "/" & cmbChild2Year.Text, System.Globalization.CultureInfo.InvariantCulture)).ToString
                ' Under one full year, the age is replaced by months and lblChild2Month is shown.
                ' For example, a child born five months ago gets 0 years, so the box shows 5 and
                ' the label is visible.
                If CDbl(txtChild2CurrentAge.Text) = 0 Then
                    lblChild2Month.Visible = True
                    txtChild2CurrentAge.Text = Common.ageInMonthsCalculation(DateTime.Parse(cmbChild2Month.Text & "/" & cmbChild2Day.Text & "/" & cmbChild2Year.Text, System.Globalization.CultureInfo.InvariantCulture)).ToString
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' The order checks run Child1 first, then Child2. A failed check leaves chkChild3 ticked and
    ''' skips the field reset and age calculation.
    ''' </summary>
    Private Sub chkChild3_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkChild3.CheckedChanged
        If chkChild1.CheckState = CheckState.Unchecked And chkChild3.CheckState = CheckState.Checked Then
            MessageBox.Show("Please select the Child1", StrProductName, MessageBoxButtons.OK)
            Exit Sub
        ElseIf chkChild2.CheckState = CheckState.Unchecked And chkChild3.CheckState = CheckState.Checked Then
            MessageBox.Show("Please select the Child2", StrProductName, MessageBoxButtons.OK)
            Exit Sub
        End If
        ' Unlike the Child2 handler, this one does not cascade to any other checkbox.
        Call DisablEnableOnChkChild3()
        txtChild3CurrentAge.Text = ""
        lblChild3Month.Visible = False

        If chkChild3.Checked Then
            If CheckDOB(cmbChild3Day.Text, cmbChild3Month.Text, cmbChild3Year.Text) Then
                txtChild3CurrentAge.Text = Common.ageCalculation(DateTime.Parse(cmbChild3Month.Text & "/" & cmbChild3Day.Text & "/" & cmbChild3Year.Text, System.Globalization.CultureInfo.InvariantCulture)).ToString

                If CDbl(txtChild3CurrentAge.Text) = 0 Then
                    lblChild3Month.Visible = True
                    txtChild3CurrentAge.Text = Common.ageInMonthsCalculation(DateTime.Parse(cmbChild3Month.Text & "/" & cmbChild3Day.Text & "/" & cmbChild3Year.Text, System.Globalization.CultureInfo.InvariantCulture)).ToString
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Every spouse field is first disabled and the name cleared, then all except cmbSpouseGender
    ''' are enabled again when the box is ticked. The gender combo stays disabled in both cases.
    ''' </summary>
    Private Sub DisablEnableOnChkSpouse()
        txtSpouse.Text = ""
        txtSpouse.Enabled = False
        cmbSpouseDay.Enabled = False
        cmbSpouseMonth.Enabled = False
        cmbSpouseYear.Enabled = False
        cmbSpouseGender.Enabled = False
        If chkSpouse.CheckState = CheckState.Checked Then
            txtSpouse.Enabled = True
            cmbSpouseDay.Enabled = True
            cmbSpouseMonth.Enabled = True
            cmbSpouseYear.Enabled = True
        End If
    End Sub
    ''' <summary>
    ''' Clears and disables the Child1 name, gender and date combos and hides the month label, then
    ''' re-enables the inputs only when chkChild1 is ticked.
    ''' </summary>
    Private Sub DisablEnableOnChkChild1()
        txtChild1.Text = ""
        txtChild1.Enabled = False
        cmbChild1Gender.Enabled = False
        cmbChild1Day.Enabled = False
        cmbChild1Month.Enabled = False
        cmbChild1Year.Enabled = False
        lblChild1Month.Visible = False
        If chkChild1.CheckState = CheckState.Checked Then
            txtChild1.Enabled = True
            cmbChild1Gender.Enabled = True
            cmbChild1Day.Enabled = True
            cmbChild1Month.Enabled = True
            cmbChild1Year.Enabled = True
        End If
    End Sub
    Private Sub DisablEnableOnChkChild2()
        txtChild2.Text = ""
        txtChild2.Enabled = False
        cmbChild2Gender.Enabled = False
        cmbChild2Day.Enabled = False
        cmbChild2Month.Enabled = False
        cmbChild2Year.Enabled = False
        lblChild2Month.Visible = False
        If chkChild2.CheckState = CheckState.Checked Then
            txtChild2.Enabled = True
            cmbChild2Gender.Enabled = True
            cmbChild2Day.Enabled = True
            cmbChild2Month.Enabled = True
            cmbChild2Year.Enabled = True
        End If
    End Sub
    Private Sub DisablEnableOnChkChild3()
        txtChild3.Text = ""
        txtChild3.Enabled = False
        cmbChild3Gender.Enabled = False
        cmbChild3Day.Enabled = False
        cmbChild3Month.Enabled = False
        cmbChild3Year.Enabled = False
        lblChild3Month.Visible = False
        If chkChild3.CheckState = CheckState.Checked Then
            txtChild3.Enabled = True
            cmbChild3Gender.Enabled = True
            cmbChild3Day.Enabled = True
            cmbChild3Month.Enabled = True
            cmbChild3Year.Enabled = True
        End If
    End Sub
    ''' <summary>
    ''' Returns True unless the day exceeds the number of days in the given month and year. In that
    ''' case it shows a message and returns False. Callers pass combo Text values, which are
    ''' converted to Integer on the way in.
    ''' </summary>
    Private Function CheckDOB(ByVal Day As Integer, ByVal Month As Integer, ByVal Year As Integer) As Boolean
        CheckDOB = True
        Dim DaysInMonth As Integer
        ' For example, month 4 has 30 days, so day 31 fails and day 30 passes.
        DaysInMonth = System.DateTime.DaysInMonth(Int32.Parse(Year), Int32.Parse(Month))
        If Int32.Parse(Day) > DaysInMonth Then
            MessageBox.Show("Date of Birth is Invalid", "Login Assistant")
            CheckDOB = False
        End If
    End Function

    Private Sub cmbSpouse_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbSpouseYear.SelectedIndexChanged, cmbSpouseMonth.SelectedIndexChanged, cmbSpouseDay.SelectedIndexChanged
        ' Date changes are ignored until blnLoadDateFirstTime is True. This keeps the handler from
        ' running while the combos are still being filled.
        If blnLoadDateFirstTime = True Then
            If CheckDOB(cmbSpouseDay.Text, cmbSpouseMonth.Text, cmbSpouseYear.Text) = True Then
                txtSpouseCurrentAge.Text = Common.ageCalculation(DateTime.Parse(cmbSpouseMonth.Text & "/" & cmbSpouseDay.Text & "/" & cmbSpouseYear.Text, System.Globalization.CultureInfo.InvariantCulture)).ToString
            Else
                ' On an invalid date, the focus returns to whichever of the three combos raised
                ' the event, so the user can correct it.
                sender.Focus()
            End If
        End If
    End Sub
    Private Sub cmbChild1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbChild1Year.SelectedIndexChanged, cmbChild1Month.SelectedIndexChanged, cmbChild1Day.SelectedIndexChanged
        If blnLoadDateFirstTime = True Then
            If CheckDOB(cmbChild1Day.Text, cmbChild1Month.Text, cmbChild1Year.Text) Then
                lblChild1Month.Visible = False
                txtChild1CurrentAge.Text = Common.ageCalculation(DateTime.Parse(cmbChild1Month.Text & "/" & cmbChild1Day.Text & "/" & cmbChild1Year.Text, System.Globalization.CultureInfo.InvariantCulture)).ToString

                ' The month label is hidden above before each recalculation and shown again only
                ' when the age in years is 0. This keeps the label in step with the unit in
                ' txtChild1CurrentAge.
                If CDbl(txtChild1CurrentAge.Text) = 0 Then
                    lblChild1Month.Visible = True
                    txtChild1CurrentAge.Text = Common.ageInMonthsCalculation(DateTime.Parse(cmbChild1Month.Text & "/" & cmbChild1Day.Text & "/" & cmbChild1Year.Text, System.Globalization.CultureInfo.InvariantCulture)).ToString
                End If
            Else
                sender.Focus()
            End If
        End If
    End Sub
    Private Sub cmbChild2_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbChild2Year.SelectedIndexChanged, cmbChild2Month.SelectedIndexChanged, cmbChild2Day.SelectedIndexChanged
        If blnLoadDateFirstTime = True Then
            If CheckDOB(cmbChild2Day.Text, cmbChild2Month.Text, cmbChild2Year.Text) Then
                lblChild2Month.Visible = False
                txtChild2CurrentAge.Text = Common.ageCalculation(DateTime.Parse(cmbChild2Month.Text & "/" & cmbChild2Day.Text & "/" & cmbChild2Year.Text, System.Globalization.CultureInfo.InvariantCulture)).ToString
                If CDbl(txtChild2CurrentAge.Text) = 0 Then
                    lblChild2Month.Visible = True
                    txtChild2CurrentAge.Text = Common.ageInMonthsCalculation(DateTime.Parse(cmbChild2Month.Text & "/" & cmbChild2Day.Text & "/" & cmbChild2Year.Text, System.Globalization.CultureInfo.InvariantCulture)).ToString
                End If
            Else
                sender.Focus()
            End If
        End If
    End Sub
    Private Sub cmbChild3_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbChild3Year.SelectedIndexChanged, cmbChild3Month.SelectedIndexChanged, cmbChild3Day.SelectedIndexChanged
        If blnLoadDateFirstTime = True Then
            If CheckDOB(cmbChild3Day.Text, cmbChild3Month.Text, cmbChild3Year.Text) Then
                lblChild3Month.Visible = False
                txtChild3CurrentAge.Text = Common.ageCalculation(DateTime.Parse(cmbChild3Month.Text & "/" & cmbChild3Day.Text & "/" & cmbChild3Year.Text, System.Globalization.CultureInfo.InvariantCulture)).ToString
                If CDbl(txtChild3CurrentAge.Text) = 0 Then
                    lblChild3Month.Visible = True
                    txtChild3CurrentAge.Text = Common.ageInMonthsCalculation(DateTime.Parse(cmbChild3Month.Text & "/" & cmbChild3Day.Text & "/" & cmbChild3Year.Text, System.Globalization.CultureInfo.InvariantCulture)).ToString
                End If
            Else
                sender.Focus()
            End If
        End If
    End Sub
    ''' <summary>
    ''' Computes the applicant's own age in whole years only. Unlike the child handlers, it never
    ''' switches to months.
    ''' </summary>
    Private Sub cmbSelf_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbSelfYear.SelectedIndexChanged, cmbSelfMonth.SelectedIndexChanged, cmbSelfDay.SelectedIndexChanged
        If blnLoadDateFirstTime = True Then
            If CheckDOB(cmbSelfDay.Text, cmbSelfMonth.Text, cmbSelfYear.Text) Then
                txtSelfCurrentAge.Text = Common.ageCalculation(DateTime.Parse(cmbSelfMonth.Text & "/" & cmbSelfDay.Text & "/" & cmbSelfYear.Text, System.Globalization.CultureInfo.InvariantCulture)).ToString
            Else
                sender.Focus()
            End If
        End If
    End Sub
    Public Overrides Sub PopulateUpfront()
    End Sub

    ''' <summary>
    ''' Runs the age checks whenever any spouse or child age box changes, except when
    ''' objFrmProduct.Tag is "Edit". The result of CheckValidAge is not used here, so a failure only
    ''' shows its message.
    ''' </summary>
    Private Sub CurrentAge_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtSpouseCurrentAge.TextChanged, txtChild1CurrentAge.TextChanged, txtChild2CurrentAge.TextChanged, txtChild3CurrentAge.TextChanged
        If objFrmProduct.Tag.ToString <> "Edit" Then
            Call CheckValidAge()
        End If

    End Sub

    ''' <summary>
    ''' txtSpouseCurrentAge.TextChanged is also handled by CurrentAge_TextChanged, so a spouse age
    ''' change both validates ages and recomputes the terms here.
    ''' </summary>
    Private Sub txtSpouseAge_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtSpouseCurrentAge.TextChanged
        If txtSpouseCurrentAge.Text <> "" Then
            ' The greater of the spouse age and the self age drives both terms. For example,
            ' spouse 40 and self 35 with vesting age 60 give txtPODTerm = 100 - 40 = 60 and
            ' txtTerm = 60 - 40 = 20. When the ages are equal or the spouse is younger, Age is
            ' used instead.
            If Int32.Parse(txtSpouseCurrentAge.Text) > Int32.Parse(txtSelfCurrentAge.Text) Then
                txtPODTerm.Text = 100 - Int32.Parse(txtSpouseCurrentAge.Text)

                If cmbVestingAge.Text <> "" Then
                    txtTerm.Text = Int32.Parse(cmbVestingAge.Text) - Int32.Parse(txtSpouseCurrentAge.Text)
                End If

            Else
                txtPODTerm.Text = 100 - Age
                If cmbVestingAge.Text <> "" Then
                    txtTerm.Text = Int32.Parse(cmbVestingAge.Text) - Age
                End If
            End If


        End If
        ' Called even when the spouse age is empty, so the vesting limit is refreshed on every
        ' change.
        Call AnnualLimitatVesting()
    End Sub
    ''' <summary>
    ''' Runs the checks in order and stops at the first failure, showing one message and returning
    ''' False. If none fails, the True set at the start is returned. Val turns empty or non-numeric
    ''' text into 0, so unticked or blank rows compare as age 0.
    ''' </summary>
    Private Function CheckValidAge() As Boolean
        CheckValidAge = True
        ' The spouse-versus-Child1 check applies only when both boxes are ticked. It compares the
        ' raw numbers without looking at whether Child1's age is in months.
        If Int32.Parse(Val(txtSpouseCurrentAge.Text)) <= Int32.Parse(Val(txtChild1CurrentAge.Text)) And chkSpouse.Checked = True And chkChild1.Checked = True Then
            MessageBox.Show("Primary Applicant Age and Spouse Age should be greater than Child1 Age", StrProductName, MessageBoxButtons.OK)
            Return False
        ElseIf (Int32.Parse(Val(txtChild1CurrentAge.Text)) < Int32.Parse(Val(txtChild2CurrentAge.Text)) Or lblChild1Month.Visible = True) And chkChild1.Checked = True And chkChild2.Checked = True And lblChild2Month.Visible = False Then
            MessageBox.Show("Primary Applicant Age , Spouse Age and Child1 Age should be greater than Child2 Age", StrProductName, MessageBoxButtons.OK)
            Return False
        ElseIf (Int32.Parse(Val(txtChild2CurrentAge.Text)) < Int32.Parse(Val(txtChild3CurrentAge.Text)) Or lblChild2Month.Visible = True) And chkChild1.Checked = True And chkChild2.Checked = True And chkChild3.Checked = True And lblChild3Month.Visible = False Then
            MessageBox.Show("Primary Applicant Age , Spouse Age , Child1 Age and Child2 Age should be greater than Child3 Age", StrProductName, MessageBoxButtons.OK)
            Return False
        ElseIf Int32.Parse(Val(txtChild1CurrentAge.Text)) < 3 And chkChild1.Checked = True And lblChild1Month.Visible = True Or Int32.Parse(Val(txtChild1CurrentAge.Text)) < 0 Then
            MessageBox.Show("Minimum Child1 Age should be 3 Months", StrProductName, MessageBoxButtons.OK)
            Return False
        ElseIf Int32.Parse(Val(txtChild1CurrentAge.Text)) > 25 And chkChild1.Checked = True Then
            MessageBox.Show("Maximum Child1 Age should be 25 Years", StrProductName, MessageBoxButtons.OK)
            Return False
        ElseIf Int32.Parse(Val(txtChild2CurrentAge.Text)) < 3 And chkChild2.Checked = True And lblChild2Month.Visible = True Or Int32.Parse(Val(txtChild2CurrentAge.Text)) < 0 Then
            MessageBox.Show("Minimum Child2 Age should be 3 Months", StrProductName, MessageBoxButtons.OK)
            Return False
        ElseIf Int32.Parse(Val(txtChild2CurrentAge.Text)) > 25 And chkChild2.Checked = True Then
            MessageBox.Show("Maximum Child2 Age should be 25 Years", StrProductName, MessageBoxButtons.OK)
            Return False
        ElseIf Int32.Parse(Val(txtChild3CurrentAge.Text)) < 3 And chkChild3.Checked = True And lblChild3Month.Visible = True Or Int32.Parse(Val(txtChild3CurrentAge.Text)) < 0 Then
            MessageBox.Show("Minimum Child3 Age should be 3 Months", StrProductName, MessageBoxButtons.OK)
            Return False
        ElseIf Int32.Parse(Val(txtChild3CurrentAge.Text)) > 25 And chkChild3.Checked = True Then
            MessageBox.Show("Maximum Child3 Age should be 25 Years", StrProductName, MessageBoxButtons.OK)
            Return False
        End If

    End Function
    ''' <summary>
    ''' Mirrors the age checks for names. It stops at the first ticked member whose trimmed name is
    ''' empty, shows a message, focuses that textbox and returns False. Otherwise it returns the
    ''' True set at the start.
    ''' </summary>
    Private Function CheckNameExist()
        CheckNameExist = True
        If chkSpouse.Checked = True And txtSpouse.Text.Trim = "" Then
            MessageBox.Show("Please enter Spouse name", StrProductName, MessageBoxButtons.OK)
            txtSpouse.Focus()
            Return False
        ElseIf chkChild1.Checked = True And txtChild1.Text.Trim = "" Then
            MessageBox.Show("Please enter Child1 name", StrProductName, MessageBoxButtons.OK)
            txtChild1.Focus()
            Return False
        ElseIf chkChild2.Checked = True And txtChild2.Text.Trim = "" Then
            MessageBox.Show("Please enter Child2 name", StrProductName, MessageBoxButtons.OK)
            txtChild2.Focus()
            Return False
        ElseIf chkChild3.Checked = True And txtChild3.Text.Trim = "" Then
            MessageBox.Show("Please enter Child3 name", StrProductName, MessageBoxButtons.OK)
            txtChild3.Focus()
            Return False
        End If
    End Function
    Private Sub Names_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles chkSpouse.KeyPress, txtChild1.KeyPress, txtChild2.KeyPress, txtChild3.KeyPress, txtSelf.KeyPress
        Dim KeyAsc As Integer = Asc(e.KeyChar)
        ' Setting e.Handled to the result of Common.onlystring suppresses the keystroke whenever
        ' that call returns True.
        e.Handled = Common.onlystring(KeyAsc)
    End Sub
    Private Sub cmbOption_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbOption.SelectedIndexChanged
        Call TermChange()
    End Sub
    Private Sub cmbPODAnnualLimit_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbPODAnnualLimit.SelectedIndexChanged
        Call AnnualLimitatVesting()
    End Sub
    ''' <summary>
    ''' Does nothing unless both the vesting age and the annual limit have text. The selected annual
    ''' limit is compounded at 5% a year from the older age to the vesting age, then rounded to the
    ''' nearest 100000.
    ''' </summary>
    Public Overrides Sub AnnualLimitatVesting()
        If cmbVestingAge.Text <> "" And cmbPODAnnualLimit.Text <> "" Then

            If chkSpouse.Checked = True And txtSpouseCurrentAge.Text <> "" Then
                If Int32.Parse(txtSpouseCurrentAge.Text) > Int32.Parse(txtSelfCurrentAge.Text) Then
                    ' For example, limit 400000, vesting age 60 and age 50 give 400000 × 1.05^10 ≈
                    ' 651558. Dividing by 100000 gives 6.52, which rounds to 7, so the result is
                    ' 700000. Math.Round rounds exact halves to the even number.
                    txtAnnualLimitatVesting.Text = (Math.Round((Int32.Parse(cmbPODAnnualLimit.GetItemText(cmbPODAnnualLimit.SelectedItem)) * (1.05) ^ (cmbVestingAge.SelectedItem - Int32.Parse(txtSpouseCurrentAge.Text))) / 100000)) * 100000
                Else
                    txtAnnualLimitatVesting.Text = (Math.Round((Int32.Parse(cmbPODAnnualLimit.GetItemText(cmbPODAnnualLimit.SelectedItem)) * (1.05) ^ (cmbVestingAge.SelectedItem - Age)) / 100000)) * 100000
                End If
            Else
                txtAnnualLimitatVesting.Text = (Math.Round((Int32.Parse(cmbPODAnnualLimit.GetItemText(cmbPODAnnualLimit.SelectedItem)) * (1.05) ^ (cmbVestingAge.SelectedItem - Age)) / 100000)) * 100000

            End If

        End If
    End Sub
    ''' <summary>
    ''' Option index 0 sets the fixed limits and derives the term. Any other index, including -1
    ''' when nothing is selected, zeroes the limits and the term. Both paths then refresh the
    ''' vesting limit.
    ''' </summary>
    Public Sub TermChange()

        If cmbOption.SelectedIndex = 0 Then
            txtAnnualLimit.Text = 400000
            txtLifetimeLimit.Text = 2000000
            ' This uses the same older-age rule as txtSpouseAge_TextChanged, but only when the
            ' spouse box is ticked and has an age. Otherwise Age is used.
            If chkSpouse.Checked = True And txtSpouseCurrentAge.Text <> "" Then
                If Int32.Parse(txtSpouseCurrentAge.Text) > Int32.Parse(txtSelfCurrentAge.Text) Then

                    ' cmbVestingAge.Text is parsed only when it is not empty; otherwise the term
                    ' keeps its previous value.
                    If cmbVestingAge.Text <> "" Then txtTerm.Text = Int32.Parse(cmbVestingAge.Text) - Int32.Parse(txtSpouseCurrentAge.Text)

                Else
                    If cmbVestingAge.Text <> "" Then txtTerm.Text = Int32.Parse(cmbVestingAge.Text) - Age
                End If
            Else
                If cmbVestingAge.Text <> "" Then txtTerm.Text = Int32.Parse(cmbVestingAge.Text) - Age
            End If
        Else
            txtAnnualLimit.Text = 0
            txtLifetimeLimit.Text = 0
            txtTerm.Text = 0
        End If
        ' Runs after txtTerm and the limits are set, so the vesting limit always reflects the
        ' current option and ages.
        Call AnnualLimitatVesting()
    End Sub
End Class
