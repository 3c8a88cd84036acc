' Saves one applicant's quote ("QPE") or application ("PQS") for this product by building SQL text
' and running it through objDB.ExecuteNonSql. InsertApplicantData fills the shared arrays
' strDeleteExitingData and strInsertDataSQL, then adds rule-engine decisions from a DataSet. For
' PQS that DataSet is read from the XML at strFilePath; for QPE it is dsQPE. Text values go
' through EscapeSqlText, and numeric form fields go through SqlNumber. The update statements in
' slots 2 and 3 follow the inserts in slots 0 and 1 of the same batch, because they edit those
' rows.
Imports System
Imports System.Data
Imports Microsoft.VisualBasic
Imports System.Data.OleDb
Imports System.Math
Imports System.Globalization

Partial Public Class SystematicRetirementSolutionII
    Inherits Product


#Region "Public Methods"

    ''' <summary>
    ''' QPEorPQS chooses the table family. ProdSeq is a 1-based product position, used as
    ''' Rows(ProdSeq - 1) in the products, finalProductDecision and ruleDecisions data, and stored
    ''' as PROD_SEQUENCE.
    ''' </summary>
    Public Overrides Sub InsertApplicantData(ByVal QPEorPQS As String, Optional ByVal ProdSeq As Integer = 1)

        Dim PaymentMode As String = cmbPODPaymentMode.Text
        If QPEorPQS = "PQS" Then
            If ProdSeq = 1 Then
                ' Only the first product of a PQS save clears earlier rows for this application,
                ' so later products add to what it writes. The BRE key wraps AppNo, so AppNo "X1"
                ' deletes APPLICATION_NO 'CMX1AP0101'.
                strDeleteExitingData(0) = "Delete * from PQS_LA_CUSTOMER_DETAILS where APPLICATION_FORM_NO='" & EscapeSqlText(AppNo) & "'"
                strDeleteExitingData(1) = "Delete * from PQS_LA_PRODUCT_DETAILS where APPLICATION_FORM_NO='" & EscapeSqlText(AppNo) & "'"
                strDeleteExitingData(2) = "Delete * from PQS_BRE_DETAILS where [APPLICATION_NO]='CM" & EscapeSqlText(AppNo) & "AP0101'"
                objDB.ExecuteNonSql(strDeleteExitingData)
            End If
        End If

        If QPEorPQS = "QPE" Then
            If Staff Then
                ' QPE rows use the literal form number 1 instead of AppNo. The date of birth is
                ' written as an invariant MM/dd/yyyy literal between # signs, and Staff becomes
                ' 'Yes' or 'No'.
                strInsertDataSQL(0) = "insert into QPE_LA_CUSTOMER_DETAILS (APPLICATION_FORM_NO,APPLICATION_DATE,FIRST_NAME,LAST_NAME,DOB,GENDER,AGE,AGE_PROOF,MARITAL_STATUS,STAFF) values('" & 1 & "','" & System.DateTime.Today & "','" & EscapeSqlText(FirstName) & "','" & EscapeSqlText(LastName) & "',#" & CDate(DateOfBirth).ToString("MM\/dd\/yyyy", System.Globalization.CultureInfo.InvariantCulture) & "#,'" & EscapeSqlText(Gender) & "'," & Age & ",'" & EscapeSqlText(AgeProof) & "','" & EscapeSqlText(MaritalStatus) & "','Yes')"
            Else
                strInsertDataSQL(0) = "insert into QPE_LA_CUSTOMER_DETAILS (APPLICATION_FORM_NO,APPLICATION_DATE,FIRST_NAME,LAST_NAME,DOB,GENDER,AGE,AGE_PROOF,MARITAL_STATUS,STAFF) values('" & 1 & "','" & System.DateTime.Today & "','" & EscapeSqlText(FirstName) & "','" & EscapeSqlText(LastName) & "',#" & CDate(DateOfBirth).ToString("MM\/dd\/yyyy", System.Globalization.CultureInfo.InvariantCulture) & "#,'" & EscapeSqlText(Gender) & "'," & Age & ",'" & EscapeSqlText(AgeProof) & "','" & EscapeSqlText(MaritalStatus) & "','No')"
            End If
        ElseIf QPEorPQS = "PQS" Then
            ' The customer row is written once per application, on the first product. Slot 0 is
            ' blanked for later products so no second customer insert is built.
            If ProdSeq = 1 Then
                If Staff Then
                    strInsertDataSQL(0) = "insert into PQS_LA_CUSTOMER_DETAILS (APPLICATION_FORM_NO,APPLICATION_DATE,FIRST_NAME,LAST_NAME,DOB,GENDER,AGE,AGE_PROOF,MARITAL_STATUS,STAFF) values('" & EscapeSqlText(AppNo) & "','" & System.DateTime.Today & "','" & EscapeSqlText(FirstName) & "','" & EscapeSqlText(LastName) & "',#" & CDate(DateOfBirth).ToString("MM\/dd\/yyyy", System.Globalization.CultureInfo.InvariantCulture) & "#,'" & EscapeSqlText(Gender) & "'," & Age & ",'" & EscapeSqlText(AgeProof) & "','" & EscapeSqlText(MaritalStatus) & "','Yes')"
                Else
                    strInsertDataSQL(0) = "insert into PQS_LA_CUSTOMER_DETAILS (APPLICATION_FORM_NO,APPLICATION_DATE,FIRST_NAME,LAST_NAME,DOB,GENDER,AGE,AGE_PROOF,MARITAL_STATUS,STAFF) values('" & EscapeSqlText(AppNo) & "','" & System.DateTime.Today & "','" & EscapeSqlText(FirstName) & "','" & EscapeSqlText(LastName) & "',#" & CDate(DateOfBirth).ToString("MM\/dd\/yyyy", System.Globalization.CultureInfo.InvariantCulture) & "#,'" & EscapeSqlText(Gender) & "'," & Age & ",'" & EscapeSqlText(AgeProof) & "','" & EscapeSqlText(MaritalStatus) & "','No')"
                End If
            Else
                strInsertDataSQL(0) = ""
            End If
        End If

        If QPEorPQS = "QPE" Then
            ' The statement is left open and finished by the appends below, in column order. Modal
            ' premium fills TOTAL_FIRST_PREMIUM and ANNUALPREMIUM, and IncomeFundPer and
            ' MoneyMarketPer fill PROTECTOR and PRESERVER. Int32.Parse(ppt) and SqlNumber throw if
            ' their text is not numeric.
            strInsertDataSQL(1) = "insert into QPE_LA_PRODUCT_DETAILS (APPLICATION_FORM_NO,T_ADBR_PREMIUM, T_ABR_PREMIUM, T_CIR_PREMIUM,LSRP_PORTFOLIO, PROD_SEQUENCE, APPLICATION_NUMBER, PRODUCT_CODE, PROD_NAME, MODEOFPAYMENT, TOTAL_FIRST_PREMIUM,MAXIMISER, BALANCER, PROTECTOR, PRESERVER,MULTIPLIER,RICH,FLEXIBAL,NAVA,NAVB,NAVC,RGF5,RGF10, ANNUALPREMIUM, PAYMENTTERM,BASEPLANSUMASSURED, PRODUCTTERM, MODALPREMIUM, ADBR_SA, CIR_SA, WOPR_SA, ADBR_TERM, CIR_TERM, WOPR_TERM,SalesChannel,ECSCITY_UI, ECSCITY_NAME,MAXIMISER2, BALANCER2, PROTECTOR2, PRESERVER2,MULTIPLIER2,RICH2,FLEXIBAL2,MAXIMISER5,MAXIMISER52) values('" & 1 & "'," & _
                                "0,0," & 0 & ",'" & "Fixed" & "'," & ProdSeq & ",'APP" & 1 & "','" & EscapeSqlText(strProductCode) & "','Systematic Retirement Solution II','" & EscapeSqlText(PaymentMode) & "'," & SqlNumber(txtPODModalPremium.Text) & "," & 0 & "," & 0 & "," & IncomeFundPer & "," & MoneyMarketPer & "," & 0 & "," & 0 & "," & 0 & "," & 0 & "," & 0 & "," & 0 & "," & 0 & "," & 0 & "," & SqlNumber(txtPODModalPremium.Text) & "," & Int32.Parse(ppt) & "," & SqlNumber(txtPODSumAssured.Text)
        ElseIf QPEorPQS = "PQS" Then
            ' The PQS column list starts with state, set to 1, and stores AppNo as both the form
            ' number and the application number. TOTAL_FIRST_PREMIUM and ANNUALPREMIUM sit next to
            ' each other here, unlike the QPE order.
            strInsertDataSQL(1) = "insert into PQS_LA_PRODUCT_DETAILS (state,APPLICATION_FORM_NO,T_ADBR_PREMIUM, T_ABR_PREMIUM, T_CIR_PREMIUM,LSRP_PORTFOLIO, PROD_SEQUENCE, APPLICATION_NUMBER, PRODUCT_CODE, PROD_NAME, MODEOFPAYMENT, TOTAL_FIRST_PREMIUM, ANNUALPREMIUM,MAXIMISER, BALANCER, PROTECTOR, PRESERVER,MULTIPLIER,RICH,FLEXIBAL,NAVA,NAVB,NAVC,RGF5,RGF10, PAYMENTTERM,BASEPLANSUMASSURED, ADDRESS_PROOF,IDENTITY_PROOF,PIN_CODE,MICR_CODE,HT_WT,INCOME_PROOF,EBI_PROOF,NOM_AP, COLLECTEDPRODUCTFPD, MODEOFPAYMENTFPD, PRODUCTTERM, MODALPREMIUM, ADBR_SA, CIR_SA, WOPR_SA, ADBR_TERM, CIR_TERM, WOPR_TERM,SalesChannel,ECSCITY_UI, ECSCITY_NAME,MAXIMISER2, BALANCER2, PROTECTOR2, PRESERVER2,MULTIPLIER2,RICH2,FLEXIBAL2,MAXIMISER5,MAXIMISER52) values(" & 1 & ",'" & EscapeSqlText(AppNo) & "'," & _
                            "0,0," & 0 & ",'" & "Fixed" & "'," & ProdSeq & ",'" & EscapeSqlText(AppNo) & "','" & EscapeSqlText(strProductCode) & "','Systematic Retirement Solution II','" & EscapeSqlText(PaymentMode) & "'," & SqlNumber(txtPODModalPremium.Text) & "," & SqlNumber(txtPODModalPremium.Text) & "," & 0 & "," & 0 & "," & IncomeFundPer & "," & MoneyMarketPer & "," & 0 & "," & 0 & "," & 0 & "," & 0 & "," & 0 & "," & 0 & "," & 0 & "," & 0 & "," & Int32.Parse(ppt) & "," & SqlNumber(txtPODSumAssured.Text)

        End If
        ' Only the PQS column list contains ADDRESS_PROOF through MODEOFPAYMENTFPD, so these ten
        ' values are appended only on that path.
        If QPEorPQS = "PQS" Then
            strInsertDataSQL(1) = strInsertDataSQL(1) & ",'" & EscapeSqlText(AddressPhotoProof) & "'"
            strInsertDataSQL(1) = strInsertDataSQL(1) & ",'" & EscapeSqlText(IdentityProof) & "'"
            strInsertDataSQL(1) = strInsertDataSQL(1) & ",'" & EscapeSqlText(PinCode) & "'"
            strInsertDataSQL(1) = strInsertDataSQL(1) & ",'" & EscapeSqlText(MicrCode) & "'"
            ' Boolean document flags are stored as the words 'Submitted' or 'Not Submitted'.
            strInsertDataSQL(1) = strInsertDataSQL(1) & IIf(IsHtWtSubmitted, ",'Submitted'", ",'Not Submitted'")
            strInsertDataSQL(1) = strInsertDataSQL(1) & ",'" & EscapeSqlText(IncomeProof) & "'"
            strInsertDataSQL(1) = strInsertDataSQL(1) & IIf(IsSignedBI, ",'Submitted'", ",'Not Submitted'")
            strInsertDataSQL(1) = strInsertDataSQL(1) & IIf(IsNomPropAppointee, ",'Submitted'", ",'Not Submitted'")
            ' TotalFPD is appended unquoted as a number.
            strInsertDataSQL(1) = strInsertDataSQL(1) & "," & TotalFPD
            strInsertDataSQL(1) = strInsertDataSQL(1) & ",'" & EscapeSqlText(PayModeFPD) & "'"
        End If

        ' The shared tail starts here: PRODUCTTERM, then MODALPREMIUM, then six zeros for the
        ' ADBR, CIR and WOPR sum-assured and term columns.
        strInsertDataSQL(1) = strInsertDataSQL(1) & "," & SqlNumber(txtPODTerm.Text)
        strInsertDataSQL(1) = strInsertDataSQL(1) & "," & SqlNumber(txtPODModalPremium.Text)
        strInsertDataSQL(1) = strInsertDataSQL(1) & "," & 0
        strInsertDataSQL(1) = strInsertDataSQL(1) & "," & 0
        strInsertDataSQL(1) = strInsertDataSQL(1) & "," & 0
        strInsertDataSQL(1) = strInsertDataSQL(1) & "," & 0

        strInsertDataSQL(1) = strInsertDataSQL(1) & "," & 0
        strInsertDataSQL(1) = strInsertDataSQL(1) & "," & 0
        ' SalesChannel is the only quoted text in the tail.
        strInsertDataSQL(1) = strInsertDataSQL(1) & ",'" & EscapeSqlText(cmbSalesChannel.Text) & "'"
        ' Both IIf branches match in this line and the next, so the tail always gets ,'','' and
        ' both ECSCITY columns are empty whatever the payment mode.
        strInsertDataSQL(1) = strInsertDataSQL(1) & ",'" & IIf(cmbPODPaymentMode.Text = "Monthly-ECS", "", "")
        strInsertDataSQL(1) = strInsertDataSQL(1) & "','" & IIf(cmbPODPaymentMode.Text = "Monthly-ECS", "'", "'")
        ' Nine zeros fill MAXIMISER2 through MAXIMISER52.
        strInsertDataSQL(1) = strInsertDataSQL(1) & "," & 0
        strInsertDataSQL(1) = strInsertDataSQL(1) & "," & 0
        strInsertDataSQL(1) = strInsertDataSQL(1) & "," & 0
        strInsertDataSQL(1) = strInsertDataSQL(1) & "," & 0
        strInsertDataSQL(1) = strInsertDataSQL(1) & "," & 0
        strInsertDataSQL(1) = strInsertDataSQL(1) & "," & 0
        strInsertDataSQL(1) = strInsertDataSQL(1) & "," & 0
        strInsertDataSQL(1) = strInsertDataSQL(1) & "," & 0
        strInsertDataSQL(1) = strInsertDataSQL(1) & "," & 0
        ' Closes the VALUES list opened in the product insert.
        strInsertDataSQL(1) = strInsertDataSQL(1) & ")"

        Dim dsBRE As New DataSet

        ' QPE reuses the in-memory dsQPE. PQS loads the decision XML into a new DataSet, which
        ' must contain finalApplicationDecision, finalProductDecision, products and ruleDecisions.
        If QPEorPQS = "QPE" Then
            dsBRE = dsQPE
        Else
            Dim xmlRead As XmlReadMode
            xmlRead = dsBRE.ReadXml(strFilePath)
        End If

        If QPEorPQS = "QPE" Then
            strInsertDataSQL(2) = ""
        ElseIf QPEorPQS = "PQS" Then
            ' The application-level decision always comes from the first row. It updates the
            ' customer row written on the first product pass, even when slot 0 is empty on later
            ' passes.
            strInsertDataSQL(2) = "Update PQS_LA_CUSTOMER_DETAILS set " & _
                         "RuleName = '" & EscapeSqlText(dsBRE.Tables("finalApplicationDecision").Rows(0).Item("ruleName")) & _
                         "', Decision = '" & EscapeSqlText(dsBRE.Tables("finalApplicationDecision").Rows(0).Item("decision")) & _
                         "', Comment ='" & EscapeSqlText(dsBRE.Tables("finalApplicationDecision").Rows(0).Item("comment")) & _
                         "', Requirement = '" & EscapeSqlText(dsBRE.Tables("finalApplicationDecision").Rows(0).Item("requirement")) & "'" & _
                         " Where APPLICATION_FORM_NO = '" & EscapeSqlText(AppNo) & "'"
        End If
        If QPEorPQS = "QPE" Then
            strInsertDataSQL(3) = ""
        ElseIf QPEorPQS = "PQS" Then
            ' PAN takes precedence over Form 60, which takes precedence over the NRI declaration.
            ' The checkbox caption text is stored, or an empty string if none is set.
            Dim UpdatePan As String
            If IsPan = True Then
                UpdatePan = ChkPan.Text
            ElseIf IsForm60 = True Then
                UpdatePan = chkFrm60.Text
            ElseIf IsPanDeclarationNRI = True Then
                UpdatePan = ChkNRI.Text
            Else
                UpdatePan = ""
            End If

            ' ProdSeq 2 reads the second row of finalProductDecision and products. This replaces
            ' APPLICATION_NUMBER with the engine's number for that product, and the WHERE clause
            ' limits the change to this sequence.
            strInsertDataSQL(3) = "Update PQS_LA_PRODUCT_DETAILS set " & _
                        "Pan='" & EscapeSqlText(UpdatePan) & "',RuleName = '" & EscapeSqlText(dsBRE.Tables("finalProductDecision").Rows(ProdSeq - 1).Item("ruleName")) & _
                        "', Decision = '" & EscapeSqlText(dsBRE.Tables("finalProductDecision").Rows(ProdSeq - 1).Item("decision")) & _
                        "', Comment ='" & EscapeSqlText(dsBRE.Tables("finalProductDecision").Rows(ProdSeq - 1).Item("comment")) & _
                        "', Requirement = '" & EscapeSqlText(dsBRE.Tables("finalProductDecision").Rows(ProdSeq - 1).Item("requirement")) & _
                        "', APPLICATION_NUMBER='" & EscapeSqlText(dsBRE.Tables("products").Rows(ProdSeq - 1).Item("applicationNumber")) & "'" & _
                        " Where APPLICATION_FORM_NO = '" & EscapeSqlText(AppNo) & "' and PROD_SEQUENCE = " & ProdSeq
        End If

        ' Inserts and updates run in one call, with the updates placed after the rows they modify.
        objDB.ExecuteNonSql(strInsertDataSQL)

        ' Declares slots 0 and 1; only slot 0 is filled below.
        Dim strInsertBRE(1) As String

        Dim RuleCounter As Integer = 0

        ' RuleCounter is 0, so every ruleDecisions row is visited. products_Id is zero-based, so
        ' ProdSeq 1 matches products_Id 0. The QPE branch writes nothing.
        For i As Integer = RuleCounter To dsBRE.Tables("ruleDecisions").Rows.Count - 1
            If QPEorPQS = "QPE" Then
            ElseIf QPEorPQS = "PQS" Then

                If dsBRE.Tables("ruleDecisions").Rows(i).Item("products_Id") = ProdSeq - 1 Then
                    strInsertBRE(0) = "Insert into PQS_BRE_DETAILS Values ('" & _
                    EscapeSqlText(dsBRE.Tables("products").Rows(ProdSeq - 1).Item("applicationNumber")) & "','" & _
                    EscapeSqlText(dsBRE.Tables("ruleDecisions").Rows(i).Item("ruleName")) & "','" & _
                    EscapeSqlText(dsBRE.Tables("ruleDecisions").Rows(i).Item("decision")) & "','" & _
                    EscapeSqlText(dsBRE.Tables("ruleDecisions").Rows(i).Item("comment")) & "','" & _
                    EscapeSqlText(dsBRE.Tables("ruleDecisions").Rows(i).Item("requirement")) & "')"
                Else
                    ' A row for another product blanks the slot, and ExecuteNonSql is still called
                    ' for it.
                    strInsertBRE(0) = ""
                End If

                objDB.ExecuteNonSql(strInsertBRE)
            End If
        Next

        Dim strInsertBRE1(1) As String
        If QPEorPQS = "QPE" Then
        ElseIf QPEorPQS = "PQS" Then
            ' Adds one summary row per product, with decision ACCEPTED, comment 'Total First
            ' Premium' and the product's productFPD in the requirement column.
            strInsertBRE1(0) = "Insert into PQS_BRE_DETAILS Values ('" & _
            EscapeSqlText(dsBRE.Tables("products").Rows(ProdSeq - 1).Item("applicationNumber")) & "','','ACCEPTED','Total First Premium','" & _
            EscapeSqlText(dsBRE.Tables("products").Rows(ProdSeq - 1).Item("productFPD")) & "')"
            objDB.ExecuteNonSql(strInsertBRE1)
        End If

        ' This runs for both paths, so on QPE dsQPE must hold a products row at ProdSeq - 1. On
        ' QPE, dsBRE points to the dsQPE object, so Dispose acts on it.
        Call SetSummaryFPD(dsBRE.Tables("products").Rows(ProdSeq - 1).Item("productFPD"), AppNo)
        dsBRE.Dispose()

    End Sub

#End Region

    ''' <summary>
    ''' Parses with NumberStyles.Number under the invariant culture, so grouping commas and a sign
    ''' are accepted. "1,250.50" becomes "1250.50", since Decimal keeps trailing zeros. Empty or
    ''' non-numeric text throws FormatException.
    ''' </summary>
    Private Function SqlNumber(ByVal value As String) As String
        Return Decimal.Parse(value, NumberStyles.Number, CultureInfo.InvariantCulture).ToString(CultureInfo.InvariantCulture)
    End Function

    ''' <summary>
    ''' Nothing and DBNull become an empty string. Other values go through CStr and have each single
    ''' quote doubled, so it's becomes it''s inside a quoted literal.
    ''' </summary>
    Private Function EscapeSqlText(ByVal value As Object) As String
        If value Is Nothing OrElse IsDBNull(value) Then Return ""
        Return CStr(value).Replace("'", "''")
    End Function

End Class
