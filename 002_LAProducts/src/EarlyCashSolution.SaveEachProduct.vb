' Saves one Early Cash Solution product of an application by building SQL text and running it in
' batches through objDB.ExecuteNonSql. In PQS mode, the call with ProdSeq 1 first deletes the
' earlier customer, product and BRE rows for AppNo and inserts the customer row. Every PQS call
' then inserts its product row and stamps customer and product rows with decisions read from an
' XML DataSet at strFilePath. It also adds that product's rule decisions and a total-first-premium
' row to PQS_BRE_DETAILS. QPE mode builds only the customer insert and takes its decisions from
' dsQPE. Text values are quoted by doubling single quotes, mostly through SqlLiteralText.
Imports System.Data.OleDb
Imports Microsoft.Office.Interop
Imports System.Security.Cryptography

Partial Public Class EarlyCashSolution
    Inherits Product

    ''' <summary>
    ''' ProdSeq is 1-based. It picks row ProdSeq - 1 of the products, finalProductDecision and
    ''' ruleDecisions data, so ProdSeq 1 reads row 0.
    ''' </summary>
    Public Sub InsertApplicantData1(ByVal QPEorPQS As String, ByVal term As Integer, ByVal PPterm As Integer, ByVal SA As Double, ByVal Prem As Double, ByVal strProd_name As String, ByVal strProductCode1 As String, Optional ByVal ProdSeq As Integer = 1)

        Dim strModeOfPaymentFPD As String
        strModeOfPaymentFPD = cmbPODPaymentMode.Text

        Dim myDS As DataSet
        Dim dtFromDate As Date
        Dim i As Integer

        Dim strPPTerm As String
        Dim DistanceMarketider As String
        Dim strNoServTax As String
        Dim isdistancemarket As Boolean
        ' Convert.ToBoolean needs DistanceMarket to hold a boolean-convertible value; the result
        ' becomes the Yes/No text stored in DISTANCEMARKET.
        isdistancemarket = Convert.ToBoolean(DistanceMarket)
        If isdistancemarket Then
            DistanceMarketider = "Yes"
        Else
            DistanceMarketider = "No"
        End If

        Dim mode As Integer
        mode = 0

        If QPEorPQS = "PQS" Then
            ' Only the first product of a PQS application clears old rows, so later products of
            ' the same call sequence keep the rows written before them.
            If ProdSeq = 1 Then
                strDeleteExitingData(0) = "Delete * from PQS_LA_CUSTOMER_DETAILS where APPLICATION_FORM_NO='" & SqlLiteralText(AppNo) & "'"
                strDeleteExitingData(1) = "Delete * from PQS_LA_PRODUCT_DETAILS where APPLICATION_FORM_NO='" & SqlLiteralText(AppNo) & "'"
                ' The BRE rows are keyed by two application numbers derived from AppNo; for AppNo
                ' 123 these are CM123AT0101 and CM123AT0202.
                strDeleteExitingData(2) = "Delete * from PQS_BRE_DETAILS where [APPLICATION_NO] IN('" & "CM" & SqlLiteralText(AppNo) & "AT0101" & "','" & "CM" & SqlLiteralText(AppNo) & "AT0202')"
                objDB.ExecuteNonSql(strDeleteExitingData)
            End If
        End If
        ' The no-service-tax flag is written into the ProposerNRI column of the customer row.
        strNoServTax = "No"

        If CBool(NoServiceTax) Then
            strNoServTax = "Yes"
        End If

        If QPEorPQS = "QPE" Then
            If CBool(Staff) Then
                ' The QPE customer row always uses 1 as APPLICATION_FORM_NO rather than AppNo. The
                ' date of birth is written as an Access date literal, so 5 March 1990 becomes
                ' #03/05/1990# whatever the machine culture.
                strInsertDataSQL(0) = "insert into QPE_LA_CUSTOMER_DETAILS (APPLICATION_FORM_NO,FIRST_NAME,LAST_NAME,DOB,GENDER,AGE,AGE_PROOF,MARITAL_STATUS,STAFF,ProposerNRI,DISTANCEMARKET) " & _
                                      "values('" & 1 & "','" & (FirstName & "").Replace("'", "''") & "','" & (LastName & "").Replace("'", "''") & "',#" & CDate(DateOfBirth).ToString("MM\/dd\/yyyy", System.Globalization.CultureInfo.InvariantCulture) & "#,'" & SqlLiteralText(Gender) & "'," & Age & ",'" & SqlLiteralText(AgeProof) & "','" & SqlLiteralText(MaritalStatus) & "','Yes','" & strNoServTax & "','" & DistanceMarketider & "')"
            Else
                strInsertDataSQL(0) = "insert into QPE_LA_CUSTOMER_DETAILS (APPLICATION_FORM_NO,FIRST_NAME,LAST_NAME,DOB,GENDER,AGE,AGE_PROOF,MARITAL_STATUS,STAFF,ProposerNRI,DISTANCEMARKET) " & _
                                           "values('" & 1 & "','" & (FirstName & "").Replace("'", "''") & "','" & (LastName & "").Replace("'", "''") & "',#" & CDate(DateOfBirth).ToString("MM\/dd\/yyyy", System.Globalization.CultureInfo.InvariantCulture) & "#,'" & SqlLiteralText(Gender) & "'," & Age & ",'" & SqlLiteralText(AgeProof) & "','" & SqlLiteralText(MaritalStatus) & "','No','" & strNoServTax & "','" & DistanceMarketider & "')"
            End If
        ElseIf QPEorPQS = "PQS" Then
            ' Both branches differ only in the STAFF value, Yes or No.
            If ProdSeq = 1 Then 'Insert Proposer Details into customer only once for PQS, not again and again
                If CBool(Staff) Then
                    strInsertDataSQL(0) = "insert into PQS_LA_CUSTOMER_DETAILS (APPLICATION_FORM_NO,APPLICATION_DATE,FIRST_NAME,LAST_NAME,DOB,GENDER,AGE,AGE_PROOF,MARITAL_STATUS,STAFF,ProposerNRI,DISTANCEMARKET) " & _
                                    "values('" & SqlLiteralText(AppNo) & "','" & Date.Today & "','" & (FirstName & "").Replace("'", "''") & "','" & (LastName & "").Replace("'", "''") & "',#" & CDate(DateOfBirth).ToString("MM\/dd\/yyyy", System.Globalization.CultureInfo.InvariantCulture) & "#,'" & SqlLiteralText(Gender) & "'," & Age & ",'" & SqlLiteralText(AgeProof) & "','" & SqlLiteralText(MaritalStatus) & "','Yes','" & strNoServTax & "','" & DistanceMarketider & "')"
                Else
                    strInsertDataSQL(0) = "insert into PQS_LA_CUSTOMER_DETAILS (APPLICATION_FORM_NO,APPLICATION_DATE,FIRST_NAME,LAST_NAME,DOB,GENDER,AGE,AGE_PROOF,MARITAL_STATUS,STAFF,ProposerNRI,DISTANCEMARKET) " & _
                                           "values('" & SqlLiteralText(AppNo) & "','" & Date.Today & "','" & (FirstName & "").Replace("'", "''") & "','" & (LastName & "").Replace("'", "''") & "',#" & CDate(DateOfBirth).ToString("MM\/dd\/yyyy", System.Globalization.CultureInfo.InvariantCulture) & "#,'" & SqlLiteralText(Gender) & "'," & Age & ",'" & SqlLiteralText(AgeProof) & "','" & SqlLiteralText(MaritalStatus) & "','No','" & strNoServTax & "','" & DistanceMarketider & "')"
                End If
            Else
                ' An empty statement keeps slot 0 of the batch filled on later products so the
                ' array shape stays the same.
                strInsertDataSQL(0) = ""
            End If
        End If

        ' Terms other than 5, 7 or 10 leave strPPTerm unassigned.
        If PPterm = 5 Then
            strPPTerm = "Five Pay"
        ElseIf PPterm = 7 Then
            strPPTerm = "Seven Pay"
        ElseIf PPterm = 10 Then
            strPPTerm = "Ten Pay"
        End If

        Dim dtFromDateTime As DateTime
        Dim todaysdate As String
        dtFromDateTime = Now
        dtFromDate = dtFromDateTime.Date
        todaysdate = dtFromDate.ToString

        Dim FirstPremiumOfFirstYear As Double = Val(txtPODModalPremium.Text)

        Dim todaysdate1 As Date
        ' Converts today's date to text and back to a Date, giving midnight of the current day for
        ' POLICY_COMMENCE_DATE.
        todaysdate1 = CType(todaysdate, Date)

        If NoServiceTax = True Then
            dServiceTax = 0
            dEduCess = 0
        Else
            ' Convert.ToInt64 throws if the modal premium text is not a whole number, for example
            ' 1000.50, whereas Val on the line above accepts it.
            dServiceTax = GetServiceTax_Trad(Convert.ToInt64(txtPODModalPremium.Text))
            dEduCess = GetEducationCess_Trad(Convert.ToInt64(txtPODModalPremium.Text))
        End If

        ' Yearly and half-yearly modes take one instalment plus tax and cess, while other modes
        ' double it. For example, a modal premium of 1000 with tax and cess totalling 30 gives
        ' 1030 for Yearly and 2060 for Monthly.
        If cmbPODPaymentMode.Text.ToUpper = "YEARLY" Or cmbPODPaymentMode.Text.ToUpper = "HALF-YEARLY" Then
            dTotalFirstPremWOXRT = Convert.ToInt64(txtPODModalPremium.Text) + dServiceTax + dEduCess
        Else
            dTotalFirstPremWOXRT = (Convert.ToInt64(txtPODModalPremium.Text) + dServiceTax + dEduCess) * 2
        End If

        If QPEorPQS = "QPE" Then
        ElseIf QPEorPQS = "PQS" Then
            ' The column list ends with the proof and FPD columns, whose values are appended
            ' below. The statement is left open without its closing bracket until those values are
            ' added.
            strInsertDataSQL(1) = "insert into PQS_LA_PRODUCT_DETAILS (APPLICATION_FORM_NO,FREQUENCYOFPENSION,T_BENEFITILLUSTRATION,CHILDAGEATMATURITY,T_MONTHLYPREMIUM, PROD_SEQUENCE, APPLICATION_NUMBER, PRODUCT_CODE, PROD_NAME, MODEOFPAYMENT, BASEPLANSUMASSURED, PRODUCTTERM, T_AMOUNTOFCOVER, T_COVERAGETERM, CHILDAGEATENTRY, ADBR_SA, ADBR_TERM, T_ADBR_COVERAGE_TILL_AGE, ABR_SA, ABR_TERM, T_ABR_COVERAGE_TILL_AGE, CIR_SA, CIR_TERM, T_CIR_COVERAGE_TILL_AGE, POLICY_COMMENCE_DATE, BASEPREMIUM, T_ADBR_PREMIUM, T_ABR_PREMIUM, T_CIR_PREMIUM, NONSTDAGEPROOFEXTRA, T_PREMIUM_INSTALLMENT,SERVICETAX,EDUCESS,PREMIUMARREAR,STANDEDUCESSARREARS, INTERESTAMOUNT, TOTAL_FIRST_PREMIUM, ECSCITY_UI, SALESCHANNEL, ADDRESS_PROOF,IDENTITY_PROOF,PIN_CODE,MICR_CODE,HT_WT,INCOME_PROOF,EBI_PROOF,NOM_AP, COLLECTEDPRODUCTFPD, MODEOFPAYMENTFPD)" & _
            " values('" & SqlLiteralText(AppNo) & "','" & SqlLiteralText(txtAnnualPremium.Text) & "','" & SqlLiteralText(cmbCashBenefitMode.Text) & "','" & 0 & "','" & 0 & "'," & ProdSeq & ",'" & SqlLiteralText(AppNo) & "','AV','" & "Early Cash Solution" & "','" & SqlLiteralText(cmbPODPaymentMode.Text) & "'," & SA & "," & term & "," & SA & "," & term & "," & PPterm & "," & 0 & "," & 0 & "," & 0 & "," & 0 & "," & 0 & "," & 0 & "," & 0 & "," & 0 & "," & 0 & ",#" & todaysdate1.ToString("MM\/dd\/yyyy", System.Globalization.CultureInfo.InvariantCulture) & "#," & Prem & "," & dADBRPremDouble & "," & dABRPremDouble & "," & dCIRPremDouble & "," & 0 & "," & Prem & "," & dServiceTax & "," & dEduCess & "," & dPremiumArrear & "," & dSTEduCessArrear & "," & dInterestAmount & "," & FirstPremiumOfFirstYear & ",'" & SqlLiteralText(cmbPODECSCity.Text) & "','" & SqlLiteralText(cmbSalesChannel.Text) & "'"

        End If
        If QPEorPQS = "PQS" Then
            strInsertDataSQL(1) = strInsertDataSQL(1) & ",'" & SqlLiteralText(AddressPhotoProof) & "'"
            strInsertDataSQL(1) = strInsertDataSQL(1) & ",'" & SqlLiteralText(IdentityProof) & "'"
            strInsertDataSQL(1) = strInsertDataSQL(1) & ",'" & SqlLiteralText(PinCode) & "'"
            strInsertDataSQL(1) = strInsertDataSQL(1) & ",'" & SqlLiteralText(MicrCode) & "'"
            ' IIf returns Object, so + concatenates the chosen quoted status text onto the
            ' statement.
            strInsertDataSQL(1) = strInsertDataSQL(1) + IIf(CBool(IsHtWtSubmitted), ",'Submitted'", ",'Not Submitted'")
            strInsertDataSQL(1) = strInsertDataSQL(1) & ",'" & SqlLiteralText(IncomeProof) & "'"
            strInsertDataSQL(1) = strInsertDataSQL(1) + IIf(CBool(IsSignedBI), ",'Submitted'", ",'Not Submitted'")
            strInsertDataSQL(1) = strInsertDataSQL(1) + IIf(CBool(IsNomPropAppointee), ",'Submitted'", ",'Not Submitted'")
            strInsertDataSQL(1) = strInsertDataSQL(1) & "," & TotalFPD
            strInsertDataSQL(1) = strInsertDataSQL(1) & ",'" & SqlLiteralText(PayModeFPD) & "'"
        End If
        ' Closes the VALUES list that was opened for PQS.
        strInsertDataSQL(1) = strInsertDataSQL(1) & ")"

        myDS = New DataSet
        If QPEorPQS = "QPE" Then
            myDS = dsQPE
        Else

            ' For PQS, the decision data comes from the XML file at strFilePath, which must
            ' contain the finalApplicationDecision, finalProductDecision, products and
            ' ruleDecisions tables used below.
            Dim myXMLReadMode = myDS.ReadXml(strFilePath)

        End If

        If QPEorPQS = "QPE" Then
            strInsertDataSQL(2) = ""
        ElseIf QPEorPQS = "PQS" Then

            ' Application-level decision fields always come from the first
            ' finalApplicationDecision row, whatever ProdSeq is.
            strInsertDataSQL(2) = "Update PQS_LA_CUSTOMER_DETAILS set " & _
                "RuleName = '" & SqlLiteralText(myDS.Tables("finalApplicationDecision").Rows(0).Item("ruleName")) & "', " & _
                "Decision = '" & SqlLiteralText(myDS.Tables("finalApplicationDecision").Rows(0).Item("decision")) & "', " & _
                "Comment ='" & SqlLiteralText(myDS.Tables("finalApplicationDecision").Rows(0).Item("comment")) & "', " & _
                "Requirement = '" & SqlLiteralText(myDS.Tables("finalApplicationDecision").Rows(0).Item("requirement")) & "' " & _
                "Where APPLICATION_FORM_NO = '" & SqlLiteralText(AppNo) & "'"
        End If


        If QPEorPQS = "QPE" Then
            strInsertDataSQL(3) = ""
        ElseIf QPEorPQS = "PQS" Then

            Dim strFPDPAN As String

            ' The first set flag wins, in the order PAN, Form 60, then NRI declaration; the
            ' matching checkbox caption is stored as Pan.
            If IsPan = True Then
                strFPDPAN = ChkPan.Text
            ElseIf IsForm60 = True Then
                strFPDPAN = chkFrm60.Text
            ElseIf IsPanDeclarationNRI = True Then
                strFPDPAN = ChkNRI.Text
            Else
                strFPDPAN = ""
            End If
            ' Matches the product row by both AppNo and PROD_SEQUENCE, and replaces its
            ' APPLICATION_NUMBER with the one from the products table.
            strInsertDataSQL(3) = "Update PQS_LA_PRODUCT_DETAILS set Pan='" & SqlLiteralText(strFPDPAN) & "'," & _
                "RuleName = '" & SqlLiteralText(myDS.Tables("finalProductDecision").Rows(ProdSeq - 1).Item("ruleName")) & "', " & _
                "Decision = '" & SqlLiteralText(myDS.Tables("finalProductDecision").Rows(ProdSeq - 1).Item("decision")) & "', " & _
                "Comment ='" & SqlLiteralText(myDS.Tables("finalProductDecision").Rows(ProdSeq - 1).Item("comment")) & "', " & _
                "Requirement = '" & SqlLiteralText(myDS.Tables("finalProductDecision").Rows(ProdSeq - 1).Item("requirement")) & "', " & _
                "APPLICATION_NUMBER='" & SqlLiteralText(myDS.Tables("products").Rows(ProdSeq - 1).Item("applicationNumber")) & "' " & _
                "Where APPLICATION_FORM_NO = '" & SqlLiteralText(AppNo) & "' and PROD_SEQUENCE = " & ProdSeq
        End If
        ' Runs the customer insert, product insert and both decision updates as one batch in slot
        ' order, so the inserts precede the updates that target them.
        objDB.ExecuteNonSql(strInsertDataSQL)

        'Insert Rule Decisions Information...
        Dim strBREDetails(1) As String
        ' Walks every rule decision but writes only those whose products_Id equals ProdSeq - 1;
        ' each row is executed on its own batch, with non-matching rows passed as an empty
        ' statement.
        For i = 0 To myDS.Tables("ruleDecisions").Rows.Count - 1
            If QPEorPQS = "QPE" Then
            ElseIf QPEorPQS = "PQS" Then
                If myDS.Tables("ruleDecisions").Rows(i).Item("products_Id") = ProdSeq - 1 Then
                    ' Rows are inserted positionally, so the value order must match the
                    ' PQS_BRE_DETAILS column order.
                    strBREDetails(0) = "Insert into PQS_BRE_DETAILS Values ('" & SqlLiteralText(myDS.Tables("products").Rows(ProdSeq - 1).Item("applicationNumber")) & "','" & SqlLiteralText(myDS.Tables("ruleDecisions").Rows(i).Item("ruleName")) & "','" & SqlLiteralText(myDS.Tables("ruleDecisions").Rows(i).Item("decision")) & "','" & SqlLiteralText(myDS.Tables("ruleDecisions").Rows(i).Item("comment")) & "','" & SqlLiteralText(myDS.Tables("ruleDecisions").Rows(i).Item("requirement")) & "')"
                Else
                    strBREDetails(0) = ""
                End If
                objDB.ExecuteNonSql(strBREDetails)
            End If
        Next i

        Dim strBRETotalFPD(1) As String
        If QPEorPQS = "QPE" Then
        ElseIf QPEorPQS = "PQS" Then

            ' Adds a fixed ACCEPTED row that records the product's first premium from productFPD
            ' in the requirement position.
            strBRETotalFPD(0) = "Insert into PQS_BRE_DETAILS Values ('" & _
            SqlLiteralText(myDS.Tables("products").Rows(ProdSeq - 1).Item("applicationNumber")) & "','','ACCEPTED','Total First Premium','" & _
              SqlLiteralText(myDS.Tables("products").Rows(ProdSeq - 1).Item("productFPD")) & "')"

            objDB.ExecuteNonSql(strBRETotalFPD)
        End If
        ' Runs in both modes and reads the same products row, so the data in myDS must have at
        ' least ProdSeq product rows.
        SetSummaryFPD(myDS.Tables("products").Rows(ProdSeq - 1).Item("productFPD"), AppNo) 'insertion of total first premium paid
        myDS.Dispose()

    End Sub

    ''' <summary>
    ''' Convert.ToString turns Nothing and DBNull into empty text, and each single quote is doubled,
    ''' so O'Neil becomes O''Neil inside a quoted SQL literal.
    ''' </summary>
    Private Shared Function SqlLiteralText(ByVal value As Object) As String
        Return Convert.ToString(value).Replace("'", "''")
    End Function

End Class
