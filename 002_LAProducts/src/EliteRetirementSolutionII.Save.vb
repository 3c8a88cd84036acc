Option Strict Off
Option Explicit On

Imports System.Windows.Forms

Partial Public Class EliteRetirementSolutionII
	Inherits LAProducts.Product
	
	'**********************************************************************************
	' Purpose	    :  This Sub routine is used to insert records in the table on Submit of the Proposal for QPE/PQS
	' Input		    :  QPEorPQS
	' Output	    :  NIL
	' Created on    :  (TFS No: 9858 - Rules to be fired in BL)
	'**********************************************************************************
	Public Overrides Sub InsertApplicantData(ByVal QPEorPQS As String, Optional ByVal ProdSeq As Integer = 1)
		' dsInsertDecision holds the rule-engine result that every decision, rule and premium
		' value below is read from. For QPE it is dsQPE, and for PQS it is loaded from the XML
		' file at strFilePath.
		Dim dsInsertDecision As DataSet
		Dim intRow As Integer
		Dim xmlmode As XmlReadMode
		Dim sParam() As String
		Dim blnStaffType As Boolean
		Dim strStaff As String
		Dim strPayMode As String
		Dim sParam2() As String
		Dim ArrPAN As String
		
		' The DistanceMarket flag becomes the "Yes" or "No" text written to the DISTANCEMARKET
		' column. The STAFF column gets its own "Yes" or "No" from Staff in the inserts below.
		blnStaffType = Convert.ToBoolean(DistanceMarket)
		
		If blnStaffType Then
			strStaff = "Yes"
		Else
			strStaff = "No"
		End If
		
		strPayMode = cmbPODPaymentMode.Text
		strPayMode = cmbPODPaymentMode.Text
		
		' Existing PQS rows for this application are deleted only for the first product, so a
		' later ProdSeq adds to the rows the first product created. The BRE key is built as "CM"
		' followed by AppNo and "AN0101".
		If QPEorPQS = "PQS" Then
			If ProdSeq = 1 Then
				strDeleteExitingData(0) = "Delete * from PQS_LA_CUSTOMER_DETAILS where APPLICATION_FORM_NO='" & AppNo & "'"
				strDeleteExitingData(1) = "Delete * from PQS_LA_PRODUCT_DETAILS where APPLICATION_FORM_NO='" & AppNo & "'"
				strDeleteExitingData(2) = "Delete * from PQS_BRE_DETAILS where [APPLICATION_NO]='CM" & AppNo & "AN0101'"
				objDB.ExecuteNonSql(strDeleteExitingData)
			End If
		End If
		
		If QPEorPQS = "QPE" Then
			If CBool(Staff) Then
				' QPE rows use the literal form number 1 instead of AppNo. Single quotes in the
				' names are doubled so they cannot end the SQL string. DOB is formatted MM/dd/yyyy
				' with the invariant culture and wrapped in # as a date literal.
				strInsertDataSQL(0) = "insert into QPE_LA_CUSTOMER_DETAILS (APPLICATION_FORM_NO,APPLICATION_DATE,FIRST_NAME,LAST_NAME,DOB,GENDER,AGE,AGE_PROOF,MARITAL_STATUS,STAFF,DISTANCEMARKET) values('" & 1 & "','" & CStr(System.DateTime.Today) & "','" & Replace(FirstName, "'", "''") & "','" & Replace(LastName, "'", "''") & "',#" & CDate(DateOfBirth).ToString("MM\/dd\/yyyy", System.Globalization.CultureInfo.InvariantCulture) & "#,'" & Gender & "'," & Age & ",'" & AgeProof & "','" & MaritalStatus & "','Yes','" & strStaff & "')"
			Else
				strInsertDataSQL(0) = "insert into QPE_LA_CUSTOMER_DETAILS (APPLICATION_FORM_NO,APPLICATION_DATE,FIRST_NAME,LAST_NAME,DOB,GENDER,AGE,AGE_PROOF,MARITAL_STATUS,STAFF,DISTANCEMARKET) values('" & 1 & "','" & CStr(System.DateTime.Today) & "','" & Replace(FirstName, "'", "''") & "','" & Replace(LastName, "'", "''") & "',#" & CDate(DateOfBirth).ToString("MM\/dd\/yyyy", System.Globalization.CultureInfo.InvariantCulture) & "#,'" & Gender & "'," & Age & ",'" & AgeProof & "','" & MaritalStatus & "','No','" & strStaff & "')"
			End If
		ElseIf QPEorPQS = "PQS" Then 'insert the record in LA customer details for PQS for the first time. After that all ancilliaries will be updated.
			' Only the first product inserts the PQS customer row. Later products leave slot 0
			' empty and rely on slot 2 updating the row that already exists.
			If ProdSeq = 1 Then
				If CBool(Staff) Then
					strInsertDataSQL(0) = "insert into PQS_LA_CUSTOMER_DETAILS (APPLICATION_FORM_NO,APPLICATION_DATE,FIRST_NAME,LAST_NAME,DOB,GENDER,AGE,AGE_PROOF,MARITAL_STATUS,STAFF,DISTANCEMARKET) values('" & AppNo & "','" & System.DateTime.Today & "','" & Replace(FirstName, "'", "''") & "','" & Replace(LastName, "'", "''") & "',#" & CDate(DateOfBirth).ToString("MM\/dd\/yyyy", System.Globalization.CultureInfo.InvariantCulture) & "#,'" & Gender & "'," & Age & ",'" & AgeProof & "','" & MaritalStatus & "','Yes','" & strStaff & "')"
				Else
					strInsertDataSQL(0) = "insert into PQS_LA_CUSTOMER_DETAILS (APPLICATION_FORM_NO,APPLICATION_DATE,FIRST_NAME,LAST_NAME,DOB,GENDER,AGE,AGE_PROOF,MARITAL_STATUS,STAFF,DISTANCEMARKET) values('" & AppNo & "','" & System.DateTime.Today & "','" & Replace(FirstName, "'", "''") & "','" & Replace(LastName, "'", "''") & "',#" & CDate(DateOfBirth).ToString("MM\/dd\/yyyy", System.Globalization.CultureInfo.InvariantCulture) & "#,'" & Gender & "'," & Age & ",'" & AgeProof & "','" & MaritalStatus & "','No','" & strStaff & "')"
				End If
			Else
				strInsertDataSQL(0) = ""
			End If
		End If
		
		
		If QPEorPQS = "QPE" Then
			' The QPE statement stops after BASEPLANSUMASSURED. The remaining columns, PRODUCTTERM
			' onward, are filled by the shared appends below, so their order must match this
			' column list. PAYMENTTERM is fixed at 5, and NAVA to NAVC are 0.
			strInsertDataSQL(1) = "insert into QPE_LA_PRODUCT_DETAILS (APPLICATION_FORM_NO,T_ADBR_PREMIUM, T_ABR_PREMIUM, T_CIR_PREMIUM,LSRP_PORTFOLIO, PROD_SEQUENCE, APPLICATION_NUMBER, PRODUCT_CODE, PROD_NAME, MODEOFPAYMENT, TOTAL_FIRST_PREMIUM," & "MAXIMISER, BALANCER, PROTECTOR, PRESERVER,MULTIPLIER,RICH,FLEXIBAL,NAVA,NAVB,NAVC,RGF5,RGF10, ANNUALPREMIUM, PAYMENTTERM,BASEPLANSUMASSURED, PRODUCTTERM, MODALPREMIUM, ADBR_SA, CIR_SA, WOPR_SA, ADBR_TERM, CIR_TERM, WOPR_TERM,SalesChannel,ECSCITY_UI, ECSCITY_NAME,MAXIMISER2, BALANCER2, PROTECTOR2, PRESERVER2,MULTIPLIER2,RICH2,FLEXIBAL2,MAXIMISER5,MAXIMISER52) values(" & "'" & 1 & "',0,0," & 0 & ",'" & cmbPortfolio.Text & "'," & ProdSeq & ",'APP" & 1 & "','" & strProductCode & "','Elite Retirement Solution','" & strPayMode & "'," & txtPODModalPremium.Text & "," & txtFRDGrowth.Text & "," & txtFRDBalance.Text & "," & txtFRDProtecter.Text & "," & txtFRDPreserver.Text & "," & txtFRDMultiplier.Text & "," & txtFRDRICH.Text & "," & txtFRDFlexiBal.Text & "," & 0 & "," & 0 & "," & 0 & "," & txtFRDRGFFund5.Text & "," & txtFRDRGFFund10.Text & "," & txtPODModalPremium.Text & "," & 5 & "," & dSumAssured
		ElseIf QPEorPQS = "PQS" Then
			' The PQS column list adds state and the proof columns between BASEPLANSUMASSURED and
			' PRODUCTTERM. Their values are appended in the next block in the same order. Text-box
			' values go in unquoted, so each box must hold numeric text.
			strInsertDataSQL(1) = "insert into PQS_LA_PRODUCT_DETAILS (state,APPLICATION_FORM_NO,T_ADBR_PREMIUM, T_ABR_PREMIUM, T_CIR_PREMIUM,LSRP_PORTFOLIO, PROD_SEQUENCE, APPLICATION_NUMBER, PRODUCT_CODE, PROD_NAME, MODEOFPAYMENT, TOTAL_FIRST_PREMIUM, ANNUALPREMIUM," & "MAXIMISER, BALANCER, PROTECTOR, PRESERVER,MULTIPLIER,RICH,FLEXIBAL,NAVA,NAVB,NAVC,RGF5,RGF10, PAYMENTTERM,BASEPLANSUMASSURED, ADDRESS_PROOF,IDENTITY_PROOF,PIN_CODE,MICR_CODE,HT_WT,INCOME_PROOF,EBI_PROOF,NOM_AP, COLLECTEDPRODUCTFPD, MODEOFPAYMENTFPD, PRODUCTTERM, MODALPREMIUM, ADBR_SA, CIR_SA, WOPR_SA, ADBR_TERM, CIR_TERM, WOPR_TERM,SalesChannel,ECSCITY_UI, ECSCITY_NAME,MAXIMISER2, BALANCER2, PROTECTOR2, PRESERVER2,MULTIPLIER2,RICH2,FLEXIBAL2,MAXIMISER5,MAXIMISER52) values(" & 1 & ",'" & AppNo & "',0,0," & 0 & ",'" & cmbPortfolio.Text & "'," & ProdSeq & "," & "'" & AppNo & "','" & strProductCode & "','Elite Retirement Solution II','" & strPayMode & "'," & txtPODModalPremium.Text & "," & txtPODModalPremium.Text & "," & txtFRDGrowth.Text & "," & txtFRDBalance.Text & "," & txtFRDProtecter.Text & "," & txtFRDPreserver.Text & "," & txtFRDMultiplier.Text & "," & txtFRDRICH.Text & "," & txtFRDFlexiBal.Text & "," & 0 & "," & 0 & "," & 0 & "," & txtFRDRGFFund5.Text & "," & txtFRDRGFFund10.Text & "," & 5 & "," & dSumAssured
		End If
		' Appends ADDRESS_PROOF through MODEOFPAYMENTFPD for PQS only. Each Boolean flag is stored
		' as 'Submitted' or 'Not Submitted'.
		If QPEorPQS = "PQS" Then
			strInsertDataSQL(1) = strInsertDataSQL(1) & ",'" & AddressPhotoProof & "'"
			strInsertDataSQL(1) = strInsertDataSQL(1) & ",'" & IdentityProof & "'"
			strInsertDataSQL(1) = strInsertDataSQL(1) & ",'" & PinCode & "'"
			strInsertDataSQL(1) = strInsertDataSQL(1) & ",'" & MicrCode & "'"
			strInsertDataSQL(1) = strInsertDataSQL(1) & IIf((IsHtWtSubmitted), ",'Submitted'", ",'Not Submitted'")
			strInsertDataSQL(1) = strInsertDataSQL(1) & ",'" & IncomeProof & "'"
			strInsertDataSQL(1) = strInsertDataSQL(1) & IIf((IsSignedBI), ",'Submitted'", ",'Not Submitted'")
			strInsertDataSQL(1) = strInsertDataSQL(1) & IIf((IsNomPropAppointee), ",'Submitted'", ",'Not Submitted'")
			strInsertDataSQL(1) = strInsertDataSQL(1) & "," & TotalFPD
			strInsertDataSQL(1) = strInsertDataSQL(1) & ",'" & PayModeFPD & "'"
		End If
		' This tail is shared by both statements: term and modal premium, six zeros for the ADBR,
		' CIR and WOPR sum and term columns, then the sales channel and two empty ECS city values.
		' Nine second-allocation fund values follow, and the closing parenthesis ends the
		' statement.
		strInsertDataSQL(1) = strInsertDataSQL(1) & "," & txtPODTerm.Text
		strInsertDataSQL(1) = strInsertDataSQL(1) & "," & txtPODModalPremium.Text
		strInsertDataSQL(1) = strInsertDataSQL(1) & "," & 0
		strInsertDataSQL(1) = strInsertDataSQL(1) & "," & 0
		strInsertDataSQL(1) = strInsertDataSQL(1) & "," & 0
		strInsertDataSQL(1) = strInsertDataSQL(1) & "," & 0
		strInsertDataSQL(1) = strInsertDataSQL(1) & "," & 0
		strInsertDataSQL(1) = strInsertDataSQL(1) & "," & 0
		strInsertDataSQL(1) = strInsertDataSQL(1) & ",'" & cmbSalesChannel.Text & "'"
		strInsertDataSQL(1) = strInsertDataSQL(1) & ",'" & "" & "',''"
		strInsertDataSQL(1) = strInsertDataSQL(1) & "," & (txtFRDGrowth2.Text) & "," & (txtFRDBalance2.Text) & "," & (txtFRDProtecter2.Text) & "," & (txtFRDPreserver2.Text) & "," & (txtFRDMultiplier2.Text) & "," & (txtFRDRICH2.Text) & "," & (txtFRDFlexiBal2.Text) & "," & (txtFRDMaxV.Text) & "," & (txtFRDMaxV2.Text) & ")"
		
		' For QPE, the new DataSet is replaced by dsQPE. For PQS, it is filled from the decision
		' XML. Both cases need the tables read below.
		dsInsertDecision = New DataSet
		If QPEorPQS = "QPE" Then
			dsInsertDecision = dsQPE
		Else
			xmlmode = dsInsertDecision.ReadXml(strFilePath)
		End If
		'Insert Final Application Decision
		If QPEorPQS = "QPE" Then
			strInsertDataSQL(2) = ""
		ElseIf QPEorPQS = "PQS" Then
			' The finalApplicationDecision table must have at least one row. Appending "" turns a
			' DBNull value into an empty string before quotes are doubled.
			strInsertDataSQL(2) = "Update PQS_LA_CUSTOMER_DETAILS set RuleName = '" & Replace(dsInsertDecision.Tables("finalApplicationDecision").Rows(0).Item("ruleName") & "", "'", "''") & "', Decision = '" & Replace(dsInsertDecision.Tables("finalApplicationDecision").Rows(0).Item("decision") & "", "'", "''") & "', Comment ='" & Replace(dsInsertDecision.Tables("finalApplicationDecision").Rows(0).Item("comment") & "", "'", "''") & "', Requirement = '" & Replace(dsInsertDecision.Tables("finalApplicationDecision").Rows(0).Item("requirement") & "", "'", "''") & "'"
			strInsertDataSQL(2) = strInsertDataSQL(2) & " Where APPLICATION_FORM_NO = '" & AppNo & "'"
		End If
		'End of insertion
		'Insert Final Product Decision
		If QPEorPQS = "QPE" Then
			strInsertDataSQL(3) = ""
		ElseIf QPEorPQS = "PQS" Then
			' The first flag set, in the order IsPan, IsForm60, IsPanDeclarationNRI, decides which
			' checkbox caption is stored as Pan. If none is set, Pan is empty.
			If IsPan = True Then
				ArrPAN = ChkPan.Text
			ElseIf IsForm60 = True Then 
				ArrPAN = chkFrm60.Text
			ElseIf IsPanDeclarationNRI = True Then 
				ArrPAN = ChkNRI.Text
			Else
				ArrPAN = ""
			End If
			' Rows are picked by ProdSeq - 1, so ProdSeq 2 reads the second row of
			' finalProductDecision and products. The update also replaces APPLICATION_NUMBER with
			' the engine's applicationNumber, matched on form number and PROD_SEQUENCE.
			strInsertDataSQL(3) = "Update PQS_LA_PRODUCT_DETAILS set Pan='" & ArrPAN & "'," & "RuleName = '" & Replace(dsInsertDecision.Tables("finalProductDecision").Rows(ProdSeq - 1).Item("ruleName") & "", "'", "''") & "', Decision = '" & Replace(dsInsertDecision.Tables("finalProductDecision").Rows(ProdSeq - 1).Item("decision") & "", "'", "''") & "', Comment ='" & Replace(dsInsertDecision.Tables("finalProductDecision").Rows(ProdSeq - 1).Item("comment") & "", "'", "''") & "', Requirement = '" & Replace(dsInsertDecision.Tables("finalProductDecision").Rows(ProdSeq - 1).Item("requirement") & "", "'", "''") & "', APPLICATION_NUMBER='" & dsInsertDecision.Tables("products").Rows(ProdSeq - 1).Item("applicationNumber") & "' Where APPLICATION_FORM_NO = '" & AppNo & "' and PROD_SEQUENCE = " & ProdSeq
		End If
		' Slots 0 to 3 run in one call in this order: customer insert, product insert, then the
		' two updates. The updates target rows created by the inserts or by the first product's
		' call. For QPE, slots 2 and 3 are empty.
		objDB.ExecuteNonSql(strInsertDataSQL)
		'End of Insertion
		
		'Inserting Rules In PQS_BRE_DETAILS
		ReDim sParam(1)
		' For QPE the loop does nothing. For PQS, each rule row whose products_Id equals ProdSeq -
		' 1 is inserted under the product's application number, and every other row passes an
		' empty statement.
		For intRow = 0 To dsInsertDecision.Tables("ruleDecisions").Rows.Count - 1
			If QPEorPQS = "QPE" Then
			ElseIf QPEorPQS = "PQS" Then
				If (dsInsertDecision.Tables("ruleDecisions").Rows(intRow).Item("products_Id") = ProdSeq - 1) Then
					sParam(0) = "Insert into PQS_BRE_DETAILS Values ('" & dsInsertDecision.Tables("products").Rows(ProdSeq - 1).Item("applicationNumber") & "','" & Replace(dsInsertDecision.Tables("ruleDecisions").Rows(intRow).Item("ruleName") & "", "'", "''") & "','" & Replace(dsInsertDecision.Tables("ruleDecisions").Rows(intRow).Item("decision") & "", "'", "''") & "','" & Replace(dsInsertDecision.Tables("ruleDecisions").Rows(intRow).Item("comment") & "", "'", "''") & "','" & Replace(dsInsertDecision.Tables("ruleDecisions").Rows(intRow).Item("requirement") & "", "'", "''") & "')"
				Else
					sParam(0) = ""
				End If
				objDB.ExecuteNonSql(sParam)
			End If
		Next intRow
		
		ReDim sParam2(1)
		If QPEorPQS = "QPE" Then
		ElseIf QPEorPQS = "PQS" Then
			' Adds one more BRE row for this product, recording its productFPD as an accepted
			' "Total First Premium" entry.
			sParam2(0) = "Insert into PQS_BRE_DETAILS Values ('" & dsInsertDecision.Tables("products").Rows(ProdSeq - 1).Item("applicationNumber") & "','" & "" & "','" & "ACCEPTED" & "','" & "Total First Premium" & "','" & dsInsertDecision.Tables("products").Rows(ProdSeq - 1).Item("productFPD") & "')"
			objDB.ExecuteNonSql(sParam2)
		End If
		' This runs for QPE as well as PQS, so dsQPE also needs a products table with a row at
		' ProdSeq - 1.
		Call SetSummaryFPD(dsInsertDecision.Tables("products").Rows(ProdSeq - 1).Item("productFPD"), AppNo)
		'End of Insertion
		
		dsInsertDecision.Dispose()
	End Sub

End Class
