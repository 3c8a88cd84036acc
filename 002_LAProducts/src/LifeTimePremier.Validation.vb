' Validates the inputs on this product's illustration form and, once they pass, fills the shared
' EbiInput object and produces the illustration report. The Generate button handler runs
' ValidateInputData first. It checks age, term, payment mode, ECS city, premium, sum assured, fund
' split and minimum modal premium in a fixed order, and stops at the first failure with a message.
' Only when every check passes and no popup is pending does EBI_Generate copy the form values into
' EbiInput, clear the LTPR table and run the scenario calculation, after which CReport builds the
' report. Other helpers recompute the sum assured, rebuild the payment-mode list and give the
' premium due in a given policy month.
Option Strict Off
Option Explicit On
Imports System.Math
Partial Public Class LifeTimePremier
	Inherits Product
	
	
	''' <summary>
	''' Returns False at the first failing check and True only when every branch is passed, so the
	''' order of the ElseIf chain sets which message the user sees first.
	''' </summary>
	Public Overrides Function ValidateInputData() As Boolean
		UpDatePremiumAmount()
		
		' Entry age limits are reset on every call and also feed the maturity-age cap checked
		' further down.
		intMinAge = 7
		intMaxAge = 65
		
		' A True result from the form's basic check means the basic input failed.
		If objFrmProduct.ValidateBasicInput Then
			ValidateInputData = False
			Exit Function
		ElseIf Age < intMinAge Then
			MessageBox.Show("Applicant Age should be equal or greater than " & intMinAge & " Years", StrProductName, MessageBoxButtons.OK)
			ValidateInputData = False
			Exit Function
		ElseIf ChkLimited.Checked = True And (Age + Int32.Parse(cmbPODTermofIllustration.Text) < 18) Then
			MessageBox.Show("Minimum Maturity Age is 18  Years.", StrProductName, MessageBoxButtons.OK)
			ValidateInputData = False
			Exit Function
		ElseIf (Age + Int32.Parse(cmbPODTermofIllustration.Text) < 18) Then
			MessageBox.Show("Minimum Maturity Age is 18  Years.", StrProductName, MessageBoxButtons.OK)
			ValidateInputData = False
			Exit Function
		ElseIf (Age > intMaxAge) Then
			MessageBox.Show("Max age at entry is " & intMaxAge.ToString, StrProductName, MessageBoxButtons.OK)
			ValidateInputData = False
			Exit Function
			
		ElseIf (Age + Int32.Parse(cmbPODTermofIllustration.Text)) > (intMaxAge + intMinTerm) Then
			MessageBox.Show("Maturity Age becoming greater than Maturity Age " & intVestingAge & " Years,Please adjust term.", StrProductName, MessageBoxButtons.OK)
			ValidateInputData = False
			Exit Function
		ElseIf cmbPODPaymentMode.SelectedIndex = -1 Then
			MessageBox.Show("Please select Mode of Payment", StrProductName, MessageBoxButtons.OK)
			cmbPODPaymentMode.Focus()
			ValidateInputData = False
			Exit Function
		ElseIf cmbPODTermofIllustration.SelectedIndex = -1 Then
			MessageBox.Show("Please select Term", StrProductName, MessageBoxButtons.OK)
			cmbPODTermofIllustration.Focus()
			ValidateInputData = False
			Exit Function
		ElseIf (cmbPODECSCity.Text = "" Or cmbPODECSCity.Text = "Select") And cmbPODECSCity.Visible = True Then
			MessageBox.Show("Please Select the ECS City", StrProductName, MessageBoxButtons.OK)
			cmbPODECSCity.Focus()
			ValidateInputData = False
			Exit Function
			
		ElseIf (Double.Parse(txtPODModalPremium.Text) = 0) Then
			MessageBox.Show("Please Enter Modal Premium", StrProductName, MessageBoxButtons.OK)
			txtPODModalPremium.Focus()
			ValidateInputData = False
			Exit Function
		ElseIf Not ValidateBaseSA() Then
			ValidateInputData = False
			Exit Function
		ElseIf Not ValidateNewFunds7(txtMultiCapGrowth, txtMultiBalaced, txtbluechip, txtOpportunity, txtDynamic, txtMoneyMarket, txtIncome, StrProductName, CShort(cmbPODPortfolioStratergy.SelectedIndex)) Then
			ValidateInputData = False
			Exit Function
		ElseIf Not ValidateModalPremium Then
			ValidateInputData = False
			Exit Function
		Else
			Return True
		End If
	End Function
	''' <summary>
	''' Derives the minimum modal premium from intMinAP by frequency: with intMinAP 24000 it is
	''' 24000 yearly, 12000 half-yearly and 2000 for any other mode.
	''' </summary>
	Private Function ValidateModalPremium() As Boolean
		Dim intMinMP As Double
		ValidateModalPremium = True
		Select Case UCase(cmbPODPaymentMode.Text)
			Case "YEARLY"
				intMinMP = intMinAP
			Case "HALF-YEARLY"
				intMinMP = intMinAP / 2
			Case Else
				intMinMP = intMinAP / 12
		End Select
		
		' The Regular and Limited boxes replace the frequency-based minimum with fixed amounts,
		' and Limited wins if both are checked because it is tested last.
		If ChkRegular.Checked Then
			intMinMP = 18000
		End If
		If ChkLimited.Checked Then
			intMinMP = 50000
		End If
		
		If Double.Parse(txtPODModalPremium.Text) < intMinMP Then
			MessageBox.Show("Your Modal Premium cannot be less than Rs. " & intMinMP,StrProductName)
			' The premium box is filled with the minimum so the user can accept it and resubmit.
			txtPODModalPremium.Text = intMinMP.ToString
			ValidateModalPremium = False
		End If
	End Function
	''' <summary>
	''' Caps the sum assured at annual premium times a factor looked up by age, with age 0 looked up
	''' as 1.
	''' </summary>
	Private Function CheckSustainability() As Boolean
		Dim intSAMultiple As Integer
		Dim intSAFactor As Double
		intSAMultiple = 1
		intSAMultiple = 2
		
		objParameterToRead = New EBIParameters
		intSAFactor = objParameterToRead.getValueLookUp("LTP_SAMultiple", intSAMultiple, IIf(Int32.Parse(Age) = 0, 1, Int32.Parse(Age)))
		
		' For ages 41 to 55 where premium times factor is under 100000, any sum assured up to
		' 100000 is accepted.
		If (Double.Parse(txtPODAnnualPremium.Text) * intSAFactor < 100000) And ( _
		(IIf(Int32.Parse(Age) = 0, 1, Int32.Parse(Age)) <= 55) And (IIf(Int32.Parse(Age) = 0, 1, Int32.Parse(Age)) >= 41)) And (Double.Parse(txtPODSumAssured.Text) <= 100000) Then
			Return True
		Else
			If (Double.Parse(txtPODSumAssured.Text) <= Double.Parse(txtPODAnnualPremium.Text) * intSAFactor) Then
				Return True
			Else
				' The maximum shown and written back is the larger of premium times factor and
				' 100000.
				MessageBox.Show("The maximum Sum Assured allowed is Rs." & Max(Double.Parse(txtPODAnnualPremium.Text) * intSAFactor, 100000), StrProductName)
				txtPODSumAssured.Text = Max(Double.Parse(txtPODAnnualPremium.Text) * intSAFactor, 100000)
				Return False
			End If
		End If
	End Function
	
	''' <summary>
	''' Handles validation of both the ECS city and payment mode combos, and updates the pay mode on
	''' the main form only when blnShowDeleteButton is False.
	''' </summary>
	Private Sub cmbPODPaymentMode_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbPODECSCity.Validated, cmbPODPaymentMode.Validated
		If Not blnShowDeleteButton Then objFrmProduct.UpdatePayMode
		ValidateBaseSA()
	End Sub
	
	''' <summary>
	''' Sum assured is the larger of 10 times annual premium and a term multiple (0.5 below age 45,
	''' 0.25 otherwise), with empty texts read as 0: age 30, premium 20000, term 25 gives
	''' max(200000, 250000) = 250000.
	''' </summary>
	Private Sub CalculateSumAssured()
		If Age < 45 Then
			txtPODSumAssured.Text = Max(10 * IIf(txtPODAnnualPremium.Text = "", 0, txtPODAnnualPremium.Text), 0.5 * IIf(cmbPODTermofIllustration.Text = "", 0, cmbPODTermofIllustration.Text) * IIf(txtPODAnnualPremium.Text = "", 0, txtPODAnnualPremium.Text))
		Else
			txtPODSumAssured.Text = Max(10 * IIf(txtPODAnnualPremium.Text = "", 0, txtPODAnnualPremium.Text), 0.25 * IIf(cmbPODTermofIllustration.Text = "", 0, cmbPODTermofIllustration.Text) * IIf(txtPODAnnualPremium.Text = "", 0, txtPODAnnualPremium.Text))
		End If
	End Sub
	''' <summary>
	''' The previous selection is saved before the list is repopulated, then mapped back through
	''' SetPayModeIndex.
	''' </summary>
	Public Sub UpdateMode()
		Dim shtPayMode As Short
		shtPayMode = CShort(cmbPODPaymentMode.SelectedIndex)
		PopulatePayModeRP(cmbPODPaymentMode, DropDownName.PayModeRP, blnShowDeleteButton)
		cmbPODPaymentMode.SelectedIndex = SetPayModeIndex(shtPayMode)
		cmbPODECSCity.Enabled = True
		' When the base product pays Monthly-ECS, this rider takes the base product's city and the
		' city cannot be changed.
		If BaseProdPaymentMode = "Monthly-ECS" Then
			cmbPODECSCity.SelectedIndex = BaseProdECSCityIndex
			cmbPODECSCity.Enabled = False
		End If
	End Sub
	Private Sub PremiumPortfolio()
		
		Dim intPremiumSlab As Integer
		' The slab is 25000 yearly, 12500 half-yearly and 25000/12 otherwise, stored in an Integer
		' as 2083.
		intPremiumSlab = 25000
		cmbPODPortfolioStratergy.Enabled = True
		
		If cmbPODPaymentMode.Text.ToUpper = "YEARLY" Then
			intPremiumSlab = intPremiumSlab
		ElseIf cmbPODPaymentMode.Text.ToUpper = "HALF-YEARLY" Then
			intPremiumSlab = intPremiumSlab / 2
		Else
			intPremiumSlab = intPremiumSlab / 12
		End If
		
		' A modal premium at or below the slab forces portfolio strategy 0.
		If Int32.Parse(txtPODModalPremium.Text) <= intPremiumSlab Then
			cmbPODPortfolioStratergy.SelectedIndex = 0
			cmbPODPortfolioStratergy.Enabled = True
		End If
	End Sub
	
	Private Sub btnGenerateEBI_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGenerateEBI.Click
		Combo = False
		' Generation stops on a validation failure, and also when ShowPopUp reports a pending
		' popup, in which case focus moves to it.
		If ValidateInputData() = False Then Exit Sub
		If ShowPopUp() Then
			objFrmProduct.ComboShowPopUpFocus
			Exit Sub
		End If
		Me.Cursor = Cursors.WaitCursor
		EBI_Generate()
		RGFTranch_term = EbiInput.RGFTerm
		' The second CReport argument follows the RGF check box.
		If chkFRDRGF.Checked = True Then
			CReport("LTPR", True)
		Else
			CReport("LTPR", False)
		End If
		Me.Cursor = Cursors.Default
	End Sub
	Public Overrides Sub InsertProdToCombo()
		InsertIntoCombo(StrProductName, Int32.Parse(txtPODTotalFirstPremium.Text), cmbPODPaymentMode.Text, Int32.Parse(txtPODModalPremium.Text))
	End Sub
	Public Overrides Sub EBI_Generate()
		InsertProdToCombo()
		EbiInput.LastName = LastName
		EbiInput.Age = Age
		EbiInput.Term = Convert.ToInt32(Val(cmbPODTermofIllustration.Text))
		EbiInput.PremiumPaymentTerm = Convert.ToInt32(Val(cmbPODTermofIllustration.Text))
		EbiInput.DeathBenefit = Convert.ToDouble(Val(txtPODSumAssured.Text))
		EbiInput.PremiumPaymentFrequencyDesc = cmbPODPaymentMode.Text
		EbiInput.ProductCode = strProductCode
		EbiInput.ProductName = StrProductName
		EbiInput.PremiumAmount = Convert.ToDouble(Val(txtPODAnnualPremium.Text))
		EbiInput.ModalPremium = Convert.ToDouble(Val(txtPODModalPremium.Text))
		EbiInput.PortfolioStratery = cmbPODPortfolioStratergy.SelectedIndex
		' Fund splits are entered as whole percentages and stored as fractions, so 40 becomes 0.4,
		' and Val turns non-numeric text into 0.
		EbiInput.OpportunityPCT = Convert.ToDouble(Val(txtOpportunity.Text)) / 100
		EbiInput.MultiCapGrowthPCT = Convert.ToDouble(Val(txtMultiCapGrowth.Text)) / 100
		EbiInput.BluechipPCT = Convert.ToDouble(Val(txtbluechip.Text)) / 100
		EbiInput.MultiCapBalPCT = Convert.ToDouble(Val(txtMultiBalaced.Text)) / 100
		EbiInput.IncomePCT = Convert.ToDouble(Val(txtIncome.Text)) / 100
		EbiInput.MoneyMarketPCT = Convert.ToDouble(Val(txtMoneyMarket.Text)) / 100
		EbiInput.DynamicPEPCT = Convert.ToDouble(Val(txtDynamic.Text)) / 100
		
		
		EbiInput.RGF = IIf(chkFRDRGF.Checked, True, False)
		EbiInput.ULIPTaxPercent = 0.1236
		' These flags are cleared on every generation so the scenario run does not carry settings
		' over from another product.
		bIsLifeTime_LTM = False
		bMSAR_LTM = False
		bWOP_LTM = False
		If EbiInput.RGF = True Then
			EbiInput.RGFTerm = Convert.ToInt32(cmbRGFTerm.Text)
		Else
			EbiInput.RGFTerm = 0
		End If
		
		If UCase(Gender) = "MALE" Then
			EbiInput.GenderID = 1
			EbiInput.FirstName = "Mr." & FirstName
		Else
			EbiInput.GenderID = 2
			EbiInput.FirstName = "Ms." & FirstName
		End If
		' Old rows are deleted before the scenario run so output from an earlier illustration is
		' not mixed in.
		strSQL(0) = "Delete * from LTPR"
		objDB.ExecuteNonSql(strSQL)
		EBI_Generate_Scenario_LTPP()
	End Sub
	''' <summary>
	''' Returns the modal premium only in months it falls due, counting from month 1: yearly in
	''' months 1, 13, 25, half-yearly in 1, 7, 13, every month for any mode starting with MONTHLY,
	''' and 0 otherwise.
	''' </summary>
	Public Function GetAnnualPremium_AW(ByVal strPremiumFrequency As String,
										ByVal intYear As Integer, ByVal intMonth As Integer, ByVal dblModalPremium As Double) As Double
		If (strPremiumFrequency.ToUpper = "YEARLY" Or strPremiumFrequency.ToUpper = "ANNUAL") And intMonth Mod 12 = 1 Then
			Return dblModalPremium
		ElseIf strPremiumFrequency.ToUpper = "HALF-YEARLY" And intMonth Mod 6 = 1 Then
			Return dblModalPremium
		ElseIf strPremiumFrequency.ToUpper.StartsWith("MONTHLY") Then
			Return dblModalPremium
		End If
		Return 0
	End Function
End Class
