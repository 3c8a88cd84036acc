' Saves one iAssure single-premium application to the QPE or PQS tables by building SQL text from
' form fields and class properties and running it through objDB. InsertApplicantData fills the
' shared strInsertDataSQL array in slot order. The slots hold the customer row, then the product
' row, then two PQS updates. The updates copy underwriting decisions from a DataSet read from the
' XML file at strFilePath, while QPE uses dsQPE instead. For PQS it then adds per-rule rows and a
' first-premium row to PQS_BRE_DETAILS, and both channels finish with SetSummaryFPD. Text values
' are escaped through QuoteSqlText before being placed between single quotes.
Imports System.Xml
Imports System.Data.SqlClient

Partial Public Class iAssure
    Inherits Product

    Public Overrides Sub InsertApplicantData(ByVal QPEorPQS As String, Optional ByVal ProdSeq As Integer = 1)

        ' DistanceMarket is turned into the Yes/No text stored in DISTANCEMARKET; both customer
        ' inserts reuse it.
        Dim DistanceMarketYesorNo As String
        If Convert.ToBoolean(DistanceMarket) = True Then
            DistanceMarketYesorNo = "Yes"
        Else
            DistanceMarketYesorNo = "No"
        End If
        ' For PQS, the old customer, product and rule rows of this application are deleted only
        ' for the first product (ProdSeq 1), so later products of the same form add rows instead
        ' of wiping the earlier ones.
        If QPEorPQS = "PQS" Then
            If ProdSeq = 1 Then
                strDeleteExitingData(0) = "Delete * from PQS_LA_CUSTOMER_DETAILS where APPLICATION_FORM_NO='" & QuoteSqlText(AppNo) & "'"
                strDeleteExitingData(1) = "Delete * from PQS_LA_PRODUCT_DETAILS where APPLICATION_FORM_NO='" & QuoteSqlText(AppNo) & "'"
                ' Rule rows are keyed by the product application number, so they are matched on
                ' its rightmost AppNo.Length characters; with AppNo "A123", any APPLICATION_NO
                ' ending in "A123" is removed.
                strDeleteExitingData(2) = "Delete * from PQS_BRE_DETAILS where Right([APPLICATION_NO]," & AppNo.Length & ")" & "='" & QuoteSqlText(AppNo) & "'"
                ' The deletes run at once, before any insert text is built.
                objDB.ExecuteNonSql(strDeleteExitingData)
            End If
        End If
        ' QPE rows use the fixed form number 1 and carry no application date. The two Staff
        ' branches differ only in the STAFF value, Yes or No, and ProposerNRI receives the
        ' NoServiceTax flag as Yes or No.
        If QPEorPQS = "QPE" Then
            If Staff Then
                ' The date of birth is written as a #MM/dd/yyyy# literal with the invariant
                ' culture and escaped slashes, so the month comes first and the separator stays
                ' "/" whatever the machine's date settings are.
                strInsertDataSQL(0) = "insert into " & QPEorPQS & "_LA_CUSTOMER_DETAILS " & _
                      "(APPLICATION_FORM_NO,FIRST_NAME,LAST_NAME,DOB,GENDER,AGE,AGE_PROOF,MARITAL_STATUS,STAFF,ProposerNRI,DISTANCEMARKET) " & _
                      "values(" & "'" & 1 _
                      & "','" & Replace(CStr(FirstName), "'", "''") & "','" & Replace(CStr(LastName), "'", "''") & "',#" & CDate(DateOfBirth).ToString("MM\/dd\/yyyy", System.Globalization.CultureInfo.InvariantCulture) & "#,'" & QuoteSqlText(Gender) & "'," & Age & ",'" & QuoteSqlText(AgeProof) _
                      & "','" & QuoteSqlText(MaritalStatus) & "','Yes','" & IIf(NoServiceTax = True, "Yes", "No") & "','" & DistanceMarketYesorNo & "')"
            Else
                strInsertDataSQL(0) = "insert into " & QPEorPQS & "_LA_CUSTOMER_DETAILS " & _
                                          "(APPLICATION_FORM_NO,FIRST_NAME,LAST_NAME,DOB,GENDER,AGE,AGE_PROOF,MARITAL_STATUS,STAFF,ProposerNRI,DISTANCEMARKET) " & _
                                          "values(" & "'" & 1 _
                                          & "','" & Replace(CStr(FirstName), "'", "''") & "','" & Replace(CStr(LastName), "'", "''") & "',#" & CDate(DateOfBirth).ToString("MM\/dd\/yyyy", System.Globalization.CultureInfo.InvariantCulture) & "#,'" & QuoteSqlText(Gender) & "'," & Age & ",'" & QuoteSqlText(AgeProof) _
                                          & "','" & QuoteSqlText(MaritalStatus) & "','No','" & IIf(NoServiceTax = True, "Yes", "No") & "','" & DistanceMarketYesorNo & "')"
            End If
        ElseIf QPEorPQS = "PQS" Then
            ' Only the first PQS product writes the customer row, stamped with AppNo and today's
            ' date; for later products slot 0 is set empty so the customer is not inserted again.
            If ProdSeq = 1 Then
                If Staff Then
                    strInsertDataSQL(0) = "insert into " & QPEorPQS & "_LA_CUSTOMER_DETAILS " & _
                     "(APPLICATION_FORM_NO,APPLICATION_DATE,FIRST_NAME,LAST_NAME,DOB,GENDER,AGE,AGE_PROOF,MARITAL_STATUS,STAFF,ProposerNRI,DISTANCEMARKET) " & _
                     "values(" & "'" & QuoteSqlText(AppNo) & "','" & Date.Today _
                     & "','" & Replace(CStr(FirstName), "'", "''") & "','" & Replace(CStr(LastName), "'", "''") & "',#" & CDate(DateOfBirth).ToString("MM\/dd\/yyyy", System.Globalization.CultureInfo.InvariantCulture) & "#,'" & QuoteSqlText(Gender) & "'," & Age & ",'" & QuoteSqlText(AgeProof) _
                     & "','" & QuoteSqlText(MaritalStatus) & "','Yes','" & IIf(NoServiceTax = True, "Yes", "No") & "','" & DistanceMarketYesorNo & "')"
                Else
                    strInsertDataSQL(0) = "insert into " & QPEorPQS & "_LA_CUSTOMER_DETAILS " & _
                                             "(APPLICATION_FORM_NO,APPLICATION_DATE,FIRST_NAME,LAST_NAME,DOB,GENDER,AGE,AGE_PROOF,MARITAL_STATUS,STAFF,ProposerNRI,DISTANCEMARKET) " & _
                                             "values(" & "'" & QuoteSqlText(AppNo) & "','" & Date.Today _
                                             & "','" & Replace(CStr(FirstName), "'", "''") & "','" & Replace(CStr(LastName), "'", "''") & "',#" & CDate(DateOfBirth).ToString("MM\/dd\/yyyy", System.Globalization.CultureInfo.InvariantCulture) & "#,'" & QuoteSqlText(Gender) & "'," & Age & ",'" & QuoteSqlText(AgeProof) _
                                             & "','" & QuoteSqlText(MaritalStatus) & "','No','" & IIf(NoServiceTax = True, "Yes", "No") & "','" & DistanceMarketYesorNo & "')"
                End If
            Else
                strInsertDataSQL(0) = ""
            End If
        End If

        ' The total first premium text must parse as a whole number here, while the same text is
        ' parsed as a Double in the product inserts.
        Dim dPOD As Integer = Integer.Parse(txtPODTotalFirstPremium.Text)
        Dim dServTax As Double = 0
        Dim dEduCess As Double = 0
        Dim intToltalPremiumPaid As Integer = 0
        ' Without the exemption, tax is 3% of the total first premium and education cess is 3% of
        ' that tax; a premium of 10000 gives 300 and 9. The exemption also zeroes the class-level
        ' dServiceTax rate that feeds the SERVICETAX column.
        If NoServiceTax = True Then
            dServTax = 0
            dEduCess = 0
            dServiceTax = 0
        Else
            dServTax = Double.Parse(txtPODTotalFirstPremium.Text) * 0.03
            dEduCess = dServTax * 0.03
        End If

        ' The sum is parsed from its string form, so 10000 + 300 + 9 becomes "10309" and then
        ' 10309 for TOTAL_FIRST_PREMIUM.
        intToltalPremiumPaid = Integer.Parse(CStr(dPOD + dServTax + dEduCess))
        If QPEorPQS = "QPE" Then
            ' T_COVERAGETILLAGE is age plus term (age 40 with term 10 gives 50), and BASEPREMIUM
            ' and T_PREMIUM_INSTALLMENT both take the total first premium. SERVICETAX and EDUCESS
            ' come from the single premium times dServiceTax, not from dServTax. The VALUES list
            ' is left open for the columns appended below.
            strInsertDataSQL(1) = "insert into " & QPEorPQS & "_LA_PRODUCT_DETAILS " & _
                    "(APPLICATION_FORM_NO,MODEOFPAYMENT,T_AMOUNTOFCOVER, T_COVERAGETERM, T_COVERAGETILLAGE,BASEPREMIUM,T_PREMIUM_INSTALLMENT,SERVICETAX,EDUCESS, " & _
                    "PROD_SEQUENCE, APPLICATION_NUMBER, PRODUCT_CODE, PROD_NAME, PRODUCTTERM, MODALPREMIUM, TOTAL_FIRST_PREMIUM, " & _
                    "BASEPLANSUMASSURED, PREMIUM_TYPE, VESTINGAGE, LIFEANNUITYWROP, LIFEANNUITYROP, LASTSURVIVORROP, LASTSURVIVORWROP, LIFEANNUITYGUARANTEEDFOR, FREQUENCYOFPENSION, SPOUSE_AGE,SALESCHANNEL,RGFTerm) " & _
                    "values(" & "'" & 1 & "','Single Premium'," & Double.Parse(txtPODSA.Text) & "," & Convert.ToInt64(cmbPODTerm.Text) & "," & Convert.ToInt64(Age) + Convert.ToInt64(cmbPODTerm.Text) & "," & Double.Parse(txtPODTotalFirstPremium.Text) & _
                    "," & Double.Parse(txtPODTotalFirstPremium.Text) & "," & Double.Parse(CStr(Double.Parse(txtPODSinglePremium.Text) * dServiceTax)) & "," & Double.Parse(CStr(Double.Parse(txtPODSinglePremium.Text) * dServiceTax * 0.03)) & "," & ProdSeq & ",'APP" & 1 & _
                    "','E06','iAssure Single Premium'," & Convert.ToInt64(cmbPODTerm.Text) & "," & Double.Parse(txtPODSinglePremium.Text) & "," & intToltalPremiumPaid & "," & Double.Parse(txtPODSA.Text) & ",'" & "No" & "',0"

        ElseIf QPEorPQS = "PQS" Then
            ' The PQS variant adds a leading state value of 1 and uses AppNo for both
            ' APPLICATION_FORM_NO and APPLICATION_NUMBER; its column list also names ten document
            ' and payment columns that only PQS fills.
            strInsertDataSQL(1) = "insert into " & QPEorPQS & "_LA_PRODUCT_DETAILS " & _
                    "(state,APPLICATION_FORM_NO,MODEOFPAYMENT,T_AMOUNTOFCOVER, T_COVERAGETERM, T_COVERAGETILLAGE,BASEPREMIUM,T_PREMIUM_INSTALLMENT, " & _
                    "SERVICETAX,EDUCESS,PROD_SEQUENCE, APPLICATION_NUMBER, PRODUCT_CODE, PROD_NAME, PRODUCTTERM, MODALPREMIUM, TOTAL_FIRST_PREMIUM, " & _
                    "BASEPLANSUMASSURED, PREMIUM_TYPE, VESTINGAGE, LIFEANNUITYWROP, LIFEANNUITYROP, LASTSURVIVORROP, LASTSURVIVORWROP, LIFEANNUITYGUARANTEEDFOR, FREQUENCYOFPENSION, SPOUSE_AGE, " & _
                    "ADDRESS_PROOF,IDENTITY_PROOF,PIN_CODE,MICR_CODE,HT_WT,INCOME_PROOF,EBI_PROOF,NOM_AP, " & _
                    "COLLECTEDPRODUCTFPD, MODEOFPAYMENTFPD,SALESCHANNEL,RGFTerm) " & _
                    "values(1," & "'" & QuoteSqlText(AppNo) & "','" & "Single Premium'," & Double.Parse(txtPODSA.Text) & "," & Convert.ToInt64(cmbPODTerm.Text) & "," & Convert.ToInt64(Age) + Convert.ToInt64(cmbPODTerm.Text) & "," & Double.Parse(txtPODTotalFirstPremium.Text) & _
                    "," & Double.Parse(txtPODTotalFirstPremium.Text) & "," & Double.Parse(CStr(Double.Parse(txtPODSinglePremium.Text) * dServiceTax)) & "," & Double.Parse(CStr(Double.Parse(txtPODSinglePremium.Text) * dServiceTax * 0.03)) & "," & ProdSeq & ",'" & QuoteSqlText(AppNo) & _
                    "','E06','iAssure Single Premium'," & Convert.ToInt64(cmbPODTerm.Text) & "," & Double.Parse(txtPODSinglePremium.Text) & "," & intToltalPremiumPaid & "," & Double.Parse(txtPODSA.Text) & ",'" & "No" & "',0"

        End If
        ' These seven values fill the five annuity option columns with 'False', FREQUENCYOFPENSION
        ' with an empty string and SPOUSE_AGE with 0, in column-list order; adding or moving a
        ' column means changing both lists together.
        strInsertDataSQL(1) = strInsertDataSQL(1) & ",'" & "False" & "'"
        strInsertDataSQL(1) = strInsertDataSQL(1) & ",'" & "False" & "'"
        strInsertDataSQL(1) = strInsertDataSQL(1) & ",'" & "False" & "'"
        strInsertDataSQL(1) = strInsertDataSQL(1) & ",'" & "False" & "'"
        strInsertDataSQL(1) = strInsertDataSQL(1) & ",'" & "False" & "'"
        strInsertDataSQL(1) = strInsertDataSQL(1) & ",'" & "" & "'"
        strInsertDataSQL(1) = strInsertDataSQL(1) & "," & 0
        ' The next ten values match ADDRESS_PROOF through MODEOFPAYMENTFPD, which appear only in
        ' the PQS column list, so QPE must not receive them.
        If QPEorPQS = "PQS" Then
            strInsertDataSQL(1) = strInsertDataSQL(1) & ",'" & QuoteSqlText(AddressPhotoProof) & "'"
            strInsertDataSQL(1) = strInsertDataSQL(1) & ",'" & QuoteSqlText(IdentityProof) & "'"
            strInsertDataSQL(1) = strInsertDataSQL(1) & ",'" & QuoteSqlText(PinCode) & "'"
            strInsertDataSQL(1) = strInsertDataSQL(1) & ",'" & QuoteSqlText(MicrCode) & "'"
            ' The three document flags are stored as the text Submitted or Not Submitted rather
            ' than as booleans.
            strInsertDataSQL(1) = strInsertDataSQL(1) & IIf(IsHtWtSubmitted, ",'Submitted'", ",'Not Submitted'")
            strInsertDataSQL(1) = strInsertDataSQL(1) & ",'" & QuoteSqlText(IncomeProof) & "'"
            strInsertDataSQL(1) = strInsertDataSQL(1) & IIf(IsSignedBI, ",'Submitted'", ",'Not Submitted'")
            strInsertDataSQL(1) = strInsertDataSQL(1) & IIf(IsNomPropAppointee, ",'Submitted'", ",'Not Submitted'")
            strInsertDataSQL(1) = strInsertDataSQL(1) & "," & TotalFPD
            strInsertDataSQL(1) = strInsertDataSQL(1) & ",'" & QuoteSqlText(PayModeFPD) & "'"
        End If
        ' SALESCHANNEL gets a single space and RGFTerm gets 0, and the closing bracket ends the
        ' VALUES list for both variants.
        strInsertDataSQL(1) = strInsertDataSQL(1) & ",' '"
        strInsertDataSQL(1) = strInsertDataSQL(1) & "," & 0
        strInsertDataSQL(1) = strInsertDataSQL(1) & ")"

        'Insert Request Data into DB   
        Dim QPEorPQSds As New DataSet
        ' QPE reads its decisions from the in-memory dsQPE, while PQS loads them from the XML file
        ' at strFilePath; the returned read mode is not used.
        If QPEorPQS = "QPE" Then
            QPEorPQSds = dsQPE
        Else
            Dim blnStatus As XmlReadMode = QPEorPQSds.ReadXml(strFilePath)
        End If
        If QPEorPQS = "QPE" Then
            strInsertDataSQL(2) = ""
        ElseIf QPEorPQS = "PQS" Then
            ' The application-level decision comes from the first row of finalApplicationDecision
            ' and is written onto the customer row; DBNull fields become empty strings through
            ' QuoteSqlText.
            strInsertDataSQL(2) = "Update PQS_LA_CUSTOMER_DETAILS set RuleName = '" & QuoteSqlText(QPEorPQSds.Tables("finalApplicationDecision").Rows(0).Item("ruleName")) & _
                                                    "', Decision = '" & QuoteSqlText(QPEorPQSds.Tables("finalApplicationDecision").Rows(0).Item("decision")) & "', Comment ='" & QuoteSqlText(QPEorPQSds.Tables("finalApplicationDecision").Rows(0).Item("comment")) & _
                                                    "', Requirement = '" & QuoteSqlText(QPEorPQSds.Tables("finalApplicationDecision").Rows(0).Item("requirement")) & "' Where APPLICATION_FORM_NO = '" & QuoteSqlText(AppNo) & "'"
        End If
        If QPEorPQS = "QPE" Then
            strInsertDataSQL(3) = ""
        ElseIf QPEorPQS = "PQS" Then
            ' PAN text comes from the first checked option, in the order PAN, Form 60, NRI
            ' declaration, or is empty when none is checked.
            Dim stPanNO As String
            If IsPan = True Then
                stPanNO = ChkPan.Text
            Else
                If IsForm60 = True Then
                    stPanNO = chkFrm60.Text
                Else
                    If IsPanDeclarationNRI = True Then
                        stPanNO = ChkNRI.Text
                    Else
                        stPanNO = ""
                    End If
                End If
            End If
            ' Product decision rows are indexed by ProdSeq - 1, so product 1 reads row 0. The
            ' update also replaces APPLICATION_NUMBER, first inserted as AppNo, with the products
            ' table's applicationNumber, limited to this form and PROD_SEQUENCE.
            strInsertDataSQL(3) = "Update PQS_LA_PRODUCT_DETAILS set Pan='" & QuoteSqlText(stPanNO) & "',RuleName = '" & QuoteSqlText(QPEorPQSds.Tables("finalProductDecision").Rows(ProdSeq - 1).Item("ruleName")) & _
                                                    "', Decision = '" & QuoteSqlText(QPEorPQSds.Tables("finalProductDecision").Rows(ProdSeq - 1).Item("decision")) & "', Comment ='" & QuoteSqlText(QPEorPQSds.Tables("finalProductDecision").Rows(ProdSeq - 1).Item("comment")) & _
                                                    "', Requirement = '" & QuoteSqlText(QPEorPQSds.Tables("finalProductDecision").Rows(ProdSeq - 1).Item("requirement")) & "', APPLICATION_NUMBER='" & QuoteSqlText(QPEorPQSds.Tables("products").Rows(ProdSeq - 1).Item("applicationNumber")) & _
                                                    "' Where APPLICATION_FORM_NO = '" & QuoteSqlText(AppNo) & "' and PROD_SEQUENCE = " & ProdSeq

        End If
        'execute insert sqls

        objDB.ExecuteNonSql(strInsertDataSQL)

        'get the rules from the XML 
        Dim strRuleDetails(1) As String
        ' Each ruleDecisions row whose products_Id equals ProdSeq - 1 becomes its own BRE row,
        ' with one ExecuteNonSql call per loop pass; rows of other products leave slot 0 empty.
        ' QPE skips every row, but the table is still looked up, so dsQPE must contain
        ' ruleDecisions.
        For i As Integer = 0 To QPEorPQSds.Tables("ruleDecisions").Rows.Count - 1
            If QPEorPQS = "QPE" Then
            ElseIf QPEorPQS = "PQS" Then
                If QPEorPQSds.Tables("ruleDecisions").Rows(i).Item("products_Id") = ProdSeq - 1 Then
                    ' The insert names no columns, so its five values must follow the
                    ' PQS_BRE_DETAILS column order: application number, rule name, decision,
                    ' comment, requirement.
                    strRuleDetails(0) = "Insert into " & QPEorPQS & "_BRE_DETAILS Values ('" & QuoteSqlText(QPEorPQSds.Tables("products").Rows(ProdSeq - 1).Item("applicationNumber")) & "','" & QuoteSqlText(QPEorPQSds.Tables("ruleDecisions").Rows(i).Item("ruleName")) & "','" & QuoteSqlText(QPEorPQSds.Tables("ruleDecisions").Rows(i).Item("decision")) & "','" & QuoteSqlText(QPEorPQSds.Tables("ruleDecisions").Rows(i).Item("comment")) & "','" & QuoteSqlText(QPEorPQSds.Tables("ruleDecisions").Rows(i).Item("requirement")) & "')"
                Else
                    strRuleDetails(0) = ""
                End If
                objDB.ExecuteNonSql(strRuleDetails)
            End If
        Next

        'POD
        Dim strPODRule(1) As String
        If QPEorPQS = "QPE" Then
        ElseIf QPEorPQS = "PQS" Then
            ' An extra ACCEPTED row with an empty rule name and the comment 'Total First Premium'
            ' records the product's productFPD in the last position.
            strPODRule(0) = "Insert into " & QPEorPQS & "_BRE_DETAILS Values ('" & QuoteSqlText(QPEorPQSds.Tables("products").Rows(ProdSeq - 1).Item("applicationNumber")) & "','','ACCEPTED','Total First Premium','" & QuoteSqlText(QPEorPQSds.Tables("products").Rows(ProdSeq - 1).Item("productFPD")) & "')"
            objDB.ExecuteNonSql(strPODRule)
        End If
        ' Both channels pass this product's productFPD and AppNo to SetSummaryFPD, so the products
        ' table must hold a row at index ProdSeq - 1 even for QPE.
        SetSummaryFPD(CStr(QPEorPQSds.Tables("products").Rows(ProdSeq - 1).Item("productFPD")), CStr(AppNo))
        'Dispose 
        QPEorPQSds.Dispose()

    End Sub

    ''' <summary>
    ''' Escapes a value for a single-quoted SQL literal: Nothing and DBNull give an empty string,
    ''' and anything else is converted with CStr with each single quote doubled, so it's becomes
    ''' it''s.
    ''' </summary>
    Private Shared Function QuoteSqlText(ByVal value As Object) As String
        If value Is Nothing OrElse IsDBNull(value) Then Return ""
        Return CStr(value).Replace("'", "''")
    End Function


End Class
