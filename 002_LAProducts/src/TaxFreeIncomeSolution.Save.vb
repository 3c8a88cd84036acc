Option Strict Off
Option Explicit On

Imports System.Data.OleDb
Imports iTextSharp
Imports iTextSharp.text
Imports iTextSharp.text.pdf
Imports CrystalDecisions.Shared
Imports CrystalDecisions.CrystalReports.Engine
Imports DocumentFormat.OpenXml.Packaging
Imports DocumentFormat.OpenXml.Wordprocessing

Partial Public Class TaxFreeIncomeSolution
	Inherits Product

	''' <summary>
	''' Saves one product of an application and its rule results. It puts up to four statements in
	''' strInsertDataSQL and runs them together. Then it writes one PQS_BRE_DETAILS row per matching
	''' rule decision, plus a first-premium row. In QPE mode only the customer insert has text;
	''' entries 1 to 3 stay empty and no BRE rows are written. ProdSeq is 1-based and picks row
	''' ProdSeq - 1 of the decision tables.
	''' </summary>
	Public Sub InsertApplicantData1(ByVal QPEorPQS As String, ByVal term As Integer, ByVal SA As Double, ByVal Prem As Double, ByVal strProd_name As String, Optional ByVal ProdSeq As Integer = 1)


		Dim dsPol As DataSet
		Dim intCount As Integer
		Dim readMode As XmlReadMode
		Dim strRuleFinalDecision() As String
		Dim strOneLifeRider() As String
		Dim strPODPayMode As String = cmbPODPaymentMode.Text
		Dim strPanNo As String

		If QPEorPQS = "PQS" Then
			If ProdSeq = 1 Then
				strDeleteExitingData(0) = "Delete * from PQS_LA_CUSTOMER_DETAILS where APPLICATION_FORM_NO='" & AppNo & "'"
				strDeleteExitingData(1) = "Delete * from PQS_LA_PRODUCT_DETAILS where APPLICATION_FORM_NO='" & AppNo & "'"
				' The four BRE application numbers end in 01 to 04. For AppNo 123 and
				' Common.ProdCount 2, the first is CM123AO0201.
				strDeleteExitingData(2) = "Delete * from PQS_BRE_DETAILS where [APPLICATION_NO] IN('CM" & AppNo & "AO0" & Common.ProdCount & "01','CM" & AppNo & "AO0" & Common.ProdCount & "02','CM" & AppNo & "AO0" & Common.ProdCount & "03','CM" & AppNo & "AO0" & Common.ProdCount & "04')"
				' Old rows are removed only for the first product in sequence, so products saved
				' later for the same form keep what the first one wrote.
				objDB.ExecuteNonSql(strDeleteExitingData)
			End If
		End If
		If QPEorPQS = "QPE" Then
			If Staff Then
				' QPE rows always use form number 1. The date of birth is written as an invariant
				' MM/dd/yyyy literal between # signs, so the text does not depend on the machine's
				' culture.
				strInsertDataSQL(0) = "insert into QPE_LA_CUSTOMER_DETAILS (APPLICATION_FORM_NO,APPLICATION_DATE,FIRST_NAME,LAST_NAME,DOB,GENDER,AGE,AGE_PROOF," & _
				"MARITAL_STATUS,STAFF) values('" & _
				1 & "','" & Date.Today & "','" & Replace(CStr(FirstName), "'", "''") & "','" & Replace(CStr(LastName), "'", "''") & _
				"',#" & CDate(DateOfBirth).ToString("MM\/dd\/yyyy", System.Globalization.CultureInfo.InvariantCulture) & "#,'" & EscapeSqlText(Gender) & "'," & Age & ",'" & EscapeSqlText(AgeProof) & "','" & _
				EscapeSqlText(MaritalStatus) & "','Yes')"
			Else
				strInsertDataSQL(0) = "insert into QPE_LA_CUSTOMER_DETAILS (APPLICATION_FORM_NO,APPLICATION_DATE,FIRST_NAME,LAST_NAME,DOB,GENDER,AGE,AGE_PROOF," & _
				"MARITAL_STATUS,STAFF) values('" & _
				1 & "','" & Date.Today & "','" & Replace(CStr(FirstName), "'", "''") & "','" & Replace(CStr(LastName), "'", "''") & _
				"',#" & CDate(DateOfBirth).ToString("MM\/dd\/yyyy", System.Globalization.CultureInfo.InvariantCulture) & "#,'" & EscapeSqlText(Gender) & "'," & Age & ",'" & EscapeSqlText(AgeProof) & "','" & _
				EscapeSqlText(MaritalStatus) & "','No')"
			End If
		ElseIf QPEorPQS = "PQS" Then

			If ProdSeq = 1 Then

				If Staff Then
					strInsertDataSQL(0) = "insert into PQS_LA_CUSTOMER_DETAILS (APPLICATION_FORM_NO,APPLICATION_DATE,FIRST_NAME,LAST_NAME,DOB,GENDER,AGE,AGE_PROOF," & _
					"MARITAL_STATUS,STAFF) values('" & _
					AppNo & "','" & Date.Today & "','" & Replace(CStr(FirstName), "'", "''") & "','" & Replace(CStr(LastName), "'", "''") & _
					"',#" & CDate(DateOfBirth).ToString("MM\/dd\/yyyy", System.Globalization.CultureInfo.InvariantCulture) & "#,'" & EscapeSqlText(Gender) & "'," & Age & ",'" & EscapeSqlText(AgeProof) & "','" & _
					EscapeSqlText(MaritalStatus) & "','Yes')"
				Else
					strInsertDataSQL(0) = "insert into PQS_LA_CUSTOMER_DETAILS (APPLICATION_FORM_NO,APPLICATION_DATE,FIRST_NAME,LAST_NAME,DOB,GENDER,AGE,AGE_PROOF," & _
					"MARITAL_STATUS,STAFF) values('" & _
					AppNo & "','" & Date.Today & "','" & Replace(CStr(FirstName), "'", "''") & "','" & Replace(CStr(LastName), "'", "''") & _
					"',#" & CDate(DateOfBirth).ToString("MM\/dd\/yyyy", System.Globalization.CultureInfo.InvariantCulture) & "#,'" & EscapeSqlText(Gender) & "'," & Age & ",'" & EscapeSqlText(AgeProof) & "','" & _
					EscapeSqlText(MaritalStatus) & "','No')"
				End If
			Else
				' Products after the first add no customer row; the row written for sequence 1 is
				' reused.
				strInsertDataSQL(0) = ""
			End If
		End If
		If QPEorPQS = "QPE" Then
			strInsertDataSQL(1) = ""
		Else

			If QPEorPQS = "PQS" Then
				' This insert is built in pieces and is closed only by the final ")" further down.
				' The values must stay in the same order as the column list. Prem fills both
				' TOTAL_FIRST_PREMIUM and ANNUALPREMIUM, the income and money market shares go
				' into PROTECTOR and PRESERVER, and the eight zeros cover MULTIPLIER through
				' RGF10.
				strInsertDataSQL(1) = "insert into PQS_LA_PRODUCT_DETAILS (state,APPLICATION_FORM_NO,T_ADBR_PREMIUM, T_ABR_PREMIUM, T_CIR_PREMIUM,LSRP_PORTFOLIO, PROD_SEQUENCE, APPLICATION_NUMBER, PRODUCT_CODE, PROD_NAME, " & _
				"MODEOFPAYMENT, TOTAL_FIRST_PREMIUM, ANNUALPREMIUM,MAXIMISER, BALANCER, PROTECTOR, PRESERVER,MULTIPLIER,RICH,FLEXIBAL,NAVA,NAVB,NAVC,RGF5,RGF10, " & _
				"PAYMENTTERM,BASEPLANSUMASSURED, ADDRESS_PROOF,IDENTITY_PROOF,PIN_CODE,MICR_CODE,HT_WT,INCOME_PROOF,EBI_PROOF,NOM_AP, " & _
				"COLLECTEDPRODUCTFPD, MODEOFPAYMENTFPD, PRODUCTTERM, MODALPREMIUM, ADBR_SA, CIR_SA, WOPR_SA, ADBR_TERM, CIR_TERM, WOPR_TERM,SalesChannel,ECSCITY_UI, ECSCITY_NAME,MAXIMISER2, BALANCER2, PROTECTOR2, PRESERVER2,MULTIPLIER2,RICH2,FLEXIBAL2,MAXIMISER5,MAXIMISER52) values(" & _
				1 & ",'" & _
				AppNo & "',0,0," & _
					0 & ",'" & _
				"Fixed" & "'," & _
					ProdSeq & ",'" & _
				AppNo & "','" & _
				EscapeSqlText(strProductCode) & "','" & _
				EscapeSqlText(strProd_name) & "','" & _
				EscapeSqlText(strPODPayMode) & "'," & _
				Prem & "," & Prem & "," & _
				0 & "," & _
				0 & "," & _
				IncomeFundPer & "," & _
				MoneyMarketPer & "," & _
				0 & "," & _
				0 & "," & _
				0 & "," & _
				0 & "," & _
				0 & "," & _
				0 & "," & _
				0 & "," & _
				0 & "," & _
				Int32.Parse(CmbPPT.Text) & "," & _
				SA

			End If
		End If
		' These fill ADDRESS_PROOF through MODEOFPAYMENTFPD. The flags become "Submitted" or "Not
		' Submitted", which is the exact text LoadDataonProduct tests for when it reads them back.
		If QPEorPQS = "PQS" Then
			strInsertDataSQL(1) = strInsertDataSQL(1) & ",'" & EscapeSqlText(AddressPhotoProof) & "'"
			strInsertDataSQL(1) = strInsertDataSQL(1) & ",'" & EscapeSqlText(IdentityProof) & "'"
			strInsertDataSQL(1) = strInsertDataSQL(1) & ",'" & EscapeSqlText(PinCode) & "'"
			strInsertDataSQL(1) = strInsertDataSQL(1) & ",'" & EscapeSqlText(MicrCode) & "'" & IIf(IsHtWtSubmitted, ",'Submitted'", ",'Not Submitted'")
			strInsertDataSQL(1) = strInsertDataSQL(1) & ",'" & EscapeSqlText(IncomeProof) & "'" & IIf(IsSignedBI, ",'Submitted'", ",'Not Submitted'") & IIf(IsNomPropAppointee, ",'Submitted'", ",'Not Submitted'")
			strInsertDataSQL(1) = strInsertDataSQL(1) & "," & TotalFPD
			strInsertDataSQL(1) = strInsertDataSQL(1) & ",'" & EscapeSqlText(PayModeFPD) & "'"

		strInsertDataSQL(1) = strInsertDataSQL(1) & "," & term
		strInsertDataSQL(1) = strInsertDataSQL(1) & "," & Prem
		' These six zeros fill ADBR_SA, CIR_SA, WOPR_SA, ADBR_TERM, CIR_TERM and WOPR_TERM.
		strInsertDataSQL(1) = strInsertDataSQL(1) & "," & 0
		strInsertDataSQL(1) = strInsertDataSQL(1) & "," & 0
		strInsertDataSQL(1) = strInsertDataSQL(1) & "," & 0
		strInsertDataSQL(1) = strInsertDataSQL(1) & "," & 0
		strInsertDataSQL(1) = strInsertDataSQL(1) & "," & 0
		strInsertDataSQL(1) = strInsertDataSQL(1) & "," & 0
		strInsertDataSQL(1) = strInsertDataSQL(1) & ",'" & EscapeSqlText(cmbSalesChannel.Text) & "'"

		' Both branches of each IIf give the same text. Together the two steps append ",'',''", so
		' ECSCITY_UI and ECSCITY_NAME are saved as empty strings whatever the payment mode.
		strInsertDataSQL(1) = strInsertDataSQL(1) & ",'" & IIf(cmbPODPaymentMode.Text = "Monthly-ECS", _
		"", "")

		strInsertDataSQL(1) = strInsertDataSQL(1) & "','" & IIf(cmbPODPaymentMode.Text = "Monthly-ECS", _
		"'", "'")

		' The nine zeros fill MAXIMISER2 through FLEXIBAL2, MAXIMISER5 and MAXIMISER52.
		strInsertDataSQL(1) = strInsertDataSQL(1) & "," & 0 & "," & 0 & "," & 0 & "," & 0 & "," & 0 & "," & 0 & "," & 0 & "," & 0 & "," & 0 & ")"
		End If

		dsPol = New DataSet

		If QPEorPQS = "QPE" Then
			dsPol = dsQPE
		Else
			' PQS decisions come from the XML at strFilePath. It must contain the
			' finalApplicationDecision, finalProductDecision, products and ruleDecisions tables
			' used below.
			readMode = dsPol.ReadXml(strFilePath)

		End If

		If QPEorPQS = "QPE" Then
			strInsertDataSQL(2) = ""
		ElseIf QPEorPQS = "PQS" Then
			' Only the first row of finalApplicationDecision is used for the customer.
			strInsertDataSQL(2) = "Update PQS_LA_CUSTOMER_DETAILS set RuleName = '" & EscapeSqlText(dsPol.Tables("finalApplicationDecision").Rows(0)("ruleName")) & "', Decision = '" & EscapeSqlText(dsPol.Tables("finalApplicationDecision").Rows(0)("decision")) & "', Comment ='" & EscapeSqlText(dsPol.Tables("finalApplicationDecision").Rows(0)("comment")) & "', Requirement = '" & EscapeSqlText(dsPol.Tables("finalApplicationDecision").Rows(0)("requirement")) & "' Where APPLICATION_FORM_NO = '" & AppNo & "'"
		End If

		If QPEorPQS = "QPE" Then
			strInsertDataSQL(3) = ""
		ElseIf QPEorPQS = "PQS" Then

			' The first flag that is set, tested in the order PAN, Form 60, NRI declaration,
			' chooses which check box text is saved as Pan.
			If IsPan = True Then
				strPanNo = ChkPan.Text
			ElseIf IsForm60 = True Then
				strPanNo = chkFrm60.Text
			ElseIf IsPanDeclarationNRI = True Then
				strPanNo = ChkNRI.Text
			Else
				strPanNo = ""
			End If

			' This also replaces APPLICATION_NUMBER with the number from the products table.
			' Because of that, the BRE rows below use that number and not the form number.
			strInsertDataSQL(3) = "Update PQS_LA_PRODUCT_DETAILS set Pan='" & EscapeSqlText(strPanNo) & "',RuleName = '" & EscapeSqlText(dsPol.Tables("finalProductDecision").Rows(ProdSeq - 1)("ruleName")) & "', Decision = '" & EscapeSqlText(dsPol.Tables("finalProductDecision").Rows(ProdSeq - 1)("decision")) & "', Comment ='" & EscapeSqlText(dsPol.Tables("finalProductDecision").Rows(ProdSeq - 1)("comment")) & "', Requirement = '" & EscapeSqlText(dsPol.Tables("finalProductDecision").Rows(ProdSeq - 1)("requirement")) & "', APPLICATION_NUMBER='" & EscapeSqlText(dsPol.Tables("products").Rows(ProdSeq - 1)("applicationNumber")) & "' Where APPLICATION_FORM_NO = '" & AppNo & "' and PROD_SEQUENCE = " & ProdSeq
		End If


		' Entries 2 and 3 update the rows that entries 0 and 1 insert.
		objDB.ExecuteNonSql(strInsertDataSQL)

		' ReDim (1) gives two slots. Only slot 0 is filled, once per loop pass.
		ReDim strRuleFinalDecision(1)
		For intCount = 0 To dsPol.Tables("ruleDecisions").Rows.Count - 1
			If QPEorPQS = "QPE" Then
			Else
				If QPEorPQS = "PQS" Then
					' products_Id is zero-based, so ProdSeq 1 matches rule rows with products_Id
					' 0. Rows for other products leave an empty statement, which is still passed
					' to ExecuteNonSql.
					If dsPol.Tables("ruleDecisions").Rows(intCount)("products_Id") = ProdSeq - 1 Then
						strRuleFinalDecision(0) = "Insert into PQS_BRE_DETAILS Values ('" & EscapeSqlText(dsPol.Tables("products").Rows(ProdSeq - 1)("applicationNumber")) & "','" & _
																								EscapeSqlText(dsPol.Tables("ruleDecisions").Rows(intCount)("ruleName")) & "','" & _
																									EscapeSqlText(dsPol.Tables("ruleDecisions").Rows(intCount)("decision")) & "','" & _
																										EscapeSqlText(dsPol.Tables("ruleDecisions").Rows(intCount)("comment")) & "','" & _
																											EscapeSqlText(dsPol.Tables("ruleDecisions").Rows(intCount)("requirement")) & "')"
					Else
						strRuleFinalDecision(0) = ""

					End If

					objDB.ExecuteNonSql(strRuleFinalDecision)
				End If
			End If
		Next
		'''''''''' For Product Level Final Decision ''''''''''

		ReDim strOneLifeRider(1)
		If QPEorPQS = "QPE" Then

		Else

			If QPEorPQS = "PQS" Then
				' A fixed ACCEPTED row records the product's first premium value in the
				' requirement column.
				strOneLifeRider(0) = "Insert into PQS_BRE_DETAILS Values ('" & EscapeSqlText(dsPol.Tables("products").Rows(ProdSeq - 1)("applicationNumber")) & "','','ACCEPTED','Total First Premium','" & _
				EscapeSqlText(dsPol.Tables("products").Rows(ProdSeq - 1)("productFPD")) & "')"
				objDB.ExecuteNonSql(strOneLifeRider)

			End If
		End If
		' This runs in both modes. In QPE mode the products row is read from dsQPE.
		SetSummaryFPD(dsPol.Tables("products").Rows(ProdSeq - 1)("productFPD"), AppNo)
		dsPol.Dispose()
	End Sub

	''' <summary>
	''' Doubles each single quote so the value can sit inside a quoted SQL literal. For example,
	''' O'Brien becomes O''Brien. Joining with "" turns Nothing into an empty string.
	''' </summary>
	Private Function EscapeSqlText(ByVal value As Object) As String
		Return Replace(value & "", "'", "''")
	End Function

End Class
