' Checks the entered inputs in a fixed order and stops at the first one that fails, showing a
' message with the product name and returning False. It returns True only when every check passes,
' and the premium and sum-assured checks run last.
Option Strict Off
Option Explicit On
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports VB = Microsoft.VisualBasic
Partial Public Class SystematicRetirementSolutionI

    Inherits Product
    'Form level variables for storing input data
    '****************************************************
    'Validate User Inputs
    '***************************************************

    Public Overrides Function ValidateInputData() As Boolean
        'Common Validations
        If objFrmProduct.ValidateBasicInput Then Return False

        ' Age must lie within iMinAge to iMaxAge inclusive, so only values strictly outside that
        ' range fail.
        If Age < iMinAge Then
            MessageBox.Show("Minimum Age is " & iMinAge, StrProductName, MessageBoxButtons.OK)
            Return False
        ElseIf Age > iMaxAge Then
            MessageBox.Show("Maximum Age is " & iMaxAge, StrProductName, MessageBoxButtons.OK)
            Return False
        ElseIf Me.cmbPODPaymentMode.SelectedIndex = -1 Then
            MessageBox.Show("Please select Mode of Payment", StrProductName, MessageBoxButtons.OK)
            Me.cmbPODPaymentMode.Focus()
            Return False
        ElseIf Int32.Parse(txtPODTerm.Text) + Int32.Parse(CStr(Age)) < iMinVestingAge Then
            MessageBox.Show("(Age + Term) should be greater than  " & iMinVestingAge, StrProductName)
            Me.txtPODTerm.Focus()
            Return False
        ElseIf Not ValidatePremium() Then
            Return False
        ElseIf Not SumAssuredSustability(Int32.Parse(txtPODTerm.Text)) Then
            Return False
        End If

        Return True
    End Function


End Class
