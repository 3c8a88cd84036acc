' Handles the family-member inputs of the HealthSaver product form. Day, month and year combos for
' self, spouse and up to three children feed age text boxes, and changes to those boxes trigger
' age-order and age-range checks. Every date handler validates the date with CheckDOB, builds a
' month/day/year string and writes the age. A child whose age comes out as 0 is shown in months
' with a visible months label, and CheckValidAge reads those labels to tell months from years.
' Name boxes filter key presses through onlystring, and Enable_PAn turns three declaration
' checkboxes on or off from TotalFPD and the pay mode, while their handlers clear the other two
' flags when their own is set.
Partial Public Class HealthSaver
    Inherits Product

    ''' <summary>
    ''' Runs for a change in any of the three spouse combos, but does nothing while
    ''' blnLoadDateFirstTime is False. All three combos must hold numeric text when this runs, since
    ''' CInt converts each one before CheckDOB sees it.
    ''' </summary>
    Private Sub cmbSpouse_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbSpouseMonth.SelectedIndexChanged, cmbSpouseDay.SelectedIndexChanged, cmbSpouseYear.SelectedIndexChanged
        If blnLoadDateFirstTime = True Then
            If CheckDOB(CInt(cmbSpouseDay.Text), CInt(cmbSpouseMonth.Text), CInt(cmbSpouseYear.Text)) = True Then
                ' The date string is built month first and read in the invariant culture's
                ' month/day/year order.
                txtSpouseCurrentAge.Text = ageCalculation(DateTime.Parse(cmbSpouseMonth.Text & "/" & cmbSpouseDay.Text & "/" & cmbSpouseYear.Text, System.Globalization.CultureInfo.InvariantCulture)).ToString
            Else
                ' An invalid date leaves the age box unchanged and returns focus to whichever
                ' combo raised the event; sender is typed Object, so the Focus call is late-bound.
                sender.Focus()
            End If
        End If
    End Sub

    Private Sub cmbChild1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbChild1Year.SelectedIndexChanged, cmbChild1Month.SelectedIndexChanged, cmbChild1Day.SelectedIndexChanged
        If blnLoadDateFirstTime = True Then
            If CheckDOB(CInt(cmbChild1Day.Text), CInt(cmbChild1Month.Text), CInt(cmbChild1Year.Text)) = True Then
                ' The months label is hidden only once the date is valid, so a whole-year age
                ' switches the unit back to years while an invalid date keeps the old unit.
                Me.lblChild1Month.Visible = False
                ' Writing the age raises CurrentAge_TextChanged, so CheckValidAge can run once on
                ' this years value and again on the months value written below.
                txtChild1CurrentAge.Text = ageCalculation(DateTime.Parse(cmbChild1Month.Text & "/" & cmbChild1Day.Text & "/" & cmbChild1Year.Text, System.Globalization.CultureInfo.InvariantCulture)).ToString
                ' The text is compared with 0 numerically. A birth date whose ageCalculation
                ' result is 0 takes this branch, so the box then holds ageInMonthsCalculation's
                ' result with the months label shown, and CheckValidAge reads that value as
                ' months.
                If txtChild1CurrentAge.Text = 0 Then
                    lblChild1Month.Visible = True
                    txtChild1CurrentAge.Text = ageInMonthsCalculation(DateTime.Parse(cmbChild1Month.Text & "/" & cmbChild1Day.Text & "/" & cmbChild1Year.Text, System.Globalization.CultureInfo.InvariantCulture)).ToString
                End If
            Else
                sender.Focus()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Same steps as the Child1 handler, applied to the Child2 combos, months label and age box.
    ''' </summary>
    Private Sub cmbChild2_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbChild2Year.SelectedIndexChanged, cmbChild2Month.SelectedIndexChanged, cmbChild2Day.SelectedIndexChanged
        If blnLoadDateFirstTime = True Then
            If CheckDOB(CInt(cmbChild2Day.Text), CInt(cmbChild2Month.Text), CInt(cmbChild2Year.Text)) = True Then
                Me.lblChild2Month.Visible = False
                txtChild2CurrentAge.Text = ageCalculation(DateTime.Parse(cmbChild2Month.Text & "/" & cmbChild2Day.Text & "/" & cmbChild2Year.Text, System.Globalization.CultureInfo.InvariantCulture)).ToString
                If txtChild2CurrentAge.Text = 0 Then
                    lblChild2Month.Visible = True
                    txtChild2CurrentAge.Text = ageInMonthsCalculation(DateTime.Parse(cmbChild2Month.Text & "/" & cmbChild2Day.Text & "/" & cmbChild2Year.Text, System.Globalization.CultureInfo.InvariantCulture)).ToString
                End If
            Else
                sender.Focus()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Same steps as the Child1 handler, applied to the Child3 combos, months label and age box.
    ''' </summary>
    Private Sub cmbChild3_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbChild3Year.SelectedIndexChanged, cmbChild3Month.SelectedIndexChanged, cmbChild3Day.SelectedIndexChanged
        If blnLoadDateFirstTime = True Then
            If CheckDOB(CInt(cmbChild3Day.Text), CInt(cmbChild3Month.Text), CInt(cmbChild3Year.Text)) = True Then
                Me.lblChild3Month.Visible = False
                txtChild3CurrentAge.Text = ageCalculation(DateTime.Parse(cmbChild3Month.Text & "/" & cmbChild3Day.Text & "/" & cmbChild3Year.Text, System.Globalization.CultureInfo.InvariantCulture)).ToString
                If txtChild3CurrentAge.Text = 0 Then
                    lblChild3Month.Visible = True
                    txtChild3CurrentAge.Text = ageInMonthsCalculation(DateTime.Parse(cmbChild3Month.Text & "/" & cmbChild3Day.Text & "/" & cmbChild3Year.Text, System.Globalization.CultureInfo.InvariantCulture)).ToString
                End If
            Else
                sender.Focus()
            End If
        End If
    End Sub
    ''' <summary>
    ''' The applicant's age is written in years with no months fallback, and txtSelfCurrentAge is
    ''' not among the boxes that trigger CheckValidAge; txtSpouseAge_TextChanged reads its value.
    ''' </summary>
    Private Sub cmbSelf_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbSelfYear.SelectedIndexChanged, cmbSelfMonth.SelectedIndexChanged, cmbSelfDay.SelectedIndexChanged
        If blnLoadDateFirstTime = True Then
            If CheckDOB(CInt(cmbSelfDay.Text), CInt(cmbSelfMonth.Text), CInt(cmbSelfYear.Text)) = True Then
                txtSelfCurrentAge.Text = ageCalculation(DateTime.Parse(cmbSelfMonth.Text & "/" & cmbSelfDay.Text & "/" & cmbSelfYear.Text, System.Globalization.CultureInfo.InvariantCulture)).ToString
            Else
                sender.Focus()
            End If
        End If
    End Sub


    Public Overrides Sub PopulateUpfront()

    End Sub
    Private Sub CurrentAge_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtChild1CurrentAge.TextChanged, txtChild2CurrentAge.TextChanged, txtChild3CurrentAge.TextChanged, txtSpouseCurrentAge.TextChanged
        ' Age checks are skipped while the form's Tag is "Edit", and the Tag must be set because
        ' ToString is called on it. The Boolean from CheckValidAge is not used here, so a failing
        ' rule only shows its message.
        If objFrmProduct.Tag.ToString <> "Edit" Then CheckValidAge()
    End Sub
    ''' <summary>
    ''' Runs alongside CurrentAge_TextChanged for spouse age changes. When the spouse is older, the
    ''' term becomes 100 minus the spouse age: self 40 and spouse 45 give 55. Otherwise txtPODTerm
    ''' keeps its value, and txtSelfCurrentAge must hold a number whenever the spouse box is
    ''' non-empty.
    ''' </summary>
    Private Sub txtSpouseAge_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtSpouseCurrentAge.TextChanged
        If txtSpouseCurrentAge.Text <> "" Then
            If Integer.Parse(txtSpouseCurrentAge.Text) > Integer.Parse(txtSelfCurrentAge.Text) Then
                txtPODTerm.Text = 100 - Integer.Parse(txtSpouseCurrentAge.Text)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Starts as True and returns False at the first failing rule, so one message is shown per
    ''' call. Val turns an empty box into 0, and And evaluates every operand, so unchecked members
    ''' are still read.
    ''' </summary>
    Private Function CheckValidAge() As Boolean
        CheckValidAge = True
        ' Compares the spouse with Child1 only, and only when both are checked; equal ages fail,
        ' for example spouse 10 and Child1 10.
        If Integer.Parse(Val(Me.txtSpouseCurrentAge.Text)) <= (Integer.Parse(Val(Me.txtChild1CurrentAge.Text))) And Me.chkSpouse.Checked = True And Me.chkChild1.Checked = True Then
            MessageBox.Show("Primary Applicant Age and Spouse Age should be greater than Child1 Age", StrProductName, MessageBoxButtons.OK)
            Return False
        ElseIf (Integer.Parse(Val(Me.txtChild1CurrentAge.Text)) < Integer.Parse(Val(Me.txtChild2CurrentAge.Text)) Or Me.lblChild1Month.Visible = True) And Me.chkChild1.Checked = True And Me.chkChild2.Checked = True And Me.lblChild2Month.Visible = False Then
            ' Reached when Child1 is younger than Child2 in years, for example Child1 2 and Child2
            ' 5, or when Child1's age is in months while Child2's is in years. A Child2 age in
            ' months skips this rule entirely.
            MessageBox.Show("Primary Applicant Age , Spouse Age and Child1 Age should be greater than Child2 Age", StrProductName, MessageBoxButtons.OK)
            Return False
        ElseIf (Integer.Parse(Val(Me.txtChild2CurrentAge.Text)) < Integer.Parse(Val(Me.txtChild3CurrentAge.Text)) Or Me.lblChild2Month.Visible = True) And Me.chkChild1.Checked = True And Me.chkChild2.Checked = True And Me.chkChild3.Checked = True And Me.lblChild3Month.Visible = False Then
            ' Same ordering rule for Child2 against Child3, applied only when all three children
            ' are checked.
            MessageBox.Show("Primary Applicant Age , Spouse Age , Child1 Age and Child2 Age should be greater than Child3 Age", StrProductName, MessageBoxButtons.OK)
            Return False
        ElseIf (Integer.Parse(Val(Me.txtChild1CurrentAge.Text)) < 3 And Me.chkChild1.Checked = True And Me.lblChild1Month.Visible = True) Or (Integer.Parse(Val(Me.txtChild1CurrentAge.Text)) < 0) Then
            ' The box holds months when the months label is visible, so 2 with the label shown
            ' fails and 4 passes; any negative value fails even if Child1 is unchecked.
            MessageBox.Show("Minimum Child1 Age should be 3 Months", StrProductName, MessageBoxButtons.OK)
            Return False
        ElseIf Integer.Parse(Val(Me.txtChild1CurrentAge.Text)) > 24 And Me.chkChild1.Checked = True Then
            ' Compares the box value with 24 whatever the months label shows; 25 fails and 24
            ' passes.
            MessageBox.Show("Maximum Child1 Age should be 24 Years", StrProductName, MessageBoxButtons.OK)
            Return False
        ElseIf (Integer.Parse(Val(Me.txtChild2CurrentAge.Text)) < 3 And Me.chkChild2.Checked = True And Me.lblChild2Month.Visible = True) Or (Integer.Parse(Val(Me.txtChild2CurrentAge.Text)) < 0) Then
            ' Child2 and Child3 repeat Child1's minimum and maximum rules with their own checkbox
            ' and months label.
            MessageBox.Show("Minimum Child2 Age should be 3 Months", StrProductName, MessageBoxButtons.OK)
            Return False
        ElseIf Integer.Parse(Val(Me.txtChild2CurrentAge.Text)) > 24 And Me.chkChild2.Checked = True Then
            MessageBox.Show("Maximum Child2 Age should be 24 Years", StrProductName, MessageBoxButtons.OK)
            Return False
        ElseIf (Integer.Parse(Val(Me.txtChild3CurrentAge.Text)) < 3 And Me.chkChild3.Checked = True And Me.lblChild3Month.Visible = True) Or (Integer.Parse(Val(Me.txtChild3CurrentAge.Text)) < 0) Then
            MessageBox.Show("Minimum Child3 Age should be 3 Months", StrProductName, MessageBoxButtons.OK)
            Return False
        ElseIf Integer.Parse(Val(Me.txtChild3CurrentAge.Text)) > 24 And Me.chkChild3.Checked = True Then
            MessageBox.Show("Maximum Child3 Age should be 24 Years", StrProductName, MessageBoxButtons.OK)
            Return False
        End If
    End Function
    ''' <summary>
    ''' Has no declared return type, so it returns an Object holding True, or False for the first
    ''' checked member whose trimmed name is blank. Members are tested in the order spouse, Child1,
    ''' Child2, Child3, and focus moves to the blank name box.
    ''' </summary>
    Private Function CheckNameExist()
        CheckNameExist = True
        If Me.chkSpouse.Checked = True And txtSpouse.Text.Trim = "" Then
            MessageBox.Show("Please enter Spouse name", StrProductName, MessageBoxButtons.OK)
            txtSpouse.Focus()
            CheckNameExist = False
        ElseIf Me.chkChild1.Checked = True And txtChild1.Text.Trim = "" Then
            MessageBox.Show("Please enter Child1 name", StrProductName, MessageBoxButtons.OK)
            CheckNameExist = False
            txtChild1.Focus()
        ElseIf Me.chkChild2.Checked = True And txtChild2.Text.Trim = "" Then
            MessageBox.Show("Please enter Child2 name", StrProductName, MessageBoxButtons.OK)
            CheckNameExist = False
            txtChild2.Focus()
        ElseIf Me.chkChild3.Checked = True And txtChild3.Text.Trim = "" Then
            MessageBox.Show("Please enter Child3 name", StrProductName, MessageBoxButtons.OK)
            CheckNameExist = False
            txtChild3.Focus()
        End If
    End Function
    Private Sub Names_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtChild1.KeyPress, txtChild2.KeyPress, txtChild3.KeyPress, txtSelf.KeyPress, chkSpouse.KeyPress, txtSpouse.KeyPress
        'Show Error Message if invalid keys pressed.
        Dim ascKeyCode As Integer
        ' Asc gives the character code, and a True result from onlystring marks the key handled so
        ' it is not entered. chkSpouse is in the Handles list, so key presses on that checkbox go
        ' through the same filter.
        ascKeyCode = Asc(e.KeyChar)
        e.Handled = onlystring(ascKeyCode)
    End Sub
    Private Sub txtLACollectedFirstPremium_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtLACollectedFirstPremium.TextChanged
        Enable_PAn()
    End Sub
    Private Sub cmbLAPayModeFPD_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbLAPayModeFPD.SelectedIndexChanged
        Enable_PAn()
    End Sub
    ''' <summary>
    ''' Runs from premium text and pay mode changes. An empty TotalFPD leaves the checkboxes as they
    ''' are; otherwise TotalFPD must parse as Double. Pay mode index 0 with a total of 45000 enables
    ''' all three boxes, while 44999.99 or any other pay mode disables them and clears all three
    ''' flags.
    ''' </summary>
    Public Sub Enable_PAn()
        If TotalFPD <> "" Then
            If (cmbLAPayModeFPD.SelectedIndex = 0 AndAlso Double.Parse(TotalFPD) >= 45000) Then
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
        ' Reads the IsPan flag rather than the box's Checked state, so the other two flags are
        ' cleared only if IsPan is already True when this event runs. chkFrm60 and ChkNRI follow
        ' the same pattern for their own flags.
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
