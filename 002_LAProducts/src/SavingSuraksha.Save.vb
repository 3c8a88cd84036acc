Imports System.Data.OleDb

Imports System.Math

Partial Public Class SavingSuraksha : Inherits Product
    '------------------------------------------------ Data Insertion Into Database -----------------------------------------------------

#Region "Insert Data In Database"

    'Function to Insert Data
    Public Overrides Sub InsertApplicantData(ByVal QPEorPQS As String, Optional ByVal ProdSeq As Integer = 1)
        ' dsCAR is the source of every rule-engine value written below. It reads the tables
        ' applicant, finalApplicationDecision, finalProductDecision, products and ruleDecisions.
        ' In QPE mode it refers to the same DataSet object as dsQPE. Otherwise it is filled from
        ' the XML file at strFilePath, so that file must hold the same tables.
        Dim dsCAR As New DataSet
        Dim i As Integer
        Dim strResult As XmlReadMode
        ' Each of these arrays is passed whole to objDB.ExecuteNonSql. After the ReDim calls
        ' further down, only slot 0 of each is filled.
        Dim strRuleDecision(), strMessage() As String
        Dim strStaff As String
        Dim currentTime As DateTime
        Dim strToday As Date


        'Inserting into QPE_LA_CUSTOMER_DETAILS 

        Dim booDistanceMarket As Boolean = Convert.ToBoolean(DistanceMarket)
        ' strStaff is written to the DISTANCEMARKET column, not to STAFF. The STAFF column gets
        ' its Yes/No from the Staff flag in the branches below.
        If booDistanceMarket = True Then
            strStaff = "Yes"
        Else
            strStaff = "No"
        End If

        ' Any mode other than "QPE" reads the XML file here. Only "QPE" and "PQS" get SQL built
        ' later, so another value still reads the file and runs the tax and dataset steps further
        ' down.
        If QPEorPQS = "QPE" Then
            dsCAR = dsQPE
        Else
            strResult = dsCAR.ReadXml(strFilePath)
        End If
        If QPEorPQS = "PQS" Then
            ' Only the first product of a PQS application clears old rows. Later product sequences
            ' for the same AppNo then add to what the earlier passes wrote instead of wiping it.
            ' The BRE delete compares the right-hand AppNo.Length characters of APPLICATION_NO
            ' with AppNo. For example, AppNo "12345" matches any APPLICATION_NO ending in "12345".
            ' This lets it catch rows keyed by the products table's applicationNumber further
            ' down.
            If ProdSeq = 1 Then
                strDeleteExitingData(0) = "Delete * from PQS_LA_CUSTOMER_DETAILS where APPLICATION_FORM_NO='" & Replace(AppNo, "'", "''") & "'"
                strDeleteExitingData(1) = "Delete * from PQS_LA_PRODUCT_DETAILS where APPLICATION_FORM_NO='" & Replace(AppNo, "'", "''") & "'"
                strDeleteExitingData(2) = "Delete * from PQS_BRE_DETAILS where Right([APPLICATION_NO]," & AppNo.Length & ")='" & Replace(AppNo, "'", "''") & "'"
                objDB.ExecuteNonSql(strDeleteExitingData)
            End If
        End If

        If QPEorPQS = "QPE" Then
            ' Both QPE branches write the fixed form number 1 in place of AppNo. They differ only
            ' in the STAFF literal. ProposerNRI gets "Yes" exactly when NoServiceTax is set. The
            ' DOB uses the escaped slash with the invariant culture inside # delimiters, so the
            ' separator stays "/" whatever the machine culture. For example, 5 March 1980 becomes
            ' #03/05/1980#.
            If Staff Then
                strInsertDataSQL(0) = "insert into QPE_LA_CUSTOMER_DETAILS " _
                    & "(APPLICATION_FORM_NO," _
                    & "FIRST_NAME," _
                    & "LAST_NAME," _
                    & "DOB," _
                    & "GENDER," _
                    & "AGE," _
                    & "AGE_PROOF," _
                    & "MARITAL_STATUS," _
                    & "STAFF," _
                    & "ProposerNRI," _
                    & "DISTANCEMARKET" _
                    & ") " _
                    & "values('" _
                    & 1 & "','" _
                    & Replace(FirstName, "'", "''") & "','" _
                    & Replace(LastName, "'", "''") & "',#" _
                        & CDate(DateOfBirth).ToString("MM\/dd\/yyyy", System.Globalization.CultureInfo.InvariantCulture) & "#,'" _
                        & Gender & "'," _
                        & Age & ",'" _
                        & AgeProof & "','" _
                        & MaritalStatus & "','" _
                        & "Yes" & "','" _
                    & IIf(NoServiceTax = True, "Yes", "No") & "','" _
                    & strStaff & "')"
            Else
                strInsertDataSQL(0) = "insert into QPE_LA_CUSTOMER_DETAILS " _
                & "(APPLICATION_FORM_NO," _
                & "FIRST_NAME," _
                & "LAST_NAME," _
                & "DOB," _
                & "GENDER," _
                & "AGE," _
                & "AGE_PROOF," _
                & "MARITAL_STATUS," _
                & "STAFF," _
                & "ProposerNRI," _
                & "DISTANCEMARKET" _
                & ") " _
                & "values('" _
                & 1 & "','" _
                & Replace(FirstName, "'", "''") & "','" _
                & Replace(LastName, "'", "''") & "',#" _
                    & CDate(DateOfBirth).ToString("MM\/dd\/yyyy", System.Globalization.CultureInfo.InvariantCulture) & "#,'" _
                    & Gender & "'," _
                    & Age & ",'" _
                    & AgeProof & "','" _
                    & MaritalStatus & "','" _
                    & "No" & "','" _
               & IIf(NoServiceTax = True, "Yes", "No") & "','" _
                & strStaff & "')"
            End If
        ElseIf QPEorPQS = "PQS" Then
            If ProdSeq = 1 Then
                ' The PQS customer row is built only for ProdSeq 1, so each application gets one
                ' customer row. APPLICATION_DATE concatenates Date.Today in the current culture's
                ' format. It is not built with the invariant format used for DOB.
                If Staff Then
                    strInsertDataSQL(0) = "insert into PQS_LA_CUSTOMER_DETAILS " _
                        & "(APPLICATION_FORM_NO," _
                        & "APPLICATION_DATE," _
                        & "FIRST_NAME," _
                        & "LAST_NAME," _
                        & "DOB," _
                        & "GENDER," _
                        & "AGE," _
                        & "AGE_PROOF," _
                        & "MARITAL_STATUS," _
                        & "STAFF," _
                        & "ProposerNRI," _
                        & "DISTANCEMARKET" _
                        & ") " _
                        & "values('" _
                        & Replace(AppNo, "'", "''") & "','" _
                        & Date.Today & "','" _
                        & Replace(FirstName, "'", "''") & "','" _
                        & Replace(LastName, "'", "''") & "',#" _
                            & CDate(DateOfBirth).ToString("MM\/dd\/yyyy", System.Globalization.CultureInfo.InvariantCulture) & "#,'" _
                            & Gender & "'," _
                            & Age & ",'" _
                            & AgeProof & "','" _
                            & MaritalStatus & "','" _
                            & "Yes" & "','" _
                        & IIf(NoServiceTax = True, "Yes", "No") & "','" _
                        & strStaff & "')"
                Else
                    strInsertDataSQL(0) = "insert into PQS_LA_CUSTOMER_DETAILS " _
                    & "(APPLICATION_FORM_NO," _
                    & "APPLICATION_DATE," _
                    & "FIRST_NAME," _
                    & "LAST_NAME," _
                    & "DOB," _
                    & "GENDER," _
                    & "AGE," _
                    & "AGE_PROOF," _
                    & "MARITAL_STATUS," _
                    & "STAFF," _
                    & "ProposerNRI," _
                    & "DISTANCEMARKET" _
                    & ") " _
                    & "values('" _
                    & Replace(AppNo, "'", "''") & "','" _
                    & Date.Today & "','" _
                    & Replace(FirstName, "'", "''") & "','" _
                    & Replace(LastName, "'", "''") & "',#" _
                        & CDate(DateOfBirth).ToString("MM\/dd\/yyyy", System.Globalization.CultureInfo.InvariantCulture) & "#,'" _
                        & Gender & "'," _
                        & Age & ",'" _
                        & AgeProof & "','" _
                        & MaritalStatus & "','" _
                        & "No" & "','" _
                       & IIf(NoServiceTax = True, "Yes", "No") & "','" _
                        & strStaff & "')"
                End If
            Else
                ' Later product sequences put an empty string in slot 0 instead of a customer
                ' insert. Their customer row already exists from the ProdSeq 1 pass.
                strInsertDataSQL(0) = ""
            End If
        End If

        currentTime = Now
        ' The Date is turned into a string and implicitly converted back, leaving today's date at
        ' midnight. It is later written as POLICY_COMMENCE_DATE in invariant MM/dd/yyyy form.
        strToday = currentTime.Date.ToString 'Insert Data Corresponding to Savings Suraksha

        ' With NoServiceTax set, all four tax figures are zeroed. Otherwise each is computed from
        ' the modal premium. Convert.ToInt64 on the text throws a FormatException if
        ' txtModalPremium.Text is not a whole number, for example "1500.50". ServiceTaxYear1 is
        ' year-one tax plus cess, and ServiceTaxYear2 sums the _Year2 counterparts.
        If NoServiceTax = True Then
            dServiceTax = 0
            dEduCess = 0
            ServiceTaxYear1 = 0
            ServiceTaxYear2 = 0
        Else
            dServiceTax = GetServiceTax_Trad(Convert.ToInt64(txtModalPremium.Text))
            dEduCess = GetEducationCess_Trad(Convert.ToInt64(txtModalPremium.Text))
            ServiceTaxYear1 = GetServiceTax_Trad(Convert.ToInt64(txtModalPremium.Text)) + GetEducationCess_Trad(Convert.ToInt64(txtModalPremium.Text))
            ServiceTaxYear2 = GetServiceTax_Trad_Year2(Convert.ToInt64(txtModalPremium.Text)) + GetEducationCess_Trad_Year2(Convert.ToInt64(txtModalPremium.Text))
        End If

        ' Yearly mode and any mode whose text contains "HALF" take one modal premium plus tax and
        ' cess. Every other mode doubles the sum. For example, a modal premium of 1000 with tax 30
        ' and cess 1 gives 1031 for yearly or half-yearly and 2062 for monthly. The Contains check
        ' also catches spellings other than "HALF-YEARLY".
        If cmbPremiumPaymentMode.Text.ToUpper = "YEARLY" Or cmbPremiumPaymentMode.Text.ToUpper = "HALF-YEARLY" Or cmbPremiumPaymentMode.Text.ToUpper.Contains("HALF") Then
            dTotalFirstPremWOXRT = Convert.ToInt64(txtModalPremium.Text) + dServiceTax + dEduCess
        Else
            dTotalFirstPremWOXRT = (Convert.ToInt64(txtModalPremium.Text) + dServiceTax + dEduCess) * 2
        End If

        Dim nsapc As Double
        Dim premwithnsapc As Double
        Dim totalfpwnsapc As Double

        ' Only the exact ageProofType "Standard" skips the non-standard age proof charge. Any
        ' other value adds dNSAPCharges to the premium column but not to the total first premium.
        ' Both branches round the total with Convert.ToInt64, which rounds halves to even, so
        ' 1030.5 becomes 1030. Row 0 of the applicant table must exist.
        If dsCAR.Tables("applicant").Rows(0).Item("ageProofType") = "Standard" Then
            nsapc = 0
            premwithnsapc = Convert.ToInt64(txtModalPremium.Text)
            totalfpwnsapc = Convert.ToInt64(dTotalFirstPremWOXRT)
        Else
            nsapc = dNSAPCharges
            premwithnsapc = Convert.ToInt64(txtModalPremium.Text) + dNSAPCharges
            totalfpwnsapc = Convert.ToInt64(dTotalFirstPremWOXRT)
        End If

        If QPEorPQS = "QPE" Then
            ' The column list and the values list must stay in the same order. The statement is
            ' left without its closing parenthesis, which is appended after the PQS-only block.
            ' FREQUENCYOFPENSION receives the annualized premium, and CHILDAGEATENTRY receives
            ' cmbPPT. PRODUCTTERM and T_COVERAGETERM both take the policy term, and
            ' T_AMOUNTOFCOVER repeats the sum assured. Text-box values are inserted unquoted in
            ' numeric positions, so they must hold plain numbers. QPE rows use form number 1 and
            ' application number "APP1".
            strInsertDataSQL(1) = "insert into QPE_LA_PRODUCT_DETAILS " _
                & "(APPLICATION_FORM_NO," _
             & "FREQUENCYOFPENSION," _
             & "T_BENEFITILLUSTRATION," _
             & "CHILDAGEATMATURITY," _
             & "T_MONTHLYPREMIUM, " _
             & "PROD_SEQUENCE, " _
             & "APPLICATION_NUMBER, " _
             & "PRODUCT_CODE, " _
             & "PROD_NAME, " _
             & "MODEOFPAYMENT, " _
             & "BASEPLANSUMASSURED, " _
             & "PRODUCTTERM, " _
             & "T_AMOUNTOFCOVER, " _
             & "T_COVERAGETERM, " _
             & "CHILDAGEATENTRY, " _
             & "ADBR_SA, " _
             & "ADBR_TERM, " _
             & "T_ADBR_COVERAGE_TILL_AGE, " _
             & "ABR_SA, " _
             & "ABR_TERM, " _
             & "T_ABR_COVERAGE_TILL_AGE, " _
             & "CIR_SA, " _
             & "CIR_TERM, " _
             & "T_CIR_COVERAGE_TILL_AGE, " _
             & "POLICY_COMMENCE_DATE, " _
             & "BASEPREMIUM, " _
             & "T_ADBR_PREMIUM, " _
             & "T_ABR_PREMIUM, " _
             & "T_CIR_PREMIUM, " _
             & "NONSTDAGEPROOFEXTRA, " _
             & "T_PREMIUM_INSTALLMENT," _
             & "SERVICETAX," _
             & "EDUCESS," _
             & "PREMIUMARREAR," _
             & "STANDEDUCESSARREARS, " _
             & "INTERESTAMOUNT, " _
             & "TOTAL_FIRST_PREMIUM, " _
             & "ECSCITY_UI, " _
             & "SALESCHANNEL) " _
             & "values('" _
             & 1 & "','" _
             & txtAnnualizedPremium.Text & "','" _
             & 0 & "','" _
             & 0 & "','" _
             & 0 & "'," _
             & ProdSeq & ",'" _
             & "APP" & 1 & "','" _
             & "E11" & "','" _
             & "Savings Suraksha" & "','" _
             & cmbPremiumPaymentMode.Text & "'," _
             & txtSumAssured.Text & "," _
             & cmbPolicyTerm.Text & "," _
             & txtSumAssured.Text & "," _
             & cmbPolicyTerm.Text & "," _
             & cmbPPT.Text & "," _
             & 0 & "," _
             & 0 & "," _
             & 0 & "," _
             & 0 & "," _
             & 0 & "," _
             & 0 & "," _
             & 0 & "," _
             & 0 & "," _
             & 0 & ",#" _
             & strToday.ToString("MM\/dd\/yyyy", System.Globalization.CultureInfo.InvariantCulture) & "#," _
             & txtModalPremium.Text & "," _
             & 0 & "," _
             & 0 & "," _
             & 0 & "," _
             & nsapc & "," _
             & premwithnsapc & "," _
             & dServiceTax & "," _
             & dEduCess & "," _
             & dPremiumArrear & "," _
             & dSTEduCessArrear & "," _
             & dInterestAmount & "," _
             & totalfpwnsapc & "," _
             & "'" & cmbPODECSCity.Text & "','" _
             & cmbSalesChannel.Text & "'"
        ElseIf QPEorPQS = "PQS" Then
            ' The PQS insert names ten columns more than QPE, from ADDRESS_PROOF to
            ' MODEOFPAYMENTFPD. Their values are not in this literal; they are appended in the
            ' PQS-only block below. APPLICATION_NUMBER starts as AppNo and is overwritten by the
            ' slot 3 update with the products table's applicationNumber.
            strInsertDataSQL(1) = "insert into PQS_LA_PRODUCT_DETAILS " _
                & "(APPLICATION_FORM_NO," _
                & "FREQUENCYOFPENSION," _
                & "T_BENEFITILLUSTRATION," _
                & "CHILDAGEATMATURITY," _
                & "T_MONTHLYPREMIUM, " _
                & "PROD_SEQUENCE, " _
                & "APPLICATION_NUMBER, " _
                & "PRODUCT_CODE, " _
                & "PROD_NAME, " _
                & "MODEOFPAYMENT, " _
                & "BASEPLANSUMASSURED, " _
                & "PRODUCTTERM, " _
                & "T_AMOUNTOFCOVER, " _
                & "T_COVERAGETERM, " _
                & "CHILDAGEATENTRY, " _
                & "ADBR_SA, " _
                & "ADBR_TERM, " _
                & "T_ADBR_COVERAGE_TILL_AGE, " _
                & "ABR_SA, " _
                & "ABR_TERM, " _
                & "T_ABR_COVERAGE_TILL_AGE, " _
                & "CIR_SA, " _
                & "CIR_TERM, " _
                & "T_CIR_COVERAGE_TILL_AGE, " _
                & "POLICY_COMMENCE_DATE, " _
                & "BASEPREMIUM, " _
                & "T_ADBR_PREMIUM, " _
                & "T_ABR_PREMIUM, " _
                & "T_CIR_PREMIUM, " _
                & "NONSTDAGEPROOFEXTRA, " _
                & "T_PREMIUM_INSTALLMENT," _
                & "SERVICETAX," _
                & "EDUCESS," _
                & "PREMIUMARREAR," _
                & "STANDEDUCESSARREARS, " _
                & "INTERESTAMOUNT, " _
                & "TOTAL_FIRST_PREMIUM, " _
                & "ECSCITY_UI, " _
                & "SALESCHANNEL, " _
                & "ADDRESS_PROOF," _
                & "IDENTITY_PROOF," _
                & "PIN_CODE," _
                & "MICR_CODE," _
                & "HT_WT," _
                & "INCOME_PROOF," _
                & "EBI_PROOF," _
                & "NOM_AP, " _
                & "COLLECTEDPRODUCTFPD, " _
                & "MODEOFPAYMENTFPD" _
                & ") " _
                & "values('" _
                & Replace(AppNo, "'", "''") & "','" _
                & txtAnnualizedPremium.Text & "','" _
                & 0 & "','" _
                & 0 & "','" _
                & 0 & "'," _
                & ProdSeq & ",'" _
                & Replace(AppNo, "'", "''") & "','" _
                & "E11" & "','" _
                & "Savings Suraksha" & "','" _
                & cmbPremiumPaymentMode.Text & "'," _
                & txtSumAssured.Text & "," _
                & cmbPolicyTerm.Text & "," _
                & txtSumAssured.Text & "," _
                & cmbPolicyTerm.Text & "," _
                & cmbPPT.Text & "," _
                & 0 & "," _
                & 0 & "," _
                & 0 & "," _
                & 0 & "," _
                & 0 & "," _
                & 0 & "," _
                & 0 & "," _
                & 0 & "," _
                & 0 & ",#" _
                & strToday.ToString("MM\/dd\/yyyy", System.Globalization.CultureInfo.InvariantCulture) & "#," _
                & txtModalPremium.Text & "," _
                & 0 & "," _
                & 0 & "," _
                & 0 & "," _
                & nsapc & "," _
                & premwithnsapc & "," _
                & dServiceTax & "," _
                & dEduCess & "," _
                & dPremiumArrear & "," _
                & dSTEduCessArrear & "," _
                & dInterestAmount & "," _
                & totalfpwnsapc & "," _
                & "'" & cmbPODECSCity.Text & "','" _
                & cmbSalesChannel.Text & "'"
        End If
        ' These appends supply values for the ten extra PQS columns, in the same order as their
        ' names. Reordering either list shifts values into the wrong columns. TotalFPD goes in
        ' unquoted as a number. The closing parenthesis is added after this block for both modes.
        If QPEorPQS = "PQS" Then
            'Insert Address Proof, Identity Proof, Pin Code, MICR Code & ECS Details
            strInsertDataSQL(1) = strInsertDataSQL(1) & ",'" & AddressPhotoProof & "'"
            strInsertDataSQL(1) = strInsertDataSQL(1) & ",'" & IdentityProof & "'"
            strInsertDataSQL(1) = strInsertDataSQL(1) & ",'" & PinCode & "'"
            strInsertDataSQL(1) = strInsertDataSQL(1) & ",'" & MicrCode & "'"
            strInsertDataSQL(1) = strInsertDataSQL(1) & IIf(IsHtWtSubmitted, ",'Submitted'", ",'Not Submitted'")
            strInsertDataSQL(1) = strInsertDataSQL(1) & ",'" & IncomeProof & "'"
            strInsertDataSQL(1) = strInsertDataSQL(1) & IIf(IsSignedBI, ",'Submitted'", ",'Not Submitted'")
            strInsertDataSQL(1) = strInsertDataSQL(1) & IIf(IsNomPropAppointee, ",'Submitted'", ",'Not Submitted'")
            strInsertDataSQL(1) = strInsertDataSQL(1) & "," & TotalFPD
            strInsertDataSQL(1) = strInsertDataSQL(1) & ",'" & PayModeFPD & "'"
        End If

        'Insert into BRE_DETAILS
        strInsertDataSQL(1) = strInsertDataSQL(1) & ")"
        ' Slot 2 copies the application-level decision, row 0 of finalApplicationDecision, onto
        ' the PQS customer row. The & "" forces each item to a string before quotes are doubled.
        ' It updates the row slot 0 inserts on the ProdSeq 1 pass, which is why it sits later in
        ' the array.
        If QPEorPQS = "QPE" Then
            strInsertDataSQL(2) = ""
        ElseIf QPEorPQS = "PQS" Then
            strInsertDataSQL(2) = "Update PQS_LA_CUSTOMER_DETAILS " _
                & "set RuleName = '" & Replace(dsCAR.Tables("finalApplicationDecision").Rows(0).Item("ruleName") & "", "'", "''") & "', " _
                & "Decision = '" & Replace(dsCAR.Tables("finalApplicationDecision").Rows(0).Item("decision") & "", "'", "''") & "', " _
                & "Comment ='" & Replace(dsCAR.Tables("finalApplicationDecision").Rows(0).Item("comment") & "", "'", "''") & "', " _
                & "Requirement = '" & Replace(dsCAR.Tables("finalApplicationDecision").Rows(0).Item("requirement") & "", "'", "''") & "'" _
                & " Where APPLICATION_FORM_NO = '" & Replace(AppNo, "'", "''") & "'"
        End If


        If QPEorPQS = "QPE" Then
            strInsertDataSQL(3) = ""
        ElseIf QPEorPQS = "PQS" Then
            ' The PAN value is the Text of the first checked option, in priority order: IsPan,
            ' then IsForm60, then IsPanDeclarationNRI. If none is set, an empty string is stored.
            Dim Pan As String
            If IsPan = True Then
                Pan = ChkPan.Text
            ElseIf IsForm60 = True Then
                Pan = chkFrm60.Text
            ElseIf IsPanDeclarationNRI = True Then
                Pan = ChkNRI.Text
            Else
                Pan = ""
            End If

            ' ProdSeq is 1-based and the dataset rows are 0-based, so ProdSeq 2 reads row 1 of
            ' finalProductDecision and products. The WHERE clause adds PROD_SEQUENCE so only this
            ' product's row, inserted by slot 1, is changed.
            strInsertDataSQL(3) = "Update PQS_LA_PRODUCT_DETAILS " _
                & "set Pan='" & Pan & "'" _
                & ",RuleName = '" & Replace(dsCAR.Tables("finalProductDecision").Rows(ProdSeq - 1).Item("ruleName") & "", "'", "''") & "', " _
                & "Decision = '" & Replace(dsCAR.Tables("finalProductDecision").Rows(ProdSeq - 1).Item("decision") & "", "'", "''") & "', " _
                & "Comment ='" & Replace(dsCAR.Tables("finalProductDecision").Rows(ProdSeq - 1).Item("comment") & "", "'", "''") & "', " _
                & "Requirement = '" & Replace(dsCAR.Tables("finalProductDecision").Rows(ProdSeq - 1).Item("requirement") & "", "'", "''") & "', " _
                & "APPLICATION_NUMBER='" & dsCAR.Tables("products").Rows(ProdSeq - 1).Item("applicationNumber") & "'" _
                & " Where APPLICATION_FORM_NO = '" & Replace(AppNo, "'", "''") & "' and PROD_SEQUENCE = " & ProdSeq
        End If


        ' All four slots go in one call. In QPE mode slots 2 and 3 hold empty strings. For PQS
        ' products after the first, slot 0 is empty.
        objDB.ExecuteNonSql(strInsertDataSQL)

        'Inserting the products rule decisions into the database
        ReDim strRuleDecision(1)

        ' In PQS mode, only rule decisions whose products_Id equals ProdSeq - 1 belong to this
        ' product. For example, ProdSeq 2 takes rows with products_Id 1. Each match is executed on
        ' its own call. Non-matching rows still make the call, with an empty slot 0. QPE mode
        ' writes nothing here.
        For i = 0 To dsCAR.Tables("ruleDecisions").Rows.Count - 1
            If QPEorPQS = "QPE" Then
            ElseIf QPEorPQS = "PQS" Then
                If dsCAR.Tables("ruleDecisions").Rows(i).Item("products_Id") = ProdSeq - 1 Then
                    ' BRE rows are keyed by the products table's applicationNumber, not by AppNo.
                    ' This is why the earlier delete matches on the right-hand characters of
                    ' APPLICATION_NO.
                    strRuleDecision(0) = "Insert into PQS_BRE_DETAILS Values ('" & dsCAR.Tables("products").Rows(ProdSeq - 1).Item("applicationNumber") & "','" & Replace(dsCAR.Tables("ruleDecisions").Rows(i).Item("ruleName") & "", "'", "''") & "','" & Replace(dsCAR.Tables("ruleDecisions").Rows(i).Item("decision") & "", "'", "''") & "','" & Replace(dsCAR.Tables("ruleDecisions").Rows(i).Item("comment") & "", "'", "''") & "','" & Replace(dsCAR.Tables("ruleDecisions").Rows(i).Item("requirement") & "", "'", "''") & "')"
                Else
                    strRuleDecision(0) = ""
                End If
                objDB.ExecuteNonSql(strRuleDecision)
            End If
        Next

        'Inserting Messages Details into the database
        ReDim strMessage(1)
        If QPEorPQS = "QPE" Then
        ElseIf QPEorPQS = "PQS" Then
            ' One summary row is written per PQS product. It has an empty rule name, decision
            ' "ACCEPTED", and comment "Total First Premium", with the product's productFPD in the
            ' requirement position.
            strMessage(0) = "Insert into PQS_BRE_DETAILS " _
                & "Values ('" _
                & dsCAR.Tables("products").Rows(ProdSeq - 1).Item("applicationNumber") & "','','" _
                & "ACCEPTED" & "','" _
                & "Total First Premium" & "','" _
                & dsCAR.Tables("products").Rows(ProdSeq - 1).Item("productFPD") & "')"
            objDB.ExecuteNonSql(strMessage)
        End If

        ' This runs in both modes. The dataset must therefore hold a products table with at least
        ' ProdSeq rows even for QPE, or the row lookup throws. CStr turns productFPD into text for
        ' SetSummaryFPD.
        SetSummaryFPD(CStr(dsCAR.Tables("products").Rows(ProdSeq - 1).Item("productFPD")), CStr(AppNo))
        ' In QPE mode dsCAR and dsQPE are the same object, so this Dispose call is made on dsQPE
        ' as well.
        dsCAR.Dispose()
    End Sub

#End Region

End Class
