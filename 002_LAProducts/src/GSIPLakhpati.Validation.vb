' Validates the GSIPLakhpati product inputs. When the sum assured field loses focus, its text is
' copied to the rider field, range-checked against dSNPMinSA and dSNPMaxSA, and PopulateUpfront
' runs. ValidateInputData checks age, payment mode, term, ECS city, vesting age, premium and
' maturity in a fixed order. The first failed check shows a message and returns the default False,
' and True is returned only when every check passes.
Option Strict Off
Option Explicit On 
Imports VB = Microsoft.VisualBasic
Partial Public Class GSIPLakhpati
	Inherits LAProducts.Product
	
	Private Sub txtPODSumAssured_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtPODSumAssured.Validated
		' The copy happens before any check, so the rider field receives the text even when it is
		' invalid.
		txtFRDRiderSumAssured1.Text = txtPODSumAssured.Text
		' Blank or non-numeric text is reported with a message.
		Dim dSA As Double
		If Not Double.TryParse(txtPODSumAssured.Text, dSA) Then
			MessageBox.Show("Please enter a valid Sum Assured", StrProductName)
			txtPODSumAssured.Focus()
		ElseIf dSA < dSNPMinSA Then
			MessageBox.Show("Your Sum Assured cannot be less than Rs." & dSNPMinSA, StrProductName)
			txtPODSumAssured.Focus()
		ElseIf Double.Parse(txtPODSumAssured.Text) > dSNPMaxSA Then 
			MessageBox.Show("Your Sum Assured cannot be greater than Rs." & dSNPMaxSA, StrProductName)
			txtPODSumAssured.Focus()
		End If
		
		' PopulateUpfront runs after every validation, including one that has just shown an error.
		PopulateUpfront()
	End Sub
	
	Public Overrides Function ValidateInputData() As Boolean
		' Exit Function returns the default False, so each early exit below reports failure.
		If objFrmProduct.ValidateBasicInput Then Exit Function
		'UPGRADE_WARNING: Couldn't resolve default property of object Age. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
		If Age < iMinAge Then
            MessageBox.Show("Invalid Age, Min Allowed " & iMinAge.ToString, StrProductName, MessageBoxButtons.OK)
			Exit Function
		End If
		
		'UPGRADE_WARNING: Couldn't resolve default property of object Age. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
		If Age > iMaxAge Then
            MessageBox.Show("Invalid Age, Max. Allowed " & iMaxAge.ToString, StrProductName, MessageBoxButtons.OK)
			Exit Function
		End If
		
		If cmbPODPaymentMode.SelectedIndex = - 1 Then
            MessageBox.Show("Please select Mode of Payment", StrProductName, MessageBoxButtons.OK)
			cmbPODPaymentMode.Focus()
			Exit Function
		End If

		Dim iTerm As Integer
		If Not Integer.TryParse(txtPODTerm.Text, iTerm) Then
            MessageBox.Show("Please enter a valid Term", StrProductName, MessageBoxButtons.OK)
			txtPODTerm.Focus()
			Exit Function
		End If

		' These Integer.Parse calls depend on the TryParse check above having passed.
		If Integer.Parse(txtPODTerm.Text) < iMinTerm Then
            MessageBox.Show("Your Term should be at least " & iMinTerm, StrProductName, MessageBoxButtons.OK)
			txtPODTerm.Focus()
			Exit Function
		End If

		If Integer.Parse(txtPODTerm.Text) > iMaxTerm Then
            MessageBox.Show("Your Term should be at most " & iMaxTerm, StrProductName, MessageBoxButtons.OK)
			txtPODTerm.Focus()
			Exit Function
		End If
		
		' The ECS city is required only in Monthly-ECS mode, and both an empty value and the
		' "Select" placeholder count as missing.
		If (cmbPODECSCity.Text = "" Or cmbPODECSCity.Text = "Select") And cmbPODPaymentMode.Text = "Monthly-ECS" Then
            MessageBox.Show("Please Select the ECS City", StrProductName, MessageBoxButtons.OK)
			cmbPODECSCity.Focus()
			Exit Function
		End If
		'UPGRADE_WARNING: Couldn't resolve default property of object Age. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
		If (Integer.Parse(txtPODTerm.Text) + Integer.Parse(CStr(Age))) < iMinVestingAge Then
            MessageBox.Show("(Age + Term) should be greater than  " & iMinVestingAge, StrProductName)
			txtPODTerm.Focus()
			Exit Function
		End If
		
		If Not ValidatePremium() Then Exit Function
		
		'SCR-202 -Modal Premium should be multiple of 100.
        If Double.Parse(txtPODModalPremium.Text) Mod 100 > 0 Then
            MessageBox.Show("Modal Premium should be multiple of 100", StrProductName)
            Exit Function
        End If
        'SCR-2002 - End	
		
        If Double.Parse(txtMaturity.Text) Mod 50000 > 0 Then
            MessageBox.Show("Maturity Amount should be multiple of 50000", StrProductName)
            Exit Function
        End If
		
		'SCR-2020 
		If Double.Parse(txtMaturity.Text) > MaxFundValue Then
            MessageBox.Show("Maximum Maturity Amount should be  " & MaxFundValue, StrProductName)
			Exit Function
		End If
		
		If Double.Parse(txtMaturity.Text) < MinFundValue Then
            MessageBox.Show("Minimum Maturity Amount should be  " & MinFundValue, StrProductName)
			Exit Function
		End If
		'SCR-2020
		ValidateInputData = True
	End Function
End Class
