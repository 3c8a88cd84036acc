' Saves a HomeProtect quote or proposal in one of two modes picked by the QPEorPQS string. "QPE"
' takes rule-engine results from the in-memory dsQPE dataset, while any other value loads them
' from the XML file at strFilePath, and only "PQS" gets the delete, decision-update and
' rule-detail statements. InsertApplicantData builds SQL text in the shared strInsertDataSQL array
' from form controls and premium fields set elsewhere, runs it through objDB.ExecuteNonSql, then
' writes per-rule rows and a first-premium summary row and hands that premium to SetSummaryFPD.
' SqlText and SqlNumber prepare text and numeric-box values before they are spliced into the
' statements.
Option Strict Off
Option Explicit On

Partial Public Class HomeProtect
    Inherits Product

#Region "Functions"

#Region "Insertion of Applicant Data"

    ''' <summary>
    ''' ProdSeq is the 1-based position of this product within the application; it picks rows in the
    ''' products, finalProductDecision and ruleDecisions tables and decides whether earlier PQS rows
    ''' are cleared.
    ''' </summary>
    Public Overrides Sub InsertApplicantData(ByVal QPEorPQS As String, Optional ByVal ProdSeq As Integer = 1)
        ' These three values are filled by the age-proof branch below and written to
        ' TOTAL_FIRST_PREMIUM, NONSTDAGEPROOFEXTRA and T_PREMIUM_INSTALLMENT.
        Dim TotalFirstPremXRT As Double
        Dim NSAP As Double
        Dim Final As Double

        Dim dsResults As New DataSet
        Dim RuleSeq As Integer
        Dim ReadXML As XmlReadMode

        Dim strStaffCurrSerTax As String

        ' is client QPE
        If QPEorPQS = "QPE" Then
            ' dsResults now refers to the same DataSet object as dsQPE, so whatever this method
            ' does to dsResults also happens to dsQPE.
            dsResults = dsQPE
        Else
            ' Fills the tables read later (applicant, products, finalApplicationDecision,
            ' finalProductDecision, ruleDecisions) from the XML file. If the file lacks any of
            ' them, the row lookups below fail.
            ReadXML = dsResults.ReadXml(strFilePath)
        End If

        ' DistanceMarket is converted to a Boolean and stored as "Yes" or "No" text. That text
        ' goes into the DISTANCEMARKET column despite the variable's name.
        If Convert.ToBoolean(DistanceMarket) Then
            strStaffCurrSerTax = "Yes"
        Else
            strStaffCurrSerTax = "No"
        End If

        If QPEorPQS = "PQS" Then
            ' Premium fields are recalculated before the statements below read them; in QPE mode
            ' their current values are used as they stand.
            CalcModalPremium()

            'IN CASE PRODUCT SEQUENCE IS '1' DELETE DATA OF APP NO. FROM PQS TABLES
            If ProdSeq = 1 Then
                'THIS WILL DELETE EXITING DATA OF APPLICATION FROM PQS TABLES
                strDeleteExitingData(0) = "Delete * from PQS_LA_CUSTOMER_DETAILS where APPLICATION_FORM_NO='" & SqlText(AppNo) & "'"
                strDeleteExitingData(1) = "Delete * from PQS_LA_PRODUCT_DETAILS where APPLICATION_FORM_NO='" & SqlText(AppNo) & "'"
                ' BRE rows are keyed by the products table's application number rather than AppNo,
                ' so they are matched on the trailing characters. For example, with AppNo "A123"
                ' the test is Right([APPLICATION_NO],4)='A123'.
                strDeleteExitingData(2) = "Delete * from PQS_BRE_DETAILS where Right([APPLICATION_NO]," & AppNo.Length & ")='" & SqlText(AppNo) & "'"

                ' The deletes run only for the first product and before any insert, so saving the
                ' application again replaces its rows, while later sequences add to those written
                ' by sequence 1.
                objDB.ExecuteNonSql(strDeleteExitingData)
            End If
        End If

        'Customer Data Inserting 
        If QPEorPQS = "QPE" Then
            ' Both branches build the same statement; they differ only in the STAFF value 'Yes' or
            ' 'No'. ProposerNRI receives the NoServiceTax flag.
            If CBool(Staff) Then
                ' In QPE mode the form number is always the literal '1' and not AppNo. DOB is
                ' written as a #-delimited MM/dd/yyyy literal using the invariant culture.
                strInsertDataSQL(0) = "insert into QPE_LA_CUSTOMER_DETAILS (APPLICATION_FORM_NO,FIRST_NAME,LAST_NAME," & _
                                "DOB,GENDER,AGE,AGE_PROOF,MARITAL_STATUS,STAFF,ProposerNRI,DISTANCEMARKET) " & _
                                "values('" & 1 & "','" & SqlText(FirstName) & "','" & SqlText(LastName) & "',#" & CDate(DateOfBirth).ToString("MM\/dd\/yyyy", System.Globalization.CultureInfo.InvariantCulture) & "#,'" & _
                                SqlText(Gender) & "'," & Age & ",'" & _
                                SqlText(AgeProof) & "','" & SqlText(MaritalStatus) & "','Yes','" & IIf(NoServiceTax = True, "Yes", "No") & "','" & strStaffCurrSerTax & "')"
            Else
                strInsertDataSQL(0) = "insert into QPE_LA_CUSTOMER_DETAILS (APPLICATION_FORM_NO,FIRST_NAME,LAST_NAME," & _
                               "DOB,GENDER,AGE,AGE_PROOF,MARITAL_STATUS,STAFF,ProposerNRI,DISTANCEMARKET) " & _
                               "values('" & 1 & "','" & SqlText(FirstName) & "','" & SqlText(LastName) & "',#" & CDate(DateOfBirth).ToString("MM\/dd\/yyyy", System.Globalization.CultureInfo.InvariantCulture) & "#,'" & _
                               SqlText(Gender) & "'," & Age & ",'" & _
                               SqlText(AgeProof) & "','" & SqlText(MaritalStatus) & "','No','" & IIf(NoServiceTax = True, "Yes", "No") & "','" & strStaffCurrSerTax & "')"
            End If
        ElseIf QPEorPQS = "PQS" Then

            If ProdSeq = 1 Then
                If CBool(Staff) Then
                    ' APPLICATION_DATE is Date.Today turned to text in the current culture inside
                    ' quotes, whereas DOB uses the invariant #MM/dd/yyyy# literal.
                    strInsertDataSQL(0) = "insert into PQS_LA_CUSTOMER_DETAILS (APPLICATION_FORM_NO,APPLICATION_DATE,FIRST_NAME,LAST_NAME,DOB,GENDER,AGE,AGE_PROOF,MARITAL_STATUS,STAFF,ProposerNRI,DISTANCEMARKET) values('" & SqlText(AppNo) & "','" & Date.Today & "','" & SqlText(FirstName) & "','" & SqlText(LastName) & "',#" & CDate(DateOfBirth).ToString("MM\/dd\/yyyy", System.Globalization.CultureInfo.InvariantCulture) & "#,'" & _
                    SqlText(Gender) & "'," & Age & ",'" & _
                    SqlText(AgeProof) & "','" & SqlText(MaritalStatus) & "','Yes','" & IIf(NoServiceTax = True, "Yes", "No") & "','" & strStaffCurrSerTax & "')"
                Else
                    strInsertDataSQL(0) = "insert into PQS_LA_CUSTOMER_DETAILS (APPLICATION_FORM_NO,APPLICATION_DATE,FIRST_NAME,LAST_NAME,DOB,GENDER,AGE,AGE_PROOF,MARITAL_STATUS,STAFF,ProposerNRI,DISTANCEMARKET) values('" & SqlText(AppNo) & "','" & Date.Today & "','" & SqlText(FirstName) & "','" & SqlText(LastName) & "',#" & CDate(DateOfBirth).ToString("MM\/dd\/yyyy", System.Globalization.CultureInfo.InvariantCulture) & "#,'" & _
                    SqlText(Gender) & "'," & Age & ",'" & _
                    SqlText(AgeProof) & "','" & SqlText(MaritalStatus) & "','No','" & IIf(NoServiceTax = True, "Yes", "No") & "','" & strStaffCurrSerTax & "')"
                End If
            Else
                ' Only the first product writes the customer row, so later sequences leave slot 0
                ' as an empty string.
                strInsertDataSQL(0) = ""
            End If
        End If

        ''Product Data Inserting

        If dsResults.Tables("applicant").Rows(0).Item("ageProofType") = "Standard" Then
            NSAP = 0
            Final = dFinalPremium
            TotalFirstPremXRT = dTotalFirstPremWOXRT
        Else
            ' For a non-standard age proof the NSAP charge is added to the premium. For example,
            ' dFinalPremium 1000 and dNSAPCharges 50 give Final 1050, and the first premium
            ' switches to the value that includes it.
            NSAP = dNSAPCharges
            Final = dFinalPremium + dNSAPCharges
            TotalFirstPremXRT = dTotalFirstPremXRT
        End If

        If Not Common.B_OBTERO_SaleChannel Then
            strSalesChannel = cmbSalesChannel.Text
        Else
            strSalesChannel = cmbSalesChannel.Text
        End If

        ' ''Products 

        Dim LoanTenure As Integer = 0

        ' "LT" means the term comes from the loan tenure box; otherwise the combo text itself is
        ' the term. For example, "15" gives 15. Integer.Parse throws on empty or non-numeric text.
        If cmbPODTermofIllustration.Text = "LT" Then
            LoanTenure = Integer.Parse(txtLoanTenure.Text)
        Else
            LoanTenure = Integer.Parse(cmbPODTermofIllustration.Text)
        End If

        If QPEorPQS = "QPE" Then
            ' The QPE statement is complete apart from its closing parenthesis. It uses form
            ' number '1', application number "APP1" and today's date as the commencement date, and
            ' writes zero to every ABR and CIR column.
            strInsertDataSQL(1) = "insert into QPE_LA_PRODUCT_DETAILS (APPLICATION_FORM_NO, PROD_SEQUENCE, APPLICATION_NUMBER, PRODUCT_CODE, PROD_NAME, MODEOFPAYMENT, BASEPLANSUMASSURED, PRODUCTTERM, T_AMOUNTOFCOVER, T_COVERAGETERM, T_COVERAGETILLAGE,  ABR_SA, ABR_TERM, T_ABR_COVERAGE_TILL_AGE, CIR_SA, CIR_TERM, T_CIR_COVERAGE_TILL_AGE, POLICY_COMMENCE_DATE, BASEPREMIUM, T_ADBR_PREMIUM, T_ABR_PREMIUM, T_CIR_PREMIUM, NONSTDAGEPROOFEXTRA, T_PREMIUM_INSTALLMENT,SERVICETAX,EDUCESS,PREMIUMARREAR,STANDEDUCESSARREARS, INTERESTAMOUNT, TOTAL_FIRST_PREMIUM, ECSCITY_UI,PRODUCTTYPE,SALESCHANNEL) values('" & 1 & "'," & ProdSeq & ",'" & "APP" & 1 & "','" & SqlText(strProductCode) & "','HomeProtect','" & SqlText(cmbPODPaymentMode.Text) & "'," & SqlNumber(txtPODSumAssured.Text) & "," & LoanTenure & "," & SqlNumber(txtFRDRiderSumAssured1.Text) & "," & SqlNumber(txtFRDRiderCoverageTerm1.Text) & "," & SqlNumber(txtFRDRiderCoverageAge1.Text) & "," & "0" & "," & "0" & "," & "0" & "," & "0" & "," & "0" & "," & "0" & ",#" & Now.Date.ToString("MM\/dd\/yyyy", System.Globalization.CultureInfo.InvariantCulture) & "#," & dBase_PremAmt & "," & dADBR_PremAmt & "," & dABR_PremAmt & "," & dCIBR_PremAmt & "," & NSAP & "," & Final & "," & dServiceTax & "," & dEduCess & "," & dPremiumArrear & "," & dSTEduCessArrear & "," & dInterestAmount & "," & TotalFirstPremXRT & ",'" & SqlText(cmbPODECSCity.Text) & "','" & SqlText(txtLoanTenure.Text) & "','" & SqlText(strSalesChannel) & "'"
        ElseIf QPEorPQS = "PQS" Then
            ' The PQS values list stops after PRODUCTTYPE; the ten values from ADDRESS_PROOF to
            ' SALESCHANNEL are appended below, so their order must match the column list.
            strInsertDataSQL(1) = "insert into PQS_LA_PRODUCT_DETAILS (state,APPLICATION_FORM_NO, PROD_SEQUENCE, APPLICATION_NUMBER, PRODUCT_CODE, PROD_NAME, MODEOFPAYMENT, BASEPLANSUMASSURED, PRODUCTTERM, T_AMOUNTOFCOVER, T_COVERAGETERM, T_COVERAGETILLAGE,  ABR_SA, ABR_TERM, T_ABR_COVERAGE_TILL_AGE, CIR_SA, CIR_TERM, T_CIR_COVERAGE_TILL_AGE,  BASEPREMIUM, T_ADBR_PREMIUM, T_ABR_PREMIUM, T_CIR_PREMIUM, NONSTDAGEPROOFEXTRA, T_PREMIUM_INSTALLMENT,SERVICETAX,EDUCESS,PREMIUMARREAR,STANDEDUCESSARREARS, INTERESTAMOUNT, TOTAL_FIRST_PREMIUM, ECSCITY_UI,PRODUCTTYPE, ADDRESS_PROOF,IDENTITY_PROOF,PIN_CODE,MICR_CODE,HT_WT,INCOME_PROOF,EBI_PROOF,NOM_AP, COLLECTEDPRODUCTFPD, MODEOFPAYMENTFPD,SALESCHANNEL) values(" & 1 & ",'" & SqlText(AppNo) & "'," & ProdSeq & ",'" & SqlText(AppNo) & "','" & SqlText(strProductCode) & "','HomeProtect','" & SqlText(cmbPODPaymentMode.Text) & "'," & SqlNumber(txtPODSumAssured.Text) & "," & LoanTenure & "," & SqlNumber(txtFRDRiderSumAssured1.Text) & "," & SqlNumber(txtFRDRiderCoverageTerm1.Text) & "," & SqlNumber(txtFRDRiderCoverageAge1.Text) & "," & "0" & "," & "0" & "," & "0" & "," & "0" & "," & "0" & "," & "0" & "," & dBase_PremAmt & "," & dADBR_PremAmt & "," & dABR_PremAmt & "," & dCIBR_PremAmt & "," & NSAP & "," & Final & "," & dServiceTax & "," & dEduCess & "," & dPremiumArrear & "," & dSTEduCessArrear & "," & dInterestAmount & "," & TotalFirstPremXRT & ",'" & SqlText(cmbPODECSCity.Text) & "','" & SqlText(txtLoanTenure.Text) & "'"
        End If

        If Not Common.B_OBTERO_SaleChannel Then
            strSalesChannel = cmbSalesChannel.Text
        Else
            strSalesChannel = cmbSalesChannel.Text
        End If

        ' Each append adds one value with its leading comma, in the column-list order
        ' ADDRESS_PROOF, IDENTITY_PROOF, PIN_CODE, MICR_CODE.
        If QPEorPQS = "PQS" Then
            strInsertDataSQL(1) = strInsertDataSQL(1) & ",'" & SqlText(AddressPhotoProof) & "'"
            strInsertDataSQL(1) = strInsertDataSQL(1) & ",'" & SqlText(IdentityProof) & "'"
            strInsertDataSQL(1) = strInsertDataSQL(1) & ",'" & SqlText(PinCode) & "'"
            strInsertDataSQL(1) = strInsertDataSQL(1) & ",'" & SqlText(MicrCode) & "'"

            ' Boolean flags become 'Submitted' or 'Not Submitted' for HT_WT, EBI_PROOF and NOM_AP.
            strInsertDataSQL(1) = strInsertDataSQL(1) & IIf(IsHtWtSubmitted, ",'Submitted'", ",'Not Submitted'")
            strInsertDataSQL(1) = strInsertDataSQL(1) & ",'" & SqlText(IncomeProof) & "'"

            strInsertDataSQL(1) = strInsertDataSQL(1) & IIf(IsSignedBI, ",'Submitted'", ",'Not Submitted'")
            strInsertDataSQL(1) = strInsertDataSQL(1) & IIf(IsNomPropAppointee, ",'Submitted'", ",'Not Submitted'")

            ' TotalFPD goes in unquoted as a number for COLLECTEDPRODUCTFPD.
            strInsertDataSQL(1) = strInsertDataSQL(1) & "," & TotalFPD

            strInsertDataSQL(1) = strInsertDataSQL(1) & ",'" & SqlText(PayModeFPD) & "','" & SqlText(strSalesChannel) & "'"
        End If

        ' Closes the values list for either mode. Without it neither product insert is valid SQL.
        strInsertDataSQL(1) = strInsertDataSQL(1) & ")"

        ''InsertionOfFinalApplicationDecisions

        If QPEorPQS = "QPE" Then
            strInsertDataSQL(2) = ""
        ElseIf QPEorPQS = "PQS" Then

            ' The application-level decision always comes from row 0 of finalApplicationDecision
            ' and is stamped on the customer row written for this AppNo.
            strInsertDataSQL(2) = "Update PQS_LA_CUSTOMER_DETAILS set RuleName = '" & _
            SqlText(dsResults.Tables("finalApplicationDecision").Rows(0).Item("ruleName")) & "', Decision = '" & _
            SqlText(dsResults.Tables("finalApplicationDecision").Rows(0).Item("decision")) & "', Comment ='" & _
            SqlText(dsResults.Tables("finalApplicationDecision").Rows(0).Item("comment")) & "', Requirement = '" & _
            SqlText(dsResults.Tables("finalApplicationDecision").Rows(0).Item("requirement")) & "' Where APPLICATION_FORM_NO = '" & SqlText(AppNo) & "'"
        End If

        If QPEorPQS = "QPE" Then
            strInsertDataSQL(3) = ""
        ElseIf QPEorPQS = "PQS" Then
            Dim strPAN As String
            ' The PAN column takes the PAN checkbox caption, else the Form 60 caption, else an
            ' empty string.
            If IsPan = True Then
                strPAN = ChkPan.Text
            ElseIf IsForm60 = True Then
                strPAN = chkFrm60.Text
            Else
                strPAN = ""
            End If


            ' Decision and application number are read from the row matching this product. ProdSeq
            ' 2 reads row 1 of finalProductDecision and products, and the update targets only that
            ' PROD_SEQUENCE.
            strInsertDataSQL(3) = "Update PQS_LA_PRODUCT_DETAILS set " & "Pan='" & SqlText(strPAN) & "'" & _
            ",RuleName = '" & SqlText(dsResults.Tables("finalProductDecision").Rows(ProdSeq - 1).Item("ruleName")) & "', Decision = '" & _
            SqlText(dsResults.Tables("finalProductDecision").Rows(ProdSeq - 1).Item("decision")) & "', Comment ='" & _
            SqlText(dsResults.Tables("finalProductDecision").Rows(ProdSeq - 1).Item("comment")) & "', Requirement = '" & _
            SqlText(dsResults.Tables("finalProductDecision").Rows(ProdSeq - 1).Item("requirement")) & "', APPLICATION_NUMBER='" & _
            SqlText(dsResults.Tables("products").Rows(ProdSeq - 1).Item("applicationNumber")) & "' Where APPLICATION_FORM_NO = '" & SqlText(AppNo) & "' and PROD_SEQUENCE = " & ProdSeq
        End If

        ' Runs the customer, product and both decision statements together. In QPE mode slots 2
        ' and 3 are empty strings, and in PQS mode slot 0 is empty for products after the first.
        objDB.ExecuteNonSql(strInsertDataSQL)

        ''InsertionOfMasterDecision
        Dim strMasterDec(1) As String

        ' Every rule row is visited; in QPE mode nothing is written because that dataset has no
        ' product column to filter on.
        For RuleSeq = 0 To dsResults.Tables("ruleDecisions").Rows.Count - 1 ' For Each product and each rule name has to insert 
            If QPEorPQS = "QPE" Then
                'error "Column named product sequence not in the dataset."
            ElseIf QPEorPQS = "PQS" Then
                ' products_Id is zero-based, so it is compared with ProdSeq - 1 to keep only this
                ' product's rules.
                If dsResults.Tables("ruleDecisions").Rows(RuleSeq).Item("products_Id") = ProdSeq - 1 Then
                    strMasterDec(0) = "Insert into PQS_BRE_DETAILS Values ('" & SqlText(dsResults.Tables("products").Rows(ProdSeq - 1).Item("applicationNumber")) & "','" & SqlText(dsResults.Tables("ruleDecisions").Rows(RuleSeq).Item("ruleName")) & "','" & SqlText(dsResults.Tables("ruleDecisions").Rows(RuleSeq).Item("decision")) & "','" & SqlText(dsResults.Tables("ruleDecisions").Rows(RuleSeq).Item("comment")) & "','" & SqlText(dsResults.Tables("ruleDecisions").Rows(RuleSeq).Item("requirement")) & "')"
                Else
                    strMasterDec(0) = ""
                End If
                ' Runs once per rule row. For rows belonging to other products slot 0 holds an
                ' empty string, and slot 1 is never set.
                objDB.ExecuteNonSql(strMasterDec)
            End If
        Next

        Dim strAddMasterDecision(1) As String

        If QPEorPQS = "QPE" Then
            'error "Column named product sequence not in the dataset."
        ElseIf QPEorPQS = "PQS" Then
            ' After the rule rows, one extra BRE row records the product's first premium, with an
            ' empty rule name, decision ACCEPTED and the amount in the requirement column.
            strAddMasterDecision(0) = "Insert into PQS_BRE_DETAILS Values ('" & SqlText(dsResults.Tables("products").Rows(ProdSeq - 1).Item("applicationNumber")) & "','','ACCEPTED','Total First Premium','" & SqlText(dsResults.Tables("products").Rows(ProdSeq - 1).Item("productFPD")) & "')"
            objDB.ExecuteNonSql(strAddMasterDecision)
        End If

        ' Runs in both modes, so the QPE dataset must also contain a products table with a row for
        ' this sequence.
        SetSummaryFPD(dsResults.Tables("products").Rows(ProdSeq - 1).Item("productFPD"), AppNo)

        ' In QPE mode this disposes the object that dsQPE refers to as well.
        dsResults.Dispose()

    End Sub

    ''' <summary>
    ''' Converts any value to text by concatenation, so Nothing becomes an empty string, then
    ''' doubles single quotes so the text stays inside its quoted literal. For example, O'Brien
    ''' becomes O''Brien.
    ''' </summary>
    Private Function SqlText(ByVal value As Object) As String
        Dim text As String = "" & value
        Return text.Replace("'", "''")
    End Function

    Private Function SqlNumber(ByVal value As String) As String
        ' Parses with the user's culture and prints with the invariant one so the SQL always has a
        ' dot decimal separator. For example, "1234,5" under a comma-decimal culture becomes
        ' 1234.5. Empty or non-numeric text throws.
        Return Double.Parse(value, System.Globalization.CultureInfo.CurrentCulture).ToString(System.Globalization.CultureInfo.InvariantCulture)
    End Function

#End Region

#End Region

End Class
