Imports System.Data
Imports System.Data.OleDb
Imports System.IO.Directory
Imports System.IO.File
Partial Public Class HealthProtector
    Inherits Product
    ''' <summary>
    ''' Builds and runs the SQL that saves one product of the application. QPE writes under the
    ''' fixed form number 1, and PQS writes under AppNo. ProdSeq is 1-based, and ProdSeq - 1 picks
    ''' the matching row in the decision and products tables. The premium fields it writes come from
    ''' CalcModalPremium, so that calculation must have run with LoadComplete and LoadEXE set.
    ''' </summary>
    Public Overrides Sub InsertApplicantData(ByVal QPEorPQS As String, Optional ByVal ProdSeq As Integer = 1)
        Dim dPremiumLoading As Double
        Dim dsFullData As New DataSet
        Dim iloop As Integer
        ' QPE reuses the in-memory dsQPE, and PQS loads the XML at strFilePath. Either way the set
        ' needs a products table for the summary call at the end, and a ruleDecisions table for
        ' the loop.
        If QPEorPQS = "QPE" Then
            dsFullData = dsQPE
        Else
            dsFullData.ReadXml(strFilePath)
        End If

        ' Convert.ToInt64 throws on empty or decimal text, so these rider boxes must hold whole
        ' numbers before saving.
        dADBR_PremAmt = Convert.ToInt64(txtHolderIBR.Text)
        dABR_PremAmt = Convert.ToInt64(txtHolderParentIBR.Text)

        dCIBR_PremAmt = Convert.ToInt64(txtHealthReimburse.Text)

        Dim strDistanceMarket As String

        ' DistanceMarket is stored as "Yes" or "No" text, not as a Boolean column.
        If Convert.ToBoolean(DistanceMarket) = True Then
            strDistanceMarket = "Yes"
        Else
            strDistanceMarket = "No"
        End If
        ' This is taken before the PQS call to CalcModalPremium below, so it rounds the base
        ' premium already held at this point. Math.Round rounds halves to even, so 2500.5 gives
        ' 2500.
        Dim basePremiumRounded As Double = Math.Round(dBase_PremAmt)
        If QPEorPQS = "PQS" Then
            CalcModalPremium()

            ' Only the first product of a PQS application clears earlier rows for that form
            ' number. Later products add to what the first one wrote.
            If ProdSeq = 1 Then
                strDeleteExitingData(0) = "Delete * from PQS_LA_CUSTOMER_DETAILS where APPLICATION_FORM_NO='" & Strings.Replace(Convert.ToString(AppNo), "'", "''") & "'"
                strDeleteExitingData(1) = "Delete * from PQS_LA_PRODUCT_DETAILS where APPLICATION_FORM_NO='" & Strings.Replace(Convert.ToString(AppNo), "'", "''") & "'"
                ' Rule rows are matched on the last AppNo.Length characters of APPLICATION_NO. For
                ' example, AppNo "A123" matches both "A123" and "X-A123".
                strDeleteExitingData(2) = "Delete * from PQS_BRE_DETAILS where Right([APPLICATION_NO]," & AppNo.Length & ")='" & Strings.Replace(Convert.ToString(AppNo), "'", "''") & "'"
                ' The deletes run before the insert batch is built, so a re-save of product 1
                ' starts from empty tables for this form.
                objDB.ExecuteNonSql(strDeleteExitingData)
            End If
        End If
        If QPEorPQS = "QPE" Then
            If CBool(Staff) = True Then
                ' DOB is sent as an Access #MM/dd/yyyy# literal in the invariant culture, so the
                ' parsed date does not depend on the machine locale. STAFF is text, chosen by the
                ' Staff branch.
                strInsertDataSQL(0) = "insert into QPE_LA_CUSTOMER_DETAILS (APPLICATION_FORM_NO,FIRST_NAME,LAST_NAME,DOB,GENDER,AGE,AGE_PROOF,MARITAL_STATUS,STAFF,ProposerNRI,DISTANCEMARKET) values('" & 1 & "','" & Strings.Replace(Convert.ToString(FirstName), "'", "''") & "','" & Strings.Replace(Convert.ToString(LastName), "'", "''") & "',#" & CDate(DateOfBirth).ToString("MM\/dd\/yyyy", System.Globalization.CultureInfo.InvariantCulture) & "#,'" & Gender & "'," & Age & ",'" & AgeProof & "','" & MaritalStatus & "','" & "Yes" & "','" & IIf(NoServiceTax = True, "Yes", "No") & "','" & strDistanceMarket & "')"
            Else
                strInsertDataSQL(0) = "insert into QPE_LA_CUSTOMER_DETAILS (APPLICATION_FORM_NO,FIRST_NAME,LAST_NAME,DOB,GENDER,AGE,AGE_PROOF,MARITAL_STATUS,STAFF,ProposerNRI,DISTANCEMARKET) values('" & 1 & "','" & Strings.Replace(Convert.ToString(FirstName), "'", "''") & "','" & Strings.Replace(Convert.ToString(LastName), "'", "''") & "',#" & CDate(DateOfBirth).ToString("MM\/dd\/yyyy", System.Globalization.CultureInfo.InvariantCulture) & "#,'" & Gender & "'," & Age & ",'" & AgeProof & "','" & MaritalStatus & "','" & "No" & "','" & IIf(NoServiceTax = True, "Yes", "No") & "','" & strDistanceMarket & "')"
            End If
        Else
            If QPEorPQS = "PQS" Then
                If ProdSeq = 1 Then
                    If CBool(Staff) = True Then
                        ' APPLICATION_DATE is DateTime.Today turned into text in the current
                        ' culture and quoted, unlike the DOB literal beside it.
                        strInsertDataSQL(0) = "insert into PQS_LA_CUSTOMER_DETAILS (APPLICATION_FORM_NO,APPLICATION_DATE,FIRST_NAME,LAST_NAME,DOB,GENDER,AGE,AGE_PROOF,MARITAL_STATUS,STAFF,ProposerNRI,DISTANCEMARKET) values('" & Strings.Replace(Convert.ToString(AppNo), "'", "''") & "','" & DateTime.Today & "','" & Strings.Replace(Convert.ToString(FirstName), "'", "''") & "','" & Strings.Replace(Convert.ToString(LastName), "'", "''") & "',#" & CDate(DateOfBirth).ToString("MM\/dd\/yyyy", System.Globalization.CultureInfo.InvariantCulture) & "#,'" & Gender & "'," & Age & ",'" & AgeProof & "','" & MaritalStatus & "','" & "Yes" & "','" & IIf(NoServiceTax = True, "Yes", "No") & "','" & strDistanceMarket & "')"
                    Else
                        strInsertDataSQL(0) = "insert into PQS_LA_CUSTOMER_DETAILS (APPLICATION_FORM_NO,APPLICATION_DATE,FIRST_NAME,LAST_NAME,DOB,GENDER,AGE,AGE_PROOF,MARITAL_STATUS,STAFF,ProposerNRI,DISTANCEMARKET) values('" & Strings.Replace(Convert.ToString(AppNo), "'", "''") & "','" & DateTime.Today & "','" & Strings.Replace(Convert.ToString(FirstName), "'", "''") & "','" & Strings.Replace(Convert.ToString(LastName), "'", "''") & "',#" & CDate(DateOfBirth).ToString("MM\/dd\/yyyy", System.Globalization.CultureInfo.InvariantCulture) & "#,'" & Gender & "'," & Age & ",'" & AgeProof & "','" & MaritalStatus & "','" & "No" & "','" & IIf(NoServiceTax = True, "Yes", "No") & "','" & strDistanceMarket & "')"
                    End If
                Else
                    ' Later products leave slot 0 empty, because the customer row was written with
                    ' product 1.
                    strInsertDataSQL(0) = ""
                End If
            End If
        End If
        Dim TotalFirstPremiumDate As String() = New String(4) {}
        TotalFirstPremiumDate(0) = cmbPODPCMonth.Text
        TotalFirstPremiumDate(1) = "/"
        TotalFirstPremiumDate(2) = cmbPODPCDay.Text
        TotalFirstPremiumDate(3) = "/"
        TotalFirstPremiumDate(4) = cmbPODPCYear.Text
        ' The month, day and year combo texts are joined as month/day/year and parsed in the
        ' invariant culture. A day that does not exist in the chosen month makes Date.Parse throw.
        Dim TotalFirstPremiumDt As Date = Date.Parse(String.Concat(TotalFirstPremiumDate), System.Globalization.CultureInfo.InvariantCulture)
        Dim EduCess As Double = Math.Round(dTotalFirstPremXRT)
        If Common.B_OBTERO_SaleChannel = False Then
            strSalesChannel = cmbSalesChannel.Text
        Else
            strSalesChannel = cmbSalesChannel.Text
        End If

        Dim IBRterm As Integer = 0
        ' An "LT" term takes its length from txtHolderIBR. Otherwise the term combo text is used,
        ' which PopulateTerm fixes at 5.
        If cmbPODTermofIllustration.Text = "LT" Then
            IBRterm = Integer.Parse(txtHolderIBR.Text)
        Else
            IBRterm = Integer.Parse(cmbPODTermofIllustration.Text)
        End If

        ' The value set above from the same box is read again as a Double. For any whole number
        ' the result is the same.
        dADBR_PremAmt = Convert.ToDouble(txtHolderIBR.Text)
        If QPEorPQS = "QPE" Then
            ' Sum assured, term and total first premium go in unquoted, so those boxes must hold
            ' plain numbers. The last column here is the rounded per-instalment tax: 84 + 2.52 =
            ' 86.52 is stored as 87. The VALUES list is closed further down.
            strInsertDataSQL(1) = "insert into QPE_LA_PRODUCT_DETAILS (APPLICATION_FORM_NO, PROD_SEQUENCE, APPLICATION_NUMBER, PRODUCT_CODE, PROD_NAME, MODEOFPAYMENT, BASEPLANSUMASSURED, PRODUCTTERM, T_AMOUNTOFCOVER, T_COVERAGETERM, T_COVERAGETILLAGE,  ABR_SA, ABR_TERM, T_ABR_COVERAGE_TILL_AGE, CIR_SA, CIR_TERM, T_CIR_COVERAGE_TILL_AGE, POLICY_COMMENCE_DATE, BASEPREMIUM, T_ADBR_PREMIUM, T_ABR_PREMIUM, T_CIR_PREMIUM, NONSTDAGEPROOFEXTRA, T_PREMIUM_INSTALLMENT,SERVICETAX,EDUCESS,PREMIUMARREAR,STANDEDUCESSARREARS, INTERESTAMOUNT, TOTAL_FIRST_PREMIUM, ECSCITY_UI,PRODUCTTYPE,SALESCHANNEL,PREMIUM_TYPE,PAYMENT_MODE) values('" & 1 & "'," & ProdSeq & ",'APP" & 1 & "','" & strProductCode & "','" & StrProductName & "','" & cmbPayOption.Text & "'," & txtPODSumAssured.Text & "," & IBRterm & "," & txtPODSumAssured.Text & "," & cmbPODTermofIllustration.Text & "," & txtFRDRiderCoverageAge1.Text & "," & Convert.ToInt64(txtHolderParentIBR.Text) & "," & Convert.ToInt64(txtHolderIBR.Text) & "," & Convert.ToInt64(txtHealthReimburse.Text) & "," & "0" & "," & "0" & "," & "0" & ",#" & Now.Date.ToString("MM\/dd\/yyyy", System.Globalization.CultureInfo.InvariantCulture) & "#," & dBase_PremAmt & "," & dADBR_PremAmt & "," & dABR_PremAmt & "," & dCIBR_PremAmt & "," & dPremiumLoading & "," & dBase_PremAmt & "," & dServiceTaxOnMP & "," & dEduCessOnMP & "," & dPremiumArrear & "," & Math.Round(dServiceTaxOnMP + dEduCessOnMP) & "," & dInterestAmount & "," & txtTotFirstPrem.Text & ",'" & cmbPODECSCity.Text & "','" & txtHolderIBR.Text & "','" & strSalesChannel & "','" & cmbCoverageOption.Text & "','" & IIf(cmbPremFreq.Visible = False, txtPPo.Text, cmbPremFreq.Text) & "'"
        ElseIf QPEorPQS = "PQS" Then
            ' The column list names eleven more columns, from ADDRESS_PROOF to SALESCHANNEL. The
            ' PQS block below appends their values in that same order, so a column added here
            ' needs a value appended at the matching position. T_PREMIUM_INSTALLMENT takes the
            ' rounded base premium here, while QPE stores it unrounded.
            strInsertDataSQL(1) = "insert into PQS_LA_PRODUCT_DETAILS (POLICY_COMMENCE_DATE,FREQUENCYOFPENSION,T_BENEFITILLUSTRATION,PREMIUM_TYPE,PAYMENT_MODE,APPLICATION_FORM_NO, PROD_SEQUENCE, APPLICATION_NUMBER, PRODUCT_CODE, PROD_NAME, MODEOFPAYMENT, BASEPLANSUMASSURED, PRODUCTTERM, T_AMOUNTOFCOVER, T_COVERAGETERM, T_COVERAGETILLAGE,  ABR_SA, ABR_TERM, T_ABR_COVERAGE_TILL_AGE, CIR_SA, CIR_TERM, T_CIR_COVERAGE_TILL_AGE,  BASEPREMIUM, T_ADBR_PREMIUM, T_ABR_PREMIUM, T_CIR_PREMIUM, NONSTDAGEPROOFEXTRA, T_PREMIUM_INSTALLMENT,SERVICETAX,EDUCESS,PREMIUMARREAR,STANDEDUCESSARREARS, INTERESTAMOUNT, TOTAL_FIRST_PREMIUM, ECSCITY_UI,PRODUCTTYPE, ADDRESS_PROOF,IDENTITY_PROOF,PIN_CODE,MICR_CODE,HT_WT,INCOME_PROOF,EBI_PROOF,NOM_AP, COLLECTEDPRODUCTFPD, MODEOFPAYMENTFPD,SALESCHANNEL) values(#" & DateTime.Now.Date.ToString("MM\/dd\/yyyy", System.Globalization.CultureInfo.InvariantCulture) & "#,'" & cmbPremFreq.Text & "','" & txtHolderIBR.Text & "','" & cmbCoverageOption.Text & "','" & IIf(cmbPremFreq.Visible = False, txtPPo.Text, cmbPremFreq.Text) & "','" & Strings.Replace(Convert.ToString(AppNo), "'", "''") & "'," & ProdSeq & ",'" & Strings.Replace(Convert.ToString(AppNo), "'", "''") & "','" & strProductCode & "','" & StrProductName & "','" & cmbPayOption.Text & "'," & txtPODSumAssured.Text & "," & IBRterm & "," & txtPODSumAssured.Text & "," & cmbPODTermofIllustration.Text & "," & txtFRDRiderCoverageAge1.Text & "," & "0" & "," & "0" & "," & "0" & "," & "0" & "," & "0" & "," & "0" & "," & dBase_PremAmt & "," & dADBR_PremAmt & "," & dABR_PremAmt & "," & dCIBR_PremAmt & "," & dPremiumLoading & "," & basePremiumRounded & "," & dServiceTaxOnMP & "," & dEduCessOnMP & "," & dPremiumArrear & "," & Math.Round(dServiceTaxOnMP + dEduCessOnMP) & "," & dInterestAmount & "," & txtTotFirstPrem.Text & ",'" & cmbPODECSCity.Text & "','" & txtHolderIBR.Text & "'"
        End If

        If Common.B_OBTERO_SaleChannel = False Then
            strSalesChannel = cmbSalesChannel.Text
        Else
            strSalesChannel = cmbSalesChannel.Text
        End If

        If QPEorPQS = "PQS" Then
            strInsertDataSQL(1) &= ",'" & AddressPhotoProof & "'"
            strInsertDataSQL(1) &= ",'" & IdentityProof & "'"
            strInsertDataSQL(1) &= ",'" & PinCode & "'"
            strInsertDataSQL(1) &= ",'" & MicrCode & "'"
            ' Boolean document flags become the text 'Submitted' or 'Not Submitted'.
            strInsertDataSQL(1) &= IIf(CBool(IsHtWtSubmitted), ",'Submitted'", ",'Not Submitted'")
            strInsertDataSQL(1) &= ",'" & IncomeProof & "'"
            strInsertDataSQL(1) &= IIf(CBool(IsSignedBI), ",'Submitted'", ",'Not Submitted'")
            strInsertDataSQL(1) &= IIf(CBool(IsNomPropAppointee), ",'Submitted'", ",'Not Submitted'")
            ' TotalFPD is appended unquoted, as a number.
            strInsertDataSQL(1) &= "," & TotalFPD
            strInsertDataSQL(1) &= ",'" & PayModeFPD & "','" & strSalesChannel & "'"
        End If
        ' Closes the VALUES list for both the QPE and the PQS insert.
        strInsertDataSQL(1) &= ")"
        If QPEorPQS = "QPE" Then
            strInsertDataSQL(2) = ""
        ElseIf QPEorPQS = "PQS" Then
            ' The application-level decision comes from the first row of finalApplicationDecision.
            ' Single quotes are doubled so the text fits inside the SQL literals.
            strInsertDataSQL(2) = "Update PQS_LA_CUSTOMER_DETAILS set RuleName = '" & Strings.Replace(Convert.ToString(dsFullData.Tables("finalApplicationDecision").Rows(0)("ruleName")), "'", "''") & "', Decision = '" & Strings.Replace(Convert.ToString(dsFullData.Tables("finalApplicationDecision").Rows(0)("decision")), "'", "''") & "', Comment ='" & Strings.Replace(Convert.ToString(dsFullData.Tables("finalApplicationDecision").Rows(0)("comment")), "'", "''") & "', Requirement = '" & Strings.Replace(Convert.ToString(dsFullData.Tables("finalApplicationDecision").Rows(0)("requirement")), "'", "''") & "' Where APPLICATION_FORM_NO = '" & Strings.Replace(Convert.ToString(AppNo), "'", "''") & "'"
        End If

        If QPEorPQS = "QPE" Then
            strInsertDataSQL(3) = ""
        Else
            If QPEorPQS = "PQS" Then
                Dim strpan As String
                ' PAN takes priority over Form 60, the same order WriteApplicantData uses. With
                ' neither set, an empty Pan is written.
                If IsPan = True Then
                    strpan = ChkPan.Text
                ElseIf IsForm60 = True Then
                    strpan = chkFrm60.Text
                Else
                    strpan = ""
                End If
                ' Reads row ProdSeq - 1, so product 2 uses index 1 of finalProductDecision and
                ' products. It also replaces APPLICATION_NUMBER with the number from the products
                ' table. The updates in slots 2 and 3 target rows inserted by slots 0 and 1, so
                ' the slots must keep this order.
                strInsertDataSQL(3) = "Update PQS_LA_PRODUCT_DETAILS set Pan='" & strpan & "',RuleName = '" & Strings.Replace(Convert.ToString(dsFullData.Tables("finalProductDecision").Rows(ProdSeq - 1)("ruleName")), "'", "''") & "', Decision = '" & Strings.Replace(Convert.ToString(dsFullData.Tables("finalProductDecision").Rows(ProdSeq - 1)("decision")), "'", "''") & "', Comment ='" & Strings.Replace(Convert.ToString(dsFullData.Tables("finalProductDecision").Rows(ProdSeq - 1)("comment")), "'", "''") & "', Requirement = '" & Strings.Replace(Convert.ToString(dsFullData.Tables("finalProductDecision").Rows(ProdSeq - 1)("requirement")), "'", "''") & "', APPLICATION_NUMBER='" & dsFullData.Tables("products").Rows(ProdSeq - 1)("applicationNumber") & "' Where APPLICATION_FORM_NO = '" & Strings.Replace(Convert.ToString(AppNo), "'", "''") & "' and PROD_SEQUENCE = " & ProdSeq
            End If
        End If

        ' All four slots are passed together. QPE leaves slots 2 and 3 empty.
        objDB.ExecuteNonSql(strInsertDataSQL)

        ' Only slot 0 of this two-slot array is filled. One batch is sent for each ruleDecisions
        ' row.
        Dim strRuleDecisions(1) As String
        For iloop = 0 To dsFullData.Tables("ruleDecisions").Rows.Count - 1
            If QPEorPQS = "QPE" Then

            Else
                If QPEorPQS = "PQS" Then
                    ' Only rule rows whose products_Id equals ProdSeq - 1 are saved. Other rows
                    ' leave slot 0 empty. For QPE the loop does nothing.
                    If dsFullData.Tables("ruleDecisions").Rows(iloop)("products_Id") = ProdSeq - 1 Then
                        ' The insert has no column list, so its five values must follow the
                        ' table's column order: application number, rule name, decision, comment,
                        ' requirement.
                        strRuleDecisions(0) = "Insert into PQS_BRE_DETAILS Values ('" & dsFullData.Tables("products").Rows(ProdSeq - 1)("applicationNumber") & "','" & Strings.Replace(Convert.ToString(dsFullData.Tables("ruleDecisions").Rows(iloop)("ruleName")), "'", "''") & "','" & Strings.Replace(Convert.ToString(dsFullData.Tables("ruleDecisions").Rows(iloop)("decision")), "'", "''") & "','" & Strings.Replace(Convert.ToString(dsFullData.Tables("ruleDecisions").Rows(iloop)("comment")), "'", "''") & "','" & Strings.Replace(Convert.ToString(dsFullData.Tables("ruleDecisions").Rows(iloop)("requirement")), "'", "''") & "')"
                    Else
                        strRuleDecisions(0) = ""
                    End If
                    objDB.ExecuteNonSql(strRuleDecisions)
                End If
            End If
        Next

        Dim strFirstPremiumDeails(1) As String
        If QPEorPQS = "QPE" Then

        Else
            If QPEorPQS = "PQS" Then
                ' A summary rule row with an empty rule name and decision ACCEPTED. It stores the
                ' product's first-premium figure in the requirement position, in the same
                ' five-column order as the rule rows.
                strFirstPremiumDeails(0) = "Insert into PQS_BRE_DETAILS Values ('" & dsFullData.Tables("products").Rows(ProdSeq - 1)("applicationNumber") & "','','ACCEPTED','Total First Premium','" & dsFullData.Tables("products").Rows(ProdSeq - 1)("productFPD") & "')"
                objDB.ExecuteNonSql(strFirstPremiumDeails)
            End If
        End If

        ' This runs for both QPE and PQS. It reads productFPD from row ProdSeq - 1, which
        ' WriteProductData fills, so CStr fails if that cell is DBNull.
        SetSummaryFPD(CStr(dsFullData.Tables("products").Rows(ProdSeq - 1)("productFPD")), CStr(AppNo))

        ' For QPE, dsFullData is the same object as dsQPE, so this disposes that shared dataset
        ' too.
        dsFullData.Dispose()
    End Sub
End Class
