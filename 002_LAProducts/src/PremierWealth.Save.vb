Partial Public Class PremierWealth
    Inherits LAProducts.Product

    ''' <summary>
    ''' Builds the save statements for one product of the application. With "QPE" it writes a
    ''' customer row and a product row keyed by the literal form number 1, with no rule results.
    ''' With "PQS" it clears earlier data when ProdSeq is 1, then inserts the customer row (first
    ''' product only) and the product row. It copies the rule decisions from the XML at strFilePath
    ''' into both rows and into PQS_BRE_DETAILS, and finally passes this product's first premium to
    ''' SetSummaryFPD.
    ''' </summary>
    Public Overrides Sub InsertApplicantData(ByVal QPEorPQS As String, Optional ByVal ProdSeq As Int32 = 1)
        If QPEorPQS = "PQS" Then
            If ProdSeq = 1 Then
                ' Existing rows for this form number are deleted only when the first product is
                ' saved, so later products of the same application keep the rows already written.
                strDeleteExitingData(0) = "Delete * from PQS_LA_CUSTOMER_DETAILS where APPLICATION_FORM_NO='" & Replace(AppNo, "'", "''") & "'"
                strDeleteExitingData(1) = "Delete * from PQS_LA_PRODUCT_DETAILS where APPLICATION_FORM_NO='" & Replace(AppNo, "'", "''") & "'"
                ' BRE rows are matched on the last AppNo.Length characters of APPLICATION_NO. For
                ' example, AppNo "123" also matches a stored "X123".
                strDeleteExitingData(2) = "Delete * from PQS_BRE_DETAILS where Right([APPLICATION_NO]," & AppNo.Length & ")='" & Replace(AppNo, "'", "''") & "'"
                objDB.ExecuteNonSql(strDeleteExitingData)
            End If
        End If
        If QPEorPQS = "QPE" Then
            If Staff Then
                ' The two Staff branches differ only in the final STAFF value, "Yes" or "No". The
                ' date of birth is written as an Access-style #MM/dd/yyyy# literal in the
                ' invariant culture, so it does not depend on the machine's date format.
                strInsertDataSQL(0) = "insert into QPE_LA_CUSTOMER_DETAILS " & "(APPLICATION_FORM_NO,FIRST_NAME,LAST_NAME,DOB,GENDER,AGE,AGE_PROOF,MARITAL_STATUS,STAFF) values(" & "'" & 1 & "','" & Replace(FirstName, "'", "''") & "','" & Replace(LastName, "'", "''") & "',#" & CDate(DateOfBirth).ToString("MM\/dd\/yyyy", System.Globalization.CultureInfo.InvariantCulture) & "#,'" & Gender & "'," & Age & ",'" & AgeProof & "','" & MaritalStatus & "','Yes')"
            Else
                strInsertDataSQL(0) = "insert into QPE_LA_CUSTOMER_DETAILS " & "(APPLICATION_FORM_NO,FIRST_NAME,LAST_NAME,DOB,GENDER,AGE,AGE_PROOF,MARITAL_STATUS,STAFF) values(" & "'" & 1 & "','" & Replace(FirstName, "'", "''") & "','" & Replace(LastName, "'", "''") & "',#" & CDate(DateOfBirth).ToString("MM\/dd\/yyyy", System.Globalization.CultureInfo.InvariantCulture) & "#,'" & Gender & "'," & Age & ",'" & AgeProof & "','" & MaritalStatus & "','No')"
            End If
        ElseIf QPEorPQS = "PQS" Then
            If ProdSeq = 1 Then
                If Staff Then
                    strInsertDataSQL(0) = "insert into PQS_LA_CUSTOMER_DETAILS " & "(APPLICATION_FORM_NO,APPLICATION_DATE,FIRST_NAME,LAST_NAME,DOB,GENDER,AGE,AGE_PROOF,MARITAL_STATUS,STAFF) values(" & "'" & Replace(AppNo, "'", "''") & "','" & Date.Today & "','" & Replace(FirstName, "'", "''") & "','" & Replace(LastName, "'", "''") & "',#" & CDate(DateOfBirth).ToString("MM\/dd\/yyyy", System.Globalization.CultureInfo.InvariantCulture) & "#,'" & Gender & "'," & Age & ",'" & AgeProof & "','" & MaritalStatus & "','Yes')"
                Else
                    strInsertDataSQL(0) = "insert into PQS_LA_CUSTOMER_DETAILS " & "(APPLICATION_FORM_NO,APPLICATION_DATE,FIRST_NAME,LAST_NAME,DOB,GENDER,AGE,AGE_PROOF,MARITAL_STATUS,STAFF) values(" & "'" & Replace(AppNo, "'", "''") & "','" & Date.Today & "','" & Replace(FirstName, "'", "''") & "','" & Replace(LastName, "'", "''") & "',#" & CDate(DateOfBirth).ToString("MM\/dd\/yyyy", System.Globalization.CultureInfo.InvariantCulture) & "#,'" & Gender & "'," & Age & ",'" & AgeProof & "','" & MaritalStatus & "','No')"
                End If
            Else
                ' Only the first product of a PQS application carries a customer insert.
                strInsertDataSQL(0) = ""
            End If
        End If
        If QPEorPQS = "QPE" Then
            strInsertDataSQL(1) = "insert into QPE_LA_PRODUCT_DETAILS " & "(APPLICATION_FORM_NO, PROD_SEQUENCE, APPLICATION_NUMBER, PRODUCT_CODE, PROD_NAME, MODEOFPAYMENT, TOTAL_FIRST_PREMIUM, " & "ANNUALPREMIUM,BASEPLANSUMASSURED,ADBR_SA,ADBR_TERM,CIR_SA,CIR_TERM,MAXIMISER, BALANCER, " & "PROTECTOR, PRESERVER,MULTIPLIER,RICH,FLEXIBAL, PRODUCTTERM, MODALPREMIUM, ECSCITY_UI, " & "ECSCITY_NAME,LSRP_PORTFOLIO, PREMIUM_TYPE ,PAYMENTTERM,SalesChannel) values(" & "'" & 1 & "'," & ProdSeq & ",'" & "APP" & 1 & "','" & strProductCode & "','" & StrProductName & "','" & cmbPODPaymentMode.Text & "'," & txtPODTotalFirstPremium.Text & "," & txtPODAnnualPremium.Text
        ElseIf QPEorPQS = "PQS" Then
            strInsertDataSQL(1) = "insert into PQS_LA_PRODUCT_DETAILS (state," & "APPLICATION_FORM_NO, PROD_SEQUENCE, APPLICATION_NUMBER, PRODUCT_CODE, PROD_NAME, MODEOFPAYMENT, TOTAL_FIRST_PREMIUM, " & "ANNUALPREMIUM,BASEPLANSUMASSURED,ADBR_SA,ADBR_TERM,CIR_SA,CIR_TERM, MAXIMISER, BALANCER, " & "PROTECTOR, PRESERVER,MULTIPLIER,RICH,FLEXIBAL, PRODUCTTERM, MODALPREMIUM, ECSCITY_UI, " &
                                  "ECSCITY_NAME,LSRP_PORTFOLIO,PREMIUM_TYPE ,PAYMENTTERM,SalesChannel,ADDRESS_PROOF,IDENTITY_PROOF,PIN_CODE,MICR_CODE,HT_WT,INCOME_PROOF,EBI_PROOF,NOM_AP, COLLECTEDPRODUCTFPD,MODEOFPAYMENTFPD) " &
                                  "values(1,'" & Replace(AppNo, "'", "''") & "'," & ProdSeq & ",'" & Replace(AppNo, "'", "''") & "','" & strProductCode & "','" & StrProductName & "','" & cmbPODPaymentMode.Text & "'," & txtPODTotalFirstPremium.Text & "," & txtPODAnnualPremium.Text
        End If
        ' The values appended from here on must keep the order of the column lists above, because
        ' each one is matched to a column by position.
        strInsertDataSQL(1) += "," & txtPODSumAssured.Text
        ' An unchecked rider stores 0 for both its sum assured and its term.
        strInsertDataSQL(1) += "," & IIf(chkFRDRider1.Checked, txtFRDRiderSA1.Text, 0)
        strInsertDataSQL(1) += "," & IIf(chkFRDRider1.Checked, txtFRDRiderTerm1.Text, 0)
        strInsertDataSQL(1) += "," & IIf(chkFRDRider2.Checked, txtFRDRiderSA2.Text, 0)
        strInsertDataSQL(1) += "," & IIf(chkFRDRider2.Checked, txtFRDRiderTerm2.Text, 0)
        strInsertDataSQL(1) += "," & txtMultiCapGrowth.Text & "," & txtMultiBalaced.Text & "," & txtIncome.Text & "," & txtMoneyMarket.Text & "," & txtbluechip.Text & "," & txtOpportunity.Text & "," & txtDynamic.Text & "," & cmbPODTermofIllustration.Text & "," & txtPODModalPremium.Text & ",'"
        ' ECSCITY_UI and ECSCITY_NAME both get the ECS city, but only for "Monthly-ECS". Every
        ' other mode stores an empty string in both.
        strInsertDataSQL(1) += IIf(cmbPODPaymentMode.Text = "Monthly-ECS", cmbPODECSCity.Text, "")
        strInsertDataSQL(1) += "','" & IIf(cmbPODPaymentMode.Text = "Monthly-ECS", cmbPODECSCity.Text, "")
        ' The portfolio strategy goes to LSRP_PORTFOLIO, and the RGF checkbox supplies
        ' PREMIUM_TYPE as "Yes" or "No".
        strInsertDataSQL(1) += "','" & cmbPODPortfolioStratergy.Text & "','" & IIf(chkFRDRGF.Checked, "Yes", "No")
        strInsertDataSQL(1) += "','" & cmbPODTermofIllustration.Text & "'"
        strInsertDataSQL(1) &= ",'" & cmbSalesChannel.Text & "'"
        If QPEorPQS = "PQS" Then
            strInsertDataSQL(1) += ",'" & AddressPhotoProof & "'"
            strInsertDataSQL(1) += ",'" & IdentityProof & "'"
            strInsertDataSQL(1) += ",'" & PinCode & "'"
            strInsertDataSQL(1) += ",'" & MicrCode & "'"
            ' Each flag is stored as the text "Submitted" or "Not Submitted", not as a boolean.
            strInsertDataSQL(1) += IIf(IsHtWtSubmitted, ",'Submitted'", ",'Not Submitted'")
            strInsertDataSQL(1) += ",'" & IncomeProof & "'"
            strInsertDataSQL(1) += IIf(IsSignedBI, ",'Submitted'", ",'Not Submitted'")
            strInsertDataSQL(1) += IIf(IsNomPropAppointee, ",'Submitted'", ",'Not Submitted'")
            strInsertDataSQL(1) += "," & TotalFPD
            strInsertDataSQL(1) += ",'" & PayModeFPD & "'"
        End If
        strInsertDataSQL(1) += ")"
        ' QPE takes its rules from dsQPE, and PQS loads them from the XML file at strFilePath. All
        ' later reads of decisions and products come from this dataset.
        Dim dsRules As New DataSet
        If QPEorPQS = "QPE" Then
            dsRules = dsQPE
        Else
            Dim xmlReadMode As System.Data.XmlReadMode = dsRules.ReadXml(strFilePath)
        End If
        If QPEorPQS = "QPE" Then
            strInsertDataSQL(2) = ""
        ElseIf QPEorPQS = "PQS" Then
            ' The application-level decision comes from the first row of finalApplicationDecision.
            ' Appending "" turns a DBNull field into an empty string before its quotes are
            ' doubled.
            strInsertDataSQL(2) = "Update PQS_LA_CUSTOMER_DETAILS set RuleName = '" & Replace(dsRules.Tables("finalApplicationDecision").Rows(0)("ruleName") & "", "'", "''") & "', Decision = '" _
            & Replace(dsRules.Tables("finalApplicationDecision").Rows(0)("decision") & "", "'", "''") & "', Comment ='" & Replace(dsRules.Tables("finalApplicationDecision").Rows(0)("comment") & "", "'", "''") & "', Requirement = '" & Replace(dsRules.Tables("finalApplicationDecision").Rows(0)("requirement") & "", "'", "''") & "' Where APPLICATION_FORM_NO = '" & Replace(AppNo, "'", "''") & "'"
        End If
        If QPEorPQS = "QPE" Then
            strInsertDataSQL(3) = ""
        ElseIf QPEorPQS = "PQS" Then
            ' Product rows are matched by position: ProdSeq 2 reads row 1 of finalProductDecision
            ' and of products.
            strInsertDataSQL(3) = "Update PQS_LA_PRODUCT_DETAILS set RuleName = '" & Replace(dsRules.Tables("finalProductDecision").Rows(ProdSeq - 1)("ruleName") & "", "'", "''") & "', Decision = '" _
            & Replace(dsRules.Tables("finalProductDecision").Rows(ProdSeq - 1)("decision") & "", "'", "''") & "', Comment ='" & Replace(dsRules.Tables("finalProductDecision").Rows(ProdSeq - 1)("comment") & "", "'", "''") _
            & "', Requirement = '" & Replace(dsRules.Tables("finalProductDecision").Rows(ProdSeq - 1)("requirement") & "", "'", "''") & "', APPLICATION_NUMBER='" & dsRules.Tables("products").Rows(ProdSeq - 1)("applicationNumber") _
            & "' Where APPLICATION_FORM_NO = '" & Replace(AppNo, "'", "''") & "' and PROD_SEQUENCE = " & ProdSeq
        End If
        ' The inserts run before the updates in the same array, so slots 2 and 3 update rows that
        ' slot 1 has just written.
        objDB.ExecuteNonSql(strInsertDataSQL)
        Dim strInsertBREDetails(1) As String
        Dim i As Int32
        ' For PQS, each rule decision whose products_Id equals ProdSeq - 1 becomes one BRE row.
        ' Every other row leaves an empty statement, which is still passed to ExecuteNonSql.
        For i = 0 To dsRules.Tables("ruleDecisions").Rows.Count - 1
            If QPEorPQS = "QPE" Then
            ElseIf QPEorPQS = "PQS" Then
                If dsRules.Tables("ruleDecisions").Rows(i)("products_Id") = ProdSeq - 1 Then
                    strInsertBREDetails(0) = "Insert into PQS_BRE_DETAILS Values ('" _
                                            & dsRules.Tables("products").Rows(ProdSeq - 1)("applicationNumber") & "','" _
                                            & Replace(dsRules.Tables("ruleDecisions").Rows(i)("ruleName") & "", "'", "''") & "','" _
                                            & Replace(dsRules.Tables("ruleDecisions").Rows(i)("decision") & "", "'", "''") & "','" _
                                            & Replace(dsRules.Tables("ruleDecisions").Rows(i)("comment") & "", "'", "''") & "','" _
                                            & Replace(dsRules.Tables("ruleDecisions").Rows(i)("requirement") & "", "'", "''") & "')"
                Else
                    strInsertBREDetails(0) = ""
                End If
                objDB.ExecuteNonSql(strInsertBREDetails)
            End If
        Next
        Dim strInsertTotalFirstPremiumforPQS(1) As String
        If QPEorPQS = "QPE" Then
        ElseIf QPEorPQS = "PQS" Then
            ' An extra BRE row stores the total first premium, with an empty rule name, the
            ' decision "ACCEPTED" and the comment "Total First Premium". Its amount is read from
            ' products row 0 whatever ProdSeq is, while its application number comes from row
            ' ProdSeq - 1.
            strInsertTotalFirstPremiumforPQS(0) = "Insert into PQS_BRE_DETAILS Values ('" _
                                     & dsRules.Tables("products").Rows(ProdSeq - 1)("applicationNumber") & "','" _
                                     & "','ACCEPTED" & "','" _
                                     & "Total First Premium" & "','" _
                                     & dsRules.Tables("products").Rows(0)("productFPD") & "')"
            objDB.ExecuteNonSql(strInsertTotalFirstPremiumforPQS)
        End If
        ' Unlike the BRE row above, the summary uses productFPD from this product's own row,
        ' ProdSeq - 1. This call runs for QPE as well.
        SetSummaryFPD(CStr(dsRules.Tables("products").Rows(ProdSeq - 1)("productFPD")), CStr(AppNo))
        dsRules.Dispose()
    End Sub
End Class
