Option Strict Off
Option Explicit On

Partial Public Class FamilyIncomeSolution2Aggressive
	Inherits Product
	'changes regarding inserting BRE Data
	Public Overrides Sub InsertApplicantData(ByVal QPEorPQS As String, Optional ByVal ProdSeq As Integer = 1)

		' The chosen payment mode is read once here and written into MODEOFPAYMENT of the product
		' row for both QPE and PQS.
		Dim paymode As String = cmbPaymentMode.Text

		' Clearing old rows happens only in PQS mode and only for the first product. A later
		' product of the same application adds its rows beside the first product's rows instead of
		' wiping them.
		If QPEorPQS = "PQS" Then
			If ProdSeq = 1 Then
				' The three deletes go as one batch, so customer, product and rule rows for the
				' form number are removed together before anything is re-inserted.
				strDeleteExitingData(0) = "Delete * from PQS_LA_CUSTOMER_DETAILS where APPLICATION_FORM_NO='" & EscapeSqlLiteral(AppNo) & "'"
				strDeleteExitingData(1) = "Delete * from PQS_LA_PRODUCT_DETAILS where APPLICATION_FORM_NO='" & EscapeSqlLiteral(AppNo) & "'"
				' BRE rows are keyed by a built application number rather than the form number;
				' for example, form 12345 gives the key CM12345AP0101.
				strDeleteExitingData(2) = "Delete * from PQS_BRE_DETAILS where [APPLICATION_NO]='CM" & EscapeSqlLiteral(AppNo) & "AP0101'"
				'Delete From BRE table
				objDB.ExecuteNonSql(strDeleteExitingData)
			End If
		End If


		If QPEorPQS = "QPE" Then
			' The Staff flag decides only the last value, 'Yes' or 'No'; the two QPE inserts are
			' otherwise the same.
			If Staff Then
				' QPE rows use the literal form number 1, not AppNo. The birth date goes between #
				' signs as a date literal in fixed month/day/year order, so the system culture
				' cannot swap day and month.
				strInsertDataSQL(0) = "insert into QPE_LA_CUSTOMER_DETAILS " & _
										"(APPLICATION_FORM_NO," & _
										"APPLICATION_DATE," & _
										"FIRST_NAME," & _
										"LAST_NAME," & _
										"DOB," & _
										"GENDER," & _
										"AGE," & _
										"AGE_PROOF," & _
										"MARITAL_STATUS," & _
										"STAFF" & _
										") values(" & _
										"'" & 1 & "'," & _
										"'" & Date.Today & "'," & _
										"'" & Replace(Convert.ToString(FirstName), "'", "''") & "'," & _
										"'" & Replace(Convert.ToString(LastName), "'", "''") & "'," & _
										"#" & CDate(DateOfBirth).ToString("MM\/dd\/yyyy", System.Globalization.CultureInfo.InvariantCulture) & "#," & _
										"'" & EscapeSqlLiteral(Gender) & "'," & _
										"" & Age & "," & _
										"'" & EscapeSqlLiteral(AgeProof) & "'," & _
										"'" & EscapeSqlLiteral(MaritalStatus) & "'," & _
										"'Yes')"
			Else

				strInsertDataSQL(0) = "insert into QPE_LA_CUSTOMER_DETAILS " & _
										"(APPLICATION_FORM_NO," & _
										"APPLICATION_DATE," & _
										"FIRST_NAME," & _
										"LAST_NAME," & _
										"DOB," & _
										"GENDER," & _
										"AGE," & _
										"AGE_PROOF," & _
										"MARITAL_STATUS," & _
										"STAFF" & _
										") values(" & _
										"'" & 1 & "'," & _
										"'" & Date.Today & "'," & _
										"'" & Replace(Convert.ToString(FirstName), "'", "''") & "'," & _
										"'" & Replace(Convert.ToString(LastName), "'", "''") & "'," & _
										"#" & CDate(DateOfBirth).ToString("MM\/dd\/yyyy", System.Globalization.CultureInfo.InvariantCulture) & "#," & _
										"'" & EscapeSqlLiteral(Gender) & "'," & _
										"" & Age & "," & _
										"'" & EscapeSqlLiteral(AgeProof) & "'," & _
										"'" & EscapeSqlLiteral(MaritalStatus) & "'," & _
										"'No')"

			End If


		ElseIf QPEorPQS = "PQS" Then
			' The customer row is written for the first product only, because every product of an
			' application shares one customer.
			If ProdSeq = 1 Then
				If Staff Then
					strInsertDataSQL(0) = "insert into PQS_LA_CUSTOMER_DETAILS " & _
										"(APPLICATION_FORM_NO," & _
										"APPLICATION_DATE," & _
										"FIRST_NAME," & _
										"LAST_NAME," & _
										"DOB," & _
										"GENDER," & _
										"AGE," & _
										"AGE_PROOF," & _
										"MARITAL_STATUS," & _
										"STAFF" & _
										") values(" & _
										"'" & EscapeSqlLiteral(AppNo) & "'," & _
										"'" & Date.Today & "'," & _
										"'" & Replace(Convert.ToString(FirstName), "'", "''") & "'," & _
										"'" & Replace(Convert.ToString(LastName), "'", "''") & "'," & _
										"#" & CDate(DateOfBirth).ToString("MM\/dd\/yyyy", System.Globalization.CultureInfo.InvariantCulture) & "#," & _
										"'" & EscapeSqlLiteral(Gender) & "'," & _
										"" & Age & "," & _
										"'" & EscapeSqlLiteral(AgeProof) & "'," & _
										"'" & EscapeSqlLiteral(MaritalStatus) & "'," & _
										"'Yes')"
				Else

					' Same as the staff insert above except that STAFF is stored as 'No'.
					strInsertDataSQL(0) = "insert into PQS_LA_CUSTOMER_DETAILS " & _
										"(APPLICATION_FORM_NO," & _
										"APPLICATION_DATE," & _
										"FIRST_NAME," & _
										"LAST_NAME," & _
										"DOB," & _
										"GENDER," & _
										"AGE," & _
										"AGE_PROOF," & _
										"MARITAL_STATUS," & _
										"STAFF" & _
										") values(" & _
										"'" & EscapeSqlLiteral(AppNo) & "'," & _
										"'" & Date.Today & "'," & _
										"'" & Replace(Convert.ToString(FirstName), "'", "''") & "'," & _
										"'" & Replace(Convert.ToString(LastName), "'", "''") & "'," & _
										"#" & CDate(DateOfBirth).ToString("MM\/dd\/yyyy", System.Globalization.CultureInfo.InvariantCulture) & "#," & _
										"'" & EscapeSqlLiteral(Gender) & "'," & _
										"" & Age & "," & _
										"'" & EscapeSqlLiteral(AgeProof) & "'," & _
										"'" & EscapeSqlLiteral(MaritalStatus) & "'," & _
										"'No')"
				End If
			Else
				' Slot 0 is blanked, so a later product's batch carries no customer insert.
				strInsertDataSQL(0) = ""
			End If
		End If

		'###########################################################
		'product details
		If QPEorPQS = "QPE" Then
			' The QPE product insert stops after BASEPLANSUMASSURED; the term, rider, channel and
			' extra fund values are appended further down. The modal premium text fills both
			' TOTAL_FIRST_PREMIUM and ANNUALPREMIUM, and the income and money market shares go
			' into PROTECTOR and PRESERVER.
			strInsertDataSQL(1) = "insert into QPE_LA_PRODUCT_DETAILS " & _
										"(APPLICATION_FORM_NO," & _
										"T_ADBR_PREMIUM, " & _
										"T_ABR_PREMIUM, " & _
										"T_CIR_PREMIUM," & _
										"LSRP_PORTFOLIO, " & _
										"PROD_SEQUENCE, " & _
										"APPLICATION_NUMBER, " & _
										"PRODUCT_CODE, " & _
										"PROD_NAME, " & _
										"MODEOFPAYMENT, " & _
										"TOTAL_FIRST_PREMIUM," & _
										"MAXIMISER, " & _
										"BALANCER, " & _
										"PROTECTOR, " & _
										"PRESERVER," & _
										"MULTIPLIER," & _
										"RICH," & _
										"FLEXIBAL," & _
										"NAVA," & _
										"NAVB," & _
										"NAVC," & _
										"RGF5," & _
										"RGF10, " & _
										"ANNUALPREMIUM, " & _
										"PAYMENTTERM," & _
										"BASEPLANSUMASSURED, " & _
										"PRODUCTTERM, " & _
										"MODALPREMIUM, " & _
										"ADBR_SA, " & _
										"CIR_SA, " & _
										"WOPR_SA, " & _
										"ADBR_TERM, " & _
										"CIR_TERM, " & _
										"WOPR_TERM," & _
										"SalesChannel," & _
										"ECSCITY_UI, " & _
										"ECSCITY_NAME," & _
										"MAXIMISER2, " & _
										"BALANCER2, " & _
										"PROTECTOR2, " & _
										"PRESERVER2," & _
										"MULTIPLIER2," & _
										"RICH2," & _
										"FLEXIBAL2," & _
										"MAXIMISER5," & _
										"MAXIMISER52" & _
										") values(" & _
										"'" & 1 & "'," & _
										"0," & _
										"0," & _
										"" & 0 & "," & _
										"'Fixed'," & _
										"" & ProdSeq & "," & _
										"'APP" & 1 & "'," & _
										"'" & EscapeSqlLiteral(strProductCode) & "'," & _
										"'" & EscapeSqlLiteral(StrProductName) & "'," & _
										"'" & EscapeSqlLiteral(paymode) & "'," & _
										"" & txtModalPremium.Text & "," & _
										"" & 0 & "," & _
										"" & 0 & "," & _
										"" & IncomeFundPer & "," & _
										"" & MoneyMarketPer & "," & _
										"" & 0 & "," & _
										"" & 0 & "," & _
										"" & 0 & "," & _
										"" & 0 & "," & _
										"" & 0 & "," & _
										"" & 0 & "," & _
										"" & 0 & "," & _
										"" & 0 & "," & _
										"" & txtModalPremium.Text & "," & _
										"" & Integer.Parse(ppt) & "," & _
										"" & 0
		ElseIf QPEorPQS = "PQS" Then
			' APPLICATION_NUMBER starts as the form number and is replaced by the rule engine's
			' number in the update below. Fund shares are stored as percentages, so 0.25 becomes
			' 25. The total premium and sum assured add the two product amounts.
			strInsertDataSQL(1) = "insert into PQS_LA_PRODUCT_DETAILS " & _
										"(state," & _
										"APPLICATION_FORM_NO," & _
										"T_ADBR_PREMIUM, " & _
										"T_ABR_PREMIUM, " & _
										"T_CIR_PREMIUM," & _
										"LSRP_PORTFOLIO, " & _
										"PROD_SEQUENCE, " & _
										"APPLICATION_NUMBER, " & _
										"PRODUCT_CODE, " & _
										"PROD_NAME, " & _
										"MODEOFPAYMENT, " & _
										"TOTAL_FIRST_PREMIUM, " & _
										"ANNUALPREMIUM," & _
										"MAXIMISER, " & _
										"BALANCER, " & _
										"PROTECTOR, " & _
										"PRESERVER," & _
										"MULTIPLIER," & _
										"RICH," & _
										"FLEXIBAL," & _
										"NAVA," & _
										"NAVB," & _
										"NAVC," & _
										"RGF5," & _
										"RGF10, " & _
										"PAYMENTTERM," & _
										"BASEPLANSUMASSURED, " & _
										"ADDRESS_PROOF," & _
										"IDENTITY_PROOF," & _
										"PIN_CODE," & _
										"MICR_CODE," & _
										"HT_WT," & _
										"INCOME_PROOF," & _
										"EBI_PROOF," & _
										"NOM_AP, " & _
										"COLLECTEDPRODUCTFPD, " & _
										"MODEOFPAYMENTFPD, " & _
										"PRODUCTTERM, " & _
										"MODALPREMIUM, " & _
										"ADBR_SA, " & _
										"CIR_SA, " & _
										"WOPR_SA, " & _
										"ADBR_TERM, " & _
										"CIR_TERM, " & _
										"WOPR_TERM," & _
										"SalesChannel," & _
										"ECSCITY_UI, " & _
										"ECSCITY_NAME," & _
										"MAXIMISER2, " & _
										"BALANCER2, " & _
										"PROTECTOR2, " & _
										"PRESERVER2," & _
										"MULTIPLIER2," & _
										"RICH2," & _
										"FLEXIBAL2," & _
										"MAXIMISER5," & _
										"MAXIMISER52" & _
										") values(" & _
										"" & 1 & "," & _
										"'" & EscapeSqlLiteral(AppNo) & "'," & _
										"0," & _
										"0," & _
										"" & 0 & "," & _
										"'Fixed'," & _
										"" & ProdSeq & "," & _
										"'" & EscapeSqlLiteral(AppNo) & "'," & _
										"'" & EscapeSqlLiteral(strProductCode) & "'," & _
										"'" & EscapeSqlLiteral(StrProductName) & "'," & _
										"'" & EscapeSqlLiteral(paymode) & "'," & _
										"" & (dblProduct1TotalPremium + dblProduct2TotalPremium) & "," & _
										"" & txtAnnualPremium.Text & "," & _
										"" & (EbiInput.MultiCapGrowthPCT * 100) & "," & _
										"" & (EbiInput.MultiCapBalPCT * 100) & "," & _
										"" & (EbiInput.IncomePCT * 100) & "," & _
										"" & (EbiInput.MoneyMarketPCT * 100) & "," & _
										"" & (EbiInput.BluechipPCT * 100) & "," & _
										"" & (EbiInput.OpportunityPCT * 100) & "," & _
										"" & (EbiInput.MaximizerPCT * 100) & "," & _
										"" & 0 & "," & _
										"" & 0 & "," & _
										"" & 0 & "," & _
										"" & 0 & "," & _
										"" & 0 & "," & _
										"" & Integer.Parse(EbiInput.PremiumPaymentTerm) & "," & _
										"" & (dblProduct1SumAssured + dblProduct2SumAssured)
		End If
		' PQS rows carry ten more columns, from ADDRESS_PROOF through MODEOFPAYMENTFPD. Each value
		' here must match the column list above in order, because Values is matched by position.
		If QPEorPQS = "PQS" Then
			strInsertDataSQL(1) = strInsertDataSQL(1) & _
								",'" & EscapeSqlLiteral(AddressPhotoProof) & "'" & _
								",'" & EscapeSqlLiteral(IdentityProof) & "'" & _
								",'" & EscapeSqlLiteral(PinCode) & "'" & _
								",'" & EscapeSqlLiteral(MicrCode) & "'" & _
								IIf(IsHtWtSubmitted, ",'Submitted'", ",'Not Submitted'") & _
								",'" & EscapeSqlLiteral(IncomeProof) & "'" & _
								IIf(IsSignedBI, ",'Submitted'", ",'Not Submitted'") & _
								IIf(IsNomPropAppointee, ",'Submitted'", ",'Not Submitted'") & _
								"," & TotalFPD & _
								",'" & EscapeSqlLiteral(PayModeFPD) & "'"
		End If
		' Both modes append the same eleven values, from PRODUCTTERM through ECSCITY_NAME. The
		' premium text goes in unquoted, so it must already hold a number. The ECS city is stored
		' only for Monthly-ECS and is otherwise an empty string.
		strInsertDataSQL(1) = strInsertDataSQL(1) & "," & EbiInput.Term & _
								"," & txtModalPremium.Text & _
								"," & 0 & _
								"," & 0 & _
								"," & 0 & _
								"," & 0 & _
								"," & 0 & _
								"," & 0 & _
								",'" & EscapeSqlLiteral(cmbSalesChannel.Text) & "'" & _
								",'" & EscapeSqlLiteral(IIf(cmbPaymentMode.Text = "Monthly-ECS", cmbPODECSCity.Text, "")) & _
								"','" & EscapeSqlLiteral(IIf(cmbPaymentMode.Text = "Monthly-ECS", cmbPODECSCity.Text, "")) & "'"

		' Nine zeros fill MAXIMISER2 through MAXIMISER52 and close the statement; adding a column
		' to either list needs a value here.
		strInsertDataSQL(1) = strInsertDataSQL(1) & _
								"," & 0 & _
								"," & 0 & _
								"," & 0 & _
								"," & 0 & _
								"," & 0 & _
								"," & 0 & _
								"," & 0 & _
								"," & 0 & _
								"," & 0 & _
								")"

		' Rule-engine decisions come from a DataSet with the tables finalApplicationDecision,
		' finalProductDecision, products and ruleDecisions.
		Dim dsQPEXML As DataSet = New DataSet()
		Dim ReadXMLData As System.Data.XmlReadMode
		' QPE reuses the DataSet already held in dsQPE, while PQS reads the decision XML from
		' strFilePath.
		If QPEorPQS = "QPE" Then
			dsQPEXML = dsQPE
		Else
			ReadXMLData = dsQPEXML.ReadXml(strFilePath)
		End If

		If QPEorPQS = "QPE" Then
			strInsertDataSQL(2) = ""
		ElseIf QPEorPQS = "PQS" Then
			' The application-level decision is always taken from row 0, because one application
			' has one final decision.
			strInsertDataSQL(2) = "Update PQS_LA_CUSTOMER_DETAILS set " & _
			"RuleName = '" & EscapeSqlLiteral(dsQPEXML.Tables("finalApplicationDecision").Rows(0).Item("ruleName")) & "', " & _
			"Decision = '" & EscapeSqlLiteral(dsQPEXML.Tables("finalApplicationDecision").Rows(0).Item("decision")) & "', " & _
			"Comment ='" & Replace(Convert.ToString(dsQPEXML.Tables("finalApplicationDecision").Rows(0).Item("comment")), "'", "''") & "', " & _
			"Requirement = '" & Replace(Convert.ToString(dsQPEXML.Tables("finalApplicationDecision").Rows(0).Item("requirement")), "'", "''") & "' " & _
			"Where APPLICATION_FORM_NO = '" & EscapeSqlLiteral(AppNo) & "'"
		End If

		If QPEorPQS = "QPE" Then
			strInsertDataSQL(3) = ""
		ElseIf QPEorPQS = "PQS" Then
			Dim panOption As String
			' The first set flag wins in the order PAN, Form 60, NRI declaration. The checkbox
			' caption is stored, and it is empty when no flag is set.
			If IsPan = True Then
				panOption = ChkPan.Text
			ElseIf IsForm60 = True Then
				panOption = chkFrm60.Text
			ElseIf IsPanDeclarationNRI = True Then
				panOption = ChkNRI.Text
			Else
				panOption = ""
			End If

			' Product rows are 0-based while ProdSeq starts at 1, so product 2 reads row 1. The
			' WHERE clause adds PROD_SEQUENCE so that only this product's row changes.
			strInsertDataSQL(3) = "Update PQS_LA_PRODUCT_DETAILS set " & _
		   "Pan='" & EscapeSqlLiteral(panOption) & "'," & _
		   "RuleName = '" & EscapeSqlLiteral(dsQPEXML.Tables("finalProductDecision").Rows(ProdSeq - 1).Item("ruleName")) & "', " & _
		   "Decision = '" & EscapeSqlLiteral(dsQPEXML.Tables("finalProductDecision").Rows(ProdSeq - 1).Item("decision")) & "', " & _
		   "Comment ='" & Replace(Convert.ToString(dsQPEXML.Tables("finalProductDecision").Rows(ProdSeq - 1).Item("comment")), "'", "''") & "', " & _
		   "Requirement = '" & Replace(Convert.ToString(dsQPEXML.Tables("finalProductDecision").Rows(ProdSeq - 1).Item("requirement")), "'", "''") & "', " & _
		   "APPLICATION_NUMBER='" & EscapeSqlLiteral(dsQPEXML.Tables("products").Rows(ProdSeq - 1).Item("applicationNumber")) & "' " & _
		   "Where APPLICATION_FORM_NO = '" & EscapeSqlLiteral(AppNo) & "' and PROD_SEQUENCE = " & ProdSeq
		End If

		' Slots 0 to 3 run as one call. In QPE, slots 2 and 3 are empty, and in PQS slot 0 is
		' empty after the first product.
		objDB.ExecuteNonSql(strInsertDataSQL)


		'###############################################################
		'for BRE Details
		Dim strInsertBREDetails(1) As String
		Dim intLoop As Integer

		' Each rule decision is checked against this product; nothing is written for QPE.
		For intLoop = 0 To (dsQPEXML.Tables("ruleDecisions").Rows.Count - 1)
			If QPEorPQS = "QPE" Then

			ElseIf QPEorPQS = "PQS" Then
				' products_Id ties a rule row to its product row and counts from 0, so it is
				' compared with ProdSeq - 1. For example, with ProdSeq 1 only the rules whose
				' products_Id is 0 are inserted.
				If dsQPEXML.Tables("ruleDecisions").Rows(intLoop).Item("products_Id") = (ProdSeq - 1) Then
					' The insert has no column list, so the five values must follow the column
					' order of PQS_BRE_DETAILS.
					strInsertBREDetails(0) = "Insert into PQS_BRE_DETAILS Values (" & _
												"'" & EscapeSqlLiteral(dsQPEXML.Tables("products").Rows(ProdSeq - 1).Item("applicationNumber")) & "'," & _
												"'" & EscapeSqlLiteral(dsQPEXML.Tables("ruleDecisions").Rows(intLoop).Item("ruleName")) & "'," & _
												"'" & EscapeSqlLiteral(dsQPEXML.Tables("ruleDecisions").Rows(intLoop).Item("decision")) & "'," & _
												"'" & Replace(Convert.ToString(dsQPEXML.Tables("ruleDecisions").Rows(intLoop).Item("comment")), "'", "''") & "'," & _
												"'" & Replace(Convert.ToString(dsQPEXML.Tables("ruleDecisions").Rows(intLoop).Item("requirement")), "'", "''") & "'" & _
											")"
				Else
					' Rules for other products leave an empty statement, and the call below still
					' runs for them.
					strInsertBREDetails(0) = ""
				End If

				objDB.ExecuteNonSql(strInsertBREDetails)
			End If
		Next
		' Only element 0 of this two-slot array is filled.
		Dim strInsertFPDData(1) As String

		If QPEorPQS = "QPE" Then

		ElseIf QPEorPQS = "PQS" Then
			' After the rules comes one extra row per product that records the product's first
			' premium due as an accepted requirement with the comment 'Total First Premium'.
			strInsertFPDData(0) = "Insert into PQS_BRE_DETAILS Values (" & _
									"'" & EscapeSqlLiteral(dsQPEXML.Tables("products").Rows(ProdSeq - 1).Item("applicationNumber")) & "'," & _
									"'','ACCEPTED','Total First Premium','" & EscapeSqlLiteral(dsQPEXML.Tables("products").Rows(ProdSeq - 1).Item("productFPD")) & "')"

			objDB.ExecuteNonSql(strInsertFPDData)
		End If
		' This runs in both modes, so the DataSet needs a products row at index ProdSeq - 1 even
		' for QPE.
		SetSummaryFPD(dsQPEXML.Tables("products").Rows(ProdSeq - 1).Item("productFPD"), AppNo)
		dsQPEXML.Dispose()
	End Sub

	''' <summary>
	''' Every single quote is doubled, so O'Brien becomes O''Brien and stays inside the quoted
	''' literal. Convert.ToString turns Nothing and DBNull into an empty string, so missing fields
	''' store as ''.
	''' </summary>
	Private Shared Function EscapeSqlLiteral(ByVal value As Object) As String
		Return Replace(Convert.ToString(value), "'", "''")
	End Function
End Class
