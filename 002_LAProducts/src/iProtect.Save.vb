Option Strict Off
Option Explicit On

Imports System.Xml.XPath
Imports Microsoft.Office.Interop
Imports CrystalDecisions.CrystalReports.Engine
Imports System.Data.OleDb
Partial Public Class iProtect
	Inherits Product
	
	''' <summary>
	''' Writes one product of an application to the database, either as a quotation (QPE) or as a
	''' proposal (PQS). ProdSeq is 1-based. In PQS mode, row ProdSeq - 1 of the rule tables
	''' "products" and "finalProductDecision" belongs to this product. The statements are built into
	''' the shared strInsertDataSQL slots 0 to 3 and executed as one batch. Rule decisions and a
	''' summary row then go to PQS_BRE_DETAILS in separate calls. QPE mode writes only the customer
	''' and product inserts and uses the fixed form number '1'.
	''' </summary>
	Public Overrides Sub InsertApplicantData(ByVal QPEorPQS As String, Optional ByVal ProdSeq As Integer = 1)
		Dim LA_DistanceMarketing As String
        Dim dTotFirstPremAmt As Double
        Dim dTotFirstPremFDP As Double
		Dim RuleSet As New DataSet
        Dim dlastdepdate As Date
        Dim FileReader As System.Data.XmlReadMode
        Dim RDCount As Integer
		Dim ProductTerm As Integer
		Dim strPan As String
		Dim strRule(1) As String
        Dim strDecision(1) As String

		'Get Rules Data
		If QPEorPQS = "QPE" Then
			' RuleSet now refers to the same DataSet as dsQPE, so the Dispose at the end applies
			' to that object. In PQS mode the rules are loaded from the XML file at strFilePath
			' instead.
			RuleSet = dsQPE
		Else
            FileReader = RuleSet.ReadXml(strFilePath)
		End If
		
		'Get Data Values
		If System.Convert.ToBoolean(DistanceMarket) Then
			' The boolean flag is stored as the text "Yes" or "No" in the DISTANCEMARKET column.
			LA_DistanceMarketing = "Yes"
		Else
			LA_DistanceMarketing = "No"
		End If
		
		
		' This rounded base premium is used only as T_PREMIUM_INSTALLMENT in the PQS insert. The
		' QPE insert uses the unrounded dBase_PremAmt. For example, 8001.6 becomes 8002.
		dTotFirstPremAmt = System.Math.Round(dBase_PremAmt)
		If QPEorPQS = "PQS" Then
			' Premium figures are refreshed before saving. CalcModalPremium returns without
			' recomputing while LoadComplete or LoadEXE is False.
			CalcModalPremium()
            'To deleted all the existing records for the same Application number if in case the user has clicked twice in calculatebutton
			If ProdSeq = 1 Then
                ' Only the first product clears earlier rows for AppNo, so a repeated save does
                ' not leave duplicates. Later products of the same application must not delete
                ' what product 1 just wrote.
                strDeleteExitingData(0) = ("Delete * from PQS_LA_CUSTOMER_DETAILS where APPLICATION_FORM_NO='" & AppNo & "'")
                strDeleteExitingData(1) = ("Delete * from PQS_LA_PRODUCT_DETAILS where APPLICATION_FORM_NO='" & AppNo & "'")
                ' Matches every APPLICATION_NO whose last AppNo.Length characters equal AppNo. For
                ' example, AppNo "12345" gives Right([APPLICATION_NO],5)='12345', which matches
                ' any value ending in 12345.
                strDeleteExitingData(2) = ("Delete * from PQS_BRE_DETAILS where Right([APPLICATION_NO]," & AppNo.Length & ")='" & AppNo & "'")
                objDB.ExecuteNonSql(strDeleteExitingData)
			End If
		End If
		
		'To write the New generated records into Database
        If QPEorPQS = "QPE" Then
            If Staff Then
                ' The staff and non-staff statements differ only in the STAFF value. Apostrophes
                ' in names are doubled so they stay inside the SQL string. The birth date is
                ' formatted MM/dd/yyyy with the invariant culture inside # delimiters. The
                ' ProposerNRI column receives the NoServiceTax flag as Yes or No.
                strInsertDataSQL(0) = "insert into QPE_LA_CUSTOMER_DETAILS " & "(APPLICATION_FORM_NO,FIRST_NAME,LAST_NAME,DOB,GENDER,AGE,AGE_PROOF,MARITAL_STATUS,STAFF,ProposerNRI,DISTANCEMARKET) " & "values(" & "'" & 1 & "','" & Replace(FirstName, "'", "''") & "','" & Replace(LastName, "'", "''") & "',#" & CDate(DateOfBirth).ToString("MM\/dd\/yyyy", System.Globalization.CultureInfo.InvariantCulture) & "#,'" & Gender & "'," & Age & ",'" & AgeProof & "','" & MaritalStatus & "'," & "'Yes','" & IIf(NoServiceTax = True, "Yes", "No") & "','" & LA_DistanceMarketing & "')"
            Else
                strInsertDataSQL(0) = "insert into QPE_LA_CUSTOMER_DETAILS " & "(APPLICATION_FORM_NO,FIRST_NAME,LAST_NAME,DOB,GENDER,AGE,AGE_PROOF,MARITAL_STATUS,STAFF,ProposerNRI,DISTANCEMARKET) " & "values(" & "'" & 1 & "','" & Replace(FirstName, "'", "''") & "','" & Replace(LastName, "'", "''") & "',#" & CDate(DateOfBirth).ToString("MM\/dd\/yyyy", System.Globalization.CultureInfo.InvariantCulture) & "#,'" & Gender & "'," & Age & ",'" & AgeProof & "','" & MaritalStatus & "'," & "'No','" & IIf(NoServiceTax = True, "Yes", "No") & "','" & LA_DistanceMarketing & "')"
            End If
		ElseIf QPEorPQS = "PQS" Then
			If ProdSeq = 1 Then
				If Staff Then
                    ' APPLICATION_DATE comes from concatenating Date.Today, which uses the current
                    ' culture's date format, unlike DOB.
                    strInsertDataSQL(0) = "insert into PQS_LA_CUSTOMER_DETAILS " & "(APPLICATION_FORM_NO,APPLICATION_DATE,FIRST_NAME,LAST_NAME,DOB,GENDER,AGE,AGE_PROOF,MARITAL_STATUS,STAFF,ProposerNRI,DISTANCEMARKET) " & "values('" & AppNo & "','" & Date.Today & "','" & Replace(FirstName, "'", "''") & "','" & Replace(LastName, "'", "''") & "',#" & CDate(DateOfBirth).ToString("MM\/dd\/yyyy", System.Globalization.CultureInfo.InvariantCulture) & "#,'" & Gender & "'," & Age & ",'" & AgeProof & "','" & MaritalStatus & "'," & "'Yes','" & IIf(NoServiceTax = True, "Yes", "No") & "','" & LA_DistanceMarketing & "')"
				Else
                    strInsertDataSQL(0) = "insert into PQS_LA_CUSTOMER_DETAILS " & "(APPLICATION_FORM_NO,APPLICATION_DATE,FIRST_NAME,LAST_NAME,DOB,GENDER,AGE,AGE_PROOF,MARITAL_STATUS,STAFF,ProposerNRI,DISTANCEMARKET) " & "values('" & AppNo & "','" & Date.Today & "','" & Replace(FirstName, "'", "''") & "','" & Replace(LastName, "'", "''") & "',#" & CDate(DateOfBirth).ToString("MM\/dd\/yyyy", System.Globalization.CultureInfo.InvariantCulture) & "#,'" & Gender & "'," & Age & ",'" & AgeProof & "','" & MaritalStatus & "'," & "'No','" & IIf(NoServiceTax = True, "Yes", "No") & "','" & LA_DistanceMarketing & "')"
				End If
			Else
				' Products after the first share the customer row written by product 1, so slot 0
				' is left empty.
				strInsertDataSQL(0) = ""
			End If
		End If
		
		'to insert main product data into Product table
		dlastdepdate = Date.Parse(cmbPODPCMonth.Text & "/" & cmbPODPCDay.Text & "/" & cmbPODPCYear.Text, System.Globalization.CultureInfo.InvariantCulture)
		dTotFirstPremFDP = System.Math.Round(dTotalFirstPremXRT)
		If Not Common.B_OBTERO_SaleChannel Then
			strSalesChannel = cmbSalesChannel.Text
		Else
			strSalesChannel = cmbSalesChannel.Text
		End If
        ProductTerm = 0
		If cmbPODTermofIllustration.Text = "LT" Then
			' For "LT", the term is read from txtADB. Integer.Parse throws if that text is not an
			' integer. For example, "20" gives 20.
			ProductTerm = Integer.Parse(txtADB.Text)
		Else
			ProductTerm = Integer.Parse(cmbPODTermofIllustration.Text)
		End If
		
		dADBR_PremAmt = System.Convert.ToDouble(txtADB.Text)
		Dim dNonStdAgeProofExtra As Double
        If QPEorPQS = "QPE" Then
            ' The values list is left open here. The closing parenthesis is added at the end,
            ' after the shared sales-channel code.
            strInsertDataSQL(1) = "insert into QPE_LA_PRODUCT_DETAILS " & "(APPLICATION_FORM_NO, PROD_SEQUENCE, APPLICATION_NUMBER, PRODUCT_CODE, PROD_NAME, MODEOFPAYMENT, BASEPLANSUMASSURED, " & "PRODUCTTERM, T_AMOUNTOFCOVER, T_COVERAGETERM, T_COVERAGETILLAGE, " & " ABR_SA, ABR_TERM, T_ABR_COVERAGE_TILL_AGE, " & "CIR_SA, CIR_TERM, T_CIR_COVERAGE_TILL_AGE, " & "POLICY_COMMENCE_DATE, " & "BASEPREMIUM, " & "T_ADBR_PREMIUM, " & "T_ABR_PREMIUM, " & "T_CIR_PREMIUM, " & "NONSTDAGEPROOFEXTRA, " & "T_PREMIUM_INSTALLMENT," & "SERVICETAX,EDUCESS,PREMIUMARREAR,STANDEDUCESSARREARS, INTERESTAMOUNT, TOTAL_FIRST_PREMIUM, ECSCITY_UI,PRODUCTTYPE,SALESCHANNEL,PREMIUM_TYPE,PAYMENT_MODE) " &
          "values(" & "'" & 1 & "'," & ProdSeq & ",'APP" & 1 & "','" & strProductCode & "','iProtect','" & cmbPayOption.Text & "'," & txtPODSumAssured.Text & "," & ProductTerm & "," & txtPODSumAssured.Text & "," & cmbPODTermofIllustration.Text & "," & txtFRDRiderCoverageAge1.Text & "," & "0" & "," & "0" & "," & "0" & "," & "0" & "," & "0" & "," & "0" & ",#" & Now.Date.ToString("MM\/dd\/yyyy", System.Globalization.CultureInfo.InvariantCulture) & "#," & dBase_PremAmt & "," & dADBR_PremAmt & "," & dABR_PremAmt & "," & dCIBR_PremAmt & "," & dNonStdAgeProofExtra & "," & dBase_PremAmt & "," & dServiceTaxOnMP & "," & dEduCessOnMP & "," & dPremiumArrear & "," & System.Math.Round(dServiceTaxOnMP + dEduCessOnMP) & "," & dInterestAmount & "," & txtTotFirstPrem.Text & ",'" & cmbPODECSCity.Text & "','" & txtADB.Text & "','" & strSalesChannel & "','" & cmbCoverageOption.Text & "','" & IIf(Not cmbPremFreq.Visible, txtPPo.Text, cmbPremFreq.Text) & "'"
        ElseIf QPEorPQS = "PQS" Then
            ' The last eleven columns, from ADDRESS_PROOF through SALESCHANNEL, get their values
            ' from the appends below. Their order must match that column list exactly. The state
            ' column receives 1, and FREQUENCYOFPENSION receives the frequency text.
            strInsertDataSQL(1) = "insert into PQS_LA_PRODUCT_DETAILS " &
          "(state,POLICY_COMMENCE_DATE,FREQUENCYOFPENSION,T_BENEFITILLUSTRATION,PREMIUM_TYPE,PAYMENT_MODE,APPLICATION_FORM_NO, PROD_SEQUENCE, APPLICATION_NUMBER, PRODUCT_CODE, PROD_NAME, MODEOFPAYMENT, BASEPLANSUMASSURED, " &
          "PRODUCTTERM, T_AMOUNTOFCOVER, T_COVERAGETERM, T_COVERAGETILLAGE, " &
          " ABR_SA, ABR_TERM, T_ABR_COVERAGE_TILL_AGE, " &
          "CIR_SA, CIR_TERM, T_CIR_COVERAGE_TILL_AGE, " &
          " BASEPREMIUM, " &
          "T_ADBR_PREMIUM, " &
          "T_ABR_PREMIUM, " &
          "T_CIR_PREMIUM, " &
          "NONSTDAGEPROOFEXTRA, " &
          "T_PREMIUM_INSTALLMENT," &
          "SERVICETAX,EDUCESS,PREMIUMARREAR,STANDEDUCESSARREARS, INTERESTAMOUNT, TOTAL_FIRST_PREMIUM, ECSCITY_UI,PRODUCTTYPE, ADDRESS_PROOF,IDENTITY_PROOF,PIN_CODE,MICR_CODE,HT_WT,INCOME_PROOF,EBI_PROOF,NOM_AP, COLLECTEDPRODUCTFPD, MODEOFPAYMENTFPD,SALESCHANNEL) " &
          "values(" & 1 & ",#" & Now.Date.ToString("MM\/dd\/yyyy", System.Globalization.CultureInfo.InvariantCulture) & "#,'" & cmbPremFreq.Text & "','" & txtADB.Text & "','" & cmbCoverageOption.Text & "','" & IIf(Not cmbPremFreq.Visible, txtPPo.Text, cmbPremFreq.Text) & "','" & AppNo & "'," & ProdSeq & ",'" & AppNo & "','" & strProductCode & "','iProtect','" & cmbPayOption.Text & "'," & txtPODSumAssured.Text & "," & ProductTerm & "," & txtPODSumAssured.Text & "," & cmbPODTermofIllustration.Text & "," & txtFRDRiderCoverageAge1.Text & "," & "0" & "," & "0" & "," & "0" & "," & "0" & "," & "0" & "," & "0" & "," & dBase_PremAmt & "," & dADBR_PremAmt & "," & dABR_PremAmt & "," & dCIBR_PremAmt & "," & dNonStdAgeProofExtra & "," & dTotFirstPremAmt & "," & dServiceTaxOnMP & "," & dEduCessOnMP & "," & dPremiumArrear & "," & System.Math.Round(dServiceTaxOnMP + dEduCessOnMP) & "," & dInterestAmount & "," & txtTotFirstPrem.Text & ",'" & cmbPODECSCity.Text & "','" & txtADB.Text & "'"
        End If
		If Not Common.B_OBTERO_SaleChannel Then
			strSalesChannel = cmbSalesChannel.Text
		Else
			strSalesChannel = cmbSalesChannel.Text
		End If
		
		
		If QPEorPQS = "PQS" Then
			strInsertDataSQL(1) = strInsertDataSQL(1) & ",'" & AddressPhotoProof & "'"
			strInsertDataSQL(1) = strInsertDataSQL(1) & ",'" & IdentityProof & "'"
			strInsertDataSQL(1) = strInsertDataSQL(1) & ",'" & PinCode & "'"
			strInsertDataSQL(1) = strInsertDataSQL(1) & ",'" & MicrCode & "'"
			' Each IIf returns the whole fragment, including its leading comma.
			strInsertDataSQL(1) = strInsertDataSQL(1) & IIf(IsHtWtSubmitted, ",'Submitted'", ",'Not Submitted'")
			strInsertDataSQL(1) = strInsertDataSQL(1) & ",'" & IncomeProof & "'"
			strInsertDataSQL(1) = strInsertDataSQL(1) & IIf(IsSignedBI, ",'Submitted'", ",'Not Submitted'")
			strInsertDataSQL(1) = strInsertDataSQL(1) & IIf(IsNomPropAppointee, ",'Submitted'", ",'Not Submitted'")
			' TotalFPD is written without quotes, as a number.
			strInsertDataSQL(1) = strInsertDataSQL(1) & "," & TotalFPD
			strInsertDataSQL(1) = strInsertDataSQL(1) & ",'" & PayModeFPD & "','" & strSalesChannel & "'"
		End If
		' This closes the values list of both product inserts.
		strInsertDataSQL(1) = strInsertDataSQL(1) & ")"

		'Update the final application decision on the customer details
		If QPEorPQS = "QPE" Then
			strInsertDataSQL(2) = ""
		ElseIf QPEorPQS = "PQS" Then
			' Every product runs this update with row 0 of "finalApplicationDecision", so the
			' customer row ends up holding that same decision. It runs in the batch after slots 0
			' and 1, so the customer row inserted by product 1 already exists. The line throws if
			' the table is missing or has no rows.
			strInsertDataSQL(2) = "Update PQS_LA_CUSTOMER_DETAILS" & " set " & "RuleName = '" & _
			Replace(RuleSet.Tables("finalApplicationDecision").Rows(0).Item("ruleName").ToString(), "'", "''") & "', " & _
			"Decision = '" & Replace(RuleSet.Tables("finalApplicationDecision").Rows(0).Item("decision").ToString(), "'", "''") & "', " & _
			"Comment ='" & Replace(RuleSet.Tables("finalApplicationDecision").Rows(0).Item("comment").ToString(), "'", "''") & "', " & _
			"Requirement = '" & Replace(RuleSet.Tables("finalApplicationDecision").Rows(0).Item("requirement").ToString(), "'", "''") & "' Where APPLICATION_FORM_NO = '" & AppNo & "'"
		End If
		
		'Insert final rule Decision and Message for product
		If QPEorPQS = "QPE" Then
			strInsertDataSQL(3) = ""
		ElseIf QPEorPQS = "PQS" Then
			'to add PAN in Insert statement if the Pan field is visible
			If IsPan = True Then
				' The text of the PAN or Form 60 control is saved. If neither applies, an empty
				' string is saved.
				strPan = ChkPan.Text
			ElseIf IsForm60 = True Then 
				strPan = chkFrm60.Text
			Else
				strPan = ""
			End If

			' This targets the product row just inserted, found by AppNo and PROD_SEQUENCE. It
			' replaces that row's APPLICATION_NUMBER with the one from the rules. For example,
			' ProdSeq 2 reads row 1 of "finalProductDecision" and of "products".
			strInsertDataSQL(3) = "Update PQS_LA_PRODUCT_DETAILS" & " set " & "Pan='" & strPan & "'," & "RuleName = '" & _
			Replace(RuleSet.Tables("finalProductDecision").Rows(ProdSeq - 1).Item("ruleName").ToString(), "'", "''") & "', " & _
			"Decision = '" & Replace(RuleSet.Tables("finalProductDecision").Rows(ProdSeq - 1).Item("decision").ToString(), "'", "''") & "', " & _
			"Comment ='" & Replace(RuleSet.Tables("finalProductDecision").Rows(ProdSeq - 1).Item("comment").ToString(), "'", "''") & "', " & _
			"Requirement = '" & Replace(RuleSet.Tables("finalProductDecision").Rows(ProdSeq - 1).Item("requirement").ToString(), "'", "''") & "', " & _
			"APPLICATION_NUMBER='" & RuleSet.Tables("products").Rows(ProdSeq - 1).Item("applicationNumber") & "' " & _
			 "Where APPLICATION_FORM_NO = '" & AppNo & "' and PROD_SEQUENCE = " & ProdSeq
		End If
		
		'For Executing Insert statements
		objDB.ExecuteNonSql(strInsertDataSQL)
		
		'Insert final Individual Rules Descision for product, Insert only if BRE is called
        For RDCount = 0 To RuleSet.Tables("ruleDecisions").Rows.Count - 1
            ' In QPE mode, rule decisions are not stored.
            If QPEorPQS = "QPE" Then
            ElseIf QPEorPQS = "PQS" Then
                ' products_Id is zero-based, so it is compared with ProdSeq - 1. Option Strict Off
                ' allows this late-bound comparison on the cell object.
                If RuleSet.Tables("ruleDecisions").Rows(RDCount).Item("products_Id") = ProdSeq - 1 Then
                    ' The Values list has no column names, so its five values must follow the
                    ' table's column order: application number, rule name, decision, comment,
                    ' requirement.
                    strRule(0) = "Insert into PQS_BRE_DETAILS Values (" & "'" & RuleSet.Tables("products").Rows(ProdSeq - 1).Item("applicationNumber") & "','" & Replace(RuleSet.Tables("ruleDecisions").Rows(RDCount).Item("ruleName").ToString(), "'", "''") & "','" & Replace(RuleSet.Tables("ruleDecisions").Rows(RDCount).Item("decision").ToString(), "'", "''") & "','" & Replace(RuleSet.Tables("ruleDecisions").Rows(RDCount).Item("comment").ToString(), "'", "''") & "','" & Replace(RuleSet.Tables("ruleDecisions").Rows(RDCount).Item("requirement").ToString(), "'", "''") & "'" & ")"
                Else
                    strRule(0) = ""
                End If 'check prod id
                ' The call is made for every rule row, including those cleared because they belong
                ' to another product.
                objDB.ExecuteNonSql(strRule)
            End If
        Next RDCount
		
		'to insert BRE final decision
		If QPEorPQS = "QPE" Then
		ElseIf QPEorPQS = "PQS" Then
            ' The summary row has an empty rule name, the decision "ACCEPTED" and the comment
            ' "Total First Premium". It puts the product's productFPD in the requirement position.
            strDecision(0) = "Insert into PQS_BRE_DETAILS Values (" & "'" & RuleSet.Tables("products").Rows(ProdSeq - 1).Item("applicationNumber") & "','" & "" & "','" & "ACCEPTED" & "','" & "Total First Premium" & "','" & RuleSet.Tables("products").Rows(ProdSeq - 1).Item("productFPD") & "')"
            objDB.ExecuteNonSql(strDecision)
		End If
		
		' The product's first premium from the rules is passed along with AppNo. In QPE mode this
		' also reads row ProdSeq - 1 of "products" in dsQPE.
		Call SetSummaryFPD(RuleSet.Tables("products").Rows(ProdSeq - 1).Item("productFPD"), AppNo)
		' In QPE mode this disposes dsQPE itself, because RuleSet refers to that same object.
		RuleSet.Dispose()
	End Sub
	
End Class
