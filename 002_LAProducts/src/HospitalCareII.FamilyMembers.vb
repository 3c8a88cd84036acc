' Manages the family-member part of the hospital-care product form: it switches spouse and child
' fields on or off with their checkboxes, checks each chosen date of birth, derives the ages and
' cross-checks them, and checks that checked members have names. Each date handler runs only while
' blnLoadDateFirstTime is true. Writing an age box raises CurrentAge_TextChanged, which runs
' CheckValidAge except in Edit mode. Only plan, option and spouse-date changes and PopulateUpfront
' call CalcModalPremium. Enable_PAn sets the shared IsPan, IsForm60 and IsPanDeclarationNRI flags
' from TotalFPD and the first-premium pay mode, and the three checkbox handlers keep at most one
' of those flags true.
Partial Public Class HospitalCareII
    Inherits Product

#Region "Modifications done on 06th July 2006"
    Private Sub DisablEnableOnChkSpouse()
        ' Every spouse field is cleared and disabled first, so unchecking the box leaves nothing
        ' editable. Checking it re-enables the name box and the three date combos, but not the
        ' gender combo.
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
    Private Sub DisablEnableOnChkChild1()
        ' Unlike the spouse version, this also hides the month marker label, so a later age shown
        ' in the box is read as years until the date handler says otherwise.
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


    '' Descriptions: This function is used to CheckDOB for valid Days(Date)
    Private Function CheckDOB(ByVal Day As Integer, ByVal Month As Integer, ByVal Year As Integer) As Boolean
        Dim noOfDays As Integer
        Dim blnCheckDOB As Boolean
        blnCheckDOB = True
        ' DaysInMonth rejects an impossible day. For example, day 31, month 4 gives noOfDays = 30,
        ' so 31 > 30 shows the message and returns False. Day 29 in month 2 passes only in a leap
        ' year. A month outside 1 to 12 makes DaysInMonth throw instead of returning False.
        noOfDays = System.DateTime.DaysInMonth(Int32.Parse(Year), Int32.Parse(Month))
        If (Int32.Parse(Day) > noOfDays) Then
            MessageBox.Show("Date of Birth is Invalid", "Login Assistant")
            blnCheckDOB = False
        End If
        Return blnCheckDOB
    End Function

    Private Sub cmbSpouse_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbSpouseYear.SelectedIndexChanged, cmbSpouseMonth.SelectedIndexChanged, cmbSpouseDay.SelectedIndexChanged
        ' While blnLoadDateFirstTime is False the handler does nothing, so filling the combos
        ' during that time triggers no checks or age writes.
        If blnLoadDateFirstTime Then
            If CheckDOB(CInt(cmbSpouseDay.Text), CInt(cmbSpouseMonth.Text), CInt(cmbSpouseYear.Text)) = True Then
                ' The date is built month first and read month first whatever the culture.
                txtSpouseCurrentAge.Text = ageCalculation(Date.Parse(cmbSpouseMonth.Text & "/" & cmbSpouseDay.Text & "/" & cmbSpouseYear.Text, System.Globalization.CultureInfo.InvariantCulture)).ToString
                ' Only the spouse date handler recalculates the premium; the child and self date
                ' handlers do not.
                CalcModalPremium(True)
            Else
                ' On an invalid date, focus goes back to whichever of the three combos raised the
                ' event.
                sender.Focus()
            End If
        End If
    End Sub

    Private Sub cmbChild1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbChild1Year.SelectedIndexChanged, cmbChild1Month.SelectedIndexChanged, cmbChild1Day.SelectedIndexChanged
        If (blnLoadDateFirstTime) Then
            If CheckDOB(CInt(cmbChild1Day.Text), CInt(cmbChild1Month.Text), CInt(cmbChild1Year.Text)) = True Then
                lblChild1Month.Visible = False
                ' This write already fires CurrentAge_TextChanged, so validation runs once with
                ' the age in years.
                txtChild1CurrentAge.Text = ageCalculation(Date.Parse(cmbChild1Month.Text & "/" & cmbChild1Day.Text & "/" & cmbChild1Year.Text, System.Globalization.CultureInfo.InvariantCulture)).ToString
                ' The string age is compared with the number 0 through late-bound conversion. A
                ' child under one year gets the age in months instead, and the label is made
                ' visible before that second write, so the validation it triggers reads the value
                ' as months. For example, a 5-month-old child shows 0 first and then 5 with the
                ' label visible.
                If (txtChild1CurrentAge.Text = 0) Then
                    lblChild1Month.Visible = True
                    txtChild1CurrentAge.Text = ageInMonthsCalculation(Date.Parse(cmbChild1Month.Text & "/" & cmbChild1Day.Text & "/" & cmbChild1Year.Text, System.Globalization.CultureInfo.InvariantCulture)).ToString
                End If
            Else
                sender.Focus()
            End If
        End If
    End Sub

    Private Sub cmbChild2_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbChild2Year.SelectedIndexChanged, cmbChild2Month.SelectedIndexChanged, cmbChild2Day.SelectedIndexChanged
        If blnLoadDateFirstTime Then
            If CheckDOB(CInt(cmbChild2Day.Text), CInt(cmbChild2Month.Text), CInt(cmbChild2Year.Text)) = True Then
                lblChild2Month.Visible = False
                txtChild2CurrentAge.Text = ageCalculation(Date.Parse(cmbChild2Month.Text & "/" & cmbChild2Day.Text & "/" & cmbChild2Year.Text, System.Globalization.CultureInfo.InvariantCulture)).ToString
                If txtChild2CurrentAge.Text = 0 Then
                    lblChild2Month.Visible = True
                    txtChild2CurrentAge.Text = ageInMonthsCalculation(Date.Parse(cmbChild2Month.Text & "/" & cmbChild2Day.Text & "/" & cmbChild2Year.Text, System.Globalization.CultureInfo.InvariantCulture)).ToString
                End If
            Else
                sender.Focus()
            End If
        End If
    End Sub

    Private Sub cmbChild3_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbChild3Year.SelectedIndexChanged, cmbChild3Month.SelectedIndexChanged, cmbChild3Day.SelectedIndexChanged
        If blnLoadDateFirstTime Then
            If CheckDOB(CInt(cmbChild3Day.Text), CInt(cmbChild3Month.Text), CInt(cmbChild3Year.Text)) = True Then
                lblChild3Month.Visible = False
                txtChild3CurrentAge.Text = ageCalculation(Date.Parse(cmbChild3Month.Text & "/" & cmbChild3Day.Text & "/" & cmbChild3Year.Text, System.Globalization.CultureInfo.InvariantCulture)).ToString
                If txtChild3CurrentAge.Text = 0 Then
                    lblChild3Month.Visible = True
                    txtChild3CurrentAge.Text = ageInMonthsCalculation(Date.Parse(cmbChild3Month.Text & "/" & cmbChild3Day.Text & "/" & cmbChild3Year.Text, System.Globalization.CultureInfo.InvariantCulture)).ToString
                End If
            Else
                sender.Focus()
            End If
        End If

    End Sub

    Private Sub cmbSelf_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbSelfYear.SelectedIndexChanged, cmbSelfMonth.SelectedIndexChanged, cmbSelfDay.SelectedIndexChanged
        If blnLoadDateFirstTime Then
            If CheckDOB(CInt(cmbSelfDay.Text), CInt(cmbSelfMonth.Text), CInt(cmbSelfYear.Text)) = True Then
                ' The self age is only displayed. It is not written to any of the four boxes
                ' watched by CurrentAge_TextChanged, so changing it runs no age cross-check.
                txtSelfCurrentAge.Text = ageCalculation(Date.Parse(cmbSelfMonth.Text & "/" & cmbSelfDay.Text & "/" & cmbSelfYear.Text, System.Globalization.CultureInfo.InvariantCulture)).ToString
            Else
                sender.Focus()
            End If
        End If
    End Sub

#End Region

    Private Sub cmbPODNoOfUnits_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbPODPlan.SelectedIndexChanged
        CalcModalPremium(True)
    End Sub
    Private Sub cboSilverGold_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbPODADHBOption.SelectedIndexChanged
        CalcModalPremium(True)
    End Sub
    Private Sub cboZone_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        CalcModalPremium(True)
    End Sub

    Public Overrides Sub PopulateUpfront()

        ' The premium is recalculated even when the institutional-sales check fails.
        CheckInstitutionalSales()
        CalcModalPremium(True)
    End Sub

    Private Sub CurrentAge_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtSpouseCurrentAge.TextChanged, txtChild1CurrentAge.TextChanged, txtChild2CurrentAge.TextChanged, txtChild3CurrentAge.TextChanged
        ' In Edit mode no age validation runs while the ages are written, and the Boolean result
        ' of CheckValidAge is ignored here.
        If objFrmProduct.Tag.ToString <> "Edit" Then CheckValidAge()
    End Sub
    ''' <summary>
    ''' The checks form one ElseIf chain, so only the first rule that fails is reported. Each box
    ''' goes through Val first, so an empty box counts as 0. The And operators do not short-circuit,
    ''' so every operand is evaluated even when a checkbox is unchecked.
    ''' </summary>
    Private Function CheckValidAge() As Boolean
        Dim CheckOK As Boolean
        CheckOK = True

        ' The Spouse and Child1 ages are both in years here, unless Child1 is under one year,
        ' where the months value is compared as it stands.
        If Int32.Parse(Val(txtSpouseCurrentAge.Text)) <= Int32.Parse(Val(txtChild1CurrentAge.Text)) And chkSpouse.Checked = True And chkChild1.Checked = True Then
            MessageBox.Show("Primary Applicant Age and Spouse Age should be greater than Child1 Age", StrProductName, MessageBoxButtons.OK)
            CheckOK = False
        ElseIf ((lblChild1Month.Visible = True And Int32.Parse(Val(txtChild2CurrentAge.Text)) > 0) Or (lblChild1Month.Visible = False And Int32.Parse(Val(txtChild1CurrentAge.Text)) < Int32.Parse(Val(txtChild2CurrentAge.Text)))) And chkChild1.Checked = True And chkChild2.Checked = True And lblChild2Month.Visible = False Then
            MessageBox.Show("Primary Applicant Age , Spouse Age and Child1 Age should be greater than Child2 Age", StrProductName, MessageBoxButtons.OK)
            CheckOK = False
        ElseIf ((lblChild2Month.Visible = True And Int32.Parse(Val(txtChild3CurrentAge.Text)) > 0) Or (lblChild2Month.Visible = False And Int32.Parse(Val(txtChild2CurrentAge.Text)) < Int32.Parse(Val(txtChild3CurrentAge.Text)))) And chkChild1.Checked = True And chkChild2.Checked = True And chkChild3.Checked = True And lblChild3Month.Visible = False Then
            MessageBox.Show("Primary Applicant Age , Spouse Age , Child1 Age and Child2 Age should be greater than Child3 Age", StrProductName, MessageBoxButtons.OK)
            CheckOK = False
            'For Child 1 Start
        ElseIf Int32.Parse(Val(txtChild1CurrentAge.Text)) < 3 And chkChild1.Checked = True And lblChild1Month.Visible = True Then
            MessageBox.Show("Minimum Child1 Age should be 3 Months", StrProductName, MessageBoxButtons.OK)
            CheckOK = False
        ElseIf Int32.Parse(Val(txtChild1CurrentAge.Text)) > 24 And chkChild1.Checked = True Then
            MessageBox.Show("Maximum Child1 Age should be 24 Years", StrProductName, MessageBoxButtons.OK)
            CheckOK = False
            'For Child 1 End
            'For Child 2 Start
        ElseIf Int32.Parse(Val(txtChild2CurrentAge.Text)) < 3 And chkChild2.Checked = True And lblChild2Month.Visible = True Then
            MessageBox.Show("Minimum Child2 Age should be 3 Months", StrProductName, MessageBoxButtons.OK)
            CheckOK = False
        ElseIf Int32.Parse(Val(txtChild2CurrentAge.Text)) > 24 And chkChild2.Checked = True Then
            MessageBox.Show("Maximum Child2 Age should be 24 Years", StrProductName, MessageBoxButtons.OK)
            CheckOK = False
            'For Child 2 End
            'For Child 3 Start
        ElseIf Int32.Parse(Val(txtChild3CurrentAge.Text)) < 3 And chkChild3.Checked = True And lblChild3Month.Visible = True Then
            MessageBox.Show("Minimum Child3 Age should be 3 Months", StrProductName, MessageBoxButtons.OK)
            CheckOK = False
        ElseIf Int32.Parse(Val(txtChild3CurrentAge.Text)) > 24 And chkChild3.Checked = True Then
            MessageBox.Show("Maximum Child3 Age should be 24 Years", StrProductName, MessageBoxButtons.OK)
            CheckOK = False
            'For Child 3 End
        End If
        Return CheckOK
    End Function

    ''' <summary>
    ''' The first member who is checked but has a blank name, checked in the order spouse, Child1,
    ''' Child2, Child3, gets the message and the focus. The untyped result carries a Boolean value.
    ''' </summary>
    Private Function CheckNameExist()
        Dim CheckOK
        CheckOK = True
        If chkSpouse.Checked = True And txtSpouse.Text.Trim = "" Then
            MessageBox.Show("Please enter Spouse name", StrProductName, MessageBoxButtons.OK)
            txtSpouse.Focus()
            CheckOK = False
        ElseIf chkChild1.Checked = True And txtChild1.Text.Trim = "" Then
            MessageBox.Show("Please enter Child1 name", StrProductName, MessageBoxButtons.OK)
            txtChild1.Focus()
            CheckOK = False
        ElseIf chkChild2.Checked = True And txtChild2.Text.Trim = "" Then
            MessageBox.Show("Please enter Child2 name", StrProductName, MessageBoxButtons.OK)
            txtChild2.Focus()
            CheckOK = False
        ElseIf chkChild3.Checked = True And txtChild3.Text.Trim = "" Then
            MessageBox.Show("Please enter Child3 name", StrProductName, MessageBoxButtons.OK)
            txtChild3.Focus()
            CheckOK = False
        End If
        Return CheckOK
    End Function

    '' The below function is used for check Institutional selected or not
    Function CheckInstitutionalSales() As Boolean
        ' Traced cases: Staff with index 0 gives the message and returns False with the flag
        ' False. Non-staff with index 0 returns True with the flag True. Any other index returns
        ' True with the flag False.
        Dim blnCheckSel As Boolean
        blnCheckSel = True
        If Staff = True And cmbPODInstitutionalSales.SelectedIndex = 0 Then
            MessageBox.Show("Please select either Staff or Institutional Sales", StrProductName)
            blnCheckSel = False
            blnInstitutionalSales = False
        End If
        ' This runs after the staff branch, so the flag follows the selected index unless the
        ' staff branch has already cleared it.
        If blnCheckSel And cmbPODInstitutionalSales.SelectedIndex = 0 Then
            blnInstitutionalSales = True
        Else
            blnInstitutionalSales = False
        End If
        Return blnCheckSel

    End Function
    ' this is the event handler to handle inputs in name fields, only alphabets and a single space is allowed.
    Private Sub Names_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtSpouse.KeyPress, txtChild1.KeyPress, txtChild2.KeyPress, txtChild3.KeyPress, txtSelf.KeyPress
        Dim KeyAscii As Integer
        ' Asc gives the character code, and a True result from onlystring marks the key as
        ' handled, so the character is not typed into the box.
        KeyAscii = Asc(e.KeyChar)
        e.Handled = onlystring(KeyAscii)
    End Sub

    Private Sub DOI_Changed(ByVal sender As Object, ByVal e As System.EventArgs)
        AgeorPCDChange()
    End Sub

    ''' <summary>
    ''' The body is empty, so calls through DOI_Changed do nothing for this product.
    ''' </summary>
    Public Overrides Sub AgeorPCDChange()
    End Sub

    Private Sub txtLACollectedFirstPremium_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtLACollectedFirstPremium.TextChanged
        Enable_PAn()
    End Sub

    Private Sub cmbLAPayModeFPD_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbLAPayModeFPD.SelectedIndexChanged
        Enable_PAn()
    End Sub

    Public Sub Enable_PAn()
        ' An empty TotalFPD leaves the three checkboxes and their flags as they are.
        If TotalFPD <> "" Then
            ' The checkboxes are enabled only when the first pay mode is at index 0 and the total
            ' is at least 45000. For example, 50000 enables them, while 30000 or any other mode
            ' disables them. Disabling clears the three flags but does not change the boxes'
            ' Checked state.
            If cmbLAPayModeFPD.SelectedIndex = 0 AndAlso Double.Parse(TotalFPD) >= 45000 Then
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
        ' The handler reads the IsPan flag rather than the box's Checked state. When that flag is
        ' set, the other two are cleared, which keeps at most one of the three true. The chkFrm60
        ' and ChkNRI handlers below do the same for their own flags.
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
