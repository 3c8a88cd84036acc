Imports System.Data
Imports System.Data.SqlClient
Partial Public Class FamilyIncomeSolutionModerate
    Inherits Product

    ''' <summary>
    ''' Writes this product's applicant and product rows to either the QPE or the PQS tables, then
    ''' copies underwriting decisions from a DataSet onto them. ProdSeq is the 1-based position of
    ''' this product in the application. Only sequence 1 clears old rows and writes the customer
    ''' row, so later products add to what the first one saved. The product row reads
    ''' dblProduct1SumAssured, dblProduct2SumAssured and EbiInput, which generateInput fills, so
    ''' generateInput must have run first for the saved values to be current.
    ''' </summary>
    Public Overrides Sub InsertApplicantData(ByVal QPEorPQS As String, Optional ByVal ProdSeq As Integer = 1)
        Dim arrSQL(), strPaymentMode, strPAN As String
        Dim i As Integer
        Dim added As System.Data.XmlReadMode

        strPaymentMode = cmbPaymentMode.Text
        ' On a PQS save of the first product, the application's existing customer, product and
        ' rule-decision rows are removed first, so saving again replaces rows rather than adding
        ' duplicates. Doubling single quotes keeps the form number inside its quoted literal.
        If QPEorPQS = "PQS" Then
            If ProdSeq = 1 Then
                strDeleteExitingData(0) = "Delete * from PQS_LA_CUSTOMER_DETAILS where APPLICATION_FORM_NO='" & Replace(AppNo, "'", "''") & "'" 'FOR CUSTOMER DETAILS
                strDeleteExitingData(1) = "Delete * from PQS_LA_PRODUCT_DETAILS where APPLICATION_FORM_NO='" & Replace(AppNo, "'", "''") & "'" 'FOR PRODUCT DETAILS
                ' Rule-decision rows are matched on a number built around the form number. For
                ' example, form 12345 gives CM12345AP0101.
                strDeleteExitingData(2) = "Delete * from PQS_BRE_DETAILS where [APPLICATION_NO]='CM" & Replace(AppNo, "'", "''") & "AP0101'"
                objDB.ExecuteNonSql(strDeleteExitingData)
            End If
        End If
        ' QPE rows are written with the literal form number 1 instead of AppNo. The Staff and
        ' non-Staff branches differ only in the STAFF value, Yes or No.
        If QPEorPQS = "QPE" Then
            If Staff Then
                ' DateOfBirth is formatted month first with the invariant culture between #
                ' delimiters, so that literal does not depend on the machine's culture. Date.Today
                ' is concatenated with the current culture's format. CDate throws if DateOfBirth
                ' is not a valid date.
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
                                  "STAFF) " & _
                                  "values(" & _
                                  "'" & 1 & "'," & _
                                  "'" & Date.Today & "'," & _
                                  "'" & Replace(FirstName, "'", "''") & "'," & _
                                  "'" & Replace(LastName, "'", "''") & "'," & _
                                  "#" & CDate(DateOfBirth).ToString("MM\/dd\/yyyy", System.Globalization.CultureInfo.InvariantCulture) & "#," & _
                                  "'" & Gender & "'," & _
                                  Age & "," & _
                                  "'" & AgeProof & "'," & _
                                  "'" & MaritalStatus & "'," & _
                                  "'" & "Yes" & "')"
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
                                  "STAFF) " & _
                                  "values(" & _
                                  "'" & 1 & "'," & _
                                  "'" & Date.Today & "'," & _
                                  "'" & Replace(FirstName, "'", "''") & "'," & _
                                  "'" & Replace(LastName, "'", "''") & "'," & _
                                  "#" & CDate(DateOfBirth).ToString("MM\/dd\/yyyy", System.Globalization.CultureInfo.InvariantCulture) & "#," & _
                                  "'" & Gender & "'," & _
                                  Age & "," & _
                                  "'" & AgeProof & "'," & _
                                  "'" & MaritalStatus & "'," & _
                                  "'" & "No" & "')"
            End If
        ElseIf QPEorPQS = "PQS" Then
            ' PQS customer data is keyed by AppNo, the same form number the earlier delete uses,
            ' so the new row takes the place of the deleted one.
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
                                  "STAFF) " & _
                                  "values(" & _
                                  "'" & Replace(AppNo, "'", "''") & "'," & _
                                  "'" & Date.Today & "'," & _
                                  "'" & Replace(FirstName, "'", "''") & "'," & _
                                  "'" & Replace(LastName, "'", "''") & "'," & _
                                  "#" & CDate(DateOfBirth).ToString("MM\/dd\/yyyy", System.Globalization.CultureInfo.InvariantCulture) & "#," & _
                                  "'" & Gender & "'," & _
                                  Age & "," & _
                                  "'" & AgeProof & "'," & _
                                  "'" & MaritalStatus & "'," & _
                                  "'" & "Yes" & "')"
                Else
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
                                      "STAFF) " & _
                                      "values(" & _
                                      "'" & Replace(AppNo, "'", "''") & "'," & _
                                      "'" & Date.Today & "'," & _
                                      "'" & Replace(FirstName, "'", "''") & "'," & _
                                      "'" & Replace(LastName, "'", "''") & "'," & _
                                      "#" & CDate(DateOfBirth).ToString("MM\/dd\/yyyy", System.Globalization.CultureInfo.InvariantCulture) & "#," & _
                                      "'" & Gender & "'," & _
                                      Age & "," & _
                                      "'" & AgeProof & "'," & _
                                      "'" & MaritalStatus & "'," & _
                                      "'" & "No" & "')"
                End If
            Else
                ' Later products put an empty string in slot 0, so the customer row comes only
                ' from sequence 1.
                strInsertDataSQL(0) = ""
            End If
        End If

        ' The product insert is built in three parts: the branch-specific columns here, a shared
        ' tail appended after the If, and a closing run of zeros. Values must stay in the same
        ' count and order as the column list, so adding a column means adding its value at the
        ' matching place in the tail too.
        If QPEorPQS = "QPE" Then
            ' For QPE, TOTAL_FIRST_PREMIUM and ANNUALPREMIUM both take the modal premium text,
            ' PROTECTOR and PRESERVER take IncomeFundPer and MoneyMarketPer, and
            ' BASEPLANSUMASSURED is 0. The text box and ppt go in unquoted, so they must hold
            ' numeric text for the statement to parse.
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
                              ") values('" & 1 & "'," & _
                              "0,0," & _
                              0 & ",'" & "Fixed" & "'," & _
                              ProdSeq & ",'" & _
                              "APP" & 1 & "','" & _
                              strProductCode & "','" & _
                              "Systematic Retirement Solution" & "','" & _
                              strPaymentMode & "'," & _
                              txtModalPremium.Text & "," & _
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
                              txtModalPremium.Text & "," & _
                              Integer.Parse(ppt) & "," & _
                              0



            'Changes of Convert.ToInt64(String.Empty) by 0 at the time of Independence Day on 14-08-2008

        ElseIf QPEorPQS = "PQS" Then
            ' For PQS, the seven fund columns from MAXIMISER to FLEXIBAL take fund fractions from
            ' EbiInput, of which generateInput sets MultiCapGrowthPCT to 0.35 and IncomePCT to
            ' 0.65. PAYMENTTERM gets the premium payment term that generateInput fixes at 5.
            ' BASEPLANSUMASSURED is the sum of both products' cover, for example 700000 ULIP plus
            ' 5000000 traditional gives 5700000. TotalFPD is written unquoted, so it must be
            ' numeric text.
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
                                       "TOTAL_FIRST_PREMIUM," & _
                                    " ANNUALPREMIUM," & _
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
                                       ") values(" & 1 & ",'" & _
                                       AppNo & "'," & _
                                       "0,0," & _
                                       0 & ",'" & _
                                       "Fixed" & "'," & _
                                       ProdSeq & ",'" & _
                                       AppNo & "','" & _
                                       strProductCode & "','" & _
                                       StrProductName & "','" & _
                                       strPaymentMode & "'," & _
                                       TotalFPD & "," & _
                                       txtAnnualPremium.Text & "," & _
            EbiInput.MultiCapGrowthPCT & "," & _
            EbiInput.MultiCapBalPCT & "," & _
            EbiInput.IncomePCT & "," & _
            EbiInput.MoneyMarketPCT & "," & _
            EbiInput.BluechipPCT & "," & _
            EbiInput.OpportunityPCT & "," & _
            EbiInput.MaximizerPCT & "," & _
                                       0 & "," & _
                                       0 & "," & _
                                       0 & "," & _
                                       0 & "," & _
                                       0 & "," & _
                                       Integer.Parse(EbiInput.PremiumPaymentTerm) & "," & _
                                       dblProduct1SumAssured + dblProduct2SumAssured

            ' These ten values fill ADDRESS_PROOF through MODEOFPAYMENTFPD in column order. Each
            ' Boolean flag becomes the text Submitted or Not Submitted, and LoadDataonProduct
            ' reads it back as True only for the exact text Submitted.
            strInsertDataSQL(1) &= ",'" & AddressPhotoProof & "'"
            strInsertDataSQL(1) &= ",'" & IdentityProof & "'"
            strInsertDataSQL(1) &= ",'" & PinCode & "'"

            strInsertDataSQL(1) &= ",'" & MicrCode & "'"
            strInsertDataSQL(1) &= IIf(IsHtWtSubmitted, ",'Submitted'", ",'Not Submitted'")
            strInsertDataSQL(1) &= ",'" & IncomeProof & "'"
            strInsertDataSQL(1) &= IIf(IsSignedBI, ",'Submitted'", ",'Not Submitted'")
            strInsertDataSQL(1) &= IIf(IsNomPropAppointee, ",'Submitted'", ",'Not Submitted'")
            ' TotalFPD is written a second time here, as COLLECTEDPRODUCTFPD, which is the column
            ' LoadDataonProduct reads back into TotalFPD.
            strInsertDataSQL(1) &= "," & TotalFPD
            strInsertDataSQL(1) &= ",'" & PayModeFPD & "'"


        End If

        ' From here both branches share the same tail: PRODUCTTERM, MODALPREMIUM, six zero rider
        ' sums and terms, and the quoted sales channel.
        strInsertDataSQL(1) &= "," & EbiInput.Term
        strInsertDataSQL(1) &= "," & txtModalPremium.Text
        strInsertDataSQL(1) &= "," & 0
        strInsertDataSQL(1) &= "," & 0
        strInsertDataSQL(1) &= "," & 0
        strInsertDataSQL(1) &= "," & 0
        strInsertDataSQL(1) &= "," & 0
        strInsertDataSQL(1) &= "," & 0
        strInsertDataSQL(1) &= ",'" & cmbSalesChannel.Text & "'"

        'With MDC, Mahila Shakti and SAP we got the ECS City attribute
        strInsertDataSQL(1) &= ",'" & IIf(cmbPaymentMode.Text = "Monthly-ECS", cmbPODECSCity.Text, "")
        ' Both ECS city columns get the chosen city only when the payment mode is exactly
        ' Monthly-ECS, the same check LoadDataonProduct uses to show the city combo. Any other
        ' mode stores empty strings. The quote opened here is closed by the next statement, which
        ' also adds the nine zeros for MAXIMISER2 through MAXIMISER52 and ends the values list.
        strInsertDataSQL(1) &= "','" & IIf(cmbPaymentMode.Text = "Monthly-ECS", cmbPODECSCity.Text, "")
        '------------------------------------------------------------------------------------
        strInsertDataSQL(1) = strInsertDataSQL(1) & "'," & 0 & "," & _
                              0 & "," & _
                              0 & "," & _
                              0 & "," & _
                              0 & "," & _
                              0 & "," & _
                              0 & "," & _
                              0 & "," & _
                              0 & ")"


        'Fetching Decision And Comment    
        Dim dsSearch As New System.Data.DataSet

        ' QPE decisions come from the in-memory dsQPE, while PQS decisions are read from the XML
        ' file at strFilePath into the new DataSet. The PQS path needs finalApplicationDecision,
        ' finalProductDecision, products and ruleDecisions tables, and the QPE path still reads
        ' ruleDecisions and products below.
        If QPEorPQS = "QPE" Then
            dsSearch = dsQPE
        Else
            added = dsSearch.ReadXml(strFilePath)
        End If

        If QPEorPQS = "QPE" Then
            strInsertDataSQL(2) = ""
        ElseIf QPEorPQS = "PQS" Then
            ' The customer row takes the first row of finalApplicationDecision. Appending an empty
            ' string turns comment and requirement into strings before their quotes are doubled.
            strInsertDataSQL(2) = "Update PQS_LA_CUSTOMER_DETAILS set RuleName = '" & dsSearch.Tables("finalApplicationDecision").Rows(0)("ruleName") & _
                                "', Decision = '" & dsSearch.Tables("finalApplicationDecision").Rows(0)("decision") & _
                                "', Comment ='" & Replace(dsSearch.Tables("finalApplicationDecision").Rows(0)("comment") & "", "'", "''") & _
                                "', Requirement = '" & Replace(dsSearch.Tables("finalApplicationDecision").Rows(0)("requirement") & "", "'", "''") & "' Where APPLICATION_FORM_NO = '" & Replace(AppNo, "'", "''") & "'"
        End If
        If QPEorPQS = "QPE" Then
            strInsertDataSQL(3) = ""
        ElseIf QPEorPQS = "PQS" Then

            ' The stored PAN value is the caption of the first declaration whose flag is set,
            ' checked in the order PAN, Form 60, NRI. The CheckedChanged handlers clear the other
            ' two flags when one is set. With no flag set, an empty string is stored.
            If IsPan = True Then
                strPAN = ChkPan.Text
            ElseIf IsForm60 = True Then
                strPAN = chkFrm60.Text
            ElseIf IsPanDeclarationNRI = True Then
                strPAN = ChkNRI.Text
            Else
                strPAN = ""
            End If

            ' ProdSeq is 1-based and the DataSet rows are 0-based, so product 2 reads row 1 of
            ' finalProductDecision and products. This update replaces APPLICATION_NUMBER, which
            ' the insert set to AppNo, with the product's applicationNumber. The PROD_SEQUENCE
            ' condition limits it to this product's row. Slots 2 and 3 update rows that slots 0
            ' and 1 of the same array insert.
            strInsertDataSQL(3) = "Update PQS_LA_PRODUCT_DETAILS set Pan='" & strPAN & "',RuleName = '" & dsSearch.Tables("finalProductDecision").Rows(ProdSeq - 1)("ruleName") & _
                              "', Decision = '" & dsSearch.Tables("finalProductDecision").Rows(ProdSeq - 1)("decision") & _
                              "', Comment ='" & Replace(dsSearch.Tables("finalProductDecision").Rows(ProdSeq - 1)("comment") & "", "'", "''") & _
                              "', Requirement = '" & Replace(dsSearch.Tables("finalProductDecision").Rows(ProdSeq - 1)("requirement") & "", "'", "''") & _
                              "', APPLICATION_NUMBER='" & dsSearch.Tables("products").Rows(ProdSeq - 1)("applicationNumber") & _
                           "' Where APPLICATION_FORM_NO = '" & Replace(AppNo, "'", "''") & "' and PROD_SEQUENCE = " & ProdSeq
        End If
        'Fetching Decision And Comment ends


        objDB.ExecuteNonSql(strInsertDataSQL)

        'calling Ebi Code Start

        ReDim arrSQL(1)

        ' Each ruleDecisions row whose products_Id equals this product's 0-based index becomes one
        ' PQS_BRE_DETAILS row. For any other row the statement is an empty string, and the helper
        ' is still called once per row. The QPE branch does nothing in this loop.
        For i = 0 To dsSearch.Tables("ruleDecisions").Rows.Count - 1
            If QPEorPQS = "QPE" Then

            ElseIf QPEorPQS = "PQS" Then
                If dsSearch.Tables("ruleDecisions").Rows(i).Item("products_Id") = (ProdSeq - 1) Then
                    ' The values are positional, in the order application number, rule name,
                    ' decision, comment, requirement, so they must follow the table's column
                    ' order.
                    arrSQL(0) = "Insert into PQS_BRE_DETAILS Values ('" & _
                                             dsSearch.Tables("products").Rows(ProdSeq - 1).Item("applicationNumber") & "','" & _
                                             dsSearch.Tables("ruleDecisions").Rows(i).Item("ruleName") & "','" & _
                                             dsSearch.Tables("ruleDecisions").Rows(i).Item("decision") & "','" & _
                                             Replace(dsSearch.Tables("ruleDecisions").Rows(i).Item("comment") & "", "'", "''") & "','" & _
                                             Replace(dsSearch.Tables("ruleDecisions").Rows(i).Item("requirement") & "", "'", "''") & "')"
                Else
                    arrSQL(0) = ""
                End If


                objDB.ExecuteNonSql(arrSQL)
            End If
        Next

        ' ReDim without Preserve clears arrSQL, so it holds only the fixed first-premium
        ' statement.
        ReDim arrSQL(1)
        If QPEorPQS = "QPE" Then


        ElseIf QPEorPQS = "PQS" Then
            ' After the rule rows, PQS adds one ACCEPTED row with an empty rule name, the comment
            ' Total First Premium and the product's productFPD in the requirement position.
            arrSQL(0) = "Insert into PQS_BRE_DETAILS Values ('" & _
                                        dsSearch.Tables("products").Rows(ProdSeq - 1).Item("applicationNumber") & "','" & _
                                        "" & "','" & _
                                        "ACCEPTED" & "','" & _
                                        "Total First Premium" & "','" & _
                                        dsSearch.Tables("products").Rows(ProdSeq - 1).Item("productFPD") & "')"
            objDB.ExecuteNonSql(arrSQL)
        End If

        ' This runs for both QPE and PQS, so dsQPE must also have a products table with a row for
        ' this sequence.
        SetSummaryFPD(dsSearch.Tables("products").Rows(ProdSeq - 1).Item("productFPD"), AppNo)
        ' On the QPE path dsSearch refers to dsQPE, so this call disposes that shared DataSet as
        ' well.
        dsSearch.Dispose()


    End Sub

End Class
