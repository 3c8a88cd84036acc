' Copies the spouse and up to three children from the form controls into the class's family-member
' fields. Every field is first reset to a blank name and gender, a placeholder birth date and age
' 0, with each flag cleared. Then only members whose checkbox is ticked are filled in. With Option
' Strict Off, age text is converted to integers implicitly, so a non-numeric age throws.
Option Strict Off
Option Explicit On

Imports CrystalDecisions.Shared
Imports CrystalDecisions.CrystalReports.Engine
Imports Microsoft.Office.Interop
Imports input = LAApplication

Partial Public Class HSFutureSecure
    Inherits LAProducts.Product

#Region "FUNCTIONS FOR INPUTS"

    Private Sub SetFamilyMembersDetail()


        ' Resetting everything first means an unticked member keeps no values from an earlier
        ' call.
        strSpouseName = ""
        strSpouseGender = ""
        ' The string literal is converted to a date implicitly and stays as the birth date of any
        ' unticked member.
        dtSpouseDOB = "01/01/9999"
        intSpouseAge = 0

        strChild1Name = ""
        strChild1Gender = ""
        dtChild1DOB = "01/01/9999"
        intChild1Age = 0

        strChild2Name = ""
        strChild2Gender = ""
        dtChild2DOB = "01/01/9999"
        intChild2Age = 0

        strChild3Name = ""
        strChild3Gender = ""
        dtChild3DOB = "01/01/9999"
        intChild3Age = 0

        bchkSpouse = False
        bchkChild1 = False
        bchkChild2 = False
        bchkChild3 = False

        If chkSpouse.Checked = True Then
            strSpouseName = txtSpouse.Text
            strSpouseGender = cmbSpouseGender.Text
            ' Built from the year, month and day combos; an impossible date throws.
            dtSpouseDOB = New Date(Integer.Parse(cmbSpouseYear.Text), Integer.Parse(cmbSpouseMonth.Text), Integer.Parse(cmbSpouseDay.Text))
            intSpouseAge = txtSpouseCurrentAge.Text
            bchkSpouse = True
        End If


        If chkChild1.Checked = True Then
            strChild1Name = txtChild1.Text
            strChild1Gender = cmbChild1Gender.Text
            dtChild1DOB = New Date(Integer.Parse(cmbChild1Year.Text), Integer.Parse(cmbChild1Month.Text), Integer.Parse(cmbChild1Day.Text))
            ' When the month label is visible, the age text is read as months. Any positive value
            ' is stored as age 1 (for example, 5 becomes 1), and 0 leaves the age at 0.
            If lblChild1Month.Visible = True Then
                If Integer.Parse(txtChild1CurrentAge.Text) > 0 Then
                    intChild1Age = 1
                End If
            Else
                ' Otherwise the text is the age in years, converted implicitly.
                intChild1Age = txtChild1CurrentAge.Text
            End If

            bchkChild1 = True
        End If


        If chkChild2.Checked = True Then
            strChild2Name = txtChild2.Text
            strChild2Gender = cmbChild2Gender.Text
            dtChild2DOB = New Date(Integer.Parse(cmbChild2Year.Text), Integer.Parse(cmbChild2Month.Text), Integer.Parse(cmbChild2Day.Text))
            If lblChild2Month.Visible = True Then
                If Integer.Parse(txtChild2CurrentAge.Text) > 0 Then
                    intChild2Age = 1
                End If
            Else
                intChild2Age = txtChild2CurrentAge.Text
            End If

            bchkChild2 = True
        End If

        ' Child 3 follows the same rules as children 1 and 2, including the months case.
        If chkChild3.Checked = True Then
            strChild3Name = txtChild3.Text
            strChild3Gender = cmbChild3Gender.Text
            dtChild3DOB = New Date(Integer.Parse(cmbChild3Year.Text), Integer.Parse(cmbChild3Month.Text), Integer.Parse(cmbChild3Day.Text))
            If lblChild3Month.Visible = True Then
                If Integer.Parse(txtChild3CurrentAge.Text) > 0 Then
                    intChild3Age = 1
                End If
            Else
                intChild3Age = txtChild3CurrentAge.Text
            End If

            ' The flag is set only after every parse has succeeded, so an exception leaves it
            ' False.
            bchkChild3 = True
        End If

    End Sub

#End Region

End Class
