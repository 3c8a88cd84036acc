Partial Public Class GSIPLakhpati
    Inherits Product


    ''' <summary>
    ''' Saves one product of an application. For QPE it uses the in-memory dsQPE, otherwise it reads
    ''' the calculation dataset from strFilePath. It fills strInsertDataSQL slots 0 to 3 (customer
    ''' insert, product insert, customer decision update, product decision update) and passes them
    ''' in one ExecuteNonSql call. It then writes this product's rule decisions and a first-premium
    ''' row to PQS_BRE_DETAILS and finally calls SetSummaryFPD. Only the PQS path writes product,
    ''' decision and BRE rows, and QPE writes the customer row alone. ProdSeq is 1-based and picks
    ''' row ProdSeq - 1 in the product tables.
    ''' </summary>
    Public Overrides Sub InsertApplicantData(ByVal QPEorPQS As String, Optional ByVal ProdSeq As Integer = 1)
        Dim dsCalculation As New DataSet
        Dim nDataRowCount As Integer
        Dim nXmlReadMode As XmlReadMode
        Dim strInsertData() As String, strInsertDataBRE() As String
        Dim strtodayDate As Date
        Dim dNSAP As Double
        Dim dFinalPrem As Double
        Dim dtotalFP As Double
        Dim strPan As String
        Dim DistanceMarketApp As String

        ' The flag is stored as the text "Yes" or "No" in the DISTANCEMARKET column of both
        ' customer tables.
        If Convert.ToBoolean(DistanceMarket) = True Then
            DistanceMarketApp = "Yes"
        Else
            DistanceMarketApp = "No"
        End If

        ' Any value other than "QPE" reads the XML file, but only "PQS" goes on to write the PQS
        ' rows below.
        If QPEorPQS = "QPE" Then
            dsCalculation = dsQPE
        Else
            nXmlReadMode = dsCalculation.ReadXml(strFilePath)
        End If

        If QPEorPQS = "PQS" Then
            If ProdSeq = 1 Then
                ' The delete runs only for the first product, so re-saving an application first
                ' drops its earlier customer, product and BRE rows, while later products of the
                ' same save add to what the first one wrote. The BRE rows are matched by the key
                ' "CM" & AppNo & "AQ0101", and quotes in AppNo are doubled here as in every
                ' literal in this method.
                strDeleteExitingData(0) = "Delete * from PQS_LA_CUSTOMER_DETAILS where APPLICATION_FORM_NO='" & Replace(AppNo, "'", "''") & "'"
                strDeleteExitingData(1) = "Delete * from PQS_LA_PRODUCT_DETAILS where APPLICATION_FORM_NO='" & Replace(AppNo, "'", "''") & "'"
                strDeleteExitingData(2) = "Delete * from PQS_BRE_DETAILS where [APPLICATION_NO]='CM" & Replace(AppNo, "'", "''") & "AQ0101'"

                objDB.ExecuteNonSql(strDeleteExitingData)
            End If
        End If

        If QPEorPQS = "QPE" Then
            ' QPE rows use form number 1 rather than AppNo. The Staff and non-Staff statements
            ' differ only in the STAFF value, "Yes" or "No". DOB is written as a #-delimited
            ' MM/dd/yyyy literal in the invariant culture, so the date text is the same whatever
            ' the machine culture.
            If Staff Then
                strInsertDataSQL(0) = "insert into QPE_LA_CUSTOMER_DETAILS (" & _
                                        "APPLICATION_FORM_NO" & _
                                        ",APPLICATION_DATE" & _
                                        ",FIRST_NAME" & _
                                        ",LAST_NAME" & _
                                        ",DOB" & _
                                        ",GENDER" & _
                                        ",AGE" & _
                                        ",AGE_PROOF" & _
                                        ",MARITAL_STATUS" & _
                                        ",STAFF" & _
                                        ",DISTANCEMARKET" & _
                                        ") values('" & 1 & "','" & Date.Today & "','" & Replace(FirstName, "'", "''") & "','" & _
                                        Replace(LastName, "'", "''") & "',#" & CDate(DateOfBirth).ToString("MM\/dd\/yyyy", System.Globalization.CultureInfo.InvariantCulture) & "#,'" & _
                                        Gender & "'," & _
                                        Age & ",'" & _
                                        AgeProof & "','" & _
                                        MaritalStatus & "','" & _
                                        "Yes" & "','" & DistanceMarketApp & "')"
            Else
                strInsertDataSQL(0) = "insert into QPE_LA_CUSTOMER_DETAILS (" & _
                                        "APPLICATION_FORM_NO" & _
                                        ",APPLICATION_DATE" & _
                                        ",FIRST_NAME" & _
                                        ",LAST_NAME" & _
                                        ",DOB" & _
                                        ",GENDER" & _
                                        ",AGE" & _
                                        ",AGE_PROOF" & _
                                        ",MARITAL_STATUS" & _
                                        ",STAFF" & _
                                        ",DISTANCEMARKET" & _
                                        ") values('" & 1 & "','" & Date.Today & "','" & Replace(FirstName, "'", "''") & "','" & _
                                        Replace(LastName, "'", "''") & "',#" & CDate(DateOfBirth).ToString("MM\/dd\/yyyy", System.Globalization.CultureInfo.InvariantCulture) & "#,'" & _
                                        Gender & "'," & _
                                        Age & ",'" & _
                                        AgeProof & "','" & _
                                        MaritalStatus & "','" & _
                                        "No" & "','" & DistanceMarketApp & "')"
            End If
        ElseIf QPEorPQS = "PQS" Then
            ' Only the first product writes the customer row. Later sequences set slot 0 to an
            ' empty string below.
            If ProdSeq = 1 Then
                If Staff Then
                    strInsertDataSQL(0) = "insert into PQS_LA_CUSTOMER_DETAILS (" & _
                                        "APPLICATION_FORM_NO" & _
                                        ",APPLICATION_DATE" & _
                                        ",FIRST_NAME" & _
                                        ",LAST_NAME" & _
                                        ",DOB" & _
                                        ",GENDER" & _
                                        ",AGE" & _
                                        ",AGE_PROOF" & _
                                        ",MARITAL_STATUS" & _
                                        ",STAFF" & _
                                        ",DISTANCEMARKET" & _
                                        ") values('" & Replace(AppNo, "'", "''") & "','" & Date.Today & "','" & Replace(FirstName, "'", "''") & "','" & _
                                        Replace(LastName, "'", "''") & "',#" & CDate(DateOfBirth).ToString("MM\/dd\/yyyy", System.Globalization.CultureInfo.InvariantCulture) & "#,'" & _
                                        Gender & "'," & _
                                        Age & ",'" & _
                                        AgeProof & "','" & _
                                        MaritalStatus & "','" & _
                                        "Yes" & "','" & DistanceMarketApp & "')"
                Else
                    strInsertDataSQL(0) = "insert into PQS_LA_CUSTOMER_DETAILS (" & _
                                        "APPLICATION_FORM_NO" & _
                                        ",APPLICATION_DATE" & _
                                        ",FIRST_NAME" & _
                                        ",LAST_NAME" & _
                                        ",DOB" & _
                                        ",GENDER" & _
                                        ",AGE" & _
                                        ",AGE_PROOF" & _
                                        ",MARITAL_STATUS" & _
                                        ",STAFF" & _
                                        ",DISTANCEMARKET" & _
                                        ") values('" & Replace(AppNo, "'", "''") & "','" & Date.Today & "','" & Replace(FirstName, "'", "''") & "','" & _
                                        Replace(LastName, "'", "''") & "',#" & CDate(DateOfBirth).ToString("MM\/dd\/yyyy", System.Globalization.CultureInfo.InvariantCulture) & "#,'" & _
                                        Gender & "'," & _
                                        Age & ",'" & _
                                        AgeProof & "','" & _
                                        MaritalStatus & "','" & _
                                        "No" & "','" & DistanceMarketApp & "')"
                End If

            Else
                strInsertDataSQL(0) = ""
            End If

        End If

        strtodayDate = Date.Now
        ' Today's date with the time part removed. It becomes POLICY_COMMENCE_DATE in the product
        ' row.
        Dim strdatetoday As Date = strtodayDate.Date

        ' ageProofType holds "Standard" or "Non Standard" as written by WriteApplicantData. A
        ' standard proof adds no NSAP charge and records the WOXRT first premium. Otherwise the
        ' charge is added to the instalment and the XRT first premium is recorded, e.g. 18000 with
        ' 500 of NSAP charges gives 18500.
        If dsCalculation.Tables("applicant").Rows(0)("ageProofType") = "Standard" Then
            dNSAP = 0
            dFinalPrem = dFinalPremium
            dtotalFP = dTotalFirstPremWOXRT
        Else
            dNSAP = dNSAPCharges
            dFinalPrem = dFinalPremium + dNSAPCharges
            dtotalFP = dTotalFirstPremXRT
        End If


        If QPEorPQS = "QPE" Then
            strInsertDataSQL(1) = ""
        ElseIf QPEorPQS = "PQS" Then
            ' The VALUES list is left open here. The block below appends the last ten columns,
            ' ADDRESS_PROOF to MODEOFPAYMENTFPD, and the closing parenthesis, so both parts must
            ' keep the same column order. Text box values go in unquoted, so they must hold plain
            ' numbers. The term fills both PRODUCTTERM and T_COVERAGETERM, the PPT fills
            ' CHILDAGEATENTRY, and the nine ADBR, ABR and CIR cover columns get 0.
            ' APPLICATION_NUMBER starts as AppNo and is replaced by the product decision update.
            strInsertDataSQL(1) = "insert into PQS_LA_PRODUCT_DETAILS (state,APPLICATION_FORM_NO, PROD_SEQUENCE, APPLICATION_NUMBER, PRODUCT_CODE, PROD_NAME, MODEOFPAYMENT, BASEPLANSUMASSURED, PRODUCTTERM, T_AMOUNTOFCOVER, T_COVERAGETERM, CHILDAGEATENTRY, ADBR_SA, ADBR_TERM, T_ADBR_COVERAGE_TILL_AGE, ABR_SA, ABR_TERM, T_ABR_COVERAGE_TILL_AGE, CIR_SA, CIR_TERM, T_CIR_COVERAGE_TILL_AGE, POLICY_COMMENCE_DATE, BASEPREMIUM, T_ADBR_PREMIUM, T_ABR_PREMIUM, T_CIR_PREMIUM, NONSTDAGEPROOFEXTRA, T_PREMIUM_INSTALLMENT,SERVICETAX,EDUCESS,PREMIUMARREAR,STANDEDUCESSARREARS, INTERESTAMOUNT, TOTAL_FIRST_PREMIUM, ECSCITY_UI, SALESCHANNEL, ADDRESS_PROOF,IDENTITY_PROOF,PIN_CODE,MICR_CODE,HT_WT,INCOME_PROOF,EBI_PROOF,NOM_AP, COLLECTEDPRODUCTFPD, MODEOFPAYMENTFPD) values(" & 1 & ",'" & Replace(AppNo, "'", "''") & "'," & ProdSeq & ",'" & Replace(AppNo, "'", "''") & _
                                         "','AQ','Lakhpati Solution','" & _
                                         cmbPODPaymentMode.Text & "'," & txtPODSumAssured.Text & "," & txtPODTerm.Text & "," & txtFRDRiderSumAssured1.Text & "," & txtPODTerm.Text & "," & cmbPODPPT.Text & "," & 0 & "," & 0 & "," & 0 & "," & 0 & "," & 0 & "," & 0 & "," & 0 & "," & 0 & "," & 0 & ",#" & strdatetoday.ToString("MM\/dd\/yyyy", System.Globalization.CultureInfo.InvariantCulture) & "#," & txtPODModalPremium.Text & "," & dADBRPremDouble & "," & dABRPremDouble & "," & dCIRPremDouble & "," & dNSAP & "," & dFinalPrem & "," & dServiceTax & "," & dEduCess & "," & dPremiumArrear & "," & dSTEduCessArrear & "," & dInterestAmount & "," & dtotalFP & ",'" & cmbPODECSCity.Text & "','" & cmbSalesChannel.Text & "'"
        End If
        If QPEorPQS = "PQS" Then

            ' Proof descriptions, pin code and MICR code are quoted and stored as text.
            strInsertDataSQL(1) = strInsertDataSQL(1) & ",'" & AddressPhotoProof & "'"
            strInsertDataSQL(1) = strInsertDataSQL(1) & ",'" & IdentityProof & "'"
            strInsertDataSQL(1) = strInsertDataSQL(1) & ",'" & PinCode & "'"
            strInsertDataSQL(1) = strInsertDataSQL(1) & ",'" & MicrCode & "'"
            ' Boolean flags are stored as 'Submitted' or 'Not Submitted'.
            strInsertDataSQL(1) = strInsertDataSQL(1) & IIf(IsHtWtSubmitted, ",'Submitted'", ",'Not Submitted'")
            strInsertDataSQL(1) = strInsertDataSQL(1) & ",'" & IncomeProof & "'"
            strInsertDataSQL(1) = strInsertDataSQL(1) & IIf(IsSignedBI, ",'Submitted'", ",'Not Submitted'")
            strInsertDataSQL(1) = strInsertDataSQL(1) & IIf(IsNomPropAppointee, ",'Submitted'", ",'Not Submitted'")
            strInsertDataSQL(1) = strInsertDataSQL(1) & "," & TotalFPD
            strInsertDataSQL(1) = strInsertDataSQL(1) & ",'" & PayModeFPD & "'"
            strInsertDataSQL(1) += ")"
        End If


        If QPEorPQS = "QPE" Then
            strInsertDataSQL(2) = ""
        ElseIf QPEorPQS = "PQS" Then
            ' Reads row 0 of finalApplicationDecision. Appending an empty string makes each field
            ' text before its quotes are doubled. The update matches on AppNo only, so a later
            ' product rewrites the decision on the customer row that the first product inserted.
            strInsertDataSQL(2) = "Update PQS_LA_CUSTOMER_DETAILS set " _
                                & "RuleName = '" & Replace(dsCalculation.Tables("finalApplicationDecision").Rows(0)("ruleName") & "", "'", "''") _
                                & "', Decision = '" & Replace(dsCalculation.Tables("finalApplicationDecision").Rows(0)("decision") & "", "'", "''") _
                                & "', Comment ='" & Replace(dsCalculation.Tables("finalApplicationDecision").Rows(0)("comment") & "", "'", "''") _
                                & "', Requirement = '" & Replace(dsCalculation.Tables("finalApplicationDecision").Rows(0)("requirement") & "", "'", "''") & "' Where APPLICATION_FORM_NO = '" & Replace(AppNo, "'", "''") & "'"
        End If

        If QPEorPQS = "QPE" Then
            strInsertDataSQL(3) = ""
        ElseIf QPEorPQS = "PQS" Then
            ' The first true flag wins, in the order PAN, Form 60, NRI declaration. The stored
            ' value is that check box's caption, and with no flag set Pan is empty.
            If IsPan = True Then
                strPan = ChkPan.Text
            ElseIf IsForm60 = True Then
                strPan = chkFrm60.Text
            ElseIf IsPanDeclarationNRI = True Then
                strPan = ChkNRI.Text
            Else
                strPan = ""
            End If
            ' Row ProdSeq - 1 holds this product's decision, e.g. ProdSeq 2 reads row 1 of
            ' finalProductDecision and of products. The WHERE clause matches the row inserted by
            ' slot 1, so this update depends on slot 1 running first.
            strInsertDataSQL(3) = "Update PQS_LA_PRODUCT_DETAILS set Pan='" & strPan & "',RuleName = '" & Replace(dsCalculation.Tables("finalProductDecision").Rows(ProdSeq - 1)("ruleName") & "", "'", "''") _
                                & "', Decision = '" & Replace(dsCalculation.Tables("finalProductDecision").Rows(ProdSeq - 1)("decision") & "", "'", "''") _
                                & "', Comment ='" & Replace(dsCalculation.Tables("finalProductDecision").Rows(ProdSeq - 1)("comment") & "", "'", "''") _
                                & "', Requirement = '" & Replace(dsCalculation.Tables("finalProductDecision").Rows(ProdSeq - 1)("requirement") & "", "'", "''") & "', APPLICATION_NUMBER='" & dsCalculation.Tables("products").Rows(ProdSeq - 1)("applicationNumber") _
                                 & "' Where APPLICATION_FORM_NO = '" & Replace(AppNo, "'", "''") & "' and PROD_SEQUENCE = " & ProdSeq
        End If

        ' All four slots go in one call, after the deletes above. For QPE, slots 1 to 3 are empty
        ' strings.
        objDB.ExecuteNonSql(strInsertDataSQL)


        ' The array has two elements, and only element 0 is ever filled.
        ReDim strInsertDataBRE(1)
        ' Every rule decision row is visited, but only PQS writes anything, since the QPE branch
        ' is empty.
        For nDataRowCount = 0 To dsCalculation.Tables("ruleDecisions").Rows.Count - 1

            If QPEorPQS = "QPE" Then
            ElseIf QPEorPQS = "PQS" Then
                ' Keeps only the rules for this product, e.g. ProdSeq 1 takes the rows with
                ' products_Id 0. Each match becomes one BRE row keyed by the product's
                ' applicationNumber.
                If dsCalculation.Tables("ruleDecisions").Rows(nDataRowCount)("products_Id") = ProdSeq - 1 Then
                    strInsertDataBRE(0) = "Insert into PQS_BRE_DETAILS Values ('" & dsCalculation.Tables("products").Rows(ProdSeq - 1)("applicationNumber") _
                                    & "','" & Replace(dsCalculation.Tables("ruleDecisions").Rows(nDataRowCount)("ruleName") & "", "'", "''") _
                                    & "','" & Replace(dsCalculation.Tables("ruleDecisions").Rows(nDataRowCount)("decision") & "", "'", "''") _
                                    & "','" & Replace(dsCalculation.Tables("ruleDecisions").Rows(nDataRowCount)("comment") & "", "'", "''") _
                                    & "','" & Replace(dsCalculation.Tables("ruleDecisions").Rows(nDataRowCount)("requirement") & "", "'", "''") & "')"
                Else
                    ' A row that does not match empties element 0, and ExecuteNonSql is still
                    ' called for it.
                    strInsertDataBRE(0) = ""
                End If
                objDB.ExecuteNonSql(strInsertDataBRE)
            End If
        Next


        ReDim strInsertData(1)

        If QPEorPQS = "QPE" Then
        ElseIf QPEorPQS = "PQS" Then
            ' One extra BRE row records the product's first premium: an empty rule name, decision
            ' ACCEPTED, comment "Total First Premium", and productFPD in the requirement column.
            strInsertData(0) = "Insert into PQS_BRE_DETAILS Values ('" & dsCalculation.Tables("products").Rows(ProdSeq - 1)("applicationNumber") _
                            & "','" _
                            & "','" & "ACCEPTED" _
                            & "','" & "Total First Premium" _
                            & "','" & dsCalculation.Tables("products").Rows(ProdSeq - 1)("productFPD") & "')"
            objDB.ExecuteNonSql(strInsertData)
        End If
        ' Runs for QPE and PQS alike, using productFPD from row ProdSeq - 1 and the unescaped
        ' AppNo.
        SetSummaryFPD(dsCalculation.Tables("products").Rows(ProdSeq - 1)("productFPD"), AppNo)

        ' For QPE, dsCalculation refers to dsQPE, so this disposes that dataset.
        dsCalculation.Dispose()

    End Sub
End Class
