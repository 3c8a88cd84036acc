' Checks the product form's entries in a fixed order: age limits, payment mode, ECS city, premium,
' then fund choice. Each failed check shows a message box titled with the product name and returns
' False at once. Nothing is checked until LoadComplete is set.
Imports VB = Microsoft.VisualBasic
Imports System
Imports System.Math
Partial Public Class FamilyIncomeSolution2Aggressive
  Inherits Product
#Region " Windows Form Designer generated code "
#End Region
  Public Overrides Function ValidateInputData() As Boolean
    If LoadComplete Then
      ' A True result from objFrmProduct.ValidateBasicInput ends validation with False.
      If objFrmProduct.ValidateBasicInput() Then Return False
      ' Both age bounds are inclusive, so Age equal to iMinAge or iMaxAge passes.
      If Age < iMinAge Then
        MessageBox.Show("Minimum Age is " & iMinAge, StrProductName, MessageBoxButtons.OK)
        Return False
      End If
      If Age > iMaxAge Then
        MessageBox.Show("Maximum Age is " & iMaxAge, StrProductName, MessageBoxButtons.OK)
        Return False
      End If
      If cmbPaymentMode.SelectedIndex = -1 Then
        MessageBox.Show("Please select Mode of Payment", StrProductName, MessageBoxButtons.OK)
        cmbPaymentMode.Focus()
        Return False
      End If
      ' The "Select" placeholder counts as empty, and the city is required only while its combo is
      ' visible.
      If (cmbPODECSCity.Text = "" Or cmbPODECSCity.Text = "Select") And cmbPODECSCity.Visible = True Then
        MessageBox.Show("Please Select the ECS City", StrProductName)
        cmbPODECSCity.Focus()
        Return False
      End If
      If Not ValidatePremium() Then Return False
      ' With fund allocation chosen, ValidateNewFunds16 alone decides the result, so the ATP/ATS
      ' check below is never reached.
      If RdbFundAllc.Checked = True Then
        If Not ValidateNewFunds16(txtFRDRICH, txtFRDGrowth, txtFRDMultiplier, txtFRDBalance, txtFRDProtecter, txtFRDPreserver, txtFRDFlexiBal, txtFRDRGFFund5, txtFRDRGFFund10, txtFRDMaxV, StrProductName, 1, txtFRDBalance2, txtFRDFlexiBal2, txtFRDGrowth2, txtFRDMultiplier2, txtFRDPreserver2, txtFRDProtecter2, txtFRDRICH2, txtFRDMaxV2) Then
          Return False
        Else
          Return True
        End If
      End If
      If RdbATPATS.Checked = True Then
        ' Any one of the three ATP/ATS combos left blank fails.
        If CmbAtpFund.Text = "" Or CmbTransferMonth.Text = "" Or cmbFunds.Text = "" Then
          MessageBox.Show("Please Enter ATP/ATS Fund Value", StrProductName, MessageBoxButtons.OK)
          Return False
        End If
      End If
      Return True
    Else
      Return False
    End If
  End Function
End Class
