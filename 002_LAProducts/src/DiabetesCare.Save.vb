Imports System.Data.OleDb
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports iTextSharp.text
Imports iTextSharp.text.pdf
Imports iTextSharp.text.html
Imports System.Drawing.Printing

Imports System.Data.SqlClient

Partial Public Class DiabetesCare
    Inherits Product
    ''' <summary>
    ''' Runs once per product when saving. For PQS, deletes the application's earlier rows on the
    ''' first product, builds and runs the customer and product inserts. It then reads the
    ''' rule-engine XML at strFilePath to fill in decisions, premiums and the application number.
    ''' Finally it writes one BRE row per matching rule, plus a first-premium row. ProdSeq is
    ''' 1-based and selects the matching row of the XML products and finalProductDecision tables.
    ''' </summary>
    Public Overrides Sub InsertApplicantData(ByVal QPEorPQS As String, Optional ByVal ProdSeq As Integer = 1)
        Dim objDS As DataSet
        Dim i As Integer
        Dim iSumAsd As Integer
        Dim objMode As XmlReadMode
        Dim strRuleData(1) As String
        Dim strFPDData(1) As String

        Dim strFileName As String

        Dim iRC As Integer

        ' Only the first product clears old rows, so saving later products of the same application
        ' keeps the rows the first one just wrote.
        If QPEorPQS = "PQS" Then
            If ProdSeq = 1 Then
                strDeleteExitingData(0) = "Delete * from PQS_LA_CUSTOMER_DETAILS where APPLICATION_FORM_NO='" & QuoteSqlText(AppNo) & "'"
                strDeleteExitingData(1) = "Delete * from PQS_LA_PRODUCT_DETAILS where APPLICATION_FORM_NO='" & QuoteSqlText(AppNo) & "'"
                ' Matches on the rightmost AppNo.Length characters of APPLICATION_NO, so BRE rows
                ' are found when their application number ends with the form number. An AppNo of
                ' "A100" matches both "A100" and "X-A100".
                strDeleteExitingData(2) = "Delete * from PQS_BRE_DETAILS where Right([APPLICATION_NO]," & AppNo.Length & ")='" & QuoteSqlText(AppNo) & "'"
                objDB.ExecuteNonSql(strDeleteExitingData)
            End If
        End If

        ' QPE rows use the fixed form number '1', while PQS uses AppNo. Staff only changes the
        ' last value, 'Yes' or 'No'. DOB is written as a Jet date literal in fixed #MM/dd/yyyy#
        ' form, while APPLICATION_DATE takes Date.Today's text in the current culture.
        If QPEorPQS = "QPE" Then
            If Staff Then
                strInsertDataSQL(0) = "insert into QPE_LA_CUSTOMER_DETAILS (APPLICATION_FORM_NO,APPLICATION_DATE,FIRST_NAME,LAST_NAME,DOB,GENDER,AGE,AGE_PROOF,MARITAL_STATUS,STAFF) values('" & 1 & "','" & Date.Today & "','" & Replace(CStr(FirstName), "'", "''") & "','" & Replace(CStr(LastName), "'", "''") & "',#" & CDate(DateOfBirth).ToString("MM\/dd\/yyyy", System.Globalization.CultureInfo.InvariantCulture) & "#,'" & QuoteSqlText(Gender) & "'," & Age & ",'" & QuoteSqlText(AgeProof) & "','" & QuoteSqlText(MaritalStatus) & "','Yes')"
            Else
                strInsertDataSQL(0) = "insert into QPE_LA_CUSTOMER_DETAILS (APPLICATION_FORM_NO,APPLICATION_DATE,FIRST_NAME,LAST_NAME,DOB,GENDER,AGE,AGE_PROOF,MARITAL_STATUS,STAFF) values('" & 1 & "','" & Date.Today & "','" & Replace(CStr(FirstName), "'", "''") & "','" & Replace(CStr(LastName), "'", "''") & "',#" & CDate(DateOfBirth).ToString("MM\/dd\/yyyy", System.Globalization.CultureInfo.InvariantCulture) & "#,'" & QuoteSqlText(Gender) & "'," & Age & ",'" & QuoteSqlText(AgeProof) & "','" & QuoteSqlText(MaritalStatus) & "','No')"
            End If

        ElseIf QPEorPQS = "PQS" Then
            ' The customer insert is built only for the first product of a PQS application.
            If ProdSeq = 1 Then
                If Staff Then
                    strInsertDataSQL(0) = "insert into PQS_LA_CUSTOMER_DETAILS (APPLICATION_FORM_NO,APPLICATION_DATE,FIRST_NAME,LAST_NAME,DOB,GENDER,AGE,AGE_PROOF,MARITAL_STATUS,STAFF) values('" & QuoteSqlText(AppNo) & "','" & Date.Today & "','" & Replace(CStr(FirstName), "'", "''") & "','" & Replace(CStr(LastName), "'", "''") & "',#" & CDate(DateOfBirth).ToString("MM\/dd\/yyyy", System.Globalization.CultureInfo.InvariantCulture) & "#,'" & QuoteSqlText(Gender) & "'," & Age & ",'" & QuoteSqlText(AgeProof) & "','" & QuoteSqlText(MaritalStatus) & "','Yes')"
                Else
                    strInsertDataSQL(0) = "insert into PQS_LA_CUSTOMER_DETAILS (APPLICATION_FORM_NO,APPLICATION_DATE,FIRST_NAME,LAST_NAME,DOB,GENDER,AGE,AGE_PROOF,MARITAL_STATUS,STAFF) values('" & QuoteSqlText(AppNo) & "','" & Date.Today & "','" & Replace(CStr(FirstName), "'", "''") & "','" & Replace(CStr(LastName), "'", "''") & "',#" & CDate(DateOfBirth).ToString("MM\/dd\/yyyy", System.Globalization.CultureInfo.InvariantCulture) & "#,'" & QuoteSqlText(Gender) & "'," & Age & ",'" & QuoteSqlText(AgeProof) & "','" & QuoteSqlText(MaritalStatus) & "','No')"
                End If
            End If
        End If

        ' CInt rounds half to even and throws on empty or non-numeric text. For the first PQS
        ' product, the deletes above have already run by then.
        iSumAsd = CInt(cmbPODSumAssured.Text)

        If QPEorPQS = "QPE" Then
            ' Sum assured text goes in unquoted, both as the base sum assured and as the critical
            ' illness cover. The rider flag is stored as the Boolean's text, "True" or "False",
            ' which LoadDataonProduct reads back into chkRiderPremium. ECS city is kept only when
            ' the mode text is exactly "Monthly-ECS", while LoadDataonProduct compares it without
            ' regard to case.
            strInsertDataSQL(1) = "insert into QPE_LA_PRODUCT_DETAILS (APPLICATION_FORM_NO, PROD_SEQUENCE, APPLICATION_NUMBER, PRODUCT_CODE, PROD_NAME, MODEOFPAYMENT, BASEPLANSUMASSURED, PRODUCTTERM, PRODUCTTYPE, CRITICALILLNESSCOVER, BASEPREMIUM, SERVICETAX, EDUCESS, DIABETESENHANCEDBENEFITRIDERPREMIUM, REDUCEDPREMIUMLEVEL1, REDUCEDPREMIUMLEVEL2, REDUCEDPREMIUMLEVEL3, HIGHERPREMIUMLEVEL,H_DIABETIS_ENCD_BNFT_RIDER,ECSCITY_UI) " & _
                                  "values('" & 1 & "'," & ProdSeq & ",'APP" & 1 & "','" & QuoteSqlText(strProductCode) & "','" & QuoteSqlText(strProductName) & "','" & QuoteSqlText(cmbPODPaymentMode.Text) & "'," & cmbPODSumAssured.Text & "," & CDbl(cmbPODTermofIllustration.Text) & ",'" & QuoteSqlText(cmbPODProductType.Text) & "'," & cmbPODSumAssured.Text & "," & dBasePremium1 & "," & dServiceTax & "," & dEduCess & "," & dBasePremium2 & "," & dReducedPrem1 & "," & dReducedPrem2 & "," & dReducedPrem3 & "," & dHigherPrem & ",'" & chkRiderPremium.Checked & "','" & QuoteSqlText(IIf(cmbPODPaymentMode.Text = "Monthly-ECS", cmbPODECSCity.Text, "")) & "')"


        ElseIf QPEorPQS = "PQS" Then
            ' APPLICATION_NUMBER starts as 'APPNO' and is replaced by the update in
            ' strInsertDataSQL(3) with the rule engine's application number. This statement is
            ' left open. Lines below append the last seven values in the column order
            ' ADDRESS_PROOF through NOM_AP, so any column change here must match them.
            strInsertDataSQL(1) = "insert into PQS_LA_PRODUCT_DETAILS (state,APPLICATION_FORM_NO, PROD_SEQUENCE, APPLICATION_NUMBER, PRODUCT_CODE, PROD_NAME, MODEOFPAYMENT, BASEPLANSUMASSURED, PRODUCTTERM, PRODUCTTYPE, CRITICALILLNESSCOVER, BASEPREMIUM, SERVICETAX, EDUCESS, DIABETESENHANCEDBENEFITRIDERPREMIUM, REDUCEDPREMIUMLEVEL1, REDUCEDPREMIUMLEVEL2, REDUCEDPREMIUMLEVEL3, HIGHERPREMIUMLEVEL,H_DIABETIS_ENCD_BNFT_RIDER,COLLECTEDPRODUCTFPD,MODEOFPAYMENTFPD,ECSCITY_UI, ADDRESS_PROOF,IDENTITY_PROOF,PIN_CODE,MICR_CODE,HT_WT,INCOME_PROOF,EBI_PROOF,NOM_AP) " & _
                                  "values(1,'" & QuoteSqlText(AppNo) & "'," & ProdSeq & ",'APPNO','" & QuoteSqlText(strProductCode) & "','" & QuoteSqlText(strProductName) & "','" & QuoteSqlText(cmbPODPaymentMode.Text) & "'," & cmbPODSumAssured.Text & "," & CDbl(cmbPODTermofIllustration.Text) & ",'" & QuoteSqlText(cmbPODProductType.Text) & "'," & cmbPODSumAssured.Text & "," & dBasePremium1 & "," & dServiceTax & "," & dEduCess & "," & dBasePremium2 & "," & dReducedPrem1 & "," & dReducedPrem2 & "," & dReducedPrem3 & "," & dHigherPrem & ",'" & chkRiderPremium.Checked & "','" & QuoteSqlText(TotalFPD) & "','" & QuoteSqlText(PayModeFPD) & "','" & QuoteSqlText(IIf(cmbPODPaymentMode.Text = "Monthly-ECS", cmbPODECSCity.Text, "")) & "'"
            strInsertDataSQL(1) &= ",'" & QuoteSqlText(AddressPhotoProof) & "','"
            strInsertDataSQL(1) &= QuoteSqlText(IdentityProof) & "','" & QuoteSqlText(PinCode) & "','" & QuoteSqlText(MicrCode) & "','"
            ' Flags are stored as "Submitted" or "Not Submitted". LoadDataonProduct treats only an
            ' exact "Submitted" as true.
            If IsHtWtSubmitted Then
                strInsertDataSQL(1) &= "Submitted','"
            Else
                strInsertDataSQL(1) &= "Not Submitted','"
            End If
            strInsertDataSQL(1) &= QuoteSqlText(IncomeProof) & "','"
            If IsSignedBI = True Then
                strInsertDataSQL(1) &= "Submitted','"
            Else
                strInsertDataSQL(1) &= "Not Submitted','"
            End If
            If IsNomPropAppointee = True Then
                ' Only this last append closes the values list with ")".
                strInsertDataSQL(1) &= "Submitted')"
            Else
                strInsertDataSQL(1) &= "Not Submitted')"
            End If
        End If


        ' ReadXml fills one DataTable per XML element. A missing table name gives Nothing, so the
        ' lookups below throw NullReferenceException, and an empty table throws on Rows(0).
        objDS = New DataSet
        strFileName = strFilePath
        objMode = objDS.ReadXml(strFileName)

        If QPEorPQS = "QPE" Then
            ' The QPE update has no Where clause, so it sets these columns on every row of
            ' QPE_LA_CUSTOMER_DETAILS. The PQS one is limited to AppNo.
            strInsertDataSQL(2) = "Update QPE_LA_CUSTOMER_DETAILS set RuleName = '" & QuoteSqlText(objDS.Tables("finalApplicationDecision").Rows(0)("ruleName")) & "', Decision = '" & QuoteSqlText(objDS.Tables("finalApplicationDecision").Rows(0)("decision")) & "', Comment ='" & QuoteSqlText(objDS.Tables("finalApplicationDecision").Rows(0)("comment")) & "', Requirement = '" & QuoteSqlText(objDS.Tables("finalApplicationDecision").Rows(0)("requirement")) & "', AGE_PROOF_TYPE = '" & QuoteSqlText(objDS.Tables("applicant").Rows(0)("ageProofType")) & "'"
        ElseIf QPEorPQS = "PQS" Then
            strInsertDataSQL(2) = "Update PQS_LA_CUSTOMER_DETAILS set RuleName = '" & QuoteSqlText(objDS.Tables("finalApplicationDecision").Rows(0)("ruleName")) & "', Decision = '" & QuoteSqlText(objDS.Tables("finalApplicationDecision").Rows(0)("decision")) & "', Comment ='" & QuoteSqlText(objDS.Tables("finalApplicationDecision").Rows(0)("comment")) & "', Requirement = '" & QuoteSqlText(objDS.Tables("finalApplicationDecision").Rows(0)("requirement")) & "', AGE_PROOF_TYPE = '" & QuoteSqlText(objDS.Tables("applicant").Rows(0)("ageProofType")) & "' Where APPLICATION_FORM_NO = '" & QuoteSqlText(AppNo) & "'"
        End If

        If QPEorPQS = "QPE" Then
            ' QPE always reads row 0, while PQS reads row ProdSeq - 1, so a second product reads
            ' row 1. NONSTDAGEPROOFEXTRA is written as quoted text of dNSAPCharges.
            strInsertDataSQL(3) = "Update QPE_LA_PRODUCT_DETAILS set RuleName = '" & QuoteSqlText(objDS.Tables("finalProductDecision").Rows(0)("ruleName")) & "', Decision = '" & QuoteSqlText(objDS.Tables("finalProductDecision").Rows(0)("decision")) & "', Comment ='" & QuoteSqlText(objDS.Tables("finalProductDecision").Rows(0)("comment")) & "', Requirement = '" & QuoteSqlText(objDS.Tables("finalProductDecision").Rows(0)("requirement")) & "', TOTALPREMIUM = '" & QuoteSqlText(objDS.Tables("products").Rows(0)("totalPremium")) & "', PRODUCTFPD = '" & QuoteSqlText(objDS.Tables("products").Rows(0)("productFPD")) & "', NONSTDAGEPROOFEXTRA = '" & dNSAPCharges & "'"
        ElseIf QPEorPQS = "PQS" Then
            strInsertDataSQL(3) = "Update PQS_LA_PRODUCT_DETAILS set RuleName = '" & QuoteSqlText(objDS.Tables("finalProductDecision").Rows(ProdSeq - 1)("ruleName")) & "', Decision = '" & QuoteSqlText(objDS.Tables("finalProductDecision").Rows(ProdSeq - 1)("decision")) & "', Comment ='" & QuoteSqlText(objDS.Tables("finalProductDecision").Rows(ProdSeq - 1)("comment")) & "', Requirement = '" & QuoteSqlText(objDS.Tables("finalProductDecision").Rows(ProdSeq - 1)("requirement")) & "', APPLICATION_NUMBER='" & QuoteSqlText(objDS.Tables("products").Rows(ProdSeq - 1)("applicationNumber")) & "', TOTALPREMIUM = '" & QuoteSqlText(objDS.Tables("products").Rows(ProdSeq - 1)("totalPremium")) & "', PRODUCTFPD = '" & QuoteSqlText(objDS.Tables("products").Rows(ProdSeq - 1)("productFPD")) & "', NONSTDAGEPROOFEXTRA = '" & dNSAPCharges & "' Where APPLICATION_FORM_NO = '" & QuoteSqlText(AppNo) & "' and PROD_SEQUENCE = " & ProdSeq
        End If

        ' The array order puts both inserts ahead of the updates that target the rows they create.
        objDB.ExecuteNonSql(strInsertDataSQL)

        ' Each rule decision is sent as its own one-statement batch. Only strRuleData(0) is ever
        ' set.
        For i = 0 To objDS.Tables("ruleDecisions").Rows.Count - 1
            If QPEorPQS = "QPE" Then
                strRuleData(0) = "Insert into QPE_BRE_DETAILS Values ('APP1','" & QuoteSqlText(objDS.Tables("ruleDecisions").Rows(i)("ruleName")) & "','" & QuoteSqlText(objDS.Tables("ruleDecisions").Rows(i)("decision")) & "','" & QuoteSqlText(objDS.Tables("ruleDecisions").Rows(i)("comment")) & "','" & QuoteSqlText(objDS.Tables("ruleDecisions").Rows(i)("requirement")) & "')"

            ElseIf QPEorPQS = "PQS" Then
                ' products_Id is 0-based, so ProdSeq 2 keeps rows with products_Id 1. Other rows
                ' leave an empty statement, which is still passed to ExecuteNonSql.
                If objDS.Tables("ruleDecisions").Rows(i)("products_Id") = ProdSeq - 1 Then
                    strRuleData(0) = "Insert into PQS_BRE_DETAILS Values ('" & QuoteSqlText(objDS.Tables("products").Rows(ProdSeq - 1)("applicationNumber")) & "','" & QuoteSqlText(objDS.Tables("ruleDecisions").Rows(i)("ruleName")) & "','" & QuoteSqlText(objDS.Tables("ruleDecisions").Rows(i)("decision")) & "','" & QuoteSqlText(objDS.Tables("ruleDecisions").Rows(i)("comment")) & "','" & QuoteSqlText(objDS.Tables("ruleDecisions").Rows(i)("requirement")) & "')"
                Else
                    strRuleData(0) = ""
                End If
            End If
            objDB.ExecuteNonSql(strRuleData)
        Next
        If QPEorPQS = "QPE" Then
            ' Reads row ProdSeq - 1 while the QPE update above reads row 0. With the default
            ' ProdSeq of 1, both are row 0.
            strFPDData(0) = "Insert into QPE_BRE_DETAILS Values ('APP1','','ACCEPTED','Total First Premium','" & QuoteSqlText(objDS.Tables("products").Rows(ProdSeq - 1)("productFPD")) & "')"
        ElseIf QPEorPQS = "PQS" Then
            strFPDData(0) = "Insert into PQS_BRE_DETAILS Values ('" & QuoteSqlText(objDS.Tables("products").Rows(ProdSeq - 1)("applicationNumber")) & "','','ACCEPTED','Total First Premium','" & QuoteSqlText(objDS.Tables("products").Rows(ProdSeq - 1)("productFPD")) & "')"
        End If
        objDB.ExecuteNonSql(strFPDData)

        ' Passes this product's first-premium figure from the XML, with the form number, on to
        ' SetSummaryFPD.
        SetSummaryFPD(objDS.Tables("products").Rows(ProdSeq - 1)("productFPD"), AppNo)

        objDS.Dispose()
    End Sub

    ''' <summary>
    ''' Convert.ToString turns Nothing and DBNull into an empty string before single quotes are
    ''' doubled, so "it's" becomes "it''s" inside a quoted SQL literal.
    ''' </summary>
    Private Shared Function QuoteSqlText(ByVal value As Object) As String
        Return Replace(Convert.ToString(value), "'", "''")
    End Function

End Class
