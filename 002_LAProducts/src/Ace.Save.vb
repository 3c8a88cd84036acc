Partial Public Class Ace
    Inherits Product

    Public Overrides Sub InsertApplicantData(ByVal QPEorPQS As String, Optional ByVal ProdSeq As Integer = 1)
        If QPEorPQS = "PQS" Then
            If ProdSeq = 1 Then
                ' Only the first product of a PQS save clears the application's stored rows, so
                ' the later products add to them instead of deleting them. Saving the same form
                ' number again replaces the customer, product and BRE rows rather than adding
                ' more.
                strDeleteExitingData(0) = "Delete * from PQS_LA_CUSTOMER_DETAILS where APPLICATION_FORM_NO='" & AppNo & "'"
                strDeleteExitingData(1) = "Delete * from PQS_LA_PRODUCT_DETAILS where APPLICATION_FORM_NO='" & AppNo & "'"
                ' BRE rows are matched by the rightmost AppNo.Length characters of APPLICATION_NO,
                ' so any number ending in the form number is deleted. A form number of four
                ' characters compares Right([APPLICATION_NO],4).
                strDeleteExitingData(2) = "Delete * from PQS_BRE_DETAILS where Right([APPLICATION_NO]," & AppNo.Length & ")='" & AppNo & "'"
                objDB.ExecuteNonSql(strDeleteExitingData)
            End If
        End If
        ' QPE rows always use form number 1, not AppNo. Names have apostrophes doubled, and the
        ' date of birth is written as a #MM/dd/yyyy# literal in invariant culture, whatever the
        ' machine's locale.
        If QPEorPQS = "QPE" Then
            If Staff Then
                strInsertDataSQL(0) = "insert into QPE_LA_CUSTOMER_DETAILS (APPLICATION_FORM_NO,FIRST_NAME,LAST_NAME,DOB,GENDER,AGE,AGE_PROOF,MARITAL_STATUS,STAFF) values('" & 1 & "','" & Replace(FirstName, "'", "''") & "','" & Replace(LastName, "'", "''") & "',#" & CDate(DateOfBirth).ToString("MM\/dd\/yyyy", System.Globalization.CultureInfo.InvariantCulture) & "#,'" & Gender & "'," & Age & ",'" & AgeProof & "','" & MaritalStatus & "','Yes')"
            Else
                strInsertDataSQL(0) = "insert into QPE_LA_CUSTOMER_DETAILS (APPLICATION_FORM_NO,FIRST_NAME,LAST_NAME,DOB,GENDER,AGE,AGE_PROOF,MARITAL_STATUS,STAFF) values('" & 1 & "','" & Replace(FirstName, "'", "''") & "','" & Replace(LastName, "'", "''") & "',#" & CDate(DateOfBirth).ToString("MM\/dd\/yyyy", System.Globalization.CultureInfo.InvariantCulture) & "#,'" & Gender & "'," & Age & ",'" & AgeProof & "','" & MaritalStatus & "','No')"
            End If
        ElseIf QPEorPQS = "PQS" Then
            ' The customer row is built only for product 1. For later products, slot 0 is emptied,
            ' so one application keeps a single customer row.
            If ProdSeq = 1 Then
                If Staff Then
                    strInsertDataSQL(0) = "insert into PQS_LA_CUSTOMER_DETAILS (APPLICATION_FORM_NO,APPLICATION_DATE,FIRST_NAME,LAST_NAME,DOB,GENDER,AGE,AGE_PROOF,MARITAL_STATUS,STAFF) values('" & AppNo & "','" & Date.Today & "','" & Replace(FirstName, "'", "''") & "','" & Replace(LastName, "'", "''") & "',#" & CDate(DateOfBirth).ToString("MM\/dd\/yyyy", System.Globalization.CultureInfo.InvariantCulture) & "#,'" & Gender & "'," & Age & ",'" & AgeProof & "','" & MaritalStatus & "','Yes')"
                Else
                    strInsertDataSQL(0) = "insert into PQS_LA_CUSTOMER_DETAILS (APPLICATION_FORM_NO,APPLICATION_DATE,FIRST_NAME,LAST_NAME,DOB,GENDER,AGE,AGE_PROOF,MARITAL_STATUS,STAFF) values('" & AppNo & "','" & Date.Today & "','" & Replace(FirstName, "'", "''") & "','" & Replace(LastName, "'", "''") & "',#" & CDate(DateOfBirth).ToString("MM\/dd\/yyyy", System.Globalization.CultureInfo.InvariantCulture) & "#,'" & Gender & "'," & Age & ",'" & AgeProof & "','" & MaritalStatus & "','No')"
                End If
            Else
                strInsertDataSQL(0) = ""
            End If
        End If
        If QPEorPQS = "QPE" Then
            ' The product statement is assembled across the following lines up to the closing
            ' parenthesis. Each appended value must follow the column list in order. QPE writes
            ' form number 1 and application number APP1.
            strInsertDataSQL(1) = "insert into QPE_LA_PRODUCT_DETAILS (APPLICATION_FORM_NO, PROD_SEQUENCE, APPLICATION_NUMBER, PRODUCT_CODE, PROD_NAME, MODEOFPAYMENT, TOTAL_FIRST_PREMIUM, ANNUALPREMIUM,BASEPLANSUMASSURED,ADBR_SA,ADBR_TERM,CIR_SA,CIR_TERM,MAXIMISER, BALANCER, PROTECTOR, PRESERVER,MULTIPLIER,RICH,FLEXIBAL, PRODUCTTERM, MODALPREMIUM, ECSCITY_UI, ECSCITY_NAME,LSRP_PORTFOLIO, PREMIUM_TYPE ,PAYMENTTERM,SalesChannel) values('" & 1 & "'," & ProdSeq & ",'APP" & 1 & "','" & strProductCode & "','Ace','" & cmbPODPaymentMode.Text & "'," & txtPODTotalFirstPremium.Text & "," & txtPODAnnualPremium.Text
        ElseIf QPEorPQS = "PQS" Then
            ' PQS adds state = 1 in front and ten extra columns at the end, which are appended in
            ' the PQS-only block below.
            strInsertDataSQL(1) = "insert into PQS_LA_PRODUCT_DETAILS (state,APPLICATION_FORM_NO, PROD_SEQUENCE, APPLICATION_NUMBER, PRODUCT_CODE, PROD_NAME, MODEOFPAYMENT, TOTAL_FIRST_PREMIUM, ANNUALPREMIUM,BASEPLANSUMASSURED,ADBR_SA,ADBR_TERM,CIR_SA,CIR_TERM, MAXIMISER, BALANCER, PROTECTOR, PRESERVER,MULTIPLIER,RICH,FLEXIBAL, PRODUCTTERM, MODALPREMIUM, ECSCITY_UI, ECSCITY_NAME,LSRP_PORTFOLIO,PREMIUM_TYPE ,PAYMENTTERM,SalesChannel,ADDRESS_PROOF,IDENTITY_PROOF,PIN_CODE,MICR_CODE,HT_WT,INCOME_PROOF,EBI_PROOF,NOM_AP, COLLECTEDPRODUCTFPD,MODEOFPAYMENTFPD) values(1,'" & AppNo & "'," & ProdSeq & ",'" & AppNo & "','" & strProductCode & "','" & "Ace" & "','" & cmbPODPaymentMode.Text & "'," & txtPODTotalFirstPremium.Text & "," & txtPODAnnualPremium.Text
        End If

        ' Numeric boxes are concatenated unquoted, so each must hold numeric text for the
        ' statement to parse.
        strInsertDataSQL(1) = strInsertDataSQL(1) & "," & txtPODSumAssured.Text

        ' An unchecked rider stores 0 for both its sum assured and its term.
        strInsertDataSQL(1) = strInsertDataSQL(1) & "," & IIf(chkFRDRider1.Checked = True, txtFRDRiderSA1.Text, 0)
        strInsertDataSQL(1) = strInsertDataSQL(1) & "," & IIf(chkFRDRider1.Checked = True, txtFRDRiderTerm1.Text, 0)
        strInsertDataSQL(1) = strInsertDataSQL(1) & "," & IIf(chkFRDRider2.Checked = True, txtFRDRiderSA2.Text, 0)
        strInsertDataSQL(1) = strInsertDataSQL(1) & "," & IIf(chkFRDRider2.Checked = True, txtFRDRiderTerm2.Text, 0)

        ' These seven fund boxes fill MAXIMISER through FLEXIBAL in order. The strategy handler
        ' resets them all to 0 on every strategy change.
        strInsertDataSQL(1) = strInsertDataSQL(1) & "," & txtMultiCapGrowth.Text
        strInsertDataSQL(1) = strInsertDataSQL(1) & "," & txtMultiBalaced.Text
        strInsertDataSQL(1) = strInsertDataSQL(1) & "," & txtIncome.Text
        strInsertDataSQL(1) = strInsertDataSQL(1) & "," & txtMoneyMarket.Text
        strInsertDataSQL(1) = strInsertDataSQL(1) & "," & txtbluechip.Text
        strInsertDataSQL(1) = strInsertDataSQL(1) & "," & txtOpportunity.Text
        strInsertDataSQL(1) = strInsertDataSQL(1) & "," & txtDynamic.Text

        ' The term of illustration fills PRODUCTTERM here and PAYMENTTERM further down.
        strInsertDataSQL(1) = strInsertDataSQL(1) & "," & cmbPODTermofIllustration.Text
        strInsertDataSQL(1) = strInsertDataSQL(1) & "," & txtPODModalPremium.Text
        ' This opens a quoted value, and each following "','" closes the previous value and opens
        ' the next one. The chain ends with the closing quote after PAYMENTTERM. The ECS city is
        ' stored only for Monthly-ECS; other modes store an empty string.
        strInsertDataSQL(1) = strInsertDataSQL(1) & ",'" & IIf(cmbPODPaymentMode.Text = "Monthly-ECS", cmbPODECSCity.Text, "")

        ' ECSCITY_NAME receives the same combo text as ECSCITY_UI.
        strInsertDataSQL(1) = strInsertDataSQL(1) & "','" & IIf(cmbPODPaymentMode.Text = "Monthly-ECS", cmbPODECSCity.Text, "")

        strInsertDataSQL(1) = strInsertDataSQL(1) & "','" & cmbPODPortfolioStratergy.Text
        strInsertDataSQL(1) = strInsertDataSQL(1) & "','" & IIf(chkFRDRGF.Checked = True, "Yes", "No")
        strInsertDataSQL(1) = strInsertDataSQL(1) & "','" & cmbPODTermofIllustration.Text & "'"
        strInsertDataSQL(1) = strInsertDataSQL(1) & ",'" & cmbSalesChannel.Text & "'"

        If QPEorPQS = "PQS" Then
            strInsertDataSQL(1) = strInsertDataSQL(1) & ",'" & AddressPhotoProof & "'"
            strInsertDataSQL(1) = strInsertDataSQL(1) & ",'" & IdentityProof & "'"
            strInsertDataSQL(1) = strInsertDataSQL(1) & ",'" & PinCode & "'"
            strInsertDataSQL(1) = strInsertDataSQL(1) & ",'" & MicrCode & "'"
            ' Each IIf returns a whole fragment, comma and quotes included, so the submitted flags
            ' need no extra delimiters.
            strInsertDataSQL(1) = strInsertDataSQL(1) & IIf(IsHtWtSubmitted, ",'Submitted'", ",'Not Submitted'")
            strInsertDataSQL(1) = strInsertDataSQL(1) & ",'" & IncomeProof & "'"
            strInsertDataSQL(1) = strInsertDataSQL(1) & IIf(IsSignedBI, ",'Submitted'", ",'Not Submitted'")
            strInsertDataSQL(1) = strInsertDataSQL(1) & IIf(IsNomPropAppointee, ",'Submitted'", ",'Not Submitted'")
            ' TotalFPD is written unquoted as a number.
            strInsertDataSQL(1) = strInsertDataSQL(1) & "," & TotalFPD
            strInsertDataSQL(1) = strInsertDataSQL(1) & ",'" & PayModeFPD & "'"
        End If
        strInsertDataSQL(1) = strInsertDataSQL(1) & ")"

        Dim dsApp As DataSet
        Dim intCount As Integer
        Dim results As System.Data.XmlReadMode

        dsApp = New DataSet
        ' QPE reads decisions from the existing dsQPE. PQS loads them from the XML file at
        ' strFilePath. Both paths need a products table, because its row ProdSeq - 1 is read at
        ' the end.
        If QPEorPQS = "QPE" Then
            dsApp = dsQPE
        Else
            results = dsApp.ReadXml(strFilePath)
        End If


        'Update Customer Details
        If QPEorPQS = "QPE" Then
            strInsertDataSQL(2) = ""
        ElseIf QPEorPQS = "PQS" Then
            'PQS_LA_CUSTOMER_DETAILS
            strInsertDataSQL(2) = "Update PQS_LA_CUSTOMER_DETAILS set RuleName = '" & Replace(dsApp.Tables("finalApplicationDecision").Rows(0)("ruleName").ToString(), "'", "''") & "', Decision = '" & Replace(dsApp.Tables("finalApplicationDecision").Rows(0)("decision").ToString(), "'", "''") & "', Comment ='" & Replace(dsApp.Tables("finalApplicationDecision").Rows(0)("comment").ToString(), "'", "''") & "', Requirement = '" & Replace(dsApp.Tables("finalApplicationDecision").Rows(0)("requirement").ToString(), "'", "''") & "' Where APPLICATION_FORM_NO = '" & AppNo & "'"
        End If

        'Update Product Details
        If QPEorPQS = "QPE" Then
            strInsertDataSQL(3) = ""
        ElseIf QPEorPQS = "PQS" Then
            ' ProdSeq is 1-based, and the decision rows are 0-based. For example, product 2 reads
            ' finalProductDecision row 1. APPLICATION_NUMBER is overwritten with the
            ' applicationNumber from the XML, replacing the AppNo stored by the insert.
            strInsertDataSQL(3) = "Update PQS_LA_PRODUCT_DETAILS set RuleName = '" & Replace(dsApp.Tables("finalProductDecision").Rows(ProdSeq - 1)("ruleName").ToString(), "'", "''") & "', Decision = '" & Replace(dsApp.Tables("finalProductDecision").Rows(ProdSeq - 1)("decision").ToString(), "'", "''") & "', Comment ='" & Replace(dsApp.Tables("finalProductDecision").Rows(ProdSeq - 1)("comment").ToString(), "'", "''") & "', Requirement = '" & Replace(dsApp.Tables("finalProductDecision").Rows(ProdSeq - 1)("requirement").ToString(), "'", "''") & "', APPLICATION_NUMBER='" & dsApp.Tables("products").Rows(ProdSeq - 1)("applicationNumber") & "' Where APPLICATION_FORM_NO = '" & AppNo & "' and PROD_SEQUENCE = " & ProdSeq
        End If

        ' The four slots go in one call: the customer insert, the product insert, then the two
        ' updates that target those rows. For products after the first, slot 0 is empty, but slot
        ' 2 still updates the existing customer row with the application decision.
        objDB.ExecuteNonSql(strInsertDataSQL)

        ' Only element 0 is filled. The array is passed whole to ExecuteNonSql, like
        ' strInsertDataSQL.
        Dim strInsertBREData(1) As String
        For intCount = 0 To dsApp.Tables("ruleDecisions").Rows.Count - 1
            If QPEorPQS = "QPE" Then
                'Do Nothing
            ElseIf QPEorPQS = "PQS" Then
                ' products_Id is the zero-based parent link that ReadXml creates for nested
                ' elements. Comparing it with ProdSeq - 1 keeps only the rule rows under this
                ' product. Other rows leave an empty statement.
                If dsApp.Tables("ruleDecisions").Rows(intCount)("products_Id") = ProdSeq - 1 Then strInsertBREData(0) = "Insert into PQS_BRE_DETAILS Values ('" & dsApp.Tables("products").Rows(ProdSeq - 1)("applicationNumber") & "','" & Replace(dsApp.Tables("ruleDecisions").Rows(intCount)("ruleName").ToString(), "'", "''") & "','" & Replace(dsApp.Tables("ruleDecisions").Rows(intCount)("decision").ToString(), "'", "''") & "','" & Replace(dsApp.Tables("ruleDecisions").Rows(intCount)("comment").ToString(), "'", "''") & "','" & Replace(dsApp.Tables("ruleDecisions").Rows(intCount)("requirement").ToString(), "'", "''") & "')" Else strInsertBREData(0) = ""
                ' This runs once for every rule row, including the rows whose statement was
                ' blanked.
                objDB.ExecuteNonSql(strInsertBREData)
            End If
        Next

        Dim strInsertBREDataFPD(1) As String
        If QPEorPQS = "QPE" Then
            'Do Nothing
        ElseIf QPEorPQS = "PQS" Then
            ' One extra ACCEPTED row records the first premium under the product's application
            ' number. Its requirement column takes productFPD from products row 0.
            strInsertBREDataFPD(0) = "Insert into PQS_BRE_DETAILS Values ('" & dsApp.Tables("products").Rows(ProdSeq - 1)("applicationNumber") & "','','ACCEPTED','Total First Premium','" & dsApp.Tables("products").Rows(0)("productFPD") & "')"
            objDB.ExecuteNonSql(strInsertBREDataFPD)
        End If
        ' This runs for both modes. It uses products row ProdSeq - 1, so a QPE dataset must also
        ' carry that row.
        SetSummaryFPD(dsApp.Tables("products").Rows(ProdSeq - 1)("productFPD"), AppNo)
        ' Disposal comes last, after every read of dsApp.
        dsApp.Dispose()
    End Sub
End Class
