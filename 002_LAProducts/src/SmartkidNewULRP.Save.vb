Partial Public Class SmartkidNewULRP
    Inherits Product


    'To insert the information of the applicant in case of both PQS and QPE
    Public Overrides Sub InsertApplicantData(ByVal QPEorPQS As String, Optional ByVal ProdSeq As Int32 = 1)

        'DECLARATIONS
        Dim dsTemp As System.Data.DataSet
        ' Loop index over the ruleDecisions rows read from the BRE result set.
        Dim rowNum As Int32
        Dim ReadFlag As System.Data.XmlReadMode
        Dim strInsertBRESQL() As String


        'Delete if exists in PQS
        If QPEorPQS = "PQS" Then

            ' Old rows are deleted only for the first product of an application, so a second
            ' product's save keeps the customer row, product row and BRE rows the first one wrote.
            If ProdSeq = 1 Then
                strDeleteExitingData(0) = "Delete * from PQS_LA_CUSTOMER_DETAILS where APPLICATION_FORM_NO='" & AppNo & "'"
                strDeleteExitingData(1) = "Delete * from PQS_LA_PRODUCT_DETAILS where APPLICATION_FORM_NO='" & AppNo & "'"
                ' BRE rows are matched when APPLICATION_NO ends with AppNo: with an AppNo of 8
                ' characters, the rightmost 8 characters of APPLICATION_NO are compared.
                strDeleteExitingData(2) = "Delete * from PQS_BRE_DETAILS where Right([APPLICATION_NO]," & AppNo.Length & ")='" & AppNo & "'"



                ' The three deletes run in one call, before any insert below.
                objDB.ExecuteNonSql(strDeleteExitingData)

            End If
        End If
        'Inserting into CUSTOMER_DETAILS
        If QPEorPQS = "QPE" Then
            ' The Staff and non-Staff statements differ only in the STAFF value, 'Yes' or 'No'.
            If Staff Then
                ' QPE rows use the fixed form number '1' and have no application date. Single
                ' quotes in names are doubled, so O'Neil is stored as O''Neil. The date of birth
                ' is written as MM/dd/yyyy with the invariant culture inside # delimiters,
                ' whatever the machine's culture.
                strInsertDataSQL(0) = "insert into QPE_LA_CUSTOMER_DETAILS " & _
                        "(APPLICATION_FORM_NO," & _
                        "FIRST_NAME," & _
                        "LAST_NAME," & _
                        "DOB," & _
                        "GENDER," & _
                        "AGE," & _
                        "AGE_PROOF," & _
                        "MARITAL_STATUS," & _
                        "STAFF) " & _
                        "values('" & 1 & "','" & _
                        Replace(FirstName, "'", "''") & "','" & _
                        Replace(LastName, "'", "''") & "',#" & _
                        CDate(DateOfBirth).ToString("MM\/dd\/yyyy", System.Globalization.CultureInfo.InvariantCulture) & "#,'" & _
                        Gender & "'," & _
                        Age & ",'" & _
                        AgeProof & "','" & _
                        MaritalStatus & "','Yes')"
            Else
                strInsertDataSQL(0) = "insert into QPE_LA_CUSTOMER_DETAILS " & _
                        "(APPLICATION_FORM_NO," & _
                        "FIRST_NAME," & _
                        "LAST_NAME," & _
                        "DOB," & _
                        "GENDER," & _
                        "AGE," & _
                        "AGE_PROOF," & _
                        "MARITAL_STATUS," & _
                        "STAFF) " & _
                        "values('" & 1 & "','" & _
                        Replace(FirstName, "'", "''") & "','" & _
                        Replace(LastName, "'", "''") & "',#" & _
                        CDate(DateOfBirth).ToString("MM\/dd\/yyyy", System.Globalization.CultureInfo.InvariantCulture) & "#,'" & _
                        Gender & "'," & _
                        Age & ",'" & _
                        AgeProof & "','" & _
                        MaritalStatus & "','No')"
            End If
        ElseIf QPEorPQS = "PQS" Then
            ' For a product after the first, index 0 is an empty string, so the customer row is
            ' written once per application.
            If ProdSeq = 1 Then
                If Staff Then
                    ' APPLICATION_DATE is Date.Today turned to text in the current culture, unlike
                    ' DOB, which has a fixed format.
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
                            "values('" & _
                            AppNo & "','" & Date.Today & "','" & _
                            Replace(FirstName, "'", "''") & "','" & _
                            Replace(LastName, "'", "''") & "',#" & _
                            CDate(DateOfBirth).ToString("MM\/dd\/yyyy", System.Globalization.CultureInfo.InvariantCulture) & "#,'" & _
                            Gender & "'," & _
                            Age & ",'" & _
                            AgeProof & "','" & _
                            MaritalStatus & "','Yes')"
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
                            "values('" & _
                            AppNo & "','" & Date.Today & "','" & _
                            Replace(FirstName, "'", "''") & "','" & _
                            Replace(LastName, "'", "''") & "',#" & _
                            CDate(DateOfBirth).ToString("MM\/dd\/yyyy", System.Globalization.CultureInfo.InvariantCulture) & "#,'" & _
                            Gender & "'," & _
                            Age & ",'" & _
                            AgeProof & "','" & _
                            MaritalStatus & "','No')"
                End If
            Else
                'nothing to insert in PQS_CUSTOMER_DETAILS for the second product
                strInsertDataSQL(0) = ""
            End If
        End If


        'Inserting into PRODUCT_DETAILS
        If QPEorPQS = "QPE" Then
            ' The statement is left open after the ECS city: six rider values, the two child ages
            ' and the closing parenthesis are appended further down. That makes 28 values for the
            ' 28 listed columns. Numeric text boxes go in unquoted, so their text must read as a
            ' number for the statement to parse. PREMIUM_TYPE is Yes or No from chkFRDRGF.
            strInsertDataSQL(1) = "insert into QPE_LA_PRODUCT_DETAILS " & _
                    "(APPLICATION_FORM_NO, " & _
                    "PROD_SEQUENCE, " & _
                    "APPLICATION_NUMBER, " & _
                    "PRODUCT_CODE, " & _
                    "PROD_NAME, " & _
                    "PRODUCTTERM, " & _
                    "MODALPREMIUM," & _
                    "ANNUALPREMIUM," & _
                    "MODEOFPAYMENT, " & _
                    "BASEPLANSUMASSURED, " & _
                    "TOTAL_FIRST_PREMIUM, " & _
                    "MAXIMISER, " & _
                    "BALANCER, " & _
                    "PROTECTOR, " & _
                    "PRESERVER," & _
                    "MULTIPLIER," & _
                    "RICH," & _
                    "FLEXIBAL," & _
                    "PREMIUM_TYPE, " & _
                    " ECSCITY_UI, " & _
                    "ADBR_SA, " & _
                    "CIR_SA, " & _
                    "WOPR_SA, " & _
                    "ADBR_TERM, " & _
                    "CIR_TERM, " & _
                    "WOPR_TERM, " & _
                    "CHILDAGEATENTRY, " & _
                    "CHILDAGEATMATURITY) " & _
                    "values('" & 1 & "'," & _
                    ProdSeq & ",'" & _
                    "APP" & 1 & "','" & _
                    "U41" & "','" & _
                    "SmartKid New ULRP" & "'," & _
                    cmbPODTermOfIllustration.Text & "," & _
                    txtPODModalPremium.Text & "," & _
                    txtPODAnnualPremium.Text & ",'" & _
                    cmbPODPaymentMode.Text & "'," & _
                    txtPODSumAssured.Text & "," & _
                    txtPODTotalFirstPremium.Text & "," & _
                    txtFRDGrowth.Text & "," & _
                    txtFRDBalance.Text & "," & _
                    txtFRDProtecter.Text & "," & _
                    txtFRDPreserver.Text & "," & _
                    txtFRDMultiplier.Text & "," & _
                    txtFRDRICH.Text & "," & _
                    txtFRDFlexiBal.Text & ",'" & _
                    IIf(chkFRDRGF.Checked, "Yes", "No") & "'" & ",'" & _
                    cmbPODECSCity.Text & "'"

        ElseIf QPEorPQS = "PQS" Then
            ' AppNo fills both the form number and APPLICATION_NUMBER here. The update at index 3
            ' later replaces APPLICATION_NUMBER with the value from the BRE result. The ten extra
            ' columns at the end are filled by the PQS-only appends below.
            strInsertDataSQL(1) = "insert into PQS_LA_PRODUCT_DETAILS " & _
                    "(APPLICATION_FORM_NO, " & _
                    "PROD_SEQUENCE, " & _
                    "APPLICATION_NUMBER, " & _
                    "PRODUCT_CODE, " & _
                    "PROD_NAME, " & _
                    "PRODUCTTERM, " & _
                    "MODALPREMIUM," & _
                    "ANNUALPREMIUM," & _
                    "MODEOFPAYMENT, " & _
                    "BASEPLANSUMASSURED, " & _
                    "TOTAL_FIRST_PREMIUM, " & _
                    "MAXIMISER, " & _
                    "BALANCER, " & _
                    "PROTECTOR, " & _
                    "PRESERVER," & _
                    "MULTIPLIER," & _
                    "RICH," & _
                    "FLEXIBAL," & _
                    "PREMIUM_TYPE, " & _
                    "ECSCITY_UI, " & _
                    "ADBR_SA, " & _
                    "CIR_SA, " & _
                    "WOPR_SA, " & _
                    "ADBR_TERM, " & _
                    "CIR_TERM, " & _
                    "WOPR_TERM, " & _
                    "CHILDAGEATENTRY, " & _
                    "CHILDAGEATMATURITY, " & _
                    "ADDRESS_PROOF," & _
                    "IDENTITY_PROOF," & _
                    "PIN_CODE," & _
                    "MICR_CODE," & _
                    "HT_WT," & _
                    "INCOME_PROOF," & _
                    "EBI_PROOF," & _
                    "NOM_AP, " & _
                    "COLLECTEDPRODUCTFPD, " & _
                    "MODEOFPAYMENTFPD) " & _
                    "values('" & AppNo & "'," & ProdSeq & ",'" & AppNo & "'," & "'" & "U41" & "','" & "SmartKid New ULRP" & "'," & cmbPODTermOfIllustration.Text & "," & txtPODModalPremium.Text & "," & txtPODAnnualPremium.Text & ",'" & cmbPODPaymentMode.Text & "'," & txtPODSumAssured.Text & "," & txtPODTotalFirstPremium.Text & "," & txtFRDGrowth.Text & "," & txtFRDBalance.Text & "," & txtFRDProtecter.Text & "," & txtFRDPreserver.Text & "," & txtFRDMultiplier.Text & "," & txtFRDRICH.Text & "," & txtFRDFlexiBal.Text & ",'" & IIf((chkFRDRGF.Checked), "Yes", "No") & "','" & cmbPODECSCity.Text & "'"


        End If

        ' An unchecked rider writes 0 whatever its box holds. A checked one writes the box text as
        ' it stands. LoadDataonProduct checks a rider only when its sum assured is above 0, so a
        ' rider saved with 0 reloads unchecked.
        strInsertDataSQL(1) = strInsertDataSQL(1) & "," & IIf(chkFRDRider1.Checked, txtFRDRiderSA1.Text, 0)
        strInsertDataSQL(1) = strInsertDataSQL(1) & "," & IIf(chkFRDRider2.Checked, txtFRDRiderSA2.Text, 0)
        strInsertDataSQL(1) = strInsertDataSQL(1) & "," & IIf(chkFRDRider3.Checked, txtFRDRiderSA3.Text, 0)

        ' Rider terms follow the same rule as the sums assured: 0 when the rider is unchecked.
        strInsertDataSQL(1) = strInsertDataSQL(1) & "," & IIf(chkFRDRider1.Checked, txtFRDRiderTerm1.Text, 0)
        strInsertDataSQL(1) = strInsertDataSQL(1) & "," & IIf(chkFRDRider2.Checked, txtFRDRiderTerm2.Text, 0)
        strInsertDataSQL(1) = strInsertDataSQL(1) & "," & IIf(chkFRDRider3.Checked, txtFRDRiderTerm3.Text, 0)

        ' The child ages are the last two values for QPE and come just before the PQS-only values.
        strInsertDataSQL(1) = strInsertDataSQL(1) & "," & txtPODAgeofChildEntry.Text
        strInsertDataSQL(1) = strInsertDataSQL(1) & "," & txtPODAgeofChildMaturity.Text

        ' These ten values must keep the order of the column list, from ADDRESS_PROOF through
        ' MODEOFPAYMENTFPD.
        If QPEorPQS = "PQS" Then
            strInsertDataSQL(1) = strInsertDataSQL(1) & ",'" & AddressPhotoProof & "'"
            strInsertDataSQL(1) = strInsertDataSQL(1) & ",'" & IdentityProof & "'"
            strInsertDataSQL(1) = strInsertDataSQL(1) & ",'" & PinCode & "'"
            strInsertDataSQL(1) = strInsertDataSQL(1) & ",'" & MicrCode & "'"
            ' Each flag is written as 'Submitted' or 'Not Submitted'. LoadDataonProduct turns only
            ' the exact text "Submitted" back into True.
            strInsertDataSQL(1) = strInsertDataSQL(1) & IIf(IsHtWtSubmitted, ",'Submitted'", ",'Not Submitted'")
            strInsertDataSQL(1) = strInsertDataSQL(1) & ",'" & IncomeProof & "'"
            strInsertDataSQL(1) = strInsertDataSQL(1) & IIf(IsSignedBI, ",'Submitted'", ",'Not Submitted'")
            strInsertDataSQL(1) = strInsertDataSQL(1) & IIf(IsNomPropAppointee, ",'Submitted'", ",'Not Submitted'")
            ' TotalFPD is the only unquoted value in this group, so it must be numeric text.
            strInsertDataSQL(1) = strInsertDataSQL(1) & "," & TotalFPD
            strInsertDataSQL(1) = strInsertDataSQL(1) & ",'" & PayModeFPD & "'"
        End If

        ' This closes the values list for both QPE and PQS.
        strInsertDataSQL(1) = strInsertDataSQL(1) & ")"


        ' For QPE, dsTemp is replaced by dsQPE, so the Dispose at the end acts on dsQPE itself.
        ' For PQS, dsTemp is filled from the XML file.
        dsTemp = New System.Data.DataSet()
        If QPEorPQS = "QPE" Then
            dsTemp = dsQPE
        Else
            ' The file must hold the finalApplicationDecision, finalProductDecision, products and
            ' ruleDecisions tables. A missing table or row makes the lookups below throw.
            ReadFlag = dsTemp.ReadXml(strFilePath)
        End If

        'Update CUSTOMER_DETAILS with the BRE application decision
        If QPEorPQS = "QPE" Then
            ' QPE has no decision updates, so indexes 2 and 3 are empty strings.
            strInsertDataSQL(2) = ""
        ElseIf QPEorPQS = "PQS" Then
            ' The application decision is always read from row 0. Its quotes are doubled before
            ' insertion.
            strInsertDataSQL(2) = "Update PQS_LA_CUSTOMER_DETAILS set RuleName = '" & Replace(dsTemp.Tables("finalApplicationDecision").Rows(0).Item("ruleName").ToString(), "'", "''") & "', Decision = '" & Replace(dsTemp.Tables("finalApplicationDecision").Rows(0).Item("decision").ToString(), "'", "''") & "', Comment ='" & Replace(dsTemp.Tables("finalApplicationDecision").Rows(0).Item("comment").ToString(), "'", "''") & "', Requirement = '" & Replace(dsTemp.Tables("finalApplicationDecision").Rows(0).Item("requirement").ToString(), "'", "''") & "' Where APPLICATION_FORM_NO = '" & AppNo & "'"
        End If

        'Update into Product with BRE record
        If QPEorPQS = "QPE" Then
            strInsertDataSQL(3) = ""
        ElseIf QPEorPQS = "PQS" Then
            ' Product rows are zero-based: product 1 reads row 0, product 2 reads row 1. The WHERE
            ' clause also uses PROD_SEQUENCE, so only this product's row gets its decision and BRE
            ' application number.
            strInsertDataSQL(3) = "Update PQS_LA_PRODUCT_DETAILS set RuleName = '" & Replace(dsTemp.Tables("finalProductDecision").Rows(ProdSeq - 1).Item("ruleName").ToString(), "'", "''") & "', Decision = '" & Replace(dsTemp.Tables("finalProductDecision").Rows(ProdSeq - 1).Item("decision").ToString(), "'", "''") & "', Comment ='" & Replace(dsTemp.Tables("finalProductDecision").Rows(ProdSeq - 1).Item("comment").ToString(), "'", "''") & "', Requirement = '" & Replace(dsTemp.Tables("finalProductDecision").Rows(ProdSeq - 1).Item("requirement").ToString(), "'", "''") & "', APPLICATION_NUMBER='" & dsTemp.Tables("products").Rows(ProdSeq - 1).Item("applicationNumber") & "' Where APPLICATION_FORM_NO = '" & AppNo & "' and PROD_SEQUENCE = " & ProdSeq
        End If

        ' The array runs in this order: customer insert, product insert, customer update, product
        ' update. The updates depend on rows inserted first, by this call or, for a second
        ' product, by the first product's save.
        objDB.ExecuteNonSql(strInsertDataSQL)


        ' This gives two slots. Only index 0 is set; index 1 stays Nothing.
        ReDim strInsertBRESQL(1)
        ' Every rule decision is visited. For QPE the body does nothing.
        For rowNum = 0 To dsTemp.Tables("ruleDecisions").Rows.Count - 1
            If QPEorPQS = "QPE" Then

            ElseIf QPEorPQS = "PQS" Then
                'check with product sequence and then insert
                'Insert into BRE Table with record
                If dsTemp.Tables("ruleDecisions").Rows(rowNum).Item("products_Id") = ProdSeq - 1 Then
                    ' This has no column list, so the values follow the table's own column order:
                    ' application number, rule name, decision, comment and requirement.
                    strInsertBRESQL(0) = "Insert into PQS_BRE_DETAILS Values ('" & dsTemp.Tables("products").Rows(ProdSeq - 1).Item("applicationNumber") & "','" & Replace(dsTemp.Tables("ruleDecisions").Rows(rowNum).Item("ruleName").ToString(), "'", "''") & "','" & Replace(dsTemp.Tables("ruleDecisions").Rows(rowNum).Item("decision").ToString(), "'", "''") & "','" & Replace(dsTemp.Tables("ruleDecisions").Rows(rowNum).Item("comment").ToString(), "'", "''") & "','" & Replace(dsTemp.Tables("ruleDecisions").Rows(rowNum).Item("requirement").ToString(), "'", "''") & "')"
                Else
                    ' Rules of other products leave an empty statement, which is still passed to
                    ' ExecuteNonSql on the next line.
                    strInsertBRESQL(0) = ""
                End If
                ' The call runs once per rule row, so matching rules are inserted one at a time.
                objDB.ExecuteNonSql(strInsertBRESQL)

            End If

        Next

        'Insert Total first premium into BRE as accepted
        'Insert into BRE Table with record
        ReDim strInsertBRESQL(1)
        ' QPE writes no BRE rows.
        If QPEorPQS = "QPE" Then

        ElseIf QPEorPQS = "PQS" Then
            ' An extra BRE row holds an empty rule name, decision ACCEPTED, comment 'Total First
            ' Premium', and the product's productFPD as the requirement.
            strInsertBRESQL(0) = "Insert into PQS_BRE_DETAILS Values ('" & dsTemp.Tables("products").Rows(ProdSeq - 1).Item("applicationNumber") & "','','ACCEPTED','Total First Premium','" & dsTemp.Tables("products").Rows(ProdSeq - 1).Item("productFPD") & "')"

            objDB.ExecuteNonSql(strInsertBRESQL)
        End If

        ' This runs for QPE and PQS alike. CStr needs productFPD to be present in the products row
        ' for this sequence.
        SetSummaryFPD(CStr(dsTemp.Tables("products").Rows(ProdSeq - 1).Item("productFPD")), CStr(AppNo))

        dsTemp.Dispose()
    End Sub

End Class
