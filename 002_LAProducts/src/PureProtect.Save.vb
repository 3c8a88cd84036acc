' Saves a PureProtect applicant, the product's premium figures and the rule-engine decisions to
' database tables, either as a quote ("QPE") or as a proposal ("PQS"). InsertApplicantData builds
' arrays of SQL text and hands each array to objDB.ExecuteNonSql, escaping text values through
' EscapeSqlLiteral. In PQS mode it reads the decision dataset from the XML file at strFilePath,
' clears earlier rows for the application on the first product, and then inserts customer and
' product rows. It then updates those rows with decisions and writes per-rule BRE rows. QPE mode
' uses the loaded dsQPE and writes only customer and product rows under the fixed form number 1.
Imports System.Data.OleDb
Imports System.Math


Partial Public Class PureProtect : Inherits Product

#Region "Insert Applicant Data"

    ''' <summary>
    ''' QPEorPQS selects the table family and the data source. ProdSeq is the 1-based position of
    ''' this product within the application: ProdSeq - 1 is the row index into the "products" and
    ''' "finalApplicationDecision" tables and the products_Id matched in "ruleDecisions".
    ''' </summary>
    Public Overrides Sub InsertApplicantData(ByVal QPEorPQS As String, Optional ByVal ProdSeq As Integer = 1)

        Dim ds As New DataSet
        Dim dtPODPCDate As Date
        Dim i As Integer
        Dim Xmlmode As XmlReadMode
        Dim strRuleBREDetails(1) As String
        Dim strFinalBREDetails(1) As String
        Dim strPan As String
        Dim DM As String
        Dim dSTEduCessArrear As Double
        Dim dTotalPremium As Double
        Dim dTotalFirstPrem As Double

        ' DistanceMarket is stored as the text "Yes" or "No" in the DISTANCEMARKET column.
        If (CBool(DistanceMarket) = True) Then
            DM = "Yes"
        Else
            DM = "No"
        End If

        ' Appending "" turns a Nothing name into an empty string before single quotes are doubled,
        ' for example O'Neil becomes O''Neil.
        Dim strFirstName As String = Replace(FirstName & "", "'", "''")
        Dim strLastName As String = Replace(LastName & "", "'", "''")

        ' Any value other than "QPE" loads the dataset from the XML file, but rows are only
        ' written for "QPE" or "PQS".
        If QPEorPQS = "QPE" Then
            ds = dsQPE
        Else
            Xmlmode = ds.ReadXml(strFilePath)
        End If

        If QPEorPQS = "PQS" Then
            If ProdSeq = 1 Then
                ' Old rows are cleared only for the first product, so a later product of the same
                ' application adds to the rows instead of wiping the ones already saved.
                strDeleteExitingData(0) = "Delete * from PQS_LA_CUSTOMER_DETAILS where APPLICATION_FORM_NO='" & EscapeSqlLiteral(AppNo) & "'"
                strDeleteExitingData(1) = "Delete * from PQS_LA_PRODUCT_DETAILS where APPLICATION_FORM_NO='" & EscapeSqlLiteral(AppNo) & "'"
                ' BRE rows are keyed by a product application number, so a row matches when its
                ' last AppNo.Length characters equal AppNo. For example, AppNo "12345" matches
                ' Right(APPLICATION_NO,5)='12345'.
                strDeleteExitingData(2) = "Delete * from PQS_BRE_DETAILS where Right([APPLICATION_NO]," & AppNo.Length & ")='" & EscapeSqlLiteral(AppNo) & "'"
                objDB.ExecuteNonSql(strDeleteExitingData)
            End If
        End If

        'Insert into database table customer details
        If QPEorPQS = "QPE" Then
            If Staff Then
                ' The date of birth is written as an invariant MM/dd/yyyy literal between #
                ' delimiters, so the stored date does not depend on the machine culture. The
                ' ProposerNRI column takes the NoServiceTax flag. The two Staff branches differ
                ' only in the STAFF value.
                strInsertDataSQL(0) = "insert into QPE_LA_CUSTOMER_DETAILS (APPLICATION_FORM_NO,FIRST_NAME,LAST_NAME,DOB,GENDER,AGE,AGE_PROOF,MARITAL_STATUS,STAFF,ProposerNRI,DISTANCEMARKET) values('" & 1 & "','" & strFirstName & "','" & strLastName & "',#" & CDate(DateOfBirth).ToString("MM\/dd\/yyyy", System.Globalization.CultureInfo.InvariantCulture) & "#,'" & EscapeSqlLiteral(Gender) & "'," & Age & ",'" & EscapeSqlLiteral(AgeProof) & "','" & EscapeSqlLiteral(MaritalStatus) & "','" & "Yes" & "','" & IIf(NoServiceTax = True, "Yes", "No") & "','" & DM & "')"
            Else
                strInsertDataSQL(0) = "insert into QPE_LA_CUSTOMER_DETAILS (APPLICATION_FORM_NO,FIRST_NAME,LAST_NAME,DOB,GENDER,AGE,AGE_PROOF,MARITAL_STATUS,STAFF,ProposerNRI,DISTANCEMARKET) values('" & 1 & "','" & strFirstName & "','" & strLastName & "',#" & CDate(DateOfBirth).ToString("MM\/dd\/yyyy", System.Globalization.CultureInfo.InvariantCulture) & "#,'" & EscapeSqlLiteral(Gender) & "'," & Age & ",'" & EscapeSqlLiteral(AgeProof) & "','" & EscapeSqlLiteral(MaritalStatus) & "','" & "No" & "','" & IIf(NoServiceTax = True, "Yes", "No") & "','" & DM & "')"
            End If
        ElseIf QPEorPQS = "PQS" Then
            If ProdSeq = 1 Then
                If Staff Then
                    ' APPLICATION_DATE is Date.Today turned into text with the current culture and
                    ' quoted, unlike DOB, which uses the # date form.
                    strInsertDataSQL(0) = "insert into PQS_LA_CUSTOMER_DETAILS (APPLICATION_FORM_NO,APPLICATION_DATE,FIRST_NAME,LAST_NAME,DOB,GENDER,AGE,AGE_PROOF,MARITAL_STATUS,STAFF,ProposerNRI,DISTANCEMARKET) values('" & EscapeSqlLiteral(AppNo) & "','" & Date.Today & "','" & strFirstName & "','" & strLastName & "',#" & CDate(DateOfBirth).ToString("MM\/dd\/yyyy", System.Globalization.CultureInfo.InvariantCulture) & "#,'" & EscapeSqlLiteral(Gender) & "'," & Age & ",'" & EscapeSqlLiteral(AgeProof) & "','" & EscapeSqlLiteral(MaritalStatus) & "','" & "Yes" & "','" & IIf(NoServiceTax = True, "Yes", "No") & "','" & DM & "')"
                Else
                    strInsertDataSQL(0) = "insert into PQS_LA_CUSTOMER_DETAILS (APPLICATION_FORM_NO,APPLICATION_DATE,FIRST_NAME,LAST_NAME,DOB,GENDER,AGE,AGE_PROOF,MARITAL_STATUS,STAFF,ProposerNRI,DISTANCEMARKET) values('" & EscapeSqlLiteral(AppNo) & "','" & Date.Today & "','" & strFirstName & "','" & strLastName & "',#" & CDate(DateOfBirth).ToString("MM\/dd\/yyyy", System.Globalization.CultureInfo.InvariantCulture) & "#,'" & EscapeSqlLiteral(Gender) & "'," & Age & ",'" & EscapeSqlLiteral(AgeProof) & "','" & EscapeSqlLiteral(MaritalStatus) & "','" & "No" & "','" & IIf(NoServiceTax = True, "Yes", "No") & "','" & DM & "')"
                End If

            Else
                ' The customer row is written only with the first product. Later products leave
                ' slot 0 as an empty string.
                strInsertDataSQL(0) = ""
            End If
        End If

        'Insert into database table product details
        dtPODPCDate = Date.Parse(cmbPODPCMonth.Text & "/" & cmbPODPCDay.Text & "/" & cmbPODPCYear.Text, System.Globalization.CultureInfo.InvariantCulture)

        ' Non-standard age proof adds the NSAP charges to the installment and records them as
        ' STANDEDUCESSARREARS. For example, dFinalPremium 10000 with dNSAPCharges 100 gives 10100,
        ' and the XRT first-premium total is used instead of the WOXRT one.
        If ds.Tables("applicant").Rows(0).Item("ageProofType") = "Standard" Then

            dSTEduCessArrear = 0
            dTotalPremium = dFinalPremium
            dTotalFirstPrem = dTotalFirstPremWOXRT
        Else
            dSTEduCessArrear = dNSAPCharges
            dTotalPremium = dFinalPremium + dNSAPCharges
            dTotalFirstPrem = dTotalFirstPremXRT

        End If


        If QPEorPQS = "QPE" Then

            ' The statement is left open here. The last three columns, ADBR_TERM, WOPR_TERM and
            ' T_COVERAGETERM, are appended at the shared tail below, together with the closing
            ' parenthesis. CDbl throws if a sum-assured, term or cover text box holds non-numeric
            ' text.
            strInsertDataSQL(1) = "insert into QPE_LA_PRODUCT_DETAILS (APPLICATION_FORM_NO, PROD_SEQUENCE, APPLICATION_NUMBER, PRODUCT_CODE, PROD_NAME, MODEOFPAYMENT, PRODUCTTYPE, BASEPLANSUMASSURED, PRODUCTTERM, POLICY_COMMENCE_DATE, T_AMOUNTOFCOVER, ADBR_SA, BASEPREMIUM, T_ADBR_PREMIUM, T_WOPR_PREMIUM, T_PREMIUM_INSTALLMENT, SERVICETAX, EDUCESS, PREMIUMARREAR, STANDEDUCESSARREARS, INTERESTAMOUNT, TOTAL_FIRST_PREMIUM, ECSCITY_UI,ADBR_TERM,WOPR_TERM,T_COVERAGETERM) values('" & 1 & "'," & ProdSeq & ",'APP" & 1 & "','" & EscapeSqlLiteral(strProductCode) & "','" & Product.PureProtect & "','" & EscapeSqlLiteral(cmbPODPaymentMode.Text) & "','" & EscapeSqlLiteral(cmbPODProductType.Text) & "'," & CDbl(txtPODSumAssured.Text) & "," & CDbl(cmbPODTermofIllustration.Text) & ",#" & dtPODPCDate.ToString("MM\/dd\/yyyy", System.Globalization.CultureInfo.InvariantCulture) & "#," & CDbl(txtPODRiderAmountCover1.Text) & "," & CDbl(txtPODRiderAmountCover2.Text) & "," & dPureProtectPremium & "," & dADBRPremium & "," & dWOPRPremium & "," & ExcelRound(dTotalPremium) & "," & dServiceTax & "," & dEduCess & "," & dPremiumArrear & "," _
            & dSTEduCessArrear & "," & dInterestAmount & "," & dTotalFirstPrem & ",'" & EscapeSqlLiteral(cmbPODECSCity.Text) & "'"


        ElseIf QPEorPQS = "PQS" Then

            ' Unlike QPE, the PQS row starts with state = 1 and carries ten extra columns from
            ' ADDRESS_PROOF to MODEOFPAYMENTFPD. The lines that follow append their values in the
            ' same order, so the column list and the appends must change together.
            strInsertDataSQL(1) = "insert into PQS_LA_PRODUCT_DETAILS (state,APPLICATION_FORM_NO, PROD_SEQUENCE, APPLICATION_NUMBER, PRODUCT_CODE, PROD_NAME, MODEOFPAYMENT, PRODUCTTYPE, BASEPLANSUMASSURED, PRODUCTTERM, POLICY_COMMENCE_DATE, T_AMOUNTOFCOVER, ADBR_SA, BASEPREMIUM, T_ADBR_PREMIUM, T_WOPR_PREMIUM, T_PREMIUM_INSTALLMENT, SERVICETAX, EDUCESS, PREMIUMARREAR, STANDEDUCESSARREARS, INTERESTAMOUNT, TOTAL_FIRST_PREMIUM, ECSCITY_UI, ADDRESS_PROOF,IDENTITY_PROOF,PIN_CODE,MICR_CODE,HT_WT,INCOME_PROOF,EBI_PROOF,NOM_AP, COLLECTEDPRODUCTFPD, MODEOFPAYMENTFPD,ADBR_TERM,WOPR_TERM,T_COVERAGETERM" & _
            ") values(" & 1 & ",'" & EscapeSqlLiteral(AppNo) & "'," & ProdSeq & ",'" & EscapeSqlLiteral(AppNo) & "','" & EscapeSqlLiteral(strProductCode) & "','" & Product.PureProtect & "','" & EscapeSqlLiteral(cmbPODPaymentMode.Text) & "','" & EscapeSqlLiteral(cmbPODProductType.Text) & "'," & CDbl(txtPODSumAssured.Text) & "," & CDbl(cmbPODTermofIllustration.Text) & ",#" & dtPODPCDate.ToString("MM\/dd\/yyyy", System.Globalization.CultureInfo.InvariantCulture) & "#," & CDbl(txtPODRiderAmountCover1.Text) & "," & CDbl(txtPODRiderAmountCover2.Text) & "," & dPureProtectPremium & "," & dADBRPremium & "," & dWOPRPremium & "," & ExcelRound(dTotalPremium) & "," & dServiceTax & "," & dEduCess & "," & dPremiumArrear & "," _
            & dSTEduCessArrear & "," & dInterestAmount & "," & dTotalFirstPrem & ",'" & EscapeSqlLiteral(cmbPODECSCity.Text) & "'"

        End If

        If QPEorPQS = "PQS" Then strInsertDataSQL(1) = strInsertDataSQL(1) & ",'" & EscapeSqlLiteral(AddressPhotoProof) & "'" 'Addess Proof
        If QPEorPQS = "PQS" Then strInsertDataSQL(1) = strInsertDataSQL(1) & ",'" & EscapeSqlLiteral(IdentityProof) & "'" 'Identity proof
        If QPEorPQS = "PQS" Then strInsertDataSQL(1) = strInsertDataSQL(1) & ",'" & EscapeSqlLiteral(PinCode) & "'" 'Pin Code
        If QPEorPQS = "PQS" Then strInsertDataSQL(1) = strInsertDataSQL(1) & ",'" & EscapeSqlLiteral(MicrCode) & "'" 'Micr Code
        ' Boolean document flags are stored as the text 'Submitted' or 'Not Submitted'.
        If QPEorPQS = "PQS" Then strInsertDataSQL(1) = strInsertDataSQL(1) & IIf(IsHtWtSubmitted, ",'" & "Submitted" & "'", ",'" & "Not Submitted" & "'") 'Height & weight form status
        If QPEorPQS = "PQS" Then strInsertDataSQL(1) = strInsertDataSQL(1) & ",'" & EscapeSqlLiteral(IncomeProof) & "'" 'Income proof
        If QPEorPQS = "PQS" Then strInsertDataSQL(1) = strInsertDataSQL(1) & IIf(IsSignedBI, ",'" & "Submitted" & "'", ",'" & "Not Submitted" & "'") 'EBI proof
        If QPEorPQS = "PQS" Then strInsertDataSQL(1) = strInsertDataSQL(1) & IIf(IsNomPropAppointee, ",'" & "Submitted" & "'", ",'" & "Not Submitted" & "'") 'Non /Proposer-Appointee
        ' TotalFPD is appended unquoted as a number.
        If QPEorPQS = "PQS" Then strInsertDataSQL(1) = strInsertDataSQL(1) & "," & TotalFPD 'First year Premium Deposited
        If QPEorPQS = "PQS" Then strInsertDataSQL(1) = strInsertDataSQL(1) & ",'" & EscapeSqlLiteral(PayModeFPD) & "'" 'Using which Product First year Premium is Deposited
        ' This tail runs for both modes and supplies the rider terms and the illustration term as
        ' quoted text for the three trailing columns.
        strInsertDataSQL(1) = strInsertDataSQL(1) & ",'" & EscapeSqlLiteral(txtPODRiderTerm2.Text) & "'"
        strInsertDataSQL(1) = strInsertDataSQL(1) & ",'" & EscapeSqlLiteral(txtPODRiderTerm3.Text) & "'"
        strInsertDataSQL(1) = strInsertDataSQL(1) & ",'" & EscapeSqlLiteral(cmbPODTermofIllustration.Text) & "'"
        strInsertDataSQL(1) = strInsertDataSQL(1) & ")"

        'Insert into database table application decision
        If QPEorPQS = "QPE" Then
            strInsertDataSQL(2) = ""
        ElseIf QPEorPQS = "PQS" Then
            ' The customer row is keyed only by form number, so it carries the decision of the
            ' most recently saved product, taken from row ProdSeq - 1.
            strInsertDataSQL(2) = "Update PQS_LA_CUSTOMER_DETAILS set RuleName = '" & EscapeSqlLiteral(ds.Tables("finalApplicationDecision").Rows(ProdSeq - 1).Item("ruleName")) & "', Decision = '" & EscapeSqlLiteral(ds.Tables("finalApplicationDecision").Rows(ProdSeq - 1).Item("decision")) & "', Comment ='" & EscapeSqlLiteral(ds.Tables("finalApplicationDecision").Rows(ProdSeq - 1).Item("comment")) & "', Requirement = '" & EscapeSqlLiteral(ds.Tables("finalApplicationDecision").Rows(ProdSeq - 1).Item("requirement")) & "' Where APPLICATION_FORM_NO = '" & EscapeSqlLiteral(AppNo) & "'"
        End If


        'Insert into database table procuct decision
        If QPEorPQS = "QPE" Then
            strInsertDataSQL(3) = ""
        ElseIf QPEorPQS = "PQS" Then

            ' The PAN value is the caption of the first declaration that is set, checked in the
            ' order PAN, Form 60 and then NRI declaration. It is empty when none is set.
            If IsPan = True Then
                strPan = ChkPan.Text
            ElseIf IsForm60 = True Then
                strPan = chkFrm60.Text
            ElseIf IsPanDeclarationNRI = True Then
                strPan = ChkNRI.Text
            Else
                strPan = ""
            End If

            ' The product decision is read from row 0 of finalProductDecision. APPLICATION_NUMBER,
            ' first inserted as AppNo, is replaced by this product's own application number.
            ' PROD_SEQUENCE limits the update to this product's row.
            strInsertDataSQL(3) = "Update PQS_LA_PRODUCT_DETAILS set Pan='" & EscapeSqlLiteral(strPan) & "',RuleName = '" & EscapeSqlLiteral(ds.Tables("finalProductDecision").Rows(0).Item("ruleName")) & "', Decision = '" & EscapeSqlLiteral(ds.Tables("finalProductDecision").Rows(0).Item("decision")) & "', Comment ='" & EscapeSqlLiteral(ds.Tables("finalProductDecision").Rows(0).Item("comment")) & "', Requirement = '" & EscapeSqlLiteral(ds.Tables("finalProductDecision").Rows(0).Item("requirement")) & "', APPLICATION_NUMBER='" & EscapeSqlLiteral(ds.Tables("products").Rows(ProdSeq - 1).Item("applicationNumber")) & "' Where APPLICATION_FORM_NO = '" & EscapeSqlLiteral(AppNo) & "' and PROD_SEQUENCE = " & ProdSeq
        End If

        ' The four statements go in one call in array order, so the two updates follow the inserts
        ' they target. For ProdSeq above 1, the customer update targets the row saved with the
        ' first product.
        objDB.ExecuteNonSql(strInsertDataSQL)


        'Insert into database table procuct BRE detail
        ReDim strRuleBREDetails(1)
        ' products_Id is zero-based. For example, ProdSeq 2 picks rule rows with products_Id 1.
        ' One ExecuteNonSql call is made per rule row, and a non-matching row sends an empty
        ' statement. QPE writes no BRE rows.
        For i = 0 To ds.Tables("ruleDecisions").Rows.Count - 1
            If QPEorPQS = "QPE" Then
            ElseIf QPEorPQS = "PQS" Then
                If ds.Tables("ruleDecisions").Rows(i).Item("products_Id") = ProdSeq - 1 Then
                    strRuleBREDetails(0) = "Insert into PQS_BRE_DETAILS Values ('" & EscapeSqlLiteral(ds.Tables("products").Rows(ProdSeq - 1).Item("applicationNumber")) & "','" & EscapeSqlLiteral(ds.Tables("ruleDecisions").Rows(i).Item("ruleName")) & "','" & EscapeSqlLiteral(ds.Tables("ruleDecisions").Rows(i).Item("decision")) & "','" & EscapeSqlLiteral(ds.Tables("ruleDecisions").Rows(i).Item("comment")) & "','" & EscapeSqlLiteral(ds.Tables("ruleDecisions").Rows(i).Item("requirement")) & "')"
                Else
                    strRuleBREDetails(0) = ""
                End If
                objDB.ExecuteNonSql(strRuleBREDetails)
            End If
        Next
        ' The ReDim gives a fresh two-element array. Only slot 0 is filled.
        ReDim strFinalBREDetails(1)
        If QPEorPQS = "QPE" Then
        ElseIf QPEorPQS = "PQS" Then
            ' The closing BRE row has an empty rule name, decision ACCEPTED and comment 'Total
            ' First Premium', and stores the product's FPD in the requirement column.
            strFinalBREDetails(0) = "Insert into PQS_BRE_DETAILS Values ('" & EscapeSqlLiteral(ds.Tables("products").Rows(ProdSeq - 1).Item("applicationNumber")) & "','','ACCEPTED','Total First Premium','" & EscapeSqlLiteral(ds.Tables("products").Rows(ProdSeq - 1).Item("productFPD")) & "')"
            objDB.ExecuteNonSql(strFinalBREDetails)
        End If
        ' This runs in both modes, passing this product's productFPD with AppNo.
        SetSummaryFPD(ds.Tables("products").Rows(ProdSeq - 1).Item("productFPD"), AppNo)
        ' In QPE mode, ds is the same object as dsQPE.
        ds.Dispose()

    End Sub

    ''' <summary>
    ''' Convert.ToString turns Nothing and DBNull into an empty string, so missing dataset values
    ''' are written as ''. Doubling each single quote keeps the value inside its quoted SQL literal.
    ''' </summary>
    Private Shared Function EscapeSqlLiteral(ByVal value As Object) As String
        Return Replace(Convert.ToString(value), "'", "''")
    End Function

#End Region

End Class
