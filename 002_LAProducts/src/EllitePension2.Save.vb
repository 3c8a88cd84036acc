Partial Public Class EllitePension2
    Inherits Product
    ''' <summary>
    ''' Saves one product of the application as SQL text, in a fixed order: delete old rows (PQS,
    ''' first product only), insert the customer and product rows, update them with decisions from
    ''' the DataSet, then add rule and first-premium rows to PQS_BRE_DETAILS. For PQS, each product
    ''' is saved by its own call with ProdSeq counting from 1, and each ProdSeq picks row ProdSeq -
    ''' 1 of the decision and product tables.
    ''' </summary>
    Public Overrides Sub InsertApplicantData(ByVal QPEorPQS As String, Optional ByVal ProdSeq As Integer = 1)
        If QPEorPQS = "PQS" Then
            If ProdSeq = 1 Then
                ' The delete runs only for the first product. A later call for the same
                ' application would otherwise remove the rows that earlier products of that
                ' application have already saved.
                strDeleteExitingData(0) = "Delete * from PQS_LA_CUSTOMER_DETAILS where APPLICATION_FORM_NO='" & AppNo & "'"
                strDeleteExitingData(1) = "Delete * from PQS_LA_PRODUCT_DETAILS where APPLICATION_FORM_NO='" & AppNo & "'"
                ' Matches BRE rows by the tail of APPLICATION_NO. For example, an AppNo of length
                ' 5 matches every APPLICATION_NO whose last 5 characters equal AppNo.
                strDeleteExitingData(2) = "Delete * from PQS_BRE_DETAILS where Right([APPLICATION_NO]," & AppNo.Length & ")='" & AppNo & "'"
                objDB.ExecuteNonSql(strDeleteExitingData)
            End If
        End If
        If QPEorPQS = "QPE" Then
            If Staff Then
                ' QPE rows always use form number '1' and no application date. The birth date is
                ' written as MM/dd/yyyy in the invariant culture between # signs, so the format
                ' does not depend on the machine's regional settings. Single quotes in names are
                ' doubled so they do not end the string literal.
                strInsertDataSQL(0) = "insert into QPE_LA_CUSTOMER_DETAILS (APPLICATION_FORM_NO,FIRST_NAME,LAST_NAME,DOB,GENDER,AGE,AGE_PROOF,MARITAL_STATUS,STAFF) values('" & 1 & "','" & Replace(FirstName, "'", "''") & "','" & Replace(LastName, "'", "''") & "',#" & CDate(DateOfBirth).ToString("MM\/dd\/yyyy", System.Globalization.CultureInfo.InvariantCulture) & "#,'" & Gender & "'," & Age & ",'" & AgeProof & "','" & MaritalStatus & "','Yes')"
            Else
                strInsertDataSQL(0) = "insert into QPE_LA_CUSTOMER_DETAILS (APPLICATION_FORM_NO,FIRST_NAME,LAST_NAME,DOB,GENDER,AGE,AGE_PROOF,MARITAL_STATUS,STAFF) values('" & 1 & "','" & Replace(FirstName, "'", "''") & "','" & Replace(LastName, "'", "''") & "',#" & CDate(DateOfBirth).ToString("MM\/dd\/yyyy", System.Globalization.CultureInfo.InvariantCulture) & "#,'" & Gender & "'," & Age & ",'" & AgeProof & "','" & MaritalStatus & "','No')"
            End If
        ElseIf QPEorPQS = "PQS" Then
            If ProdSeq = 1 Then
                If Staff Then
                    strInsertDataSQL(0) = "insert into PQS_LA_CUSTOMER_DETAILS (APPLICATION_FORM_NO,APPLICATION_DATE,FIRST_NAME,LAST_NAME,DOB,GENDER,AGE,AGE_PROOF,MARITAL_STATUS,STAFF) values('" & AppNo & "','" & Date.Today & "','" & Replace(FirstName, "'", "''") & "','" & Replace(LastName, "'", "''") & "',#" & CDate(DateOfBirth).ToString("MM\/dd\/yyyy", System.Globalization.CultureInfo.InvariantCulture) & "#,'" & Gender & "'," & Age & ",'" & AgeProof & "','" & MaritalStatus & "','Yes')"
                Else
                    strInsertDataSQL(0) = "insert into PQS_LA_CUSTOMER_DETAILS (APPLICATION_FORM_NO,APPLICATION_DATE,FIRST_NAME,LAST_NAME,DOB,GENDER,AGE,AGE_PROOF,MARITAL_STATUS,STAFF) values('" & AppNo & "','" & Date.Today & "','" & Replace(FirstName, "'", "''") & "','" & Replace(LastName, "'", "''") & "',#" & CDate(DateOfBirth).ToString("MM\/dd\/yyyy", System.Globalization.CultureInfo.InvariantCulture) & "#,'" & Gender & "'," & Age & ",'" & AgeProof & "','" & MaritalStatus & "','No')"
                End If
            Else
                ' Later PQS products leave slot 0 empty, so the customer row is inserted only once
                ' per application.
                strInsertDataSQL(0) = ""
            End If
        End If
        If QPEorPQS = "QPE" Then
            ' The values list is left open here and extended below. Every value appended
            ' afterwards must follow the order of the column list. PAYMENTTERM reuses the term
            ' text, and the premium and fund boxes are placed unquoted, so they must hold numbers.
            strInsertDataSQL(1) = "insert into QPE_LA_PRODUCT_DETAILS (APPLICATION_FORM_NO, PROD_SEQUENCE, APPLICATION_NUMBER, PRODUCT_CODE, PROD_NAME, PRODUCTTERM,PAYMENTTERM, MODALPREMIUM,ANNUALPREMIUM,BASEPLANSUMASSURED,MODEOFPAYMENT, TOTAL_FIRST_PREMIUM, MAXIMISER, BALANCER, PROTECTOR, PRESERVER,MULTIPLIER,RICH,FLEXIBAL,PREMIUM_TYPE, "
            strInsertDataSQL(1) = strInsertDataSQL(1) & " VESTINGAGE, LIFEANNUITYWROP, LIFEANNUITYROP, LASTSURVIVORROP, LASTSURVIVORWROP, LIFEANNUITYGUARANTEEDFOR, FREQUENCYOFPENSION, SPOUSE_AGE, ECSCITY_UI,LSRP_PORTFOLIO,SalesChannel) values('" & 1 & "'," & ProdSeq & ",'APP" & 1 & "','" & strProductCode & "','" & StrProductName & "'," & txtPODTermOfIllustration.Text & "," & txtPODTermOfIllustration.Text & "," & txtPODModalPremium.Text & "," & txtPODAnnualPremium.Text & ",'" & " 0" & "','" & cmbPODPaymentMode.Text & "'," & txtPODTotalFirstPremium.Text & "," & txtMultiCapGrowth.Text & "," & txtMultiBalaced.Text & "," & txtIncome.Text & "," & txtMoneyMarket.Text & "," & txtbluechip.Text & "," & txtOpportunity.Text & "," & txtDynamic.Text & ",'" & IIf(chkFRDRGF.Checked, "Yes", "No") & "'"
        ElseIf QPEorPQS = "PQS" Then
            ' The PQS insert also sets state to 1 and uses AppNo as both form number and
            ' application number. Both columns are rewritten by the update in slot 3 and by the
            ' decision data.
            strInsertDataSQL(1) = "insert into PQS_LA_PRODUCT_DETAILS (state,APPLICATION_FORM_NO, PROD_SEQUENCE, APPLICATION_NUMBER, PRODUCT_CODE, PROD_NAME, PRODUCTTERM,PAYMENTTERM, MODALPREMIUM,ANNUALPREMIUM,BASEPLANSUMASSURED,MODEOFPAYMENT, TOTAL_FIRST_PREMIUM, MAXIMISER, BALANCER, PROTECTOR, PRESERVER,MULTIPLIER,RICH,FLEXIBAL,PREMIUM_TYPE, "
            strInsertDataSQL(1) = strInsertDataSQL(1) & " VESTINGAGE, LIFEANNUITYWROP, LIFEANNUITYROP, LASTSURVIVORROP, LASTSURVIVORWROP, LIFEANNUITYGUARANTEEDFOR, FREQUENCYOFPENSION, SPOUSE_AGE, ECSCITY_UI,LSRP_PORTFOLIO, SalesChannel,ADDRESS_PROOF,IDENTITY_PROOF,PIN_CODE,MICR_CODE,HT_WT,INCOME_PROOF,EBI_PROOF,NOM_AP, COLLECTEDPRODUCTFPD, MODEOFPAYMENTFPD,NRI) values(1,'" & AppNo & "'," & ProdSeq & ",'" & AppNo & "','" & strProductCode & "','" & StrProductName & "'," & txtPODTermOfIllustration.Text & "," & txtPODTermOfIllustration.Text & "," & txtPODModalPremium.Text & "," & txtPODAnnualPremium.Text & ",'" & " 0" & "','" & cmbPODPaymentMode.Text & "'," & txtPODTotalFirstPremium.Text & "," & txtMultiCapGrowth.Text & "," & txtMultiBalaced.Text & "," & txtIncome.Text & "," & txtMoneyMarket.Text & "," & txtbluechip.Text & "," & txtOpportunity.Text & "," & txtDynamic.Text & ",'" & IIf(chkFRDRGF.Checked, "Yes", "No") & "'"
        End If

        strInsertDataSQL(1) = strInsertDataSQL(1) & "," & cmbPODVestingAge.Text
        ' LIFEANNUITYWROP takes the without-return option and LIFEANNUITYROP the with-return one.
        ' LoadDataonProduct reads them back in the same pairing.
        strInsertDataSQL(1) = strInsertDataSQL(1) & ",'" & IIf(optFRDAnnuityLifeWoRPP.Checked = True, "True", "False") & "'"
        strInsertDataSQL(1) = strInsertDataSQL(1) & ",'" & IIf(optFRDAnnuityLifeWRPP.Checked = True, "True", "False") & "'"
        strInsertDataSQL(1) = strInsertDataSQL(1) & ",'" & IIf(optFRDAnnuityJointWRPP.Checked = True, "True", "False") & "'"
        strInsertDataSQL(1) = strInsertDataSQL(1) & ",'" & IIf(optFRDAnnuityJointWoRPP.Checked = True, "True", "False") & "'"
        ' The guarantee flag and period share one column as "True,<period>" or "False,<period>".
        ' On load, "True," is five characters, so Substring(5) gives back the period text.
        strInsertDataSQL(1) = strInsertDataSQL(1) & ",'" & IIf(optFRDAnnuityLifeGuarented.Checked = True, "True", "False") & "," & cmbFRDAnnuityLifeGuarented.Text & "'"
        strInsertDataSQL(1) = strInsertDataSQL(1) & ",'" & cmbFRDFrequencyofPension.Text & "'"
        ' SPOUSE_AGE is unquoted, so an empty spouse age is written as 0 to keep the statement
        ' valid.
        strInsertDataSQL(1) = strInsertDataSQL(1) & "," & IIf(cmbFRDSpouseAge.Text = "", 0, cmbFRDSpouseAge.Text)
        ' The ECS city is saved only for Monthly-ECS, which matches the load, where the city is
        ' read only for that mode.
        strInsertDataSQL(1) = strInsertDataSQL(1) & ",'" & IIf(cmbPODPaymentMode.Text = "Monthly-ECS", cmbPODECSCity.Text, "") & "'"
        strInsertDataSQL(1) = strInsertDataSQL(1) & ",'" & cmbPODPortfolioStratergy.Text & "'"
        strInsertDataSQL(1) = strInsertDataSQL(1) & ",'" & cmbSalesChannel.Text & "'"
        ' These eleven values match, in order, the columns from ADDRESS_PROOF to NRI that only the
        ' PQS column list holds.
        If QPEorPQS = "PQS" Then
            strInsertDataSQL(1) = strInsertDataSQL(1) & ",'" & AddressPhotoProof & "'"
            strInsertDataSQL(1) = strInsertDataSQL(1) & ",'" & IdentityProof & "'"
            strInsertDataSQL(1) = strInsertDataSQL(1) & ",'" & PinCode & "'"
            strInsertDataSQL(1) = strInsertDataSQL(1) & ",'" & MicrCode & "'"
            ' Flags are stored as 'Submitted' or 'Not Submitted'. LoadDataonProduct sets a flag
            ' only on an exact "Submitted".
            strInsertDataSQL(1) = strInsertDataSQL(1) & IIf(IsHtWtSubmitted, ",'Submitted'", ",'Not Submitted'")
            strInsertDataSQL(1) = strInsertDataSQL(1) & ",'" & IncomeProof & "'"
            strInsertDataSQL(1) = strInsertDataSQL(1) & IIf(IsSignedBI, ",'Submitted'", ",'Not Submitted'")
            strInsertDataSQL(1) = strInsertDataSQL(1) & IIf(IsNomPropAppointee, ",'Submitted'", ",'Not Submitted'")
            strInsertDataSQL(1) = strInsertDataSQL(1) & "," & TotalFPD
            strInsertDataSQL(1) = strInsertDataSQL(1) & ",'" & PayModeFPD & "'"
            ' IsNRI is compared with the lowercase string "true". Any other value is stored as
            ' "No".
            strInsertDataSQL(1) = strInsertDataSQL(1) & ",'" & IIf(IsNRI = "true", "Yes", "No") & "'"
        End If
        ' Closes the values list opened in the QPE or PQS insert.
        strInsertDataSQL(1) = strInsertDataSQL(1) & ")"
        Dim ds As New DataSet
        ' QPE takes its decisions from dsQPE, which is already in memory. PQS loads them from the
        ' XML file at strFilePath, which must hold the finalApplicationDecision,
        ' finalProductDecision, products and ruleDecisions tables.
        If QPEorPQS = "QPE" Then
            ds = dsQPE
        Else
            Dim readMode As XmlReadMode = ds.ReadXml(strFilePath)
        End If
        If QPEorPQS = "QPE" Then
            strInsertDataSQL(2) = ""
        ElseIf QPEorPQS = "PQS" Then
            ' Application-level decision fields come from row 0 of finalApplicationDecision. Each
            ' field is joined to "" to make it a string before its quotes are doubled.
            strInsertDataSQL(2) = "Update PQS_LA_CUSTOMER_DETAILS set RuleName = '" & Replace(ds.Tables("finalApplicationDecision").Rows(0)("ruleName") & "", "'", "''") & "', Decision = '" & Replace(ds.Tables("finalApplicationDecision").Rows(0)("decision") & "", "'", "''") & "', Comment ='" & Replace(ds.Tables("finalApplicationDecision").Rows(0)("comment") & "", "'", "''") & "', Requirement = '" & Replace(ds.Tables("finalApplicationDecision").Rows(0)("requirement") & "", "'", "''") & "' Where APPLICATION_FORM_NO = '" & AppNo & "'"
        End If
        If QPEorPQS = "QPE" Then
            strInsertDataSQL(3) = ""
        ElseIf QPEorPQS = "PQS" Then
            ' For example, ProdSeq 2 reads row 1 of finalProductDecision and products.
            ' APPLICATION_NUMBER is replaced with that product's applicationNumber, and the WHERE
            ' clause narrows the update to this product's row.
            strInsertDataSQL(3) = "Update PQS_LA_PRODUCT_DETAILS set RuleName = '" & Replace(ds.Tables("finalProductDecision").Rows(ProdSeq - 1)("ruleName") & "", "'", "''") & "', Decision = '" & Replace(ds.Tables("finalProductDecision").Rows(ProdSeq - 1)("decision") & "", "'", "''") & "', Comment ='" & Replace(ds.Tables("finalProductDecision").Rows(ProdSeq - 1)("comment") & "", "'", "''") & "', Requirement = '" & Replace(ds.Tables("finalProductDecision").Rows(ProdSeq - 1)("requirement") & "", "'", "''") & "', APPLICATION_NUMBER='" & ds.Tables("products").Rows(ProdSeq - 1)("applicationNumber") & "' Where APPLICATION_FORM_NO = '" & AppNo & "' and PROD_SEQUENCE = " & ProdSeq
        End If

        ' Excute Insert Script of Data to Access DB 
        objDB.ExecuteNonSql(strInsertDataSQL)

        ' PQS Muliple Rule Decision 
        Dim strRuleSQL(1) As String
        ' Every rule row is visited. Only rows whose products_Id equals ProdSeq - 1 are inserted,
        ' so ProdSeq 1 takes the rules with products_Id 0. Each matching rule is executed as its
        ' own statement.
        For i As Integer = 0 To ds.Tables("ruleDecisions").Rows.Count - 1
            If QPEorPQS = "QPE" Then

            ElseIf QPEorPQS = "PQS" Then
                If ds.Tables("ruleDecisions").Rows(i)("products_Id") = ProdSeq - 1 Then
                    strRuleSQL(0) = "Insert into PQS_BRE_DETAILS Values ('" & ds.Tables("products").Rows(ProdSeq - 1)("applicationNumber") & "','" & Replace(ds.Tables("ruleDecisions").Rows(i)("ruleName") & "", "'", "''") & "','" & Replace(ds.Tables("ruleDecisions").Rows(i)("decision") & "", "'", "''") & "','" & Replace(ds.Tables("ruleDecisions").Rows(i)("comment") & "", "'", "''") & "','" & Replace(ds.Tables("ruleDecisions").Rows(i)("requirement") & "", "'", "''") & "')"
                Else
                    ' Rules for other products leave the statement empty, yet ExecuteNonSql is
                    ' still called for them.
                    strRuleSQL(0) = ""
                End If
                objDB.ExecuteNonSql(strRuleSQL)
            End If
        Next
        Dim strFPDSQL(1) As String
        If QPEorPQS = "QPE" Then

        ElseIf QPEorPQS = "PQS" Then
            ' Adds one more BRE row per product with an empty rule name, decision ACCEPTED,
            ' comment "Total First Premium" and the product's first premium as the requirement.
            strFPDSQL(0) = "Insert into PQS_BRE_DETAILS Values ('" & ds.Tables("products").Rows(ProdSeq - 1)("applicationNumber") & "','','ACCEPTED','Total First Premium','" & ds.Tables("products").Rows(ProdSeq - 1)("productFPD") & "')"
            objDB.ExecuteNonSql(strFPDSQL)
        End If
        ' Sets Biller Summary FPD
        SetSummaryFPD(ds.Tables("products").Rows(ProdSeq - 1)("productFPD"), AppNo)
        ds.Dispose()
    End Sub
End Class
