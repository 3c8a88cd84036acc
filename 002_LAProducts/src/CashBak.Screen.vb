' Drives the CashBak quotation screen. On load it reads the age, sum-assured, rider and discount
' limits from EBIParameters. It fills the term, payment mode, proof and commencement-date lists,
' then derives the premium. Change and validation handlers then recompute age, term code, rider
' states and premiums. The LoadComplete and LoadEXE flags gate every PopulateUpfront call, so
' nothing is pushed upward while the controls are still being filled during load. The payment mode
' and ECS city chosen on the form without a delete button are stored in BaseProdPaymentMode and
' BaseProdECSCityIndex, which UpdateMode later reads back.
Option Strict Off
Option Explicit On
Imports System.Collections.Generic

Partial Public Class CashBak
	Inherits Product
	
	'CashBak
	
	Private Sub CashBak_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
		
		' Kept False until the end of load, so the change events fired by filling and selecting
		' combo items skip PopulateUpfront.
		LoadComplete = False
		btnDelete.Visible = blnShowDeleteButton
		
		cmbSalesChannel.Items.Clear()
		' The B_OBTERO_SaleChannel flag picks which of two channel lists is offered. Index 0 of
		' either list is selected further down.
		If Not B_OBTERO_SaleChannel Then
			cmbSalesChannel.Items.AddRange(New Object(){"Proprietary", "Agency", "CA, Brokers & Others"})
		Else
			cmbSalesChannel.Items.AddRange(New Object(){"OBTERO Bank", "Bluechip", "OBTERO Securities", "Brokers", "Bajaj Capital"})
		End If
		
		If blnSetData Then
			Call UpdateLASection()
		End If
		' The parameter object is only needed while load runs and is released at its end. Every
		' limit is read at index 0.
		objParameterToRead = New EBIParameters
		
		i15MinAge = objParameterToRead.getValueForSArray("CB15_MinApplicantAge", 0)
		i15MaxAge = objParameterToRead.getValueForSArray("CB15_MaxApplicantAge", 0)
		
		i20MinAge = objParameterToRead.getValueForSArray("CB20_MinApplicantAge", 0)
		i20MaxAge = objParameterToRead.getValueForSArray("CB20_MaxApplicantAge", 0)
		
		i15MinSA = objParameterToRead.getValueForSArray("CB15_MinSA", 0)
		i15MaxSA = objParameterToRead.getValueForSArray("CB15_MaxSA", 0)
		
		i20MinSA = objParameterToRead.getValueForSArray("CB20_MinSA", 0)
		i20MaxSA = objParameterToRead.getValueForSArray("CB20_MaxSA", 0)
		
		iInterest_Rate = objParameterToRead.getValueForSArray("CB_InterestRate", 0)
		
		iCeasingAge = objParameterToRead.getValueForSArray("CB_Cover_Ceasing_Age", 0)
		
		dStaffDiscount15 = objParameterToRead.getValueForSArray("CB15_StaffDiscount", 0)
		dStaffDiscount20 = objParameterToRead.getValueForSArray("CB20_StaffDiscount", 0)
		
		' Staff discounts are stored as multipliers; a parameter of 0.1 becomes 0.9.
		dStaffDiscount15 = 1 - dStaffDiscount15
		dStaffDiscount20 = 1 - dStaffDiscount20
		
		intMinRiderEntryAge = objParameterToRead.getValueForSArray("CB_MinRiderEntryAge", 0)
		intMaxRiderEntryAge = objParameterToRead.getValueForSArray("CB_MaxRiderEntryAge", 0)
		
		'CashBak
		dMinADBRSA = objParameterToRead.getValueForSArray("CB_MinRiderADBR", 0)
		dMaxADBRSA = objParameterToRead.getValueForSArray("CB_MaxRiderADBR", 0)
		
		' Selecting index 0 fires the term change handler. This sets iTerm and the product code,
		' but it does not populate upfront because LoadComplete is still False.
		cmbPODTermofIllustration.Items.Add("15")
		cmbPODTermofIllustration.Items.Add("20")
		
		If cmbPODTermofIllustration.Items.Count > 0 Then
			cmbPODTermofIllustration.SelectedIndex = 0
		End If
		
		PopulatePayModeRP(cmbPODPaymentMode, DropDownName.PayModeRP, blnShowDeleteButton)
		PopulatePayModeRP(cmbLAPayModeFPD, DropDownName.PayModeFPD, True)
		PopulatePayModeRP(cmbPODECSCity, DropDownName.ECS, True)
		PopulatePayModeRP(cmbLAIncomeProof, DropDownName.IncomeProof, True)
		PopulatePayModeRP(cmbLAAddressProof, DropDownName.AddressProof, True)
		PopulatePayModeRP(cmbLAIdentityProof, DropDownName.IdentityProof, True)
		
		If cmbPODTermofIllustration.Items.Count > 0 Then
			cmbPODPaymentMode.SelectedIndex = 0
		End If
		
		' Day and month lists are zero-based, so day 7 is index 6.
		cmbPODPCDay.SelectedIndex = DatePart("d", Now) - 1
		cmbPODPCMonth.SelectedIndex = DatePart("M", Format(Now, "dd/MMMM/yyyy")) - 1
		' From April onward only the current year is offered. Before April the previous year is
		' also listed, but the current year stays selected.
		If DatePart("m", Now) >= 4 Then
			cmbPODPCYear.Items.Add(DatePart("yyyy", Now))
			cmbPODPCYear.SelectedIndex = 0
		Else
			cmbPODPCYear.Items.Add(DatePart("yyyy", Now))
			cmbPODPCYear.Items.Add(DatePart("yyyy", Now) - 1)
			cmbPODPCYear.SelectedIndex = 0
		End If
		
		' Option Strict Off lets the number be assigned as text. Rider 1's sum assured always
		' mirrors the base sum assured.
		txtPODSumAssured.Text = 100000
		txtFRDRiderSumAssured1.Text = txtPODSumAssured.Text
		
		' TermChange must run first so that iTerm is set before it is used for rider 1's coverage
		' term and coverage age.
		Call TermChange()
		
		txtFRDRiderCoverageTerm1.Text = iTerm.ToString
		
		txtFRDRiderCoverageAge1.Text = (iTerm + Age).ToString
		
		
		' The minimum annual premium is set before Set_AnnualPremium uses it.
		dMinAP = 6000
		cmbSalesChannel.SelectedIndex = 0
		'Populate AP
		Call Set_AnnualPremium()
		' Called directly so that the rider read-only and zero states match the current age before
		' load completes.
		Call chkFRDRider_CheckedChanged(sender, e)
		
		LoadComplete = True
		objParameterToRead = Nothing
		
	End Sub
	
	Private Sub cmbPODPCD_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbPODPCYear.SelectedIndexChanged, cmbPODPCMonth.SelectedIndexChanged, cmbPODPCDay.SelectedIndexChanged
		' Age is recalculated on every date part change, even during load. Upfront values are
		' refreshed only once load is done and LoadEXE is set.
		Call AgeorPCDChange()
		If LoadComplete And LoadEXE Then
			Call PopulateUpfront()
		End If
	End Sub
	
	Public Overrides Sub AgeorPCDChange()
		If cmbPODPCMonth.SelectedIndex <> -1 And cmbPODPCDay.SelectedIndex <> -1 And cmbPODPCYear.SelectedIndex <> -1 Then
			' Rejects impossible dates, such as day 31 in month 4, which has 30 days: a message is
			' shown, the day list takes focus and Age keeps its old value. Nothing happens until
			' all three parts are selected.
			If System.DateTime.DaysInMonth(Integer.Parse(cmbPODPCYear.Text), Integer.Parse(cmbPODPCMonth.Text)) < Integer.Parse(cmbPODPCDay.Text) Then
				MessageBox.Show("The Date is not present on this month Please Select Another", StrProductName)
				cmbPODPCDay.Focus()
				Exit Sub
			Else
				' The date is built from the numeric year, month and day, independent of the
				' current culture settings.
				Age = GetAgeCalcBD(New DateTime(Integer.Parse(cmbPODPCYear.Text), Integer.Parse(cmbPODPCMonth.Text), Integer.Parse(cmbPODPCDay.Text)).ToString())
			End If
		End If
	End Sub
	
	Private Sub cmbPODPaymentMode_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbPODPaymentMode.SelectedIndexChanged
		' Only Monthly-ECS needs a city. The first city is defaulted if none is chosen, and hiding
		' the city list keeps the last selection.
		If cmbPODPaymentMode.Text = "Monthly-ECS" Then
			lblPODECSCity.Visible = True
			cmbPODECSCity.Visible = True
			
			If cmbPODECSCity.SelectedIndex = -1 Then
				cmbPODECSCity.SelectedIndex = 0
			End If
		Else
			lblPODECSCity.Visible = False
			cmbPODECSCity.Visible = False
		End If
		Call Set_AnnualPremium()
		' When the delete button is hidden, the mode is recorded for UpdateMode to read later.
		If Not blnShowDeleteButton Then
			BaseProdPaymentMode = cmbPODPaymentMode.Text
		End If
		If LoadComplete And LoadEXE Then
			Call PopulateUpfront()
		End If
	End Sub
	
	Private Sub cmbPODECSCity_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbPODECSCity.SelectedIndexChanged
		If Not blnShowDeleteButton Then
			If cmbPODPaymentMode.Text = "Monthly-ECS" Then
				' The city index is stored only while the mode is Monthly-ECS, so that UpdateMode
				' can restore it.
				BaseProdECSCityIndex = cmbPODECSCity.SelectedIndex
			End If
		End If
	End Sub
	
	Public Overrides Sub PopulateTerm()
		' EDRiders runs first so that riders are unchecked and zeroed when Age leaves the rider
		' entry range.
		Call EDRiders()
		Call TermChange()
		txtFRDRiderCoverageTerm1.Text = iTerm.ToString
		
		' The coverage age shows "Overaged" when iAge is outside the applicant range for the
		' selected term. For example, with term 20 and i20MaxAge 50, an iAge of 52 gives
		' "Overaged". Otherwise the term is added to Age.
		If (((iAge > i20MaxAge) Or (iAge < i20MinAge)) And (iTerm = 20)) Or (((iAge > i15MaxAge) Or (iAge < i15MinAge)) And (iTerm = 15)) Then
			txtFRDRiderCoverageAge1.Text = "Overaged"
		Else
			txtFRDRiderCoverageAge1.Text = (iTerm + Age).ToString
		End If
	End Sub
	
	''' <summary>
	''' Term 15 maps to code A01 and term 20 to A02. Any other text leaves iTerm and the code as
	''' they were, and nothing changes while no term is selected.
	''' </summary>
	Private Sub TermChange()
		If cmbPODTermofIllustration.SelectedIndex <> -1 Then
			If Integer.Parse(cmbPODTermofIllustration.Text) = 15 Then
				iTerm = 15
				lblInfo.Text = "OBTERO Talnerix CashBak(A01)"
				strProductCode = "A01"
			ElseIf Integer.Parse(cmbPODTermofIllustration.Text) = 20 Then
				iTerm = 20
				lblInfo.Text = "OBTERO Talnerix CashBak(A02)"
				strProductCode = "A02"
			End If
		End If
	End Sub
	
	''' <summary>
	''' The modal premium is recomputed first. A checked rider becomes editable only when Age is
	''' within the rider entry range. Otherwise its read-only state is left as it was.
	''' </summary>
	Private Sub chkFRDRider_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkFRDRider4.CheckedChanged, chkFRDRider3.CheckedChanged, chkFRDRider2.CheckedChanged
		Call CalcModalPremium()
		
		If chkFRDRider2.Checked = True Then
			If Age >= intMinRiderEntryAge And Age <= intMaxRiderEntryAge Then
				txtFRDRiderSumAssured2.ReadOnly = False
				txtFRDRiderSumAssured2.TabStop = True
			End If
		Else
			' Unchecking resets the rider's sum assured, coverage age and term to "0". The text
			' change raises the rider TextChanged handler, which may populate upfront.
			txtFRDRiderSumAssured2.ReadOnly = True
			txtFRDRiderSumAssured2.Text = "0"
			txtFRDRiderCoverageAge2.Text = "0"
			txtFRDRiderCoverageTerm2.Text = "0"
			txtFRDRiderSumAssured2.TabStop = False
		End If
		
		If chkFRDRider3.Checked = True Then
			If Age >= intMinRiderEntryAge And Age <= intMaxRiderEntryAge Then
				txtFRDRiderSumAssured3.ReadOnly = False
				txtFRDRiderSumAssured3.TabStop = True
			End If
		Else
			txtFRDRiderSumAssured3.ReadOnly = True
			txtFRDRiderSumAssured3.Text = "0"
			txtFRDRiderCoverageAge3.Text = "0"
			txtFRDRiderCoverageTerm3.Text = "0"
			txtFRDRiderSumAssured3.TabStop = False
		End If
		
		If chkFRDRider4.Checked = True Then
			If Age >= intMinRiderEntryAge And Age <= intMaxRiderEntryAge Then
				txtFRDRiderSumAssured4.ReadOnly = False
				txtFRDRiderSumAssured4.TabStop = True
			End If
		Else
			txtFRDRiderSumAssured4.ReadOnly = True
			txtFRDRiderSumAssured4.Text = "0"
			txtFRDRiderCoverageAge4.Text = "0"
			txtFRDRiderCoverageTerm4.Text = "0"
			txtFRDRiderSumAssured4.TabStop = False
		End If
	End Sub
	
	''' <summary>
	''' Outside the entry range all three riders are disabled and unchecked. Each uncheck fires
	''' chkFRDRider_CheckedChanged, which zeroes that rider's fields.
	''' </summary>
	Private Sub EDRiders()
		If Integer.Parse(CStr(Age)) >= intMinRiderEntryAge And Integer.Parse(CStr(Age)) <= intMaxRiderEntryAge Then
			chkFRDRider2.Enabled = True
			chkFRDRider3.Enabled = True
			chkFRDRider4.Enabled = True
		Else
			chkFRDRider2.Enabled = False
			chkFRDRider3.Enabled = False
			chkFRDRider4.Enabled = False
			chkFRDRider2.Checked = False
			chkFRDRider3.Checked = False
			chkFRDRider4.Checked = False
		End If
		
	End Sub
	
	Private Sub txtFRDRiderSumAssured_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtFRDRiderSumAssured3.Validated, txtFRDRiderSumAssured2.Validated, txtFRDRiderSumAssured4.Validated
		If Not LoadComplete Or LoadEXE = False Then Exit Sub
		' Option Strict Off allows the late-bound sender.Name. Upfront values are refreshed only
		' for a checked rider whose amount passes ValidateSA.
		Select Case sender.Name
			Case "txtFRDRiderSumAssured2"
				If chkFRDRider2.Checked = True And ValidateSA(sender) = True Then
					Call PopulateUpfront()
				End If
			Case "txtFRDRiderSumAssured3"
				If chkFRDRider3.Checked = True And ValidateSA(sender) = True Then
					Call PopulateUpfront()
				End If
			Case "txtFRDRiderSumAssured4"
				If chkFRDRider4.Checked = True And ValidateSA(sender) = True Then
					Call PopulateUpfront()
				End If
		End Select
	End Sub
	
	Private Sub txtFRDRiderSumAssured_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtFRDRiderSumAssured3.TextChanged, txtFRDRiderSumAssured2.TextChanged, txtFRDRiderSumAssured4.TextChanged
		Dim intRiderFlush2MinAge As Integer
		Dim intRiderFlush2MaxAge As Integer
		
		' The age bounds come from the current term. If iTerm is neither 15 nor 20, both bounds
		' stay 0.
		If iTerm = 15 Then
			intRiderFlush2MinAge = i15MinAge
			intRiderFlush2MaxAge = i15MaxAge
		ElseIf iTerm = 20 Then
			intRiderFlush2MinAge = i20MinAge
			intRiderFlush2MaxAge = i20MaxAge
		End If
		
		Select Case sender.Name
			Case "txtFRDRiderSumAssured2"
				' AndAlso binds more loosely than And, so Integer.Parse runs only for an unchecked
				' rider. A zeroed, unchecked rider with Age in range refreshes upfront values to
				' drop that rider's amount.
				If Not chkFRDRider2.Checked AndAlso Integer.Parse(txtFRDRiderSumAssured2.Text) = 0 And Age >= intRiderFlush2MinAge And
					Age <= intRiderFlush2MaxAge Then
					Call PopulateUpfront()
				End If
				
			Case "txtFRDRiderSumAssured3"
				If Not chkFRDRider3.Checked AndAlso Integer.Parse(txtFRDRiderSumAssured3.Text) = 0 And Age >= intRiderFlush2MinAge And
					Age <= intRiderFlush2MaxAge Then
					Call PopulateUpfront()
				End If
				
			Case "txtFRDRiderSumAssured4"
				If Not chkFRDRider4.Checked AndAlso Integer.Parse(txtFRDRiderSumAssured4.Text) = 0 And Age >= intRiderFlush2MinAge And
					Age <= intRiderFlush2MaxAge Then
					Call PopulateUpfront()
				End If
				
		End Select
	End Sub
	
	Private Sub txtPODSumAssured_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtPODSumAssured.Validated
		
		If Not LoadComplete Or LoadEXE = False Then
			Exit Sub
		End If
		' Rider 1 copies the base sum assured before the range checks run.
		txtFRDRiderSumAssured1.Text = txtPODSumAssured.Text
		' The bounds are chosen by the term text. Only the first bound that fails is reported.
		' PopulateUpfront runs whether or not a message was shown.
		If Integer.Parse(txtPODSumAssured.Text) < i15MinSA And cmbPODTermofIllustration.Text = "15" Then
			MessageBox.Show("Your Sum Assured cannot be less than Rs. " & i15MinSA, StrProductName)
			txtPODSumAssured.Focus()
		ElseIf Integer.Parse(txtPODSumAssured.Text) > i15MaxSA And cmbPODTermofIllustration.Text = "15" Then
			MessageBox.Show("Your Sum Assured cannot be more than Rs. " & i15MaxSA, StrProductName)
			txtPODSumAssured.Focus()
		ElseIf Integer.Parse(txtPODSumAssured.Text) < i20MinSA And cmbPODTermofIllustration.Text = "20" Then
			MessageBox.Show("Your Sum Assured cannot be less than Rs. " & i20MinSA, StrProductName)
			txtPODSumAssured.Focus()
		ElseIf Integer.Parse(txtPODSumAssured.Text) > i20MaxSA And cmbPODTermofIllustration.Text = "20" Then
			MessageBox.Show("Your Sum Assured cannot be more than Rs. " & i20MaxSA, StrProductName)
			txtPODSumAssured.Focus()
		End If
		Call PopulateUpfront()
	End Sub
	
	Private Sub txtNumeric_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtFRDRiderSumAssured3.KeyPress, txtFRDRiderSumAssured2.KeyPress, txtPODSumAssured.KeyPress, txtFRDRiderSumAssured4.KeyPress
		Dim KeyAscii As Integer = Asc(e.KeyChar)
		' onlynumber decides whether the key is swallowed; setting Handled to True discards the
		' character.
		e.Handled = onlynumber(KeyAscii)
	End Sub
	
	Private Sub txtNumeric_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtFRDRiderSumAssured3.TextChanged, txtFRDRiderSumAssured2.TextChanged, txtPODSumAssured.TextChanged, txtFRDRiderSumAssured4.TextChanged
		' An emptied box is set to "0", so the Integer.Parse calls elsewhere see 0. The assignment
		' raises TextChanged again, with non-empty text.
		If Equals(sender.Text, String.Empty) Then
			sender.Text = 0
		End If
	End Sub
	
	
	Public Sub btnGenerateQPE_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnGenerateQPE.Click
		' Passes the owning product form and the report path to QPE.
		QPE(objFrmProduct, "QPE\QPE_TRAD.rpt")
	End Sub
	Private Sub CashBak_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Disposed
		
		objParameterToRead = Nothing
		
	End Sub
	Private Sub cmbPODTermofIllustration_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbPODTermofIllustration.SelectedIndexChanged
		' TermChange has to set iTerm and the product code before CalcModalPremium uses them.
		Call TermChange()
		Call CalcModalPremium()
		If LoadComplete And LoadEXE Then
			Call PopulateUpfront()
		End If
	End Sub
	
	Private Sub cmbPODPaymentMode_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbPODPaymentMode.Validated, cmbPODECSCity.Validated
		' Only the form without a delete button tells the product form to update payment modes.
		If Not blnShowDeleteButton Then
			objFrmProduct.UpdatePayMode()
		End If
	End Sub
	
	''' <summary>
	''' Refills the payment mode list and keeps the earlier choice, which SetPayModeIndex maps onto
	''' the new list. When the stored mode is Monthly-ECS, the city is locked to the stored index.
	''' </summary>
	Public Sub UpdateMode()
		
		Dim strlastPayModeSelected As Short
		
		strlastPayModeSelected = cmbPODPaymentMode.SelectedIndex
		
		PopulatePayModeRP(cmbPODPaymentMode, DropDownName.PayModeRP, blnShowDeleteButton)
		cmbPODPaymentMode.SelectedIndex = SetPayModeIndex(strlastPayModeSelected)
		
		cmbPODECSCity.Enabled = True
		
		'Populate ECS city
		If BaseProdPaymentMode = "Monthly-ECS" Then
			cmbPODECSCity.SelectedIndex = BaseProdECSCityIndex
			cmbPODECSCity.Enabled = False
		End If
		
	End Sub
	
End Class
