' Copies the spouse's and up to three children's details from the form controls into the class's
' member fields. SetFamilyMembersDetail first clears every field to blanks, the 01/01/9999 date
' and age 0. It then refills only the members whose checkbox is ticked, so repeated calls never
' keep stale values from an earlier selection.
Partial Public Class HealthSaver
    Inherits Product
#Region " Windows Form Designer generated code "
#End Region
    'family members..

    Private Sub SetFamilyMembersDetail()
        'sets the members deatil as per the checkbox
        'family members..
        strSpouseName = "" : strSpouseGender = "" : dtSpouseDOB = CDate("01/01/9999") : intSpouseAge = 0
        strChild1Name = "" : strChild1Gender = "" : dtChild1DOB = CDate("01/01/9999") : intChild1Age = 0
        strChild2Name = "" : strChild2Gender = "" : dtChild2DOB = CDate("01/01/9999") : intChild2Age = 0
        strChild3Name = "" : strChild3Gender = "" : dtChild3DOB = CDate("01/01/9999") : intChild3Age = 0
        ' Each flag ends up matching its checkbox, so later code can test the flag instead of the
        ' control.
        bchkSpouse = False : bchkChild1 = False : bchkChild2 = False : bchkChild3 = False
        If chkSpouse.Checked Then
            strSpouseName = txtSpouse.Text
            strSpouseGender = cmbSpouseGender.Text
            ' Integer.Parse throws on blank or non-numeric combo text, and New Date throws on an
            ' impossible day such as 31 with month 2, so a ticked member needs a valid date.
            dtSpouseDOB = New Date(Integer.Parse(cmbSpouseYear.Text), Integer.Parse(cmbSpouseMonth.Text), Integer.Parse(cmbSpouseDay.Text))
            ' The age is taken from the text box as typed, not derived here from the date of
            ' birth.
            intSpouseAge = CInt(txtSpouseCurrentAge.Text)
            bchkSpouse = True
        End If
        If chkChild1.Checked Then
            strChild1Name = txtChild1.Text
            strChild1Gender = cmbChild1Gender.Text
            dtChild1DOB = New Date(Integer.Parse(cmbChild1Year.Text), Integer.Parse(cmbChild1Month.Text), Integer.Parse(cmbChild1Day.Text))
            intChild1Age = CInt(txtChild1CurrentAge.Text)
            bchkChild1 = True
        End If
        If chkChild2.Checked Then
            strChild2Name = txtChild2.Text
            strChild2Gender = cmbChild2Gender.Text
            dtChild2DOB = New Date(Integer.Parse(cmbChild2Year.Text), Integer.Parse(cmbChild2Month.Text), Integer.Parse(cmbChild2Day.Text))
            intChild2Age = CInt(txtChild2CurrentAge.Text)
            bchkChild2 = True

        End If
        If chkChild3.Checked Then
            strChild3Name = txtChild3.Text
            strChild3Gender = cmbChild3Gender.Text
            dtChild3DOB = New Date(Integer.Parse(cmbChild3Year.Text), Integer.Parse(cmbChild3Month.Text), Integer.Parse(cmbChild3Day.Text))
            intChild3Age = CInt(txtChild3CurrentAge.Text)
            bchkChild3 = True
        End If

    End Sub

End Class
