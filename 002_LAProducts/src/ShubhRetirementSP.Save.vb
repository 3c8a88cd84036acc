' Saves one single-premium retirement applicant and its product as SQL rows, to either the QPE
' tables or the PQS tables. For PQS, the first product of an application first clears that
' application's earlier rows. The inserts then run together with updates that copy the final
' application and product decisions from an XML result file. After that, per-rule rows and a
' first-premium row go into PQS_BRE_DETAILS. QPE reads its decisions from dsQPE, and its two
' update statements and the rule rows are left empty. In both modes every text value goes through
' QuoteSqlText, and the product's productFPD is finally handed to SetSummaryFPD.
Imports System.Data.OleDb
Imports System.Math
Imports System.Drawing.Printing

Partial Public Class ShubhRetirementSP
    Inherits Product

#Region "Insert Applicant Data"
    ''' <summary>
    ''' QPEorPQS picks the table family and ProdSeq is the one-based position of this product in the
    ''' application; ProdSeq minus one indexes the products and decision tables read below.
    ''' </summary>
    Public Overrides Sub InsertApplicantData(ByVal QPEorPQS As String, Optional ByVal ProdSeq As Integer = 1)

        Dim myRSTemp As DataSet
        Dim intSPAge As Integer
        Dim LAReadMode As XmlReadMode
        Dim dtmSpouseDOB As DateTime
        Dim strInsertRuleD() As String
        Dim strInsertFPD() As String
        Dim strDISTNACEMARKET As String
        Dim strNOSERVICETAX As String
        Dim strPremiumFreq As String
        Dim strPan As String

        ' DistanceMarket goes through Convert.ToBoolean, so it must hold a value that method
        ' accepts; the result is stored as the text Yes or No.
        If Convert.ToBoolean(DistanceMarket) = True Then
            strDISTNACEMARKET = "Yes"
        Else
            strDISTNACEMARKET = "No"
        End If

        strPremiumFreq = "Single Premium"

        ' The delete runs only for the first product, so rows written by earlier calls for
        ' products 2, 3 and so on of the same application are kept.
        If QPEorPQS = "PQS" Then
            If ProdSeq = 1 Then
                strDeleteExitingData(0) = "Delete * from PQS_LA_CUSTOMER_DETAILS where APPLICATION_FORM_NO='" & QuoteSqlText(AppNo) & "'"
                strDeleteExitingData(1) = "Delete * from PQS_LA_PRODUCT_DETAILS where APPLICATION_FORM_NO='" & QuoteSqlText(AppNo) & "'"
                ' BRE rows are matched on their trailing characters: with a five-character AppNo,
                ' Right([APPLICATION_NO],5) matches any stored number ending in those five
                ' characters.
                strDeleteExitingData(2) = "Delete * from PQS_BRE_DETAILS where Right([APPLICATION_NO]," & AppNo.Length & ")='" & QuoteSqlText(AppNo) & "'"
                objDB.ExecuteNonSql(strDeleteExitingData)
            End If
        End If

        strNOSERVICETAX = "No"
        If NoServiceTax Then strNOSERVICETAX = "Yes"

        If QPEorPQS = "QPE" Then
            If Staff Then
                ' QPE rows always use application number 1 instead of AppNo; the Staff branches
                ' differ only in the STAFF value. The date of birth is written as an invariant
                ' MM/dd/yyyy literal between # delimiters.
                strInsertDataSQL(0) = "insert into QPE_LA_CUSTOMER_DETAILS (APPLICATION_FORM_NO,FIRST_NAME,LAST_NAME,DOB,GENDER,AGE,AGE_PROOF,MARITAL_STATUS,STAFF,ProposerNRI,DISTANCEMARKET) values('" & 1 & "','" & QuoteSqlText(FirstName) & "','" & QuoteSqlText(LastName) & "',#" & CDate(DateOfBirth).ToString("MM\/dd\/yyyy", System.Globalization.CultureInfo.InvariantCulture) & "#,'" & QuoteSqlText(Gender) & "'," & Age & ",'" & QuoteSqlText(AgeProof) & "','" & QuoteSqlText(MaritalStatus) & "','Yes','" & IIf(NoServiceTax = True, "Yes", "No") & "','" & strDISTNACEMARKET & "')"
            Else
                strInsertDataSQL(0) = "insert into QPE_LA_CUSTOMER_DETAILS (APPLICATION_FORM_NO,FIRST_NAME,LAST_NAME,DOB,GENDER,AGE,AGE_PROOF,MARITAL_STATUS,STAFF,ProposerNRI,DISTANCEMARKET) values('" & 1 & "','" & QuoteSqlText(FirstName) & "','" & QuoteSqlText(LastName) & "',#" & CDate(DateOfBirth).ToString("MM\/dd\/yyyy", System.Globalization.CultureInfo.InvariantCulture) & "#,'" & QuoteSqlText(Gender) & "'," & Age & ",'" & QuoteSqlText(AgeProof) & "','" & QuoteSqlText(MaritalStatus) & "','No','" & IIf(NoServiceTax = True, "Yes", "No") & "','" & strDISTNACEMARKET & "')"
            End If
        ElseIf QPEorPQS = "PQS" Then
            If ProdSeq = 1 Then
                If Staff Then
                    ' APPLICATION_DATE is Date.Today turned into text with the current culture,
                    ' unlike DOB, which uses the invariant format.
                    strInsertDataSQL(0) = "insert into PQS_LA_CUSTOMER_DETAILS (APPLICATION_FORM_NO,APPLICATION_DATE,FIRST_NAME,LAST_NAME,DOB,GENDER,AGE,AGE_PROOF,MARITAL_STATUS,STAFF,ProposerNRI,DISTANCEMARKET) values('" & QuoteSqlText(AppNo) & "','" & Date.Today & "','" & QuoteSqlText(FirstName) & "','" & QuoteSqlText(LastName) & "',#" & CDate(DateOfBirth).ToString("MM\/dd\/yyyy", System.Globalization.CultureInfo.InvariantCulture) & "#,'" & QuoteSqlText(Gender) & "'," & Age & ",'" & QuoteSqlText(AgeProof) & "','" & QuoteSqlText(MaritalStatus) & "','Yes','" & IIf(NoServiceTax = True, "Yes", "No") & "','" & strDISTNACEMARKET & "')"
                Else
                    strInsertDataSQL(0) = "insert into PQS_LA_CUSTOMER_DETAILS (APPLICATION_FORM_NO,APPLICATION_DATE,FIRST_NAME,LAST_NAME,DOB,GENDER,AGE,AGE_PROOF,MARITAL_STATUS,STAFF,ProposerNRI,DISTANCEMARKET) values('" & QuoteSqlText(AppNo) & "','" & Date.Today & "','" & QuoteSqlText(FirstName) & "','" & QuoteSqlText(LastName) & "',#" & CDate(DateOfBirth).ToString("MM\/dd\/yyyy", System.Globalization.CultureInfo.InvariantCulture) & "#,'" & QuoteSqlText(Gender) & "'," & Age & ",'" & QuoteSqlText(AgeProof) & "','" & QuoteSqlText(MaritalStatus) & "','No','" & IIf(NoServiceTax = True, "Yes", "No") & "','" & strDISTNACEMARKET & "')"
                End If
            Else
                ' For a second or later product the customer statement stays empty, so the
                ' customer row is written once per application.
                strInsertDataSQL(0) = ""
            End If
        End If

        ' The spouse age text is parsed as Double and stored in an Integer, which rounds half to
        ' even (60.5 becomes 60, 61.5 becomes 62); empty text throws.
        If txtPODSpouseAge.Visible = True Then
            intSPAge = Convert.ToDouble(txtPODSpouseAge.Text)
        Else
            intSPAge = 0
        End If

        ' The spouse date is parsed from year/month/day combo text with the current culture; when
        ' not married, today's date fills MA_SPOUSEDOB.
        If MaritalStatus = "Married" Then
            dtmSpouseDOB = Convert.ToDateTime(cmbPODSPYear.Text.Trim + "/" + cmbPODSPMonth.Text.Trim + "/" + cmbPODSPDay.Text)
        Else
            dtmSpouseDOB = Date.Today
        End If

        If QPEorPQS = "QPE" Then
            ' The values list is left open on purpose; lines below append the remaining columns.
            ' The modal premium fills MODALPREMIUM, ANNUALPREMIUM and TOTAL_FIRST_PREMIUM, the
            ' policy term fills PRODUCTTERM and PAYMENTTERM, and cmbCategory fills both WITHDB and
            ' WITHOUTDB.
            strInsertDataSQL(1) = "insert into QPE_LA_PRODUCT_DETAILS (APPLICATION_FORM_NO,MA_SPOUSEDOB,LSRP_PORTFOLIO,VESTINGAGE,WITHDB,WITHOUTDB, T_ADBR_PREMIUM, T_ABR_PREMIUM, T_CIR_PREMIUM, PROD_SEQUENCE, APPLICATION_NUMBER, PRODUCT_CODE, PROD_NAME, PRODUCTTERM, MODALPREMIUM,ANNUALPREMIUM,MODEOFPAYMENT, BASEPLANSUMASSURED, TOTAL_FIRST_PREMIUM,   ECSCITY_UI,PAYMENTTERM,Premium_Option, ADBR_SA, CIR_SA, WOPR_SA, ADBR_TERM, CIR_TERM, WOPR_TERM, CHILDAGEATENTRY, CHILDAGEATMATURITY,SalesChannel,RGFTerm) values('" & 1 & "','" & Convert.ToDateTime(dtmSpouseDOB.ToString()) & "','" & QuoteSqlText(cmbAnnuityOption.Text) & "'," & intSPAge & ",'" & QuoteSqlText(cmbCategory.Text) & "','" & QuoteSqlText(cmbCategory.Text) & "',0,0," & Convert.ToInt64(0) & "," & ProdSeq & ",'APP" & 1 & "','" & QuoteSqlText(strProductCode) & "','" & QuoteSqlText(StrProductName) & "'," & Convert.ToDouble(cmbPolicyTerm.Text) & "," & Convert.ToDouble(txtModalPremium.Text) & "," & Convert.ToDouble(txtModalPremium.Text) & ",'Single Premium'," & 0 & "," & Convert.ToDouble(txtModalPremium.Text) & ",'" & 0 & "'," & Convert.ToDouble(cmbPolicyTerm.Text) & ",'" & QuoteSqlText(cmbPolicyTerm.Text) & "'"
        ElseIf QPEorPQS = "PQS" Then
            ' Compared with QPE, state is 1 and comes first, AppNo fills both application columns,
            ' MODEOFPAYMENT is Yearly and ECSCITY_UI is Single Premium.
            strInsertDataSQL(1) = "insert into PQS_LA_PRODUCT_DETAILS (state,APPLICATION_FORM_NO,MA_SPOUSEDOB,LSRP_PORTFOLIO,VESTINGAGE,WITHDB,WITHOUTDB, T_ADBR_PREMIUM, T_ABR_PREMIUM, T_CIR_PREMIUM, PROD_SEQUENCE, APPLICATION_NUMBER, PRODUCT_CODE, PROD_NAME, PRODUCTTERM, MODALPREMIUM,ANNUALPREMIUM,MODEOFPAYMENT, BASEPLANSUMASSURED, TOTAL_FIRST_PREMIUM,  ECSCITY_UI,PAYMENTTERM,Premium_Option, ADBR_SA, CIR_SA, WOPR_SA, ADBR_TERM, CIR_TERM, WOPR_TERM, CHILDAGEATENTRY, CHILDAGEATMATURITY, SalesChannel,ADDRESS_PROOF,IDENTITY_PROOF,PIN_CODE,MICR_CODE,HT_WT,INCOME_PROOF,EBI_PROOF,NOM_AP, COLLECTEDPRODUCTFPD, MODEOFPAYMENTFPD,RGFTerm) values(" & 1 & ",'" & QuoteSqlText(AppNo) & "','" & Convert.ToDateTime(dtmSpouseDOB.ToString()) & "','" & QuoteSqlText(cmbAnnuityOption.Text) & "'," & intSPAge & ",'" & QuoteSqlText(cmbCategory.Text) & "','" & QuoteSqlText(cmbCategory.Text) & "',0,0," & Convert.ToInt64(0) & "," & ProdSeq & ",'" & QuoteSqlText(AppNo) & "','" & QuoteSqlText(strProductCode) & "','" & QuoteSqlText(StrProductName) & "'," & Convert.ToDouble(cmbPolicyTerm.Text) & "," & Convert.ToDouble(txtModalPremium.Text) & "," & Convert.ToDouble(txtModalPremium.Text) & ",'" & "Yearly" & "'," & 0 & "," & Convert.ToDouble(txtModalPremium.Text) & ",'" & "Single Premium" & "'" & "," & Convert.ToDouble(cmbPolicyTerm.Text) & ",'" & QuoteSqlText(cmbPolicyTerm.Text) & "'"
        End If

        ' These eight zeros fill ADBR_SA, CIR_SA, WOPR_SA, ADBR_TERM, CIR_TERM, WOPR_TERM,
        ' CHILDAGEATENTRY and CHILDAGEATMATURITY in column-list order, followed by SalesChannel.
        strInsertDataSQL(1) = strInsertDataSQL(1) & "," & 0
        strInsertDataSQL(1) = strInsertDataSQL(1) & "," & 0
        strInsertDataSQL(1) = strInsertDataSQL(1) & "," & 0
        strInsertDataSQL(1) = strInsertDataSQL(1) & "," & 0
        strInsertDataSQL(1) = strInsertDataSQL(1) & "," & 0
        strInsertDataSQL(1) = strInsertDataSQL(1) & "," & 0
        strInsertDataSQL(1) = strInsertDataSQL(1) & ",0"
        strInsertDataSQL(1) = strInsertDataSQL(1) & ",0"
        strInsertDataSQL(1) = strInsertDataSQL(1) & ",'" & QuoteSqlText(cmbSalesChannel.Text) & "'"

        ' The PQS-only values must follow the column list from ADDRESS_PROOF to MODEOFPAYMENTFPD;
        ' the flags become Submitted or Not Submitted, and TotalFPD goes in unquoted as a number.
        If QPEorPQS = "PQS" Then
            strInsertDataSQL(1) = strInsertDataSQL(1) & ",'" & QuoteSqlText(AddressPhotoProof) & "'"
            strInsertDataSQL(1) = strInsertDataSQL(1) & ",'" & QuoteSqlText(IdentityProof) & "'"
            strInsertDataSQL(1) = strInsertDataSQL(1) & ",'" & QuoteSqlText(PinCode) & "'"
            strInsertDataSQL(1) = strInsertDataSQL(1) & ",'" & QuoteSqlText(MicrCode) & "'"
            strInsertDataSQL(1) = strInsertDataSQL(1) & IIf(IsHtWtSubmitted, ",'Submitted'", ",'Not Submitted'")
            strInsertDataSQL(1) = strInsertDataSQL(1) & ",'" & QuoteSqlText(IncomeProof) & "'"
            strInsertDataSQL(1) = strInsertDataSQL(1) & IIf(IsSignedBI, ",'Submitted'", ",'Not Submitted'")
            strInsertDataSQL(1) = strInsertDataSQL(1) & IIf(IsNomPropAppointee, ",'Submitted'", ",'Not Submitted'")
            strInsertDataSQL(1) = strInsertDataSQL(1) & "," & TotalFPD
            strInsertDataSQL(1) = strInsertDataSQL(1) & ",'" & QuoteSqlText(PayModeFPD) & "'"
        End If

        ' RGFTerm gets 0 and the values list is closed here for both branches.
        strInsertDataSQL(1) = strInsertDataSQL(1) & "," & 0 & ")"


        myRSTemp = New DataSet

        ' QPE reuses dsQPE; PQS loads the rule engine result from strFilePath, whose tables
        ' finalApplicationDecision, finalProductDecision, products and ruleDecisions are read
        ' below.
        If QPEorPQS = "QPE" Then
            myRSTemp = dsQPE
        Else
            LAReadMode = myRSTemp.ReadXml(strFilePath)
        End If

        If QPEorPQS = "QPE" Then
            strInsertDataSQL(2) = ""
        ElseIf QPEorPQS = "PQS" Then
            ' The customer row takes its decision fields from the first row of
            ' finalApplicationDecision.
            strInsertDataSQL(2) = "Update PQS_LA_CUSTOMER_DETAILS set RuleName = '" & QuoteSqlText(myRSTemp.Tables("finalApplicationDecision").Rows(0).Item("ruleName")) & "', Decision = '" & QuoteSqlText(myRSTemp.Tables("finalApplicationDecision").Rows(0).Item("decision")) & "', Comment ='" & QuoteSqlText(myRSTemp.Tables("finalApplicationDecision").Rows(0).Item("comment")) & "', Requirement = '" & QuoteSqlText(myRSTemp.Tables("finalApplicationDecision").Rows(0).Item("requirement")) & "' Where APPLICATION_FORM_NO = '" & QuoteSqlText(AppNo) & "'"
        End If

        If QPEorPQS = "QPE" Then
            strInsertDataSQL(3) = ""
        ElseIf QPEorPQS = "PQS" Then
            ' The first flag set, in the order IsPan, IsForm60, IsPanDeclarationNRI, decides which
            ' check box caption is saved as Pan; with none set, Pan is empty.
            If IsPan = True Then
                strPan = ChkPan.Text
            ElseIf IsForm60 = True Then
                strPan = chkFrm60.Text
            ElseIf IsPanDeclarationNRI = True Then
                strPan = ChkNRI.Text
            Else
                strPan = ""
            End If

            ' Row ProdSeq minus one is used, so product 2 reads row 1 of finalProductDecision and
            ' products. APPLICATION_NUMBER is overwritten with the engine's applicationNumber, and
            ' the WHERE clause limits the update to this product's row.
            strInsertDataSQL(3) = "Update PQS_LA_PRODUCT_DETAILS set Pan='" & QuoteSqlText(strPan) & "',RuleName = '" & QuoteSqlText(myRSTemp.Tables("finalProductDecision").Rows(ProdSeq - 1).Item("ruleName")) & "', Decision = '" & QuoteSqlText(myRSTemp.Tables("finalProductDecision").Rows(ProdSeq - 1).Item("decision")) & "', Comment ='" & QuoteSqlText(myRSTemp.Tables("finalProductDecision").Rows(ProdSeq - 1).Item("comment")) & "', Requirement = '" & QuoteSqlText(myRSTemp.Tables("finalProductDecision").Rows(ProdSeq - 1).Item("requirement")) & "', APPLICATION_NUMBER='" & QuoteSqlText(myRSTemp.Tables("products").Rows(ProdSeq - 1).Item("applicationNumber")) & "' Where APPLICATION_FORM_NO = '" & QuoteSqlText(AppNo) & "' and PROD_SEQUENCE = " & ProdSeq
        End If

        ' All four statements go in one call, and the inserts sit before the updates that need
        ' their rows.
        objDB.ExecuteNonSql(strInsertDataSQL)
        ' ReDim to 1 gives two elements, and only element 0 is ever filled.
        ReDim strInsertRuleD(1)

        For iCounter As Integer = 0 To myRSTemp.Tables("ruleDecisions").Rows.Count - 1

            If QPEorPQS = "QPE" Then
            ElseIf QPEorPQS = "PQS" Then

                ' products_Id is the zero-based parent key that ReadXml gives nested rule rows, so
                ' comparing it with ProdSeq minus one keeps only this product's rules. For other
                ' rows an empty statement is still passed on.
                If myRSTemp.Tables("ruleDecisions").Rows(iCounter).Item("products_Id") = ProdSeq - 1 Then
                    strInsertRuleD(0) = "Insert into PQS_BRE_DETAILS Values ('" & QuoteSqlText(myRSTemp.Tables("products").Rows(ProdSeq - 1).Item("applicationNumber")) & "','" & QuoteSqlText(myRSTemp.Tables("ruleDecisions").Rows(iCounter).Item("ruleName")) & "','" & QuoteSqlText(myRSTemp.Tables("ruleDecisions").Rows(iCounter).Item("decision")) & "','" & QuoteSqlText(myRSTemp.Tables("ruleDecisions").Rows(iCounter).Item("comment")) & "','" & QuoteSqlText(myRSTemp.Tables("ruleDecisions").Rows(iCounter).Item("requirement")) & "')"
                Else
                    strInsertRuleD(0) = ""
                End If
                objDB.ExecuteNonSql(strInsertRuleD)
            End If
        Next

        ReDim strInsertFPD(1)

        If QPEorPQS = "QPE" Then
        ElseIf QPEorPQS = "PQS" Then
            ' Values are positional as in the rule inserts: an empty rule name, ACCEPTED as
            ' decision, Total First Premium as comment and productFPD in the requirement column.
            strInsertFPD(0) = "Insert into PQS_BRE_DETAILS Values ('" & QuoteSqlText(myRSTemp.Tables("products").Rows(ProdSeq - 1).Item("applicationNumber")) & "','','ACCEPTED','Total First Premium','" & QuoteSqlText(myRSTemp.Tables("products").Rows(ProdSeq - 1).Item("productFPD")) & "')"
            objDB.ExecuteNonSql(strInsertFPD)
        End If

        ' This runs in both modes, reading productFPD from whichever DataSet myRSTemp holds.
        SetSummaryFPD(myRSTemp.Tables("products").Rows(ProdSeq - 1).Item("productFPD"), AppNo)

        myRSTemp.Dispose()
    End Sub

    ''' <summary>
    ''' Convert.ToString turns Nothing and DBNull into empty text, and doubling quotes keeps
    ''' literals intact: O'Brien becomes O''Brien.
    ''' </summary>
    Private Function QuoteSqlText(ByVal value As Object) As String
        Return Convert.ToString(value).Replace("'", "''")
    End Function
#End Region

End Class
