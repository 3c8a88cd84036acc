Imports System.Data.OleDb
Imports iTextSharp.text
Imports iTextSharp.text.pdf
Imports System.text
Imports System.Data.SqlClient

Partial Public Class FutureSecure
    Inherits Product
    ''' <summary>
    ''' Writes one product of an application to the database, for either QPE or PQS mode. QPE takes
    ''' its rule results from the in-memory dsQPE and writes to the QPE tables under form number
    ''' '1'. PQS reads the rule results XML from strFilePath and recalculates the premium. It then
    ''' writes rows for AppNo: a customer row for the first product only, a product row, decision
    ''' updates, one BRE row per matching rule and a summary row. ProdSeq is 1-based, and row
    ''' ProdSeq - 1 of each per-product XML table belongs to this product.
    ''' </summary>
    Public Overrides Sub InsertApplicantData(ByVal QPEorPQS As String, Optional ByVal ProdSeq As Integer = 1)
        Dim dsXML As New DataSet
        Dim dt As Date
        Dim i As Integer
        Dim re As System.Data.XmlReadMode
        Dim strInsertRuleDecision(), strSummary() As String
        Dim temp, temp1 As String
        Dim nsaparrear, totpremarrears, cumpremarrears As Double

        ' The Yes/No text in temp1 is what both customer inserts write to the DISTANCEMARKET
        ' column.
        If Convert.ToBoolean(DistanceMarket) = True Then
            temp1 = "Yes"
        Else
            temp1 = "No"
        End If

        ' In QPE mode dsXML points to the same DataSet object as dsQPE, so every table lookup
        ' below reads dsQPE.
        If QPEorPQS = "QPE" Then
            dsXML = dsQPE
        Else
            re = dsXML.ReadXml(strFilePath)
        End If

        ' CalcPrem runs first so the premium, tax and arrear fields written below match the
        ' current screen. Only the first product clears old rows for AppNo; later products of the
        ' same save keep the rows already written. strDeleteExitingData needs at least three
        ' elements. The BRE delete compares the right-hand characters, so AppNo "12345" (length 5)
        ' also removes rows whose APPLICATION_NO is "AB12345".
        If QPEorPQS = "PQS" Then
            CalcPrem()
            If ProdSeq = 1 Then
                strDeleteExitingData(0) = "Delete * from PQS_LA_CUSTOMER_DETAILS where APPLICATION_FORM_NO='" & AppNo & "'"
                strDeleteExitingData(1) = "Delete * from PQS_LA_PRODUCT_DETAILS where APPLICATION_FORM_NO='" & AppNo & "'"
                strDeleteExitingData(2) = "Delete * from PQS_BRE_DETAILS where Right([APPLICATION_NO]," & AppNo.Length & ")='" & AppNo & "'"
                objDB.ExecuteNonSql(strDeleteExitingData)
            End If
        End If

        ' ''-------This block of code checks whether this is the first product being added. If so, it
        ' ''-------creates the Customer master and inserts other details as well.
        ' ''-------The first product could be a staff or non staff product.
        If QPEorPQS = "QPE" Then
            ' The staff and non-staff statements differ only in the STAFF value. ProposerNRI takes
            ' the NoServiceTax flag as Yes/No. Doubling single quotes keeps names such as O'Neil
            ' inside the string literal. The birth date is written as a #MM/dd/yyyy# date literal
            ' in invariant culture, so the month comes first whatever the machine's locale.
            If Staff Then
                strInsertDataSQL(0) = "insert into QPE_LA_CUSTOMER_DETAILS (" & _
                                "APPLICATION_FORM_NO," & _
                                "FIRST_NAME," & _
                                "LAST_NAME," & _
                                "DOB," & _
                                "GENDER," & _
                                "AGE," & _
                                "AGE_PROOF," & _
                                "MARITAL_STATUS," & _
                                "STAFF,ProposerNRI,DISTANCEMARKET" & _
                                ") " & "values('" & 1 & "','" & _
                                Replace(FirstName, "'", "''") & "','" & _
                                Replace(LastName, "'", "''") & "',#" & _
                                CDate(DateOfBirth).ToString("MM\/dd\/yyyy", System.Globalization.CultureInfo.InvariantCulture) & "#,'" & _
                                Gender & "'," & _
                                Age & ",'" & _
                                AgeProof & "','" & _
                                MaritalStatus & "','Yes','" & _
                                IIf(NoServiceTax = True, "Yes", "No") & "','" & _
                                temp1 & "')"
            Else
                ' Same as the staff statement except STAFF is 'No'.
                strInsertDataSQL(0) = "insert into QPE_LA_CUSTOMER_DETAILS (" & _
                                "APPLICATION_FORM_NO," & _
                                "FIRST_NAME," & _
                                "LAST_NAME," & _
                                "DOB," & _
                                "GENDER," & _
                                "AGE," & _
                                "AGE_PROOF," & _
                                "MARITAL_STATUS," & _
                                "STAFF,ProposerNRI,DISTANCEMARKET" & _
                                ") " & "values('" & 1 & "','" & _
                                Replace(FirstName, "'", "''") & "','" & _
                                Replace(LastName, "'", "''") & "',#" & _
                                CDate(DateOfBirth).ToString("MM\/dd\/yyyy", System.Globalization.CultureInfo.InvariantCulture) & "#,'" & _
                                Gender & "'," & _
                                Age & ",'" & _
                                AgeProof & "','" & _
                                MaritalStatus & "','No','" & _
                                IIf(NoServiceTax = True, "Yes", "No") & "','" & _
                                temp1 & "')"
            End If
        ElseIf QPEorPQS = "PQS" Then
            ' The customer row is inserted only for the first product. Later products leave slot 0
            ' empty and reuse that row.
            If ProdSeq = 1 Then
                If Staff Then
                    ' APPLICATION_DATE is Date.Today in its default string form, quoted as text
                    ' rather than written as a # date literal.
                    strInsertDataSQL(0) = "insert into PQS_LA_CUSTOMER_DETAILS (" & _
                                    "APPLICATION_FORM_NO," & _
                                    "APPLICATION_DATE," & _
                                    "FIRST_NAME," & _
                                    "LAST_NAME," & _
                                    "DOB," & _
                                    "GENDER," & _
                                    "AGE," & _
                                    "AGE_PROOF," & _
                                    "MARITAL_STATUS," & _
                                    "STAFF,ProposerNRI,DISTANCEMARKET" & _
                                    ") " & "values('" & _
                                    AppNo & "','" & _
                                    Date.Today & "','" & _
                                    Replace(FirstName, "'", "''") & "','" & _
                                    Replace(LastName, "'", "''") & "',#" & _
                                    CDate(DateOfBirth).ToString("MM\/dd\/yyyy", System.Globalization.CultureInfo.InvariantCulture) & "#,'" & _
                                    Gender & "'," & _
                                    Age & ",'" & _
                                    AgeProof & "','" & _
                                    MaritalStatus & "','Yes','" & _
                                    IIf(NoServiceTax = True, "Yes", "No") & "','" & _
                                    temp1 & "')"
                Else
                    strInsertDataSQL(0) = "insert into PQS_LA_CUSTOMER_DETAILS (" & _
                                    "APPLICATION_FORM_NO," & _
                                    "APPLICATION_DATE," & _
                                    "FIRST_NAME," & _
                                    "LAST_NAME," & _
                                    "DOB," & _
                                    "GENDER," & _
                                    "AGE," & _
                                    "AGE_PROOF," & _
                                    "MARITAL_STATUS," & _
                                    "STAFF,ProposerNRI,DISTANCEMARKET" & _
                                    ") " & "values('" & _
                                    AppNo & "','" & _
                                    Date.Today & "','" & _
                                    Replace(FirstName, "'", "''") & "','" & _
                                    Replace(LastName, "'", "''") & "',#" & _
                                    CDate(DateOfBirth).ToString("MM\/dd\/yyyy", System.Globalization.CultureInfo.InvariantCulture) & "#,'" & _
                                    Gender & "'," & _
                                    Age & ",'" & _
                                    AgeProof & "','" & _
                                    MaritalStatus & "','No','" & _
                                    IIf(NoServiceTax = True, "Yes", "No") & "','" & _
                                    temp1 & "')"
                End If
            Else
                ' The slot layout stays the same in both modes and for every product. Slot 0 holds
                ' the customer insert, 1 the product insert, 2 the customer decision update and 3
                ' the product decision update.
                strInsertDataSQL(0) = ""
            End If
        End If

        ' The commencement date is rebuilt from the three combos. Integer.Parse throws on
        ' non-numeric text, and New Date throws on an impossible combination such as day 31 with
        ' month 2.
        dt = New Date(Integer.Parse(cmbPODPCYear.Text), Integer.Parse(cmbPODPCMonth.Text), Integer.Parse(cmbPODPCDay.Text))

        ' A "Standard" age proof in the first applicant row carries no extra charge. Otherwise the
        ' NSAP charge is added, so dFinalPremium 10000 with dNSAPCharges 250 stores 10250 as the
        ' instalment, and the cumulative first premium switches to the XRT total.
        If dsXML.Tables("applicant").Rows(0)("ageProofType") = "Standard" Then
            nsaparrear = 0
            totpremarrears = dFinalPremium
            cumpremarrears = dTotalFirstPremWOXRT
        Else
            nsaparrear = dNSAPCharges
            totpremarrears = dFinalPremium + dNSAPCharges
            cumpremarrears = dTotalFirstPremXRT
        End If

        If Common.B_OBTERO_SaleChannel = False Then
            strSalesChannel = cmbSalesChannel.Text
        Else
            strSalesChannel = cmbSalesChannel.Text
        End If

        If QPEorPQS = "QPE" Then
            ' Values map to columns by position, so both lists must change together.
            ' NONSTDAGEPROOFEXTRA takes nsaparrear, T_PREMIUM_INSTALLMENT takes totpremarrears and
            ' TOTAL_FIRST_PREMIUM takes cumpremarrears. Amounts and terms go in unquoted, so the
            ' SQL reads them as numbers. The statement stops after the ECS city value; the sales
            ' channel and closing parenthesis are appended further down.
            strInsertDataSQL(1) = "insert into QPE_LA_PRODUCT_DETAILS (" & _
                "APPLICATION_FORM_NO, " & _
                "PROD_SEQUENCE, " & _
                "APPLICATION_NUMBER, " & _
                "PRODUCT_CODE, " & _
                "PROD_NAME, " & _
                "MODEOFPAYMENT, " & _
                "BASEPLANSUMASSURED, " & _
                "PRODUCTTERM, " & _
                "T_AMOUNTOFCOVER, " & _
                "T_COVERAGETERM, " & _
                "T_COVERAGETILLAGE, " & _
                        "ADBR_SA, " & _
                        "ADBR_TERM, " & _
                        "T_ADBR_COVERAGE_TILL_AGE, " & _
                        "ABR_SA, " & _
                        "ABR_TERM, " & _
                        "T_ABR_COVERAGE_TILL_AGE, " & _
                        "CIR_SA, " & _
                        "CIR_TERM, " & _
                        "T_CIR_COVERAGE_TILL_AGE, " & _
                "POLICY_COMMENCE_DATE, " & _
                "BASEPREMIUM, " & _
                        "T_ADBR_PREMIUM, " & _
                        "T_ABR_PREMIUM, " & _
                        "T_CIR_PREMIUM, " & _
                "NONSTDAGEPROOFEXTRA, " & _
                "T_PREMIUM_INSTALLMENT,SERVICETAX,EDUCESS,PREMIUMARREAR,STANDEDUCESSARREARS, INTERESTAMOUNT, " & _
                "TOTAL_FIRST_PREMIUM, " & _
                "ECSCITY_UI" & _
                    ",SALESCHANNEL) " & _
                    "values('" & 1 & "'," & _
                    ProdSeq & ",'" & _
                    "APP" & 1 & "','" & _
                    "E03" & "','" & _
                    "Future Secure" & "','" & _
                    cmbPODPaymentMode.Text & "'," & _
                    txtPODSumAssured.Text & "," & _
                    cmbPODTermofIllustration.Text & "," & _
                    txtFRDRiderSumAssured1.Text & "," & _
                    txtFRDRiderCoverageTerm1.Text & "," & _
                    txtFRDRiderCoverageAge1.Text & "," & _
                    txtFRDRiderSumAssured2.Text & "," & _
                    txtFRDRiderCoverageTerm2.Text & "," & _
                    txtFRDRiderCoverageAge2.Text & "," & _
                    txtFRDRiderSumAssured3.Text & "," & _
                    txtFRDRiderCoverageTerm3.Text & "," & _
                    txtFRDRiderCoverageAge3.Text & "," & _
                    txtFRDRiderSumAssured4.Text & "," & _
                    txtFRDRiderCoverageTerm4.Text & "," & _
                    txtFRDRiderCoverageAge4.Text & ",#" & _
                    dt.ToString("MM\/dd\/yyyy", System.Globalization.CultureInfo.InvariantCulture) & "#," & _
                    dFSPremDouble & "," & _
                    dADBRPremDouble & "," & _
                    dIBRPremDouble & "," & _
                    dCIRPremDouble & "," & _
                    nsaparrear & "," & _
                    totpremarrears & "," & _
                    dServiceTax & "," & _
                    dEduCess & "," & _
                    dPremiumArrear & "," & _
                    dSTEduCessArrear & "," & _
                    dInterestAmount & "," & _
                    cumpremarrears & _
                    ",'" & cmbPODECSCity.Text & "'"

        ElseIf QPEorPQS = "PQS" Then
            ' AppNo fills both APPLICATION_FORM_NO and APPLICATION_NUMBER here. The later product
            ' update in slot 3 replaces APPLICATION_NUMBER with the value from the rule XML. The
            ' ten extra columns before SALESCHANNEL get their values from the PQS-only appends
            ' that follow.
            strInsertDataSQL(1) = "insert into PQS_LA_PRODUCT_DETAILS (" & _
                "APPLICATION_FORM_NO, " & _
                "PROD_SEQUENCE, " & _
                "APPLICATION_NUMBER, " & _
                "PRODUCT_CODE, " & _
                "PROD_NAME, " & _
                "MODEOFPAYMENT, " & _
                "BASEPLANSUMASSURED, " & _
                "PRODUCTTERM, " & _
                "T_AMOUNTOFCOVER, " & _
                "T_COVERAGETERM, " & _
                "T_COVERAGETILLAGE, " & _
                        "ADBR_SA, " & _
                        "ADBR_TERM, " & _
                        "T_ADBR_COVERAGE_TILL_AGE, " & _
                        "ABR_SA, " & _
                        "ABR_TERM, " & _
                        "T_ABR_COVERAGE_TILL_AGE, " & _
                        "CIR_SA, " & _
                        "CIR_TERM, " & _
                        "T_CIR_COVERAGE_TILL_AGE, " & _
                "POLICY_COMMENCE_DATE, " & _
                "BASEPREMIUM, " & _
                        "T_ADBR_PREMIUM, " & _
                        "T_ABR_PREMIUM, " & _
                        "T_CIR_PREMIUM, " & _
                "NONSTDAGEPROOFEXTRA, " & _
                "T_PREMIUM_INSTALLMENT,SERVICETAX,EDUCESS,PREMIUMARREAR,STANDEDUCESSARREARS, INTERESTAMOUNT, " & _
                "TOTAL_FIRST_PREMIUM, " & _
                "ECSCITY_UI, " & _
                "ADDRESS_PROOF,IDENTITY_PROOF,PIN_CODE,MICR_CODE,HT_WT,INCOME_PROOF,EBI_PROOF,NOM_AP, COLLECTEDPRODUCTFPD, MODEOFPAYMENTFPD,SALESCHANNEL" & _
                    ") " & _
                    "values('" & _
                    AppNo & "'," & _
                    ProdSeq & ",'" & _
                    AppNo & "','" & _
                    "E03" & "','" & _
                    "Future Secure" & "','" & _
                    cmbPODPaymentMode.Text & "'," & _
                    txtPODSumAssured.Text & "," & _
                    cmbPODTermofIllustration.Text & "," & _
                    txtFRDRiderSumAssured1.Text & "," & _
                    txtFRDRiderCoverageTerm1.Text & "," & _
                    txtFRDRiderCoverageAge1.Text & "," & _
                    txtFRDRiderSumAssured2.Text & "," & _
                    txtFRDRiderCoverageTerm2.Text & "," & _
                    txtFRDRiderCoverageAge2.Text & "," & _
                    txtFRDRiderSumAssured3.Text & "," & _
                    txtFRDRiderCoverageTerm3.Text & "," & _
                    txtFRDRiderCoverageAge3.Text & "," & _
                    txtFRDRiderSumAssured4.Text & "," & _
                    txtFRDRiderCoverageTerm4.Text & "," & _
                    txtFRDRiderCoverageAge4.Text & ",#" & _
                    dt.ToString("MM\/dd\/yyyy", System.Globalization.CultureInfo.InvariantCulture) & "#," & _
                    dFSPremDouble & "," & _
                    dADBRPremDouble & "," & _
                    dIBRPremDouble & "," & _
                    dCIRPremDouble & "," & _
                    nsaparrear & "," & _
                    totpremarrears & "," & _
                    dServiceTax & "," & _
                    dEduCess & "," & _
                    dPremiumArrear & "," & _
                    dSTEduCessArrear & "," & _
                    dInterestAmount & "," & _
                    cumpremarrears & ",'" & _
                    cmbPODECSCity.Text & "'"
        End If

        ' Appends the values in the same order as the extra PQS columns. The three document flags
        ' are stored as "Submitted" or "Not Submitted", and LoadDataonProduct sets a flag back to
        ' True only for the exact text "Submitted". TotalFPD is appended without quotes, as a
        ' number.
        If QPEorPQS = "PQS" Then
            strInsertDataSQL(1) = strInsertDataSQL(1) & ",'" & AddressPhotoProof & "'"
            strInsertDataSQL(1) = strInsertDataSQL(1) & ",'" & IdentityProof & "'"
            strInsertDataSQL(1) = strInsertDataSQL(1) & ",'" & PinCode & "'"
            strInsertDataSQL(1) = strInsertDataSQL(1) & ",'" & MicrCode & "'"
            strInsertDataSQL(1) = strInsertDataSQL(1) & IIf(IsHtWtSubmitted, ",'" & "Submitted" & "'", ",'" & "Not Submitted" & "'")
            strInsertDataSQL(1) = strInsertDataSQL(1) & ",'" & IncomeProof & "'"
            strInsertDataSQL(1) = strInsertDataSQL(1) & IIf(IsSignedBI, ",'" & "Submitted" & "'", ",'" & "Not Submitted" & "'")
            strInsertDataSQL(1) = strInsertDataSQL(1) & IIf(IsNomPropAppointee, ",'" & "Submitted" & "'", ",'" & "Not Submitted" & "'")
            strInsertDataSQL(1) = strInsertDataSQL(1) & "," & TotalFPD
            strInsertDataSQL(1) = strInsertDataSQL(1) & ",'" & PayModeFPD & "'"
        End If
        ' SALESCHANNEL is last in both column lists, so one append closes either mode's insert.
        strInsertDataSQL(1) = strInsertDataSQL(1) & ",'" & strSalesChannel & "')"

        If QPEorPQS = "QPE" Then
            strInsertDataSQL(2) = ""
        ElseIf QPEorPQS = "PQS" Then
            ' Takes the application-level decision from the first finalApplicationDecision row.
            ' Appending "" turns a DBNull field into an empty string before its quotes are
            ' doubled. For ProdSeq above 1 the update finds the customer row written by the first
            ' product.
            strInsertDataSQL(2) = "Update PQS_LA_CUSTOMER_DETAILS set RuleName = '" & _
                     Replace(dsXML.Tables("finalApplicationDecision").Rows(0)("ruleName") & "", "'", "''") & "', Decision = '" & _
                     Replace(dsXML.Tables("finalApplicationDecision").Rows(0)("decision") & "", "'", "''") & "', Comment ='" & _
                     Replace(dsXML.Tables("finalApplicationDecision").Rows(0)("comment") & "", "'", "''") & "', Requirement = '" & _
                     Replace(dsXML.Tables("finalApplicationDecision").Rows(0)("requirement") & "", "'", "''") & "' Where APPLICATION_FORM_NO = '" & AppNo & "'"
        End If

        If QPEorPQS = "QPE" Then
            strInsertDataSQL(3) = ""
        ElseIf QPEorPQS = "PQS" Then
            ' At most one of the three flags is expected to be set, and this order picks PAN, then
            ' Form 60, then the NRI declaration. The checkbox caption itself is stored. On reload,
            ' a flag is set again only if this text, trimmed and upper-cased, equals the value
            ' LoadDataonProduct compares it with.
            If IsPan = True Then
                temp = ChkPan.Text
            ElseIf IsForm60 = True Then
                temp = chkFrm60.Text
            ElseIf IsPanDeclarationNRI = True Then
                temp = ChkNRI.Text
            Else
                temp = ""
            End If
            ' The decision fields come from row ProdSeq - 1 of finalProductDecision. The WHERE
            ' clause filters on both form number and PROD_SEQUENCE, so only the product row
            ' inserted above changes.
            strInsertDataSQL(3) = "Update PQS_LA_PRODUCT_DETAILS set Pan='" & temp & "',RuleName = '" & _
                Replace(dsXML.Tables("finalProductDecision").Rows(ProdSeq - 1)("ruleName") & "", "'", "''") & "', Decision = '" & _
                Replace(dsXML.Tables("finalProductDecision").Rows(ProdSeq - 1)("decision") & "", "'", "''") & "', Comment ='" & _
                Replace(dsXML.Tables("finalProductDecision").Rows(ProdSeq - 1)("comment") & "", "'", "''") & "', Requirement = '" & _
                Replace(dsXML.Tables("finalProductDecision").Rows(ProdSeq - 1)("requirement") & "", "'", "''") & "', APPLICATION_NUMBER='" & _
                dsXML.Tables("products").Rows(ProdSeq - 1)("applicationNumber") & "' Where APPLICATION_FORM_NO = '" & AppNo & "' and PROD_SEQUENCE = " & ProdSeq
        End If

        ' The updates in slots 2 and 3 change rows that the inserts in slots 0 and 1, or an
        ' earlier product, create, so they rely on being run in array order.
        objDB.ExecuteNonSql(strInsertDataSQL)

        ' Each PQS rule decision whose products_Id equals ProdSeq - 1 becomes one BRE row; with
        ' ProdSeq 2, only rows with products_Id 1 are inserted. Values go in by position as
        ' application number, rule name, decision, comment and requirement. QPE mode writes no
        ' rule rows.
        ReDim strInsertRuleDecision(1)
        For i = 0 To dsXML.Tables("ruleDecisions").Rows.Count - 1
            If QPEorPQS = "QPE" Then
            ElseIf QPEorPQS = "PQS" Then
                If dsXML.Tables("ruleDecisions").Rows(i)("products_Id") = ProdSeq - 1 Then
                    strInsertRuleDecision(0) = "Insert into PQS_BRE_DETAILS Values ('" & _
                    dsXML.Tables("products").Rows(ProdSeq - 1)("applicationNumber") & "','" & _
                    Replace(dsXML.Tables("ruleDecisions").Rows(i)("ruleName") & "", "'", "''") & "','" & _
                    Replace(dsXML.Tables("ruleDecisions").Rows(i)("decision") & "", "'", "''") & "','" & _
                    Replace(dsXML.Tables("ruleDecisions").Rows(i)("comment") & "", "'", "''") & "','" & _
                    Replace(dsXML.Tables("ruleDecisions").Rows(i)("requirement") & "", "'", "''") & "')"
                Else
                    strInsertRuleDecision(0) = ""
                End If
                objDB.ExecuteNonSql(strInsertRuleDecision)
            End If
        Next

        ' The summary row puts the product's first premium due in the requirement position, with
        ' an empty rule name, decision ACCEPTED and the comment "Total First Premium". A later
        ' first-product save clears it again through the suffix-matched BRE delete.
        ReDim strSummary(1)
        If QPEorPQS = "QPE" Then
        ElseIf QPEorPQS = "PQS" Then
            strSummary(0) = "Insert into PQS_BRE_DETAILS Values ('" & dsXML.Tables("products").Rows(ProdSeq - 1)("applicationNumber") & "','','ACCEPTED','" & "Total First Premium" & "','" & dsXML.Tables("products").Rows(ProdSeq - 1)("productFPD") & "')"
            objDB.ExecuteNonSql(strSummary)
        End If

        ' Runs in both modes. In QPE mode the first premium comes from row ProdSeq - 1 of dsQPE's
        ' products table.
        SetSummaryFPD(dsXML.Tables("products").Rows(ProdSeq - 1)("productFPD"), AppNo)

        dsXML.Dispose()
    End Sub

End Class
