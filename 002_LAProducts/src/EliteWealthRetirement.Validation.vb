' Checks the product's entry form before calculation, running rules in a fixed order and stopping
' at the first failure with a message and False. Shared form checks come first, then age bounds,
' payment mode, age plus term and premium, then either fund allocation or the ATP/ATS fields.
Option Strict Off
Option Explicit On
Imports System.Math
Partial Public Class EliteWealthRetirement
    Inherits Product

    Public Overrides Function ValidateInputData() As Boolean

        Dim blnErrFlag As Boolean

        blnErrFlag = objFrmProduct.ValidateBasicInput()
        ' ValidateBasicInput signals an error with True, and Exit Function then returns the
        ' Boolean default, False.
        If blnErrFlag = True Then
            Exit Function
        End If

        If Age < iMinAge Then
            MessageBox.Show("Minimum Age is " & iMinAge, StrProductName, MessageBoxButtons.OK)
            Return False
        End If

        If Age > iMaxAge Then
            MessageBox.Show("Maximum Age is " & iMaxAge, StrProductName, MessageBoxButtons.OK)
            Return False
        End If

        If cmbPODPaymentMode.SelectedIndex = -1 Then
            MessageBox.Show("Please select Mode of Payment", StrProductName, MessageBoxButtons.OK)
            cmbPODPaymentMode.Focus()
            Return False
        End If

        ' For example, age 45 with term 10 gives 55, which fails if iMinVestingAge is 60, while a
        ' sum equal to it passes.
        If Integer.Parse(txtPODTerm.Text) + Integer.Parse(Age) < iMinVestingAge Then
            MessageBox.Show("(Age + Term) should be greater than  " & iMinVestingAge, StrProductName)
            txtPODTerm.Focus()
            Return False
        End If

        If ValidatePremium() = False Then
            Exit Function
        End If
        ' ValidateNewFunds16 returns False on failure, the opposite convention to
        ' ValidateBasicInput.
        If RdbFundAllc.Checked = True Then
            blnErrFlag = ValidateNewFunds16(txtFRDBalance, txtFRDFlexiBal, txtFRDGrowth, txtFRDMultiplier, txtFRDPreserver, txtFRDProtecter, txtFRDRICH, txtFRDRGFFund5, txtFRDRGFFund10, txtFRDMaxV, StrProductName, cmbPortfolio.SelectedIndex, txtFRDBalance2, txtFRDFlexiBal2, txtFRDGrowth2, txtFRDMultiplier2, txtFRDPreserver2, txtFRDProtecter2, txtFRDRICH2, txtFRDMaxV2)
            If blnErrFlag = False Then Return False
        Else
            If RdbATPATS.Checked = True Then
                ' Any one of the three fields left empty blocks the ATP/ATS route.
                If (CmbAtpFund.Text = "" Or _
                    CmbTransferMonth.Text = "" Or _
                    cmbFunds.Text = "") Then

                    MessageBox.Show("Please Enter ATP/ATS Fund Value", StrProductName, MessageBoxButtons.OK)
                    Return False
                End If
            End If
        End If

        Return True


    End Function


End Class
