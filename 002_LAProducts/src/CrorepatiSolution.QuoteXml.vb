' Fills the application dataset for the Crorepati Solution product and checks the form input
' before a quote is made. WriteApplicantData copies applicant details into row 0 of the
' "applicant" table and the form number into the "Application" table. WriteProductData either
' fills row 0 of "products" or adds a new product row. ValidateInputData runs a chain of checks
' and ends by calling CalcPrem. Rows are written by index and not created, so the dataset must
' already hold a row 0 in each of these tables.
Option Strict Off
Option Explicit On
Partial Public Class CrorepatiSolution
	Inherits Product

	'---------------------------------------------------------------------------------------------
	'Name       :   CrorepatiSolution.cls
	'Type       :   Class module under LAProducts.
	'Purpose    :   This Class shall implement all product-specific business logic for the product Crorepati Solution.
	'---------------------------------------------------------------------------------------------

	Public Overrides Sub WriteApplicantData(ByRef dt As System.Data.DataSet)

		' Rows(0) throws if the table is empty, so callers must pass a dataset with a row already
		' in place.
		dt.Tables("Application").Rows(0).Item("applicationFormNumber") = AppNo
		dt.Tables("applicant").Rows(0).Item("ageProofDescription") = AgeProof
		dt.Tables("applicant").Rows(0).Item("ageAtEntry") = Age
		dt.Tables("applicant").Rows(0).Item("incomeProofDescription") = IncomeProof
		' The stored code is looked up from the proof description and saved as text.
		dt.Tables("applicant").Rows(0).Item("incomeProofCode") = FindProofCode(IncomeProof).ToString
		' Flags are stored as lowercase text. Only the exact text "Not Submitted" gives "false",
		' and any other value, even an empty one, gives "true".
		dt.Tables("applicant").Rows(0).Item("addressAndPhotoProvided") = IIf(AddressPhotoProof = "Not Submitted", "false", "true")
		dt.Tables("applicant").Rows(0).Item("addressProofDescription") = AddressPhotoProof
		dt.Tables("applicant").Rows(0).Item("addressProofCode") = FindProofCode(AddressPhotoProof).ToString
		dt.Tables("applicant").Rows(0).Item("identityProofProvided") = IIf(IdentityProof = "Not Submitted", "false", "true")
		dt.Tables("applicant").Rows(0).Item("identityProofDescription") = IdentityProof
		dt.Tables("applicant").Rows(0).Item("identityProofCode") = FindProofCode(IdentityProof).ToString
		dt.Tables("applicant").Rows(0).Item("EBIProofProvided") = IIf(IsSignedBI, "true", "false")
		dt.Tables("applicant").Rows(0).Item("MICRCodeFromECSMandate") = MicrCode
		dt.Tables("applicant").Rows(0).Item("pinCode") = PinCode
		dt.Tables("applicant").Rows(0).Item("htWtAndMedQuesSubmitted") = IIf(IsHtWtSubmitted, "true", "false")
		dt.Tables("applicant").Rows(0).Item("nomineeAppointeeProposerDetailsChecked") = IIf(IsNomPropAppointee, "true", "false")

		dt.Tables("applicant").Rows(0).Item("gender") = Gender
		dt.Tables("applicant").Rows(0).Item("firstName") = FirstName
		dt.Tables("applicant").Rows(0).Item("lastName") = LastName
		dt.Tables("applicant").Rows(0).Item("dateOfBirth") = DateOfBirth
		dt.Tables("applicant").Rows(0).Item("currentAge") = Age
		' The value is lower-cased so it matches the lowercase "true"/"false" flag strings written
		' above.
		dt.Tables("applicant").Rows(0).Item("Staff") = Staff.ToString.ToLower
		dt.Tables("applicant").Rows(0).Item("MaritalStatus") = MaritalStatus

		'this code will check whether the age proof document is standard one or non standard 
		'if the age proof document is non standard then add another tag in XML stating "ageProofType" as NonStandard 
		'otherwise add "ageProofType" tag as "Standard"
		dt.Tables("applicant").Rows(0).Item("ageProofType") = IIf(Common.AgeProofType(AgeProof), "Non Standard", "Standard")

		' PAN takes precedence over Form 60/61, which takes precedence over the NRI declaration.
		' If none of them is set, the field keeps whatever value row 0 already had.
		If IsPan = True Then
			dt.Tables("applicant").Rows(0).Item("additionalDocumentRequired") = "PAN"
		ElseIf IsForm60 = True Then
			dt.Tables("applicant").Rows(0).Item("additionalDocumentRequired") = "FORM60/61"
		ElseIf IsPanDeclarationNRI = True Then
			dt.Tables("applicant").Rows(0).Item("additionalDocumentRequired") = "LIEU_PAN"
		End If
		' Commits the edits to the applicant table only, so its rows are marked Unchanged. The
		' Application table edit is not committed here.
		dt.Tables("applicant").AcceptChanges()
	End Sub

	Public Overrides Sub WriteProductData(ByRef dt As System.Data.DataSet, ByVal ProductID As Integer, Optional ByVal ComboSeqNo As Integer = 1)
		' ProductID 0 overwrites the existing row 0 with fixed codes. Any other ID appends a
		' separate row, tagged with products_Id and ComboSeqNo.
		If ProductID = 0 Then
			dt.Tables("products").Rows(0).Item("productCode") = "AJ"
			dt.Tables("products").Rows(0).Item("productName") = "Crorepati"
			dt.Tables("products").Rows(0).Item("productSubName") = "AJ"
			dt.Tables("products").Rows(0).Item("basePlanSumAssured") = SUM_Assured
			dt.Tables("products").Rows(0).Item("basePremium") = dFinalPremium
			dt.Tables("products").Rows(0).Item("totalPremiumWOXRT") = dTotalPremiumWOXRT
			dt.Tables("products").Rows(0).Item("totalPremiumXRT") = dTotalPremiumXRT
			dt.Tables("products").Rows(0).Item("modeOfPayment") = cmbPODPaymentMode.Text
			dt.Tables("products").Rows(0).Item("modeOfPaymentFPD") = PayModeFPD
			' First premiums are rounded to whole numbers only in this branch. The appended row
			' below stores them unrounded, and the same applies to modalPremium.
			dt.Tables("products").Rows(0).Item("totalFirstPremiumWOXRT") = Math.Round(dTotalFirstPremWOXRT)
			dt.Tables("products").Rows(0).Item("totalFirstPremiumXRT") = Math.Round(dTotalFirstPremXRT)
			dt.Tables("products").Rows(0).Item("collectedProductFPD") = TotalFPD
			dt.Tables("products").Rows(0).Item("comboSeqNo") = ComboSeqNo
			dt.Tables("products").Rows(0).Item("productTerm") = cmbPODTermofIllustration.Text
			' Maturity age is entry age plus term, so age 30 with term "20" gives 50.
			' Integer.Parse throws if the term text is not numeric.
			dt.Tables("products").Rows(0).Item("productMaturityAge") = Age + Integer.Parse(cmbPODTermofIllustration.Text)
			dt.Tables("products").Rows(0).Item("productVestingAge") = ""
			dt.Tables("products").Rows(0).Item("modalPremium") = Math.Round(dFinalPremium)
			' When Common.AgeProofType is true (written as "Non Standard" above), the first
			' premium with the XRT total is used. Otherwise the total without it is used.
			dt.Tables("products").Rows(0).Item("productFPD") = IIf(Common.AgeProofType(AgeProof), dTotalFirstPremXRT, dTotalFirstPremWOXRT)
		Else
			' Unlike row 0, the new row takes its code and name from strProductCode and
			' StrProductName and leaves productSubName empty.
			Dim RowLA As DataRow = dt.Tables("products").NewRow()
			RowLA("Application_Id") = 0
			RowLA("products_Id") = ProductID
			RowLA("productCode") = strProductCode
			RowLA("productName") = StrProductName
			RowLA("productSubName") = ""
			RowLA("basePlanSumAssured") = SUM_Assured
			RowLA("basePremium") = dFinalPremium
			RowLA("totalPremiumWOXRT") = dTotalPremiumWOXRT
			RowLA("totalPremiumXRT") = dTotalPremiumXRT
			RowLA("modeOfPayment") = cmbPODPaymentMode.Text
			RowLA("modeOfPaymentFPD") = PayModeFPD
			RowLA("totalFirstPremiumWOXRT") = dTotalFirstPremWOXRT
			RowLA("totalFirstPremiumXRT") = dTotalFirstPremXRT
			RowLA("collectedProductFPD") = TotalFPD
			RowLA("comboSeqNo") = ComboSeqNo
			RowLA("productTerm") = cmbPODTermofIllustration.Text
			RowLA("productMaturityAge") = Age + Integer.Parse(cmbPODTermofIllustration.Text)
			RowLA("productVestingAge") = ""
			RowLA("modalPremium") = dFinalPremium
			RowLA("productFPD") = IIf(Common.AgeProofType(AgeProof), dTotalFirstPremXRT, dTotalFirstPremWOXRT)
			dt.Tables("products").Rows.Add(RowLA)
		End If
		' Commits the updated or added product row.
		dt.Tables("products").AcceptChanges()
		dt.Tables("products").AcceptChanges()
	End Sub

	''' <summary>
	''' Runs on each SelectedIndexChanged of the sum assured combo, so PopulateUpfront refreshes
	''' whenever a new value is picked.
	''' </summary>
	Private Sub cmbPODSumAssured_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbPODSumAssured.SelectedIndexChanged
		PopulateUpfront()
	End Sub

	''' <summary>
	''' Returns True only when every check passes and CalcPrem succeeds. Each failure shows a
	''' message, and most of them also focus the control at fault.
	''' </summary>
	Public Overrides Function ValidateInputData() As Boolean

		' A True result from ValidateBasicInput stops validation here with False.
		If objFrmProduct.ValidateBasicInput() Then
			Return False
		End If
		' Accepted ages run from iMinAge to iMaxAge, both ends included.
		If Age < iMinAge Then
			MessageBox.Show("Invalid Age,Minimu Age is " & iMinAge, StrProductName, MessageBoxButtons.OK)
			Return False
		End If

		If Age > iMaxAge Then
			MessageBox.Show("Invalid Age,Maximum Age is " & iMaxAge, StrProductName, MessageBoxButtons.OK)
			Return False
		End If

		If Me.cmbPODPaymentMode.SelectedIndex = -1 Then
			System.Windows.Forms.MessageBox.Show("Please select Mode of Payment", StrProductName, System.Windows.Forms.MessageBoxButtons.OK)
			cmbPODPaymentMode.Focus()
			Return False
		End If

		If Me.cmbPODTermofIllustration.SelectedIndex = -1 Then
			System.Windows.Forms.MessageBox.Show("Please select Term", StrProductName, System.Windows.Forms.MessageBoxButtons.OK)
			cmbPODTermofIllustration.Focus()
			Return False
		End If
		' The term is parsed from the combo text, and both term limits are inclusive.
		If Integer.Parse(cmbPODTermofIllustration.Text) < iMinTerm Then
			MessageBox.Show("Your Term should be at least " & iMinTerm, StrProductName, MessageBoxButtons.OK)
			cmbPODTermofIllustration.Focus()
			Return False
		End If
		If Integer.Parse(cmbPODTermofIllustration.Text) > iMaxTerm Then
			MessageBox.Show("Your Term should be at most " & iMaxTerm, StrProductName, MessageBoxButtons.OK)
			cmbPODTermofIllustration.Focus()
			Return False
		End If
		' Age plus term must reach iMinVestingAge. For example, age 25 with term 10 gives 35,
		' which is rejected if iMinVestingAge is above 35. Integer.Parse(Age) relies on Option
		' Strict Off to turn Age into text.
		If Integer.Parse(cmbPODTermofIllustration.Text) + Integer.Parse(Age) < iMinVestingAge Then
			MessageBox.Show("(Age + Term) should be greater than  " & iMinVestingAge, StrProductName)
			cmbPODTermofIllustration.Focus()
			Return False
		End If

		' An ECS city is required only for the "Monthly-ECS" mode. An empty entry and the "Select"
		' placeholder both count as missing.
		If (Me.cmbPODECSCity.Text = "" Or Me.cmbPODECSCity.Text = "Select") And Me.cmbPODPaymentMode.Text = "Monthly-ECS" Then
			System.Windows.Forms.MessageBox.Show("Please Select the ECS City", StrProductName, System.Windows.Forms.MessageBoxButtons.OK)
			Me.cmbPODECSCity.Focus()
			Return False
		End If

		' Exit Function returns the default False without a message here, leaving any feedback to
		' CalcPrem.
		If CalcPrem() = False Then
			Exit Function
		End If

		Return True
	End Function
End Class
