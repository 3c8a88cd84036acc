' Checks the SaveNProtect illustration form before any premium is worked out. ValidateInputData
' runs its checks in a fixed order: age limits, payment mode, term choice and range, ECS city,
' rider sum-assured entries, the age-plus-term floor, rider sum-assured values, then the back
' date. Most failures show a message, move focus to the offending control and return False. Only
' when every check passes does it call CalcPrem, whose result becomes the outcome.
Imports VB = Microsoft.VisualBasic
Imports iTextSharp.text.pdf
Imports iTextSharp.text
Imports System.Drawing.Color
Imports System.Math

Partial Public Class SaveNProtect
    Inherits Product

    Public Overrides Function ValidateInputData() As Boolean
        If objFrmProduct.ValidateBasicInput Then Return False
        ' The lower and upper age bounds are checked separately but give the same message, so the
        ' user is not told which limit was broken.
        If Me.Age < iMinAge Then
            MessageBox.Show("Invalid Age", StrProductName, MessageBoxButtons.OK)
            Return False
        End If
        If Me.Age > iMaxAge Then
            MessageBox.Show("Invalid Age", StrProductName, MessageBoxButtons.OK)
            Return False
        End If
        If cmbPODPaymentMode.SelectedIndex = -1 Then
            MessageBox.Show("Please select Mode of Payment", StrProductName, MessageBoxButtons.OK)
            cmbPODPaymentMode.Focus()
            Return False
        End If
        If cmbPODTermofIllustration.SelectedIndex = -1 Then
            MessageBox.Show("Please select Term", StrProductName, MessageBoxButtons.OK)
            cmbPODTermofIllustration.Focus()
            ' Exit Function leaves the Boolean at its default of False, so this has the same
            ' effect as Return False.
            Exit Function
        End If
        ' The term must be selected before this line, because Int32.Parse throws on text that is
        ' not a number.
        If Int32.Parse(cmbPODTermofIllustration.Text) < iMinTerm Then
            MessageBox.Show("Your Term should be at least " & iMinTerm, StrProductName, MessageBoxButtons.OK)
            cmbPODTermofIllustration.Focus()
            Return False
        End If
        If Int32.Parse(cmbPODTermofIllustration.Text) > iMaxTerm Then
            MessageBox.Show("Your Term should be at most " & iMaxTerm, StrProductName, MessageBoxButtons.OK)
            cmbPODTermofIllustration.Focus()
            Return False
        End If
        ' This applies only when the payment mode is Monthly-ECS, and it treats an empty entry and
        ' the "Select" placeholder the same way.
        If (cmbPODECSCity.Text = "" Or cmbPODECSCity.Text = "Select") And cmbPODPaymentMode.Text = "Monthly-ECS" Then
            MessageBox.Show("Please Select the ECS City", StrProductName, MessageBoxButtons.OK)
            cmbPODECSCity.Focus()
            Return False
        End If
        If chkFRDRider2.Checked And txtFRDRiderSumAssured2.Text = "" Then
            MessageBox.Show("Please Enter the Sum Assured for ADBR", StrProductName)
            txtFRDRiderSumAssured2.Focus()
            Return False
        End If
        If chkFRDRider3.Checked And txtFRDRiderSumAssured3.Text = "" Then
            MessageBox.Show("Please Enter the Sum Assured for ABR", StrProductName)
            txtFRDRiderSumAssured3.Focus()
            Return False
        End If
        If chkFRDRider4.Checked And txtFRDRiderSumAssured4.Text = "" Then
            MessageBox.Show("Please Enter the Sum Assured for CIR", StrProductName)
            txtFRDRiderSumAssured4.Focus()
            Return False
        End If
        ' For example, age 40 and term 15 give 55, which is rejected whenever iMinVestingAge is
        ' above 55.
        If (Int32.Parse(cmbPODTermofIllustration.Text) + Int32.Parse(Me.Age)) < iMinVestingAge Then
            MessageBox.Show("(Age + Term) should be greater than  " & iMinVestingAge, StrProductName)
            cmbPODTermofIllustration.Focus()
            Return False
        End If
        If Not ValidateAllRidersData() Then Return False
        If Not Common.bvalidBackDate(cmbPODPCDay.Text, cmbPODPCMonth.Text, cmbPODPCYear.Text) Then
            Return False
        End If

        ' CalcPrem runs last, so a premium is computed only for input that has passed every check
        ' above.
        If Not CalcPrem() Then
            Return False
        End If
        Return True
    End Function

    ''' <summary>
    ''' Every ticked rider is passed to ValidateSA, even after one fails. This lets each rider
    ''' report its own problem before the combined result is returned.
    ''' </summary>
    Private Function ValidateAllRidersData() As Boolean
        Dim bValid As Boolean = True
        If chkFRDRider2.Checked Then
            If Not ValidateSA(txtFRDRiderSumAssured2) Then bValid = False
        End If
        If chkFRDRider3.Checked Then
            If Not ValidateSA(txtFRDRiderSumAssured3) Then bValid = False
        End If
        If chkFRDRider4.Checked Then
            If Not ValidateSA(txtFRDRiderSumAssured4) Then bValid = False
        End If
        Return bValid
    End Function

End Class
