' Handles the family-member and servicing part of the MediAssure product form. Ticking a child's
' checkbox unlocks that child's name and birth-date controls. Each chosen birth date is checked
' and turned into a current age, and a child under one year is shown in months with its month
' label visible. CheckValidAge reads those month labels to enforce age order and limits between
' applicant, spouse and children. With servicing ticked, the applicant's age comes from the date
' in the DOI combos, and changes to spouse birth date, units, plan, zone or that date recalculate
' the premium through CalcModalPremium. The first-premium total and pay mode control whether the
' PAN, Form 60 and NRI options are offered.
Imports System.Data.SqlClient

Partial Public Class MediAssure
    Inherits Product

#Region "Veriables"
#End Region

#Region "Form Contols"

#Region "Premium Paying"
#End Region

#Region "Details For Insured"

#Region "Spouse"

#End Region

#Region "Child1"
#End Region

#Region "Child2"
#End Region

#Region "Child3"
#End Region

#End Region

#Region "Servicing Detail"

#End Region

#End Region

#Region "Validation"

#Region "Disable Enable On Check"

    ''' <summary>
    ''' The name is cleared and the controls locked and then unlocked only when the box is ticked,
    ''' so every toggle empties the name. The date combos keep their selection and the age box is
    ''' left as it was.
    ''' </summary>
    Private Sub DisablEnableOnChkChild1()

        txtChild1.Text = ""
        txtChild1.Enabled = False

        cmbChild1Gender.Enabled = False
        cmbChild1Day.Enabled = False
        cmbChild1Month.Enabled = False
        cmbChild1Year.Enabled = False
        lblChild1Month.Visible = False

        If chkChild1.CheckState = CheckState.Checked = True Then
            txtChild1.Enabled = True

            cmbChild1Gender.Enabled = True
            cmbChild1Day.Enabled = True
            cmbChild1Month.Enabled = True
            cmbChild1Year.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' Mirrors the child 1 routine for the second child, so a change to that pattern has to be made
    ''' in all three.
    ''' </summary>
    Private Sub DisablEnableOnChkChild2()
        txtChild2.Text = ""
        txtChild2.Enabled = False

        cmbChild2Gender.Enabled = False
        cmbChild2Day.Enabled = False
        cmbChild2Month.Enabled = False
        cmbChild2Year.Enabled = False
        lblChild2Month.Visible = False

        If chkChild2.CheckState = CheckState.Checked = True Then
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

        If chkChild3.CheckState = CheckState.Checked = True Then
            txtChild3.Enabled = True

            cmbChild3Gender.Enabled = True
            cmbChild3Day.Enabled = True
            cmbChild3Month.Enabled = True
            cmbChild3Year.Enabled = True
        End If
    End Sub

#End Region

    ''' <summary>
    ''' The callers pass combo text, which is converted to Integer on the call, so a non-numeric
    ''' selection fails before this runs. DaysInMonth supplies the month length: for example day 31
    ''' with month 4 gives 31 &gt; 30, so the message is shown and False is returned. Only the day
    ''' is checked against the month; a month outside 1 to 12 makes DaysInMonth throw.
    ''' </summary>
    Private Function CheckDOB(ByVal Day As Integer, ByVal Month As Integer, ByVal Year As Integer) As Boolean
        Dim blnValid As Boolean = True
        Dim DaysInMOnth As Integer = DateTime.DaysInMonth(Integer.Parse(Year), Integer.Parse(Month))

        If Integer.Parse(Day) > DaysInMOnth Then
            MessageBox.Show("Date of Birth is Invalid", "Login Assistant")
            blnValid = False
        End If

        Return blnValid
    End Function

    Private Sub cmbSpouse_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbSpouseYear.SelectedIndexChanged, cmbSpouseMonth.SelectedIndexChanged, cmbSpouseDay.SelectedIndexChanged
        ' Nothing happens while blnLoadDateFirstTime is false, so selections made then leave the
        ' age unchanged.
        If blnLoadDateFirstTime Then
            If CheckDOB(cmbSpouseDay.Text, cmbSpouseMonth.Text, cmbSpouseYear.Text) Then
                ' The date is built from its year, month and day parts, so the current culture
                ' does not affect how it is read.
                txtSpouseCurrentAge.Text = ageCalculation(New Date(Integer.Parse(cmbSpouseYear.Text), Integer.Parse(cmbSpouseMonth.Text), Integer.Parse(cmbSpouseDay.Text))).ToString
                ' Only the spouse's date feeds the premium here; the child and self date handlers
                ' do not call CalcModalPremium.
                CalcModalPremium(True)
            Else
                ' Focus goes back to whichever of the three combos raised the change, so the user
                ' corrects that part.
                sender.Focus
            End If
        End If
    End Sub

    Private Sub cmbChild1_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbChild1Year.SelectedIndexChanged, cmbChild1Month.SelectedIndexChanged, cmbChild1Day.SelectedIndexChanged
        If blnLoadDateFirstTime = True Then
            If CheckDOB(cmbChild1Day.Text, cmbChild1Month.Text, cmbChild1Year.Text) Then
                ' Hidden first so an age now in years is not read as months; an invalid date keeps
                ' the old age and its label together.
                lblChild1Month.Visible = False
                txtChild1CurrentAge.Text = ageCalculation(New Date(Integer.Parse(cmbChild1Year.Text), Integer.Parse(cmbChild1Month.Text), Integer.Parse(cmbChild1Day.Text))).ToString
                ' A year-based age of 0 switches the box to months. For example, a child born five
                ' months ago gets 0 from ageCalculation and then shows its month count with the
                ' label visible. CheckValidAge relies on that label to read the number as months.
                If txtChild1CurrentAge.Text = 0 Then
                    lblChild1Month.Visible = True
                    txtChild1CurrentAge.Text = ageInMonthsCalculation(New Date(Integer.Parse(cmbChild1Year.Text), Integer.Parse(cmbChild1Month.Text), Integer.Parse(cmbChild1Day.Text))).ToString
                End If
            Else
                sender.Focus
            End If
        End If
    End Sub

    ''' <summary>
    ''' Same as child 1, and the month label set here is what CheckValidAge reads for child 2.
    ''' </summary>
    Private Sub cmbChild2_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbChild2Year.SelectedIndexChanged, cmbChild2Month.SelectedIndexChanged, cmbChild2Day.SelectedIndexChanged
        If blnLoadDateFirstTime = True Then
            If CheckDOB(cmbChild2Day.Text, cmbChild2Month.Text, cmbChild2Year.Text) Then
                lblChild2Month.Visible = False
                txtChild2CurrentAge.Text = ageCalculation(New Date(Integer.Parse(cmbChild2Year.Text), Integer.Parse(cmbChild2Month.Text), Integer.Parse(cmbChild2Day.Text))).ToString
                If txtChild2CurrentAge.Text = 0 Then
                    lblChild2Month.Visible = True
                    txtChild2CurrentAge.Text = ageInMonthsCalculation(New Date(Integer.Parse(cmbChild2Year.Text), Integer.Parse(cmbChild2Month.Text), Integer.Parse(cmbChild2Day.Text))).ToString
                End If
            Else
                sender.Focus
            End If
        End If
    End Sub

    Private Sub cmbChild3_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbChild3Year.SelectedIndexChanged, cmbChild3Month.SelectedIndexChanged, cmbChild3Day.SelectedIndexChanged
        If blnLoadDateFirstTime = True Then
            If CheckDOB(cmbChild3Day.Text, cmbChild3Month.Text, cmbChild3Year.Text) Then
                lblChild3Month.Visible = False
                txtChild3CurrentAge.Text = ageCalculation(New Date(Integer.Parse(cmbChild3Year.Text), Integer.Parse(cmbChild3Month.Text), Integer.Parse(cmbChild3Day.Text))).ToString
                If txtChild3CurrentAge.Text = 0 Then
                    lblChild3Month.Visible = True
                    txtChild3CurrentAge.Text = ageInMonthsCalculation(New Date(Integer.Parse(cmbChild3Year.Text), Integer.Parse(cmbChild3Month.Text), Integer.Parse(cmbChild3Day.Text))).ToString
                End If
            Else
                sender.Focus
            End If
        End If
    End Sub

    ''' <summary>
    ''' This handler does no premium recalculation. With servicing ticked, AgeorPCDChange can later
    ''' overwrite txtSelfCurrentAge with the age taken from the DOI date.
    ''' </summary>
    Private Sub cmbSelf_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbSelfYear.SelectedIndexChanged, cmbSelfMonth.SelectedIndexChanged, cmbSelfDay.SelectedIndexChanged
        If blnLoadDateFirstTime Then
            If CheckDOB(cmbSelfDay.Text, cmbSelfMonth.Text, cmbSelfYear.Text) Then
                txtSelfCurrentAge.Text = ageCalculation(New Date(Integer.Parse(cmbSelfYear.Text), Integer.Parse(cmbSelfMonth.Text), Integer.Parse(cmbSelfDay.Text))).ToString
            Else
                sender.Focus
            End If
        End If
    End Sub

    ''' <summary>
    ''' Units, plan and zone changes all recalculate with True; the servicing-date path in
    ''' AgeorPCDChange passes False instead.
    ''' </summary>
    Private Sub cmbPODNoOfUnits_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbPODNoOfUnits.SelectedIndexChanged
        CalcModalPremium(True)
    End Sub

    Private Sub cboSilverGold_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboSilverGold.SelectedIndexChanged
        CalcModalPremium(True)
    End Sub

    Private Sub cboZone_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboZone.SelectedIndexChanged
        CalcModalPremium(True)
    End Sub

    Public Overrides Sub PopulateUpfront()
        CalcModalPremium(True)
    End Sub

#End Region

#Region "Checking Valid Age"

    Private Sub CurrentAge_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtSpouseCurrentAge.TextChanged, txtChild1CurrentAge.TextChanged, txtChild2CurrentAge.TextChanged, txtChild3CurrentAge.TextChanged
        ' In edit mode the age rules are skipped. Elsewhere the Boolean result is not used and
        ' only the message box is seen.
        If objFrmProduct.Tag.ToString <> "Edit" Then
            CheckValidAge()
        End If
    End Sub

    ''' <summary>
    ''' The ElseIf chain reports only the first broken rule, so the order of the checks decides
    ''' which message appears. Val turns empty or non-numeric text into 0, so an unfilled age box
    ''' counts as 0.
    ''' </summary>
    Private Function CheckValidAge() As Boolean
        Dim blnValid As Boolean = True
        ' The applicant-versus-spouse rule applies only when servicing is also ticked.
        If Integer.Parse(Val(txtSelfCurrentAge.Text)) < Integer.Parse(Val(txtSpouseCurrentAge.Text)) And chkSpouse.Checked = True And chkMAServicing.Checked Then
            MessageBox.Show("Primary Applicant Age should be greater than Secondary", StrProductName, MessageBoxButtons.OK)
            blnValid = False
        ElseIf Integer.Parse(Val(txtSpouseCurrentAge.Text)) <= Integer.Parse(Val(txtChild1CurrentAge.Text)) And chkSpouse.Checked = True And chkChild1.Checked = True Then
            MessageBox.Show("Primary Applicant Age and Spouse Age should be greater than Child1 Age", StrProductName, MessageBoxButtons.OK)
            blnValid = False
        ElseIf (Integer.Parse(Val(txtChild1CurrentAge.Text)) < Integer.Parse(Val(txtChild2CurrentAge.Text)) Or lblChild1Month.Visible = True) And chkChild1.Checked = True And chkChild2.Checked = True And lblChild2Month.Visible = False Then
            MessageBox.Show("Primary Applicant Age , Spouse Age and Child1 Age should be greater than Child2 Age", StrProductName, MessageBoxButtons.OK)
            blnValid = False
        ElseIf (Integer.Parse(Val(txtChild2CurrentAge.Text)) < Integer.Parse(Val(txtChild3CurrentAge.Text)) Or lblChild2Month.Visible = True) And chkChild1.Checked = True And chkChild2.Checked = True And chkChild3.Checked = True And lblChild3Month.Visible = False Then
            MessageBox.Show("Primary Applicant Age , Spouse Age , Child1 Age and Child2 Age should be greater than Child3 Age", StrProductName, MessageBoxButtons.OK)
            blnValid = False
            '------------------checking the Child Age
        ElseIf Integer.Parse(Val(txtChild1CurrentAge.Text)) < 3 And chkChild1.Checked = True And lblChild1Month.Visible = True Then '' Minimum Age of Child1 is 3 Months
            MessageBox.Show("Minimum Child1 Age should be 3 Months", StrProductName, MessageBoxButtons.OK)
            blnValid = False
        ElseIf Integer.Parse(Val(txtChild1CurrentAge.Text)) > 25 And chkChild1.Checked = True Then
            MessageBox.Show("Maximum Child1 Age should be 25 Years", StrProductName, MessageBoxButtons.OK)
            blnValid = False
        ElseIf Integer.Parse(Val(txtChild2CurrentAge.Text)) < 3 And chkChild2.Checked = True And lblChild2Month.Visible = True Then '' Minimum Age of Child2 is 3 Months
            MessageBox.Show("Minimum Child2 Age should be 3 Months", StrProductName, MessageBoxButtons.OK)
            blnValid = False
        ElseIf Integer.Parse(Val(txtChild2CurrentAge.Text)) > 25 And chkChild2.Checked = True Then
            MessageBox.Show("Maximum Child2 Age should be 25 Years", StrProductName, MessageBoxButtons.OK)
            blnValid = False
        ElseIf Integer.Parse(Val(txtChild3CurrentAge.Text)) < 3 And chkChild3.Checked = True And lblChild3Month.Visible = True Then '' Minimum Age of Child3 is 3 Months
            MessageBox.Show("Minimum Child3 Age should be 3 Months", StrProductName, MessageBoxButtons.OK)
            blnValid = False
        ElseIf Integer.Parse(Val(txtChild3CurrentAge.Text)) > 25 And chkChild3.Checked = True Then
            MessageBox.Show("Maximum Child3 Age should be 25 Years", StrProductName, MessageBoxButtons.OK)
            blnValid = False
        End If
        Return (blnValid)
    End Function

#End Region

#Region "Name should be present if Member Is checked"
    ''' <summary>
    ''' Names are checked in the order spouse, child 1, child 2, child 3. Only the first missing one
    ''' is reported and focused, and the result is a Boolean returned as Object. The applicant's own
    ''' name is not checked here.
    ''' </summary>
    Private Function CheckNameExist()
        Dim blnPolicyIDExist As Object

        blnPolicyIDExist = True
        If chkSpouse.Checked = True And txtSpouse.Text.Trim = "" Then
            MessageBox.Show("Please enter Spouse name", StrProductName, MessageBoxButtons.OK)
            txtSpouse.Focus()
            blnPolicyIDExist = False
        ElseIf chkChild1.Checked = True And txtChild1.Text.Trim = "" Then
            MessageBox.Show("Please enter Child1 name", StrProductName, MessageBoxButtons.OK)
            txtChild1.Focus()
            blnPolicyIDExist = False
        ElseIf chkChild2.Checked = True And txtChild2.Text.Trim = "" Then
            MessageBox.Show("Please enter Child2 name", StrProductName, MessageBoxButtons.OK)
            txtChild2.Focus()
            blnPolicyIDExist = False
        ElseIf chkChild3.Checked = True And txtChild3.Text.Trim = "" Then
            MessageBox.Show("Please enter Child3 name", StrProductName, MessageBoxButtons.OK)
            txtChild3.Focus()
            blnPolicyIDExist = False
        End If
        Return (blnPolicyIDExist)
    End Function
#End Region

#Region "Validating Names"

    Private Sub Names_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtSpouse.KeyPress, txtChild1.KeyPress, txtChild2.KeyPress, txtChild3.KeyPress, txtSelf.KeyPress
        Dim intKey As Integer = Asc(e.KeyChar)
        ' Whatever onlystring returns becomes e.Handled, and True stops the typed character from
        ' reaching the text box.
        e.Handled = onlystring(intKey)
    End Sub

#End Region

#Region "MA Servicing"

    Private Sub chkMAServicing_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkMAServicing.CheckedChanged
        ' SetDOI first fills the date combos, and their change events may already call
        ' AgeorPCDChange. The explicit call still matters when the box is unticked and no combo
        ' changes, because it still recalculates the premium. Age proof is disabled exactly when
        ' servicing is ticked.
        SetDOI()
        AgeorPCDChange()
        objFrmProduct.DisableAgeProof(Not chkMAServicing.Checked)
    End Sub
    Private Sub SetDOI()

        lblDOIP.Visible = chkMAServicing.Checked
        cmbDOIDay.Visible = chkMAServicing.Checked
        cmbDOIMonth.Visible = chkMAServicing.Checked
        cmbDOIPCYear.Visible = chkMAServicing.Checked
        ' Setting the index to day minus 1 matches the text later parsed as the day only while the
        ' day combo lists 1, 2, 3 and so on in order. The month line works the same way.
        cmbDOIDay.SelectedIndex = DatePart("d", Now) - 1
        cmbDOIMonth.SelectedIndex = DatePart("M", Format(Now, "dd/MMMM/yyyy")) - 1
        ' The year list is rebuilt to hold just the current year, so the DOI year cannot be picked
        ' and the index must be set back to 0 after Clear.
        cmbDOIPCYear.Items.Clear()
        cmbDOIPCYear.Items.Add(DatePart("yyyy", Now))
        cmbDOIPCYear.SelectedIndex = 0

    End Sub
    Private Sub DOI_Changed(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbDOIDay.SelectedIndexChanged, cmbDOIMonth.SelectedIndexChanged, cmbDOIPCYear.SelectedIndexChanged
        AgeorPCDChange()
    End Sub
    Public Overrides Sub AgeorPCDChange()
        If chkMAServicing.Checked = True Then
            ' All three combos must have a selection. During SetDOI some are still -1 part-way
            ' through, and those intermediate events skip the age update.
            If cmbDOIMonth.SelectedIndex <> -1 And cmbDOIDay.SelectedIndex <> -1 And cmbDOIPCYear.SelectedIndex <> -1 Then
                ' An impossible day, such as 31 with month 6, shows the message and keeps the
                ' previous Age, but the premium below is still recalculated.
                If DateTime.DaysInMonth(Integer.Parse(cmbDOIPCYear.Text), Integer.Parse(cmbDOIMonth.Text)) < Integer.Parse(cmbDOIDay.Text) Then
                    MessageBox.Show("The Date is not present on this month Please Select Another", StrProductName)
                    cmbDOIDay.Focus()
                Else
                    ' The date is built from its parts and then passed to GetAgeCalcBD as text.
                    ' The same value goes to both Age and the applicant's age box.
                    Age = GetAgeCalcBD(New Date(Integer.Parse(cmbDOIPCYear.Text), Integer.Parse(cmbDOIMonth.Text), Integer.Parse(cmbDOIDay.Text)).ToString)
                    txtSelfCurrentAge.Text = Age
                End If
            End If
        End If
        ' This runs whether servicing is ticked or not, and whether the date was accepted or not.
        CalcModalPremium(False)
    End Sub


#End Region

#Region "FPD"

    Private Sub txtLACollectedFirstPremium_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtLACollectedFirstPremium.TextChanged
        ' Enable_PAn reads TotalFPD, not this box directly, so it sees the amount only as far as
        ' TotalFPD reflects it.
        Enable_PAn()
    End Sub

    Private Sub cmbLAPayModeFPD_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbLAPayModeFPD.SelectedIndexChanged
        Enable_PAn()
    End Sub

    ''-------- This Function enables or Disbale the PAn, Form 60 and NRI Checkboxes ----------
    Public Sub Enable_PAn()
        '' Payment Mode is Yearly (0)
        '' The Premium should be >= 45000 for PAN & NRI Enabling
        If TotalFPD <> "" Then
            ' An empty TotalFPD leaves the three options as they were. For example, yearly mode
            ' (index 0) with 50000 enables them, while 40000, or any other mode, disables them.
            If cmbLAPayModeFPD.SelectedIndex = 0 AndAlso Double.Parse(TotalFPD) >= 45000 Then
                '------ enable all three --------
                ChkPan.Enabled = True
                chkFrm60.Enabled = True
                ChkNRI.Enabled = True
            Else
                '---- disable all three ------
                ChkPan.Enabled = False
                chkFrm60.Enabled = False
                ' The flags are cleared as well as the boxes disabled, so a choice made while the
                ' premium qualified does not survive a drop below the threshold.
                IsPan = False
                IsForm60 = False
                IsPanDeclarationNRI = False
                ChkNRI.Enabled = False
            End If
        End If
    End Sub


    Private Sub ChkPan_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChkPan.CheckedChanged
        ' Whichever of the three flags is true after a change clears the other two, keeping PAN,
        ' Form 60 and NRI declaration mutually exclusive.
        If IsPan = True Then
            IsForm60 = False
            IsPanDeclarationNRI = False
        End If
    End Sub

    Private Sub chkFrm60_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkFrm60.CheckedChanged
        ' Same exclusion as the PAN handler, applied from the Form 60 side.
        If IsForm60 = True Then
            IsPan = False
            IsPanDeclarationNRI = False
        End If
    End Sub
    Private Sub chkNRI_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChkNRI.CheckedChanged
        ' Same exclusion, applied from the NRI side.
        If IsPanDeclarationNRI = True Then
            IsPan = False
            IsForm60 = False
        End If
    End Sub

#End Region
End Class
