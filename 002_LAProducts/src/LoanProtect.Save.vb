' Saves a LoanProtect application to the database in one of two modes, chosen by the text "QPE" or
' "PQS". InsertApplicantData reads rule-engine results from dsQPE in QPE mode, or from the XML
' file at strFilePath in PQS mode. It builds customer and product insert statements from form
' controls and premium fields and runs them as one array through objDB.ExecuteNonSql. In PQS mode
' it also clears an earlier save of the same application number when ProdSeq is 1, then writes the
' rule-engine decisions into the customer, product and BRE detail tables. Form and data-set text
' is embedded with single quotes doubled, through SqlLiteral or the same Replace call.
Partial Public Class LoanProtect
    Inherits Product


    ''' <summary>
    ''' Fills slot 0 of strInsertDataSQL with the customer row, slot 1 with the product row and, in
    ''' PQS mode, slots 2 and 3 with decision updates, then runs them together before the per-rule
    ''' BRE rows. ProdSeq is 1-based: ProdSeq 1 writes the customer row, and ProdSeq n reads row n-1
    ''' of the products, finalProductDecision and ruleDecisions tables.
    ''' </summary>
    Public Overrides Sub InsertApplicantData(ByVal QPEorPQS As String, Optional ByVal ProdSeq As Integer = 1)
        ' In QPE mode this new DataSet is replaced by dsQPE, so the rule-engine tables come from
        ' memory rather than from the file.
        Dim dsBreLa As New DataSet
        If QPEorPQS = "QPE" Then
            dsBreLa = dsQPE
        Else
            dsBreLa.ReadXml(strFilePath)
        End If
        Dim Distance As String
        ' DistanceMarket is converted to a Boolean and stored as the text "Yes" or "No" in the
        ' DISTANCEMARKET column.
        If Convert.ToBoolean(DistanceMarket) Then
            Distance = "Yes"
        Else
            Distance = "No"
        End If

        If QPEorPQS = "PQS" Then
            ' In PQS mode the modal premium is recalculated before any premium field is read into
            ' the statements below.
            CalcModalPremium()
            ' Only the first product clears old rows, so later products of the same application
            ' add to what the first one wrote instead of deleting it.
            If ProdSeq = 1 Then
                strDeleteExitingData(0) = "Delete * from PQS_LA_CUSTOMER_DETAILS where APPLICATION_FORM_NO='" & SqlLiteral(AppNo) & "'"
                strDeleteExitingData(1) = "Delete * from PQS_LA_PRODUCT_DETAILS where APPLICATION_FORM_NO='" & SqlLiteral(AppNo) & "'"
                ' Matches each APPLICATION_NO whose last AppNo.Length characters equal AppNo. For
                ' example, with AppNo "123" both "123" and "9123" are deleted.
                strDeleteExitingData(2) = "Delete * from PQS_BRE_DETAILS where Right([APPLICATION_NO]," & AppNo.Length & ")='" & SqlLiteral(AppNo) & "'"
                objDB.ExecuteNonSql(strDeleteExitingData)
            End If
        End If

        If QPEorPQS = "QPE" Then
            If Staff Then
                ' QPE rows always use "1" as the form number. Staff sets STAFF to "Yes", and
                ' NoServiceTax fills ProposerNRI. The date format escapes the slash so the
                ' invariant culture writes a literal "/", giving #03/05/1990# for 5 March 1990.
                strInsertDataSQL(0) = "insert into QPE_LA_CUSTOMER_DETAILS (APPLICATION_FORM_NO,FIRST_NAME,LAST_NAME,DOB,GENDER,AGE,AGE_PROOF,MARITAL_STATUS,STAFF,ProposerNRI,DISTANCEMARKET) values('" & 1 & "','" & Replace(FirstName & "", "'", "''") & "','" & Replace(LastName & "", "'", "''") & "',#" & CDate(DateOfBirth).ToString("MM\/dd\/yyyy", System.Globalization.CultureInfo.InvariantCulture) & "#,'" & SqlLiteral(Gender) & "'," & Age & ",'" & SqlLiteral(AgeProof) & "','" & SqlLiteral(MaritalStatus) & "','Yes','" & (IIf(NoServiceTax = True, "Yes", "No")) & "','" & Distance & "')"
            Else
                strInsertDataSQL(0) = "insert into QPE_LA_CUSTOMER_DETAILS (APPLICATION_FORM_NO,FIRST_NAME,LAST_NAME,DOB,GENDER,AGE,AGE_PROOF,MARITAL_STATUS,STAFF,ProposerNRI,DISTANCEMARKET) values('" & 1 & "','" & Replace(FirstName & "", "'", "''") & "','" & Replace(LastName & "", "'", "''") & "',#" & CDate(DateOfBirth).ToString("MM\/dd\/yyyy", System.Globalization.CultureInfo.InvariantCulture) & "#,'" & SqlLiteral(Gender) & "'," & Age & ",'" & SqlLiteral(AgeProof) & "','" & SqlLiteral(MaritalStatus) & "','No','" & (IIf(NoServiceTax = True, "Yes", "No")) & "','" & Distance & "')"
            End If
        ElseIf QPEorPQS = "PQS" Then
            If ProdSeq = 1 Then
                If Staff Then
                    ' APPLICATION_DATE is written as text in the format of the current culture;
                    ' the #-delimited DOB is written month first, as the database reads it.
                    strInsertDataSQL(0) = "insert into PQS_LA_CUSTOMER_DETAILS (APPLICATION_FORM_NO,APPLICATION_DATE,FIRST_NAME,LAST_NAME,DOB,GENDER,AGE,AGE_PROOF,MARITAL_STATUS,STAFF,ProposerNRI,DISTANCEMARKET) values('" & SqlLiteral(AppNo) & "','" & Date.Today & "','" & Replace(FirstName & "", "'", "''") & "','" & Replace(LastName & "", "'", "''") & "',#" & CDate(DateOfBirth).ToString("MM\/dd\/yyyy", System.Globalization.CultureInfo.InvariantCulture) & "#,'" & SqlLiteral(Gender) & "'," & Age & ",'" & SqlLiteral(AgeProof) & "','" & SqlLiteral(MaritalStatus) & "','Yes','" & (IIf(NoServiceTax = True, "Yes", "No")) & "','" & Distance & "')"
                Else
                    strInsertDataSQL(0) = "insert into PQS_LA_CUSTOMER_DETAILS (APPLICATION_FORM_NO,APPLICATION_DATE,FIRST_NAME,LAST_NAME,DOB,GENDER,AGE,AGE_PROOF,MARITAL_STATUS,STAFF,ProposerNRI,DISTANCEMARKET) values('" & SqlLiteral(AppNo) & "','" & Date.Today & "','" & Replace(FirstName & "", "'", "''") & "','" & Replace(LastName & "", "'", "''") & "',#" & CDate(DateOfBirth).ToString("MM\/dd\/yyyy", System.Globalization.CultureInfo.InvariantCulture) & "#,'" & SqlLiteral(Gender) & "'," & Age & ",'" & SqlLiteral(AgeProof) & "','" & SqlLiteral(MaritalStatus) & "','No','" & (IIf(NoServiceTax = True, "Yes", "No")) & "','" & Distance & "')"
                End If
            Else
                ' Products after the first leave the customer slot as an empty string, because the
                ' customer row was already written for ProdSeq 1.
                strInsertDataSQL(0) = ""
            End If
        End If

        Dim dNonStdAmt As Double
        Dim dFinalPremium As Double
        Dim dTotalFirstPremium As Double

        ' The applicant's ageProofType decides which premium set is stored. "Standard" stores no
        ' extra charge and the total without the extra. Any other value adds dNSAPCharges and uses
        ' the total that includes it.
        If dsBreLa.Tables("applicant").Rows(0).Item("ageProofType") = "Standard" Then
            dNonStdAmt = 0
            dFinalPremium = Me.dFinalPremium
            dTotalFirstPremium = dTotalFirstPremWOXRT
        Else
            dNonStdAmt = Me.dNSAPCharges
            ' For example, with dFinalPremium 1000 and dNSAPCharges 50, T_PREMIUM_INSTALLMENT is
            ' written as 1050 and NONSTDAGEPROOFEXTRA as 50.
            dFinalPremium = Me.dFinalPremium + Me.dNSAPCharges
            dTotalFirstPremium = dTotalFirstPremXRT
        End If

        ' Both branches take the sales channel from the combo box text.
        If B_OBTERO_SaleChannel = False Then
            strSalesChannel = cmbSalesChannel.Text
        Else
            strSalesChannel = cmbSalesChannel.Text
        End If

        Dim iBR_Term As Integer = 0
        ' A term of "LT" means the term follows the loan. With "LT" and a loan tenure of "15",
        ' PRODUCTTERM is 15. Otherwise the combo text must itself be a whole number, or
        ' Integer.Parse throws.
        If cmbPODTermofIllustration.Text = "LT" Then
            iBR_Term = Integer.Parse(txtLoanTenure.Text)
        Else
            iBR_Term = Integer.Parse(cmbPODTermofIllustration.Text)
        End If


        If QPEorPQS = "QPE" Then
            ' The VALUES list is left open here; the closing parenthesis is added once for both
            ' modes after the PQS extras. APPLICATION_NUMBER is always 'APP1'. The six zeros fill
            ' the ABR and CIR columns, POLICY_COMMENCE_DATE is today, and PRODUCTTYPE receives the
            ' loan tenure text.
            strInsertDataSQL(1) = "insert into QPE_LA_PRODUCT_DETAILS (" & _
                                 "APPLICATION_FORM_NO" & "," & _
                                 "PROD_SEQUENCE" & "," & _
                                 "APPLICATION_NUMBER" & "," & _
                                 "PRODUCT_CODE" & "," & _
                                 "PROD_NAME" & "," & _
                                 "MODEOFPAYMENT" & "," & _
                                 "BASEPLANSUMASSURED" & "," & _
                                 "PRODUCTTERM" & "," & _
                                 "T_AMOUNTOFCOVER" & "," & _
                                 "T_COVERAGETERM" & "," & _
                                 "T_COVERAGETILLAGE" & "," & _
                                 " " & "ABR_SA" & "," & _
                                 "ABR_TERM" & "," & _
                                 " " & "T_ABR_COVERAGE_TILL_AGE" & "," & _
                                 " " & "CIR_SA" & "," & _
                                 "CIR_TERM" & "," & _
                                 "T_CIR_COVERAGE_TILL_AGE" & "," & _
                                 "POLICY_COMMENCE_DATE" & "," & _
                                 "BASEPREMIUM" & "," & _
                                 "T_ADBR_PREMIUM" & "," & _
                                 "T_ABR_PREMIUM" & "," & _
                                 "T_CIR_PREMIUM" & "," & _
                                 "NONSTDAGEPROOFEXTRA" & "," & _
                                 "T_PREMIUM_INSTALLMENT" & "," & _
                                 "SERVICETAX" & "," & _
                                 "EDUCESS" & "," & _
                                 "PREMIUMARREAR" & "," & _
                                 "STANDEDUCESSARREARS" & "," & _
                                 "INTERESTAMOUNT" & "," & _
                                 "TOTAL_FIRST_PREMIUM" & "," & _
                                 "ECSCITY_UI" & "," & _
                                 "PRODUCTTYPE" & "," & _
                                 "SALESCHANNEL" & ") " & _
                                 "values('" & 1 & "'," _
                                 & ProdSeq & "," _
                                 & "'APP" & 1 & "','" _
                                 & SqlLiteral(strProductCode) & "','" _
                                 & "LoanProtect" & "','" _
                                 & SqlLiteral(txtPaymentMode.Text) & "'," _
                                 & Convert.ToDouble(txtPODSumAssured.Text) & "," _
                                 & iBR_Term & "," _
                                 & Convert.ToInt32(txtOutstandLoanAmt.Text) & "," _
                                 & Convert.ToInt32(txtLoanTenure.Text) & "," _
                                 & Convert.ToDouble(txtFRDRiderCoverageAge1.Text) & "," _
                                 & "0" & "," _
                                 & "0" & "," _
                                 & "0" & "," _
                                 & "0" & "," _
                                 & "0" & "," _
                                 & "0" & "," _
                                 & "#" & Now.Date.ToString("MM\/dd\/yyyy", System.Globalization.CultureInfo.InvariantCulture) & "#" & "," _
                                 & dBase_PremAmt & "," _
                                 & dADBR_PremAmt & "," _
                                 & dABR_PremAmt & "," _
                                 & dCIBR_PremAmt & "," _
                                 & dNonStdAmt & "," _
                                 & dFinalPremium & "," _
                                 & dServiceTax & "," _
                                 & dEduCess & "," _
                                 & dPremiumArrear & "," _
                                 & dSTEduCessArrear & "," _
                                 & dInterestAmount & "," _
                                 & dTotalFirstPremium & ",'" _
                                 & SqlLiteral(cmbPODECSCity.Text) & "','" _
                                 & SqlLiteral(txtLoanTenure.Text) & "','" _
                                 & SqlLiteral(strSalesChannel) & "'"

        ElseIf QPEorPQS = "PQS" Then
            ' The values are listed only up to PREMIUM_TYPE (the cover type). The nine columns from
            ' ADDRESS_PROOF to SALESCHANNEL are added below in this same order, so any column change
            ' has to be made in both places.
            strInsertDataSQL(1) = "insert into PQS_LA_PRODUCT_DETAILS (" & _
                                 "state" & "," & _
                                 "APPLICATION_FORM_NO" & "," & _
                                 "PROD_SEQUENCE" & "," & _
                                 "APPLICATION_NUMBER" & "," & _
                                 "PRODUCT_CODE" & "," & _
                                 "PROD_NAME" & "," & _
                                 "MODEOFPAYMENT" & "," & _
                                 "BASEPLANSUMASSURED" & "," & _
                                 "PRODUCTTERM" & "," & _
                                 "T_AMOUNTOFCOVER" & "," & _
                                 "T_COVERAGETERM" & "," & _
                                 "T_COVERAGETILLAGE" & "," & _
                                 " " & "ABR_SA" & "," & _
                                 "ABR_TERM" & "," & _
                                 " " & "T_ABR_COVERAGE_TILL_AGE" & "," & _
                                 " " & "CIR_SA" & "," & _
                                 "CIR_TERM" & "," & _
                                 "T_CIR_COVERAGE_TILL_AGE" & "," & _
                                 "BASEPREMIUM" & "," & _
                                 "T_ADBR_PREMIUM" & "," & _
                                 "T_ABR_PREMIUM" & "," & _
                                 "T_CIR_PREMIUM" & "," & _
                                 "NONSTDAGEPROOFEXTRA" & "," & _
                                 "T_PREMIUM_INSTALLMENT" & "," & _
                                 "SERVICETAX" & "," & _
                                 "EDUCESS" & "," & _
                                 "PREMIUMARREAR" & "," & _
                                 "STANDEDUCESSARREARS" & "," & _
                                 "INTERESTAMOUNT" & "," & _
                                 "TOTAL_FIRST_PREMIUM" & "," & _
                                 "ECSCITY_UI" & "," & _
                                 "PRODUCTTYPE" & "," & "PREMIUM_TYPE" & "," & _
                                 "ADDRESS_PROOF" & "," & _
                                 "IDENTITY_PROOF" & "," & _
                                 "PIN_CODE" & "," & _
                                 "MICR_CODE" & "," & _
                                 "HT_WT" & "," & _
                                 "INCOME_PROOF" & "," & _
                                 "EBI_PROOF" & "," & _
                                 "NOM_AP" & "," & _
                                 "COLLECTEDPRODUCTFPD" & "," & _
                                 "MODEOFPAYMENTFPD" & "," & _
                                 "SALESCHANNEL" & ") " & _
                                 "values(" & 1 & "," _
                                 & "'" & SqlLiteral(AppNo) & "'," _
                                 & ProdSeq & "," _
                                 & "'" & SqlLiteral(AppNo) & "','" _
                                 & SqlLiteral(strProductCode) & "','" _
                                 & "LoanProtect" & "','" _
                                 & SqlLiteral(txtPaymentMode.Text) & "'," _
                                 & Convert.ToDouble(txtPODSumAssured.Text) & "," _
                                 & iBR_Term & "," _
                                 & Convert.ToInt32(txtOutstandLoanAmt.Text) & "," _
                                 & Convert.ToInt32(txtLoanTenure.Text) & "," _
                                 & Convert.ToDouble(txtFRDRiderCoverageAge1.Text) & "," _
                                 & "0" & "," _
                                 & "0" & "," _
                                 & "0" & "," _
                                 & "0" & "," _
                                 & "0" & "," _
                                 & "0" & "," _
                                 & dBase_PremAmt & "," _
                                 & dADBR_PremAmt & "," _
                                 & dABR_PremAmt & "," _
                                 & dCIBR_PremAmt & "," _
                                 & dNonStdAmt & "," _
                                 & dFinalPremium & "," _
                                 & dServiceTax & "," _
                                 & dEduCess & "," _
                                 & dPremiumArrear & "," _
                                 & dSTEduCessArrear & "," _
                                 & dInterestAmount & "," _
                                 & dTotalFirstPremium & ",'" _
                                 & SqlLiteral(cmbPODECSCity.Text) & "','" _
                                 & SqlLiteral(txtLoanTenure.Text) & "','" & SqlLiteral(cmbDeathBenefit.Text) & "'"


        End If

        ' strSalesChannel is read again from the combo box just before the PQS values use it.
        If B_OBTERO_SaleChannel = False Then
            strSalesChannel = cmbSalesChannel.Text
        Else
            strSalesChannel = cmbSalesChannel.Text
        End If

        If QPEorPQS = "PQS" Then
            ' The eleven values appended here, ADDRESS_PROOF through SALESCHANNEL, must keep the
            ' order of the column list above. Booleans become 'Submitted' or 'Not Submitted', and
            ' TotalFPD goes in unquoted as a number.
            strInsertDataSQL(1) = strInsertDataSQL(1) & ",'" & SqlLiteral(AddressPhotoProof) & "'"
            strInsertDataSQL(1) = strInsertDataSQL(1) & ",'" & SqlLiteral(IdentityProof) & "'"
            strInsertDataSQL(1) = strInsertDataSQL(1) & ",'" & SqlLiteral(PinCode) & "'"
            strInsertDataSQL(1) = strInsertDataSQL(1) & ",'" & SqlLiteral(MicrCode) & "'"
            strInsertDataSQL(1) = strInsertDataSQL(1) & IIf(IsHtWtSubmitted, ",'Submitted'", ",'Not Submitted'")
            strInsertDataSQL(1) = strInsertDataSQL(1) & ",'" & SqlLiteral(IncomeProof) & "'"
            strInsertDataSQL(1) = strInsertDataSQL(1) & IIf(IsSignedBI, ",'Submitted'", ",'Not Submitted'")
            strInsertDataSQL(1) = strInsertDataSQL(1) & IIf(IsNomPropAppointee, ",'Submitted'", ",'Not Submitted'")
            strInsertDataSQL(1) = strInsertDataSQL(1) & "," & TotalFPD
            strInsertDataSQL(1) = strInsertDataSQL(1) & ",'" & SqlLiteral(PayModeFPD) & "','" & SqlLiteral(strSalesChannel) & "'"
        End If
        ' Closes the VALUES list for either mode. A mode other than QPE or PQS would leave slot 1
        ' holding only this parenthesis or its earlier content.
        strInsertDataSQL(1) = strInsertDataSQL(1) & ")"

        If QPEorPQS = "QPE" Then
            strInsertDataSQL(2) = ""
        ElseIf QPEorPQS = "PQS" Then
            ' Copies the first finalApplicationDecision row's rule name, decision, comment and
            ' requirement onto the customer row for this form number.
            strInsertDataSQL(2) = "Update PQS_LA_CUSTOMER_DETAILS set RuleName = '" & SqlLiteral(dsBreLa.Tables("finalApplicationDecision").Rows(0).Item("ruleName")) & "', Decision = '" & SqlLiteral(dsBreLa.Tables("finalApplicationDecision").Rows(0).Item("decision")) & "', Comment ='" & SqlLiteral(dsBreLa.Tables("finalApplicationDecision").Rows(0).Item("comment")) & "', Requirement = '" & SqlLiteral(dsBreLa.Tables("finalApplicationDecision").Rows(0).Item("requirement")) & "' Where APPLICATION_FORM_NO = '" & SqlLiteral(AppNo) & "'"
        End If

        If QPEorPQS = "QPE" Then
            strInsertDataSQL(3) = ""
        ElseIf QPEorPQS = "PQS" Then
            ' The PAN column holds the PAN checkbox caption when IsPan is set, otherwise the Form
            ' 60 caption when IsForm60 is set, otherwise an empty string.
            Dim strPanText As String
            If IsPan = True Then
                strPanText = ChkPan.Text
            ElseIf IsForm60 = True Then
                strPanText = chkFrm60.Text
            Else
                strPanText = ""
            End If

            ' Updates only this product's row, using row ProdSeq-1 of finalProductDecision and
            ' products. For ProdSeq 2 that is row 1, and APPLICATION_NUMBER is replaced by the
            ' rule engine's application number for that product.
            strInsertDataSQL(3) = "Update PQS_LA_PRODUCT_DETAILS set Pan='" & SqlLiteral(strPanText) & "',RuleName = '" & SqlLiteral(dsBreLa.Tables("finalProductDecision").Rows(ProdSeq - 1).Item("ruleName")) & "', Decision = '" & SqlLiteral(dsBreLa.Tables("finalProductDecision").Rows(ProdSeq - 1).Item("decision")) & "', Comment ='" & SqlLiteral(dsBreLa.Tables("finalProductDecision").Rows(ProdSeq - 1).Item("comment")) & "', Requirement = '" & SqlLiteral(dsBreLa.Tables("finalProductDecision").Rows(ProdSeq - 1).Item("requirement")) & "', APPLICATION_NUMBER='" & SqlLiteral(dsBreLa.Tables("products").Rows(ProdSeq - 1).Item("applicationNumber")) & "' Where APPLICATION_FORM_NO = '" & SqlLiteral(AppNo) & "' and PROD_SEQUENCE = " & ProdSeq
        End If

        ' All four slots are sent in one call. In QPE mode slots 2 and 3 are empty strings, and
        ' for a later PQS product slot 0 is empty.
        objDB.ExecuteNonSql(strInsertDataSQL)

        Dim strInsertBreLaDetails(1) As String
        Dim strInsertBreSummaryFPD(1) As String

        ' Every rule decision row is visited, but in QPE mode nothing is written for them.
        For i As Integer = 0 To dsBreLa.Tables("ruleDecisions").Rows.Count - 1

            If QPEorPQS = "QPE" Then

            ElseIf QPEorPQS = "PQS" Then
                ' Each ruleDecisions row carries a zero-based products_Id. Only rows for this
                ' product produce an insert, so with ProdSeq 1 only rows with products_Id 0 are
                ' saved, and other rows send an empty statement.
                If dsBreLa.Tables("ruleDecisions").Rows(i).Item("products_Id") = ProdSeq - 1 Then
                    strInsertBreLaDetails(0) = "Insert into PQS_BRE_DETAILS Values ('" & SqlLiteral(dsBreLa.Tables("products").Rows(ProdSeq - 1).Item("applicationNumber")) & "','" & SqlLiteral(dsBreLa.Tables("ruleDecisions").Rows(i).Item("ruleName")) & "','" & SqlLiteral(dsBreLa.Tables("ruleDecisions").Rows(i).Item("decision")) & "','" & SqlLiteral(dsBreLa.Tables("ruleDecisions").Rows(i).Item("comment")) & "','" & SqlLiteral(dsBreLa.Tables("ruleDecisions").Rows(i).Item("requirement")) & "')"
                Else
                    strInsertBreLaDetails(0) = ""
                End If
                objDB.ExecuteNonSql(strInsertBreLaDetails)
            End If
        Next

        If QPEorPQS = "QPE" Then

        ElseIf QPEorPQS = "PQS" Then
            ' Adds a summary BRE row for this product with an empty rule name, decision ACCEPTED,
            ' comment "Total First Premium" and the product's productFPD as the requirement.
            strInsertBreSummaryFPD(0) = "Insert into PQS_BRE_DETAILS Values ('" & SqlLiteral(dsBreLa.Tables("products").Rows(ProdSeq - 1).Item("applicationNumber")) & "','','ACCEPTED','Total First Premium','" & SqlLiteral(dsBreLa.Tables("products").Rows(ProdSeq - 1).Item("productFPD")) & "')"
            objDB.ExecuteNonSql(strInsertBreSummaryFPD)
        End If


        ' Runs in both modes and passes this product's productFPD from the products table together
        ' with AppNo.
        SetSummaryFPD(dsBreLa.Tables("products").Rows(ProdSeq - 1).Item("productFPD"), AppNo)

        ' In QPE mode dsBreLa refers to the same object as dsQPE, so that DataSet is the one
        ' disposed here.
        dsBreLa.Dispose()


    End Sub

    ''' <summary>
    ''' Concatenating with an empty string turns Nothing into "" before the replace. Each single
    ''' quote is doubled so the value stays inside a quoted SQL literal; for example, O'Neil becomes
    ''' O''Neil.
    ''' </summary>
    Private Shared Function SqlLiteral(ByVal value As Object) As String
        Return Replace(value & "", "'", "''")
    End Function

End Class
