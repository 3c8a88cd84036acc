Option Explicit On

Imports System.Data.OleDb
Imports System.IO
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports System.Data.SqlClient
Imports itf = iTextSharp.text
Imports itfpdf = iTextSharp.text.pdf
Imports itextsharp.text.html


Partial Public Class HSFutureSecure
    Inherits Product
    '********************************************************************************
    'Procedure Name : InsertApplicantData
    'Arguments      : QPE Or PQS
    'Return         : none
    'Date           : 02/03/2011
    'Description    : Write Applicant details to database from Class and xml document  
    '********************************************************************************
    Public Overrides Sub InsertApplicantData(ByVal QPEorPQS As String, Optional ByVal ProdSeq As Integer = 1)

        ' Runs before any SQL text is built. The dependant values used in the product insert below
        ' (the bchk flags, names, genders, dates and ages) are read only after this call.
        SetFamilyMembersDetail()

        ''Delete Existing Data in PQS Tables if QPE Is Converted Into PQS
        If QPEorPQS = "PQS" Then
            ' Only the first product clears old PQS rows for this form. Later products (ProdSeq 2
            ' onward) add to the rows the first product wrote, so converting a quote again does
            ' not leave duplicates.
            If ProdSeq = 1 Then
                ''for first product
                strDeleteExitingData(0) = "Delete * from PQS_LA_CUSTOMER_DETAILS where APPLICATION_FORM_NO='" & Replace(AppNo, "'", "''") & "'"
                strDeleteExitingData(1) = "Delete * from PQS_LA_PRODUCT_DETAILS where APPLICATION_FORM_NO='" & Replace(AppNo, "'", "''") & "'"
                ' BRE rows are matched on the last AppNo.Length characters of APPLICATION_NO. For
                ' example, form number 1234 (four characters) removes a row whose APPLICATION_NO
                ' is AB1234.
                strDeleteExitingData(2) = "Delete * from PQS_BRE_DETAILS where Right([APPLICATION_NO]," & AppNo.Length & ")='" & Replace(AppNo, "'", "''") & "'"

                ' The three deletes run as one batch before any insert is prepared.
                objDB.ExecuteNonSql(strDeleteExitingData)
            End If
        End If

        Dim strDistancemarket As String

        ' Stored as the text Yes or No, not as a boolean.
        If Convert.ToBoolean(DistanceMarket) Then
            strDistancemarket = "Yes"
        Else
            strDistancemarket = "No"
        End If

        ''for First Product
        If QPEorPQS = "QPE" Then
            If Staff Then
                ' A quote always uses form number 1. FIRST_NAME and LAST_NAME are the two ?
                ' placeholders, filled in order from sqlValues(0). The date of birth is written as
                ' an Access #MM/dd/yyyy# literal in the invariant culture, so month-first order
                ' holds whatever the regional settings. ProposerNRI takes its value from
                ' NoServiceTax.
                strInsertDataSQL(0) = "insert into QPE_LA_CUSTOMER_DETAILS (APPLICATION_FORM_NO,FIRST_NAME,LAST_NAME,DOB,GENDER,AGE,AGE_PROOF,MARITAL_STATUS,STAFF,ProposerNRI,DISTANCEMARKET) values('" & 1 & "',?,?,#" & CDate(DateOfBirth).ToString("MM\/dd\/yyyy", System.Globalization.CultureInfo.InvariantCulture) & "#,'" & Gender & "'," & Age & ",'" & AgeProof & "','" & MaritalStatus & "','" & "Yes" & "','" & IIf(NoServiceTax = True, "Yes", "No") & "','" & strDistancemarket & "')"
            Else
                ' Identical to the staff branch except STAFF is No.
                strInsertDataSQL(0) = "insert into QPE_LA_CUSTOMER_DETAILS (APPLICATION_FORM_NO,FIRST_NAME,LAST_NAME,DOB,GENDER,AGE,AGE_PROOF,MARITAL_STATUS,STAFF,ProposerNRI,DISTANCEMARKET) values('" & 1 & "',?,?,#" & CDate(DateOfBirth).ToString("MM\/dd\/yyyy", System.Globalization.CultureInfo.InvariantCulture) & "#,'" & Gender & "'," & Age & ",'" & AgeProof & "','" & MaritalStatus & "','" & "No" & "','" & IIf(NoServiceTax = True, "Yes", "No") & "','" & strDistancemarket & "')"
            End If
        ElseIf QPEorPQS = "PQS" Then
            ' For a proposal, only the first product writes the customer row.
            If ProdSeq = 1 Then
                If Staff Then
                    ' APPLICATION_DATE is today's date converted to text by default, quoted. The
                    ' date of birth uses the invariant #MM/dd/yyyy# form.
                    strInsertDataSQL(0) = "insert into PQS_LA_CUSTOMER_DETAILS (APPLICATION_FORM_NO,APPLICATION_DATE,FIRST_NAME,LAST_NAME,DOB,GENDER,AGE,AGE_PROOF,MARITAL_STATUS,STAFF,ProposerNRI,DISTANCEMARKET) values('" & Replace(AppNo, "'", "''") & "','" _
                        & Date.Today & "',?,?,#" & CDate(DateOfBirth).ToString("MM\/dd\/yyyy", System.Globalization.CultureInfo.InvariantCulture) & "#,'" & Gender & "'," & Age & ",'" & AgeProof & "','" & MaritalStatus & "','" & "Yes" & "','" & IIf(NoServiceTax = True, "Yes", "No") & "','" & strDistancemarket & "')"
                Else
                    strInsertDataSQL(0) = "insert into PQS_LA_CUSTOMER_DETAILS (APPLICATION_FORM_NO,APPLICATION_DATE,FIRST_NAME,LAST_NAME,DOB,GENDER,AGE,AGE_PROOF,MARITAL_STATUS,STAFF,ProposerNRI,DISTANCEMARKET) values('" & Replace(AppNo, "'", "''") & "','" _
                                            & Date.Today & "',?,?,#" & CDate(DateOfBirth).ToString("MM\/dd\/yyyy", System.Globalization.CultureInfo.InvariantCulture) & "#,'" & Gender & "'," & Age & ",'" & AgeProof & "','" & MaritalStatus & "','" & "No" & "','" & IIf(NoServiceTax = True, "Yes", "No") & "','" & strDistancemarket & "')"
                End If
            Else
                ' Later products leave the customer statement empty, so no second customer row is
                ' prepared.
                strInsertDataSQL(0) = ""
            End If
        End If


        ' To Insert product details of applicant

        If QPEorPQS = "QPE" Then
            strInsertDataSQL(1) = "insert into QPE_LA_PRODUCT_DETAILS ( "
            strInsertDataSQL(1) &= " APPLICATION_FORM_NO,"
            strInsertDataSQL(1) &= " PROD_SEQUENCE, "
            strInsertDataSQL(1) &= "APPLICATION_NUMBER, "
            strInsertDataSQL(1) &= "PROD_NAME,"
            strInsertDataSQL(1) &= "PRODUCT_CODE,"
            strInsertDataSQL(1) &= "MODEOFPAYMENT,"
            strInsertDataSQL(1) &= "ECSCITY_UI,"
            strInsertDataSQL(1) &= "BASEPLANSUMASSURED, "
            strInsertDataSQL(1) &= "PRODUCTTERM, "
            strInsertDataSQL(1) &= "ANNUAL_PREMIUM,"
            strInsertDataSQL(1) &= "MODALPREMIUM,"
            strInsertDataSQL(1) &= "TOTAL_FIRST_PREMIUM,"
            strInsertDataSQL(1) &= "VESTINGAGE,"
            strInsertDataSQL(1) &= "SUM_ASSURED,"

            strInsertDataSQL(1) &= "TERMOFILLUSTRATION,"
            strInsertDataSQL(1) &= "PRODUCTTYPE,"
            strInsertDataSQL(1) &= "HABP1,"
            strInsertDataSQL(1) &= "HABP2,"

            strInsertDataSQL(1) &= "LSRP_PORTFOLIO,"
            strInsertDataSQL(1) &= "MAXIMISER,"
            strInsertDataSQL(1) &= "BALANCER,"
            strInsertDataSQL(1) &= "PROTECTOR,"
            strInsertDataSQL(1) &= "PRESERVER,"

            strInsertDataSQL(1) &= "MA_SPOUSE,"
            strInsertDataSQL(1) &= "MA_SPOUSENAME,	"
            strInsertDataSQL(1) &= "MA_SPOUSEGENDER,"
            strInsertDataSQL(1) &= "MA_SPOUSEDOB,"
            strInsertDataSQL(1) &= "MA_SPOUSEAGE,"
            strInsertDataSQL(1) &= "MA_CHILD1,"
            strInsertDataSQL(1) &= "MA_CHILD1NAME,"
            strInsertDataSQL(1) &= "MA_CHILD1GENDER,"
            strInsertDataSQL(1) &= "MA_CHILD1DOB,"
            strInsertDataSQL(1) &= "MA_CHILD1AGE,"
            strInsertDataSQL(1) &= "MA_CHILD2,"
            strInsertDataSQL(1) &= "MA_CHILD2NAME,"
            strInsertDataSQL(1) &= "MA_CHILD2GENDER,"
            strInsertDataSQL(1) &= "MA_CHILD2DOB,"
            strInsertDataSQL(1) &= "MA_CHILD2AGE,"
            strInsertDataSQL(1) &= "MA_CHILD3,"
            strInsertDataSQL(1) &= "MA_CHILD3NAME,"
            strInsertDataSQL(1) &= "MA_CHILD3GENDER,"
            strInsertDataSQL(1) &= "MA_CHILD3DOB,"
            ' The closing parenthesis ends the column list here, and PREMIUM_TYPE is the last
            ' column.
            strInsertDataSQL(1) &= "MA_CHILD3AGE, PREMIUM_TYPE)"
            strInsertDataSQL(1) &= "values"
            ' The quote keeps the fixed form number 1 and application number APP1, in step with
            ' the quote customer row.
            strInsertDataSQL(1) &= "('" & 1 & "'," & ProdSeq & ",'APP" & 1 & "','" & StrProductName & "','" & strProductCode & "','" & cmbPODPaymentMode.Text & "','"
            ' Unlike a proposal, a quote stores the ECS city whatever the payment mode.
            strInsertDataSQL(1) &= (cmbPODECSCity.Text & "',")
            ' The annual limit, premiums, vesting age and annual limit at vesting are appended
            ' unquoted, so their boxes must hold plain numbers. PRODUCTTERM is the only one of
            ' this group written quoted.
            strInsertDataSQL(1) &= (cmbPODAnnualLimit.Text & ",'")
            strInsertDataSQL(1) &= (txtPODTerm.Text & "',")
            strInsertDataSQL(1) &= (txtPODAnnualPremium.Text & ",")
            strInsertDataSQL(1) &= (txtmodalpremium.Text & ",")
            strInsertDataSQL(1) &= (txttotalfirstpremium.Text & ",")
            strInsertDataSQL(1) &= (cmbVestingAge.Text & ",")
            strInsertDataSQL(1) &= (txtAnnualLimitatVesting.Text)

            ' Illustration term goes to TERMOFILLUSTRATION, the option to PRODUCTTYPE, the annual
            ' limit to HABP1 and the lifetime limit to HABP2.
            strInsertDataSQL(1) &= ",'" & txtTerm.Text & "','" & cmbOption.Text & "'," & txtAnnualLimit.Text & "," & txtLifetimeLimit.Text

            ' The portfolio strategy and the four fund percentages fill LSRP_PORTFOLIO, MAXIMISER,
            ' BALANCER, PROTECTOR and PRESERVER, in that order.
            strInsertDataSQL(1) &= ",'" & cmbPODPortfolioStratergy.Text & "'," & txtFRDGrowth.Text & "," & txtFRDBalance.Text & "," & txtFRDProtecter.Text & "," & txtFRDPreserver.Text

            ' The four ? placeholders are the spouse and child names, filled in order from
            ' sqlValues(1). Dependant flags and ages go in unquoted, and dates as invariant
            ' #MM/dd/yyyy# literals. PREMIUM_TYPE is Yes when chkRGF is ticked.
            strInsertDataSQL(1) &= "," & bchkSpouse & ",?,'" & strSpouseGender & "',#" & dtSpouseDOB.ToString("MM\/dd\/yyyy", System.Globalization.CultureInfo.InvariantCulture) & "#," & intSpouseAge & "," & bchkChild1 & ",?,'" & strChild1Gender & "',#" & dtChild1DOB.ToString("MM\/dd\/yyyy", System.Globalization.CultureInfo.InvariantCulture) & "#," & intChild1Age & "," & bchkChild2 & ",?,'" & strChild2Gender & "',#" & dtChild2DOB.ToString("MM\/dd\/yyyy", System.Globalization.CultureInfo.InvariantCulture) & "#," & intChild2Age & "," & bchkChild3 & ",?,'" & strChild3Gender & "',#" & dtChild3DOB.ToString("MM\/dd\/yyyy", System.Globalization.CultureInfo.InvariantCulture) & "#," & intChild3Age & ",'" & IIf(chkRGF.Checked, "Yes", "No") & "')"
        ElseIf QPEorPQS = "PQS" Then
            ' A proposal adds a leading state column set to 1. It writes AppNo as both form number
            ' and application number; the update in slot 3 later replaces the application number.
            ' The ECS city is kept only for Monthly-ECS. The string stops inside the PREMIUM_TYPE
            ' quote and is continued below.
            strInsertDataSQL(1) = "insert into PQS_LA_PRODUCT_DETAILS (state,APPLICATION_FORM_NO, PROD_SEQUENCE, APPLICATION_NUMBER, PROD_NAME, PRODUCT_CODE, MODEOFPAYMENT, ECSCITY_UI, BASEPLANSUMASSURED, PRODUCTTERM, ANNUAL_PREMIUM, MODALPREMIUM, TOTAL_FIRST_PREMIUM, VESTINGAGE, SUM_ASSURED, TERMOFILLUSTRATION, PRODUCTTYPE, HABP1, HABP2, LSRP_PORTFOLIO, MAXIMISER, BALANCER, PROTECTOR, PRESERVER, MA_SPOUSE, MA_SPOUSENAME, MA_SPOUSEGENDER, MA_SPOUSEDOB, MA_SPOUSEAGE, MA_CHILD1, MA_CHILD1NAME, MA_CHILD1GENDER, MA_CHILD1DOB, MA_CHILD1AGE, MA_CHILD2, MA_CHILD2NAME, MA_CHILD2GENDER, MA_CHILD2DOB, MA_CHILD2AGE, MA_CHILD3, MA_CHILD3NAME, MA_CHILD3GENDER, MA_CHILD3DOB, MA_CHILD3AGE, PREMIUM_TYPE, ADDRESS_PROOF,IDENTITY_PROOF,PIN_CODE,MICR_CODE,HT_WT,INCOME_PROOF,EBI_PROOF,NOM_AP, COLLECTEDPRODUCTFPD, MODEOFPAYMENTFPD)" _
                                                & "values(1,'" & Replace(AppNo, "'", "''") & "'," & ProdSeq & ",'" & Replace(AppNo, "'", "''") & "','" & StrProductName & "','" & strProductCode & "','" & cmbPODPaymentMode.Text & "','" & IIf(cmbPODPaymentMode.Text = "Monthly-ECS", cmbPODECSCity.Text, "") & "'," _
                                                & cmbPODAnnualLimit.Text & ",'" & txtPODTerm.Text & "'," & txtPODAnnualPremium.Text & "," & txtmodalpremium.Text & "," & txttotalfirstpremium.Text & "," _
                                                & cmbVestingAge.Text & "," & txtAnnualLimitatVesting.Text & ",'" & txtTerm.Text & "','" & cmbOption.Text & "'," & txtAnnualLimit.Text & "," & txtLifetimeLimit.Text & ",'" & cmbPODPortfolioStratergy.Text & "'," & txtFRDGrowth.Text & "," _
                                                & txtFRDBalance.Text & "," & txtFRDProtecter.Text & "," & txtFRDPreserver.Text & "," & bchkSpouse & ",?,'" & strSpouseGender & "',#" & dtSpouseDOB.ToString("MM\/dd\/yyyy", System.Globalization.CultureInfo.InvariantCulture) & "#," & intSpouseAge & "," & bchkChild1 & ",?,'" _
                                                & strChild1Gender & "',#" & dtChild1DOB.ToString("MM\/dd\/yyyy", System.Globalization.CultureInfo.InvariantCulture) & "#," & intChild1Age & "," _
                                                & bchkChild2 & ",?,'" & strChild2Gender & "',#" & dtChild2DOB.ToString("MM\/dd\/yyyy", System.Globalization.CultureInfo.InvariantCulture) & "#," & intChild2Age & "," & bchkChild3 & ",?,'" _
                                                & strChild3Gender & "',#" & dtChild3DOB.ToString("MM\/dd\/yyyy", System.Globalization.CultureInfo.InvariantCulture) & "#," & intChild3Age & ",'" & IIf(chkRGF.Checked, "Yes", "No")

            ' Closes the PREMIUM_TYPE value and appends the document columns in column-list order,
            ' starting with ADDRESS_PROOF.
            strInsertDataSQL(1) = strInsertDataSQL(1) & "','" & AddressPhotoProof & "'"
            strInsertDataSQL(1) = strInsertDataSQL(1) & ",'" & IdentityProof & "'"
            strInsertDataSQL(1) = strInsertDataSQL(1) & ",'" & PinCode & "'"
            strInsertDataSQL(1) = strInsertDataSQL(1) & ",'" & MicrCode & "'"
            ' Flags are stored as the text Submitted or Not Submitted, here for HT_WT, then
            ' EBI_PROOF and NOM_AP.
            strInsertDataSQL(1) = strInsertDataSQL(1) & IIf(IsHtWtSubmitted, ",'Submitted'", ",'Not Submitted'")
            strInsertDataSQL(1) = strInsertDataSQL(1) & ",'" & IncomeProof & "'"
            strInsertDataSQL(1) = strInsertDataSQL(1) & IIf(IsSignedBI, ",'Submitted'", ",'Not Submitted'")
            strInsertDataSQL(1) = strInsertDataSQL(1) & IIf(IsNomPropAppointee, ",'Submitted'", ",'Not Submitted'")

            ' COLLECTEDPRODUCTFPD is unquoted and numeric. MODEOFPAYMENTFPD closes the statement.
            strInsertDataSQL(1) = strInsertDataSQL(1) & "," & TotalFPD
            strInsertDataSQL(1) = strInsertDataSQL(1) & ",'" & PayModeFPD & "')"

        End If

        ' Opening Stream for Reading XML File 

        Dim dsReadXML_RULE As New DataSet
        Dim FileReadMode As System.Data.XmlReadMode
        ' One parameter set per statement in strInsertDataSQL, matched by index. Slot 0 holds the
        ' customer names and slot 1 the dependant names. Slots 2 and 3 are filled below for a
        ' proposal only, and slot 4 carries no parameters.
        Dim sqlValues()() As Object = {New Object() {FirstName, LastName}, New Object() {strSpouseName, strChild1Name, strChild2Name, strChild3Name}, Nothing, Nothing, Nothing}

        'for First Product
        If QPEorPQS = "QPE" Then
            ' A quote reuses the dsQPE data set already in memory instead of reading a file.
            dsReadXML_RULE = dsQPE
        Else
            ' A proposal reads the rule-engine result from strFilePath. The code below expects the
            ' tables finalApplicationDecision, finalProductDecision, products and ruleDecisions.
            FileReadMode = dsReadXML_RULE.ReadXml(strFilePath)
        End If

        ' Inserting into QPE/PQS_LA_CUSTOMER_DETAILS table


        If QPEorPQS = "QPE" Then
            ' Quotes store no rule decisions.
            strInsertDataSQL(2) = ""
        ElseIf QPEorPQS = "PQS" Then
            strInsertDataSQL(2) = "Update PQS_LA_CUSTOMER_DETAILS set RuleName = ?, Decision = ?, Comment = ?, Requirement = ?" _
                & " Where APPLICATION_FORM_NO = '" & Replace(AppNo, "'", "''") & "'"
            ' Row 0 holds the single application-level decision. Appending an empty string turns a
            ' DBNull field into text, so every parameter is a string.
            sqlValues(2) = New Object() {dsReadXML_RULE.Tables("finalApplicationDecision").Rows(0)("ruleName") & "", _
                dsReadXML_RULE.Tables("finalApplicationDecision").Rows(0)("decision") & "", _
                dsReadXML_RULE.Tables("finalApplicationDecision").Rows(0)("comment") & "", _
                dsReadXML_RULE.Tables("finalApplicationDecision").Rows(0)("requirement") & ""}
        End If

        'for First Product
        If QPEorPQS = "QPE" Then
            ' Quotes have no product decision update.
            strInsertDataSQL(3) = ""
        ElseIf QPEorPQS = "PQS" Then
            ' This must run after the product insert in slot 1, which the array order guarantees.
            ' It also replaces APPLICATION_NUMBER with the number from the products table.
            strInsertDataSQL(3) = "Update PQS_LA_PRODUCT_DETAILS set RuleName = ?, Decision = ?, Comment = ?, Requirement = ?, APPLICATION_NUMBER = ?" _
            & " Where APPLICATION_FORM_NO = '" & Replace(AppNo, "'", "''") _
            & "' and PROD_SEQUENCE = " & ProdSeq
            ' Decision rows are indexed by ProdSeq - 1. Product 1 reads row 0 and product 2 reads
            ' row 1, so the file must hold at least ProdSeq rows in each table.
            sqlValues(3) = New Object() {dsReadXML_RULE.Tables("finalProductDecision").Rows(ProdSeq - 1)("ruleName") & "", _
            dsReadXML_RULE.Tables("finalProductDecision").Rows(ProdSeq - 1)("decision") & "", _
            dsReadXML_RULE.Tables("finalProductDecision").Rows(ProdSeq - 1)("comment") & "", _
            dsReadXML_RULE.Tables("finalProductDecision").Rows(ProdSeq - 1)("requirement") & "", _
            dsReadXML_RULE.Tables("products").Rows(ProdSeq - 1)("applicationNumber") & ""}
        End If

        ' Every statement in the array runs with the parameter set at the same index. For a
        ' proposal, the inserts in slots 0 and 1 come before the updates in slots 2 and 3 that
        ' target them.
        objDB.ExecuteNonSql(strInsertDataSQL, sqlValues)

        '=========================for writing bre details for first/second  time =========================================

        ' Write the remaining rules data to Sub rule table

        Dim iRuleCount As Integer
        ' Only slot 0 is ever set. Slot 1 stays Nothing in both this array and breValues.
        Dim strInsertData1(1) As String
        Dim breValues(1)() As Object

        ' Walks every rule decision. For a quote, nothing is executed inside the loop.
        For iRuleCount = 0 To dsReadXML_RULE.Tables("ruleDecisions").Rows.Count - 1

            'For First Product
            If QPEorPQS = "QPE" Then
                strInsertData1(0) = ""
            ElseIf QPEorPQS = "PQS" Then
                ' Keeps only rule decisions whose products_Id equals this product's zero-based
                ' position, so each product writes just its own rules.
                If dsReadXML_RULE.Tables("ruleDecisions").Rows(iRuleCount)("products_Id") = ProdSeq - 1 Then
                    ' Five positional values in table column order: application number, rule name,
                    ' decision, comment and requirement.
                    strInsertData1(0) = "Insert into PQS_BRE_DETAILS Values (?,?,?,?,?)"
                    breValues(0) = New Object() {dsReadXML_RULE.Tables("products").Rows(ProdSeq - 1)("applicationNumber") & "", _
                                 dsReadXML_RULE.Tables("ruleDecisions").Rows(iRuleCount)("ruleName") & "", _
                                 dsReadXML_RULE.Tables("ruleDecisions").Rows(iRuleCount)("decision") & "", _
                                 dsReadXML_RULE.Tables("ruleDecisions").Rows(iRuleCount)("comment") & "", _
                                 dsReadXML_RULE.Tables("ruleDecisions").Rows(iRuleCount)("requirement") & ""}
                Else
                    ' Rules of other products get an empty statement.
                    strInsertData1(0) = ""
                End If
                ' Runs once per rule row, whether or not the row matched this product.
                objDB.ExecuteNonSql(strInsertData1, breValues)
            End If
        Next

        '=========================for writing bre details for first/second  time =========================================


        Dim strInsertDataTpfpd(1) As String

        'For First Product
        If QPEorPQS = "QPE" Then
            ' Quotes write no first-premium BRE row.
            strInsertDataTpfpd(0) = ""
        ElseIf QPEorPQS = "PQS" Then
            ' One extra BRE row per product records its total first premium. The rule name is
            ' empty, the decision is ACCEPTED and the comment is Total First Premium; the
            ' product's productFPD goes in as the requirement.
            strInsertDataTpfpd(0) = "Insert into PQS_BRE_DETAILS Values (?,'','ACCEPTED','Total First Premium',?)"

            ' The two parameters are this product's application number and productFPD, both taken
            ' from the products row ProdSeq - 1.
            objDB.ExecuteNonSql(strInsertDataTpfpd, New Object()() {New Object() {dsReadXML_RULE.Tables("products").Rows(ProdSeq - 1)("applicationNumber") & "", dsReadXML_RULE.Tables("products").Rows(ProdSeq - 1)("productFPD") & ""}, Nothing})
        End If

        ' Runs for both quotes and proposals, so dsQPE must also hold a products table with a row
        ' for this ProdSeq.
        SetSummaryFPD(dsReadXML_RULE.Tables("products").Rows(ProdSeq - 1)("productFPD"), AppNo)

        'code for dispose the newly created dataset 
        dsReadXML_RULE.Dispose()

    End Sub
End Class
