Imports System.Math
Imports iTextSharp.text
Imports iTextSharp.text.pdf
Imports iTextSharp.text.html
Imports System.Drawing.Printing
Imports CrystalDecisions.Shared
Imports CrystalDecisions.CrystalReports.Engine
Imports System.Data.OleDb

Partial Public Class iCareII
    Inherits Product


#Region "Specific Functions For This Product"

    ''' <summary>
    ''' Builds SQL text from the form's controls and the product fields, then writes it through
    ''' objDB.ExecuteNonSql. QPE mode writes one customer row and one product row, both keyed by the
    ''' fixed form number 1. PQS mode replaces the rows for AppNo and stores the rule-engine
    ''' decisions read from XML. ProdSeq is the 1-based position of this product within the
    ''' application, so PQS reads XML rows at index ProdSeq - 1. Both modes end by passing that
    ''' product's productFPD value to SetSummaryFPD.
    ''' </summary>
    Public Overrides Sub InsertApplicantData(ByVal QPEorPQS As String, Optional ByVal ProdSeq As Integer = 1)
        Dim dsXML As New DataSet
        Dim dbCIBRPremAmt As Double
        Dim dAOP As Double
        Dim strDistanceMarket As String
        Dim xmlRead As System.Data.XmlReadMode
        ' QPE mode reuses the in-memory dsQPE. Any other mode string loads a fresh dataset from
        ' strFilePath, and that dataset must contain the finalApplicationDecision,
        ' finalProductDecision, products and ruleDecisions tables used below.
        If (QPEorPQS = "QPE") Then
            dsXML = dsQPE
        Else
            xmlRead = dsXML.ReadXml(strFilePath)
        End If

        ' The flag is stored as the text "Yes" or "No" in the DISTANCEMARKET column of the
        ' customer row.
        If (Convert.ToBoolean(DistanceMarket)) Then
            strDistanceMarket = "Yes"
        Else
            strDistanceMarket = "No"
        End If

        ' Only the PQS product row uses this rounded copy, as T_PREMIUM_INSTALLMENT; the QPE row
        ' writes dBase_PremAmt unrounded. Math.Round on a Double rounds halves to the even
        ' neighbour, so 1234.5 gives 1234 and 1235.5 gives 1236.
        Dim TempdBasePremAmt As Double = (Math.Round(dBase_PremAmt))
        If (QPEorPQS = "PQS") Then

            ' This runs only in PQS mode, before any premium fields are read into the SQL text
            ' below.
            CalcModalPremium()

            ' Old rows are cleared only for the first product, so saving products 2, 3 and so on
            ' for the same application keeps the rows already written by earlier calls. BRE rows
            ' are matched on the last AppNo.Length characters of APPLICATION_NO; with AppNo
            ' "12345" any APPLICATION_NO ending in "12345" is deleted.
            If (ProdSeq = 1) Then
                strDeleteExitingData(0) = "Delete * from PQS_LA_CUSTOMER_DETAILS where APPLICATION_FORM_NO='" & SqlText(AppNo) & "'"
                strDeleteExitingData(1) = "Delete * from PQS_LA_PRODUCT_DETAILS where APPLICATION_FORM_NO='" & SqlText(AppNo) & "'"
                strDeleteExitingData(2) = "Delete * from PQS_BRE_DETAILS where Right([APPLICATION_NO]," & AppNo.Length & ")='" & SqlText(AppNo) & "'"

                objDB.ExecuteNonSql(strDeleteExitingData)
            End If
        End If

        If (QPEorPQS = "QPE") Then
            If (Staff) Then
                ' The QPE customer row always uses form number 1, and STAFF is "Yes" here. DOB is
                ' written between # signs in month/day/year order with the invariant culture, so
                ' the machine's regional settings don't change the day/month order.
                strInsertDataSQL(0) = "insert into QPE_LA_CUSTOMER_DETAILS (APPLICATION_FORM_NO,FIRST_NAME,LAST_NAME,DOB,GENDER,AGE,AGE_PROOF,MARITAL_STATUS,STAFF,ProposerNRI,DISTANCEMARKET) values('" & _
                            1 & "','" & Replace(FirstName, "'", "''") & "','" & Replace(LastName, "'", "''") & "',#" & CDate(DateOfBirth).ToString("MM\/dd\/yyyy", System.Globalization.CultureInfo.InvariantCulture) & "#,'" & SqlText(Gender) & "'," & Age & ",'" & SqlText(AgeProof) & "','" & SqlText(MaritalStatus) & "','" & "Yes" & "','" & IIf(NoServiceTax = True, "Yes", "No") & "','" & strDistanceMarket & "')"
            Else
                strInsertDataSQL(0) = "insert into QPE_LA_CUSTOMER_DETAILS (APPLICATION_FORM_NO,FIRST_NAME,LAST_NAME,DOB,GENDER,AGE,AGE_PROOF,MARITAL_STATUS,STAFF,ProposerNRI,DISTANCEMARKET) values('" & _
                            1 & "','" & Replace(FirstName, "'", "''") & "','" & Replace(LastName, "'", "''") & "',#" & CDate(DateOfBirth).ToString("MM\/dd\/yyyy", System.Globalization.CultureInfo.InvariantCulture) & "#,'" & SqlText(Gender) & "'," & Age & ",'" & SqlText(AgeProof) & "','" & SqlText(MaritalStatus) & "','" & "No" & "','" & IIf(NoServiceTax = True, "Yes", "No") & "','" & strDistanceMarket & "')"
            End If
        ElseIf (QPEorPQS = "PQS") Then
            ' Only the first product writes the customer row. Later products leave slot 0 empty
            ' because the row already exists for this AppNo.
            If (ProdSeq = 1) Then
                If (Staff) Then
                    ' The PQS row uses the real AppNo and also records APPLICATION_DATE.
                    strInsertDataSQL(0) = "insert into PQS_LA_CUSTOMER_DETAILS (APPLICATION_FORM_NO,APPLICATION_DATE,FIRST_NAME,LAST_NAME,DOB,GENDER,AGE,AGE_PROOF,MARITAL_STATUS,STAFF,ProposerNRI,DISTANCEMARKET) values('" & _
                                SqlText(AppNo) & "','" & Date.Today & "','" & Replace(FirstName, "'", "''") & "','" & Replace(LastName, "'", "''") & "',#" & CDate(DateOfBirth).ToString("MM\/dd\/yyyy", System.Globalization.CultureInfo.InvariantCulture) & "#,'" & SqlText(Gender) & "'," & Age & ",'" & SqlText(AgeProof) & "','" & SqlText(MaritalStatus) & "','" & "Yes" & "','" & IIf(NoServiceTax = True, "Yes", "No") & "','" & strDistanceMarket & "')"
                Else
                    strInsertDataSQL(0) = "insert into PQS_LA_CUSTOMER_DETAILS (APPLICATION_FORM_NO,APPLICATION_DATE,FIRST_NAME,LAST_NAME,DOB,GENDER,AGE,AGE_PROOF,MARITAL_STATUS,STAFF,ProposerNRI,DISTANCEMARKET) values('" & _
                                SqlText(AppNo) & "','" & Date.Today & "','" & Replace(FirstName, "'", "''") & "','" & Replace(LastName, "'", "''") & "',#" & CDate(DateOfBirth).ToString("MM\/dd\/yyyy", System.Globalization.CultureInfo.InvariantCulture) & "#,'" & SqlText(Gender) & "'," & Age & ",'" & SqlText(AgeProof) & "','" & SqlText(MaritalStatus) & "','" & "No" & "','" & IIf(NoServiceTax = True, "Yes", "No") & "','" & strDistanceMarket & "')"
                End If
            Else
                strInsertDataSQL(0) = ""
            End If
        End If

        Dim strDPC1 As String = cmbPODPCMonth.Text & "/" & cmbPODPCDay.Text & "/" & cmbPODPCYear.Text
        Dim dDPC1 As Date = Date.Parse(strDPC1, System.Globalization.CultureInfo.InvariantCulture)

        dbCIBRPremAmt = (Math.Round(dTotalFirstPremXRT))


        If (Not Common.B_OBTERO_SaleChannel) Then
            strSalesChannel = cmbSalesChannel.Text
        Else
            strSalesChannel = cmbSalesChannel.Text
        End If


        Dim iPPT As Integer = 0

        ' With the "LT" option the term comes from txtADB rather than the combo. Integer.Parse
        ' throws FormatException on text that isn't a whole number; for example "20" gives 20.
        If cmbPODTermofIllustration.Text = "LT" Then
            iPPT = Integer.Parse(txtADB.Text) '(Main Plan Term)
        Else
            iPPT = Integer.Parse(cmbPODTermofIllustration.Text) '(Main Plan Term)
        End If


        dADBR_PremAmt = Convert.ToDouble(txtADB.Text)

        If (QPEorPQS = "QPE") Then
            ' The QPE product row uses form number 1 and application number "APP1", and writes
            ' zeros to every ABR and CIR column. PAYMENT_MODE falls back to txtPPo when the
            ' frequency combo is hidden. The values list is left open here and is closed at the
            ' shared ")" further down.
            strInsertDataSQL(1) = "insert into QPE_LA_PRODUCT_DETAILS (APPLICATION_FORM_NO, PROD_SEQUENCE, APPLICATION_NUMBER, " &
                "PRODUCT_CODE, PROD_NAME, MODEOFPAYMENT, BASEPLANSUMASSURED, PRODUCTTERM, " & _
                "T_AMOUNTOFCOVER, T_COVERAGETERM, T_COVERAGETILLAGE, " & _
                " ABR_SA, ABR_TERM, T_ABR_COVERAGE_TILL_AGE, " & _
                "CIR_SA, CIR_TERM, T_CIR_COVERAGE_TILL_AGE, " & _
                "POLICY_COMMENCE_DATE, BASEPREMIUM, T_ADBR_PREMIUM, T_ABR_PREMIUM, T_CIR_PREMIUM, " & _
                "NONSTDAGEPROOFEXTRA, T_PREMIUM_INSTALLMENT,SERVICETAX,EDUCESS,PREMIUMARREAR,STANDEDUCESSARREARS, " & _
                "INTERESTAMOUNT, TOTAL_FIRST_PREMIUM, ECSCITY_UI,PRODUCTTYPE,SALESCHANNEL,PREMIUM_TYPE,PAYMENT_MODE) " & _
                "values('" & _
                1 & "'," & ProdSeq & ",'APP" & 1 & "','" & SqlText(strProductCode) & "','iCare II','" & SqlText(cmbPayOption.Text) & "'," & _
                Convert.ToDouble(txtPODSumAssured.Text) & "," & iPPT & "," & Convert.ToDouble(txtPODSumAssured.Text) & "," & cmbPODTermofIllustration.Text & "," & Convert.ToDouble(txtFRDRiderCoverageAge1.Text) & "," & "0" & _
                "," & "0" & "," & "0" & "," & "0" & "," & "0" & "," & "0" & _
                ",#" & Now.Date.ToString("MM\/dd\/yyyy", System.Globalization.CultureInfo.InvariantCulture) & "#," & dBase_PremAmt & "," & dADBR_PremAmt & "," & dABR_PremAmt & "," & dCIBR_PremAmt & "," & _
                dAOP & "," & dBase_PremAmt & "," & dServiceTaxOnMP & "," & dEduCessOnMP & "," & dPremiumArrear & "," & Math.Round(dServiceTaxOnMP + dEduCessOnMP) & "," & _
                dInterestAmount & "," & Convert.ToDouble(txtTotFirstPrem.Text) & ",'" & SqlText(cmbPODECSCity.Text) & "','" & SqlText(txtADB.Text) & "','" & SqlText(strSalesChannel) & "','" & SqlText(cmbCoverageOption.Text) & "','" & SqlText(IIf(cmbPremFreq.Visible = False, txtPPo.Text, cmbPremFreq.Text)) & "'"
        ElseIf (QPEorPQS = "PQS") Then


            ' The last eleven columns, ADDRESS_PROOF through SALESCHANNEL, get no values in this
            ' statement. The appends in the PQS block below supply them in exactly that order, so
            ' a column added or moved here must be matched there. APPLICATION_NUMBER starts as
            ' AppNo and is overwritten later from the XML.
            strInsertDataSQL(1) = "insert into PQS_LA_PRODUCT_DETAILS (state,POLICY_COMMENCE_DATE,FREQUENCYOFPENSION,T_BENEFITILLUSTRATION,PREMIUM_TYPE,PAYMENT_MODE,APPLICATION_FORM_NO, PROD_SEQUENCE, APPLICATION_NUMBER, " &
                    "PRODUCT_CODE, PROD_NAME, MODEOFPAYMENT, BASEPLANSUMASSURED, PRODUCTTERM, " &
                    "T_AMOUNTOFCOVER, T_COVERAGETERM, T_COVERAGETILLAGE, " &
                    " ABR_SA, ABR_TERM, T_ABR_COVERAGE_TILL_AGE, " &
                    "CIR_SA, CIR_TERM, T_CIR_COVERAGE_TILL_AGE, " &
                    " BASEPREMIUM, T_ADBR_PREMIUM, T_ABR_PREMIUM, T_CIR_PREMIUM, " &
                    "NONSTDAGEPROOFEXTRA, T_PREMIUM_INSTALLMENT,SERVICETAX,EDUCESS,PREMIUMARREAR,STANDEDUCESSARREARS, " &
                    "INTERESTAMOUNT, TOTAL_FIRST_PREMIUM, ECSCITY_UI,PRODUCTTYPE, ADDRESS_PROOF,IDENTITY_PROOF,PIN_CODE,MICR_CODE,HT_WT,INCOME_PROOF,EBI_PROOF,NOM_AP, COLLECTEDPRODUCTFPD, MODEOFPAYMENTFPD,SALESCHANNEL) " &
                    "values(" & 1 & ",#" & Now.Date.ToString("MM\/dd\/yyyy", System.Globalization.CultureInfo.InvariantCulture) & "#,'" & SqlText(cmbPremFreq.Text) & "','" & SqlText(txtADB.Text) & "','" & SqlText(cmbCoverageOption.Text) & "','" & SqlText(IIf(cmbPremFreq.Visible = False, txtPPo.Text, cmbPremFreq.Text)) & "','" & SqlText(AppNo) & "'," & ProdSeq & ",'" & SqlText(AppNo) & "','" & SqlText(strProductCode) & "','iCare II','" & SqlText(cmbPayOption.Text) & "'," & _
                    Convert.ToDouble(txtPODSumAssured.Text) & "," & iPPT & "," & Convert.ToDouble(txtPODSumAssured.Text) & "," & cmbPODTermofIllustration.Text & "," & Convert.ToDouble(txtFRDRiderCoverageAge1.Text) & "," & "0" & _
                    "," & "0" & "," & "0" & "," & "0" & "," & "0" & "," & "0" & _
                    "," & dBase_PremAmt & "," & dADBR_PremAmt & "," & dABR_PremAmt & "," & dCIBR_PremAmt & "," & _
                    dAOP & "," & TempdBasePremAmt & "," & dServiceTaxOnMP & "," & dEduCessOnMP & "," & dPremiumArrear & "," & Math.Round(dServiceTaxOnMP + dEduCessOnMP) & "," & _
                     dInterestAmount & "," & Convert.ToDouble(txtTotFirstPrem.Text) & ",'" & SqlText(cmbPODECSCity.Text) & "','" & SqlText(txtADB.Text) & "'"
        End If
        If (Not Common.B_OBTERO_SaleChannel) Then
            strSalesChannel = cmbSalesChannel.Text
        Else
            strSalesChannel = cmbSalesChannel.Text
        End If
        ' The appends follow the column order above. The three boolean flags become 'Submitted' or
        ' 'Not Submitted', and TotalFPD is written unquoted as a number.
        If (QPEorPQS = "PQS") Then
            strInsertDataSQL(1) = strInsertDataSQL(1) & ",'" & SqlText(AddressPhotoProof) & "'"
            strInsertDataSQL(1) = strInsertDataSQL(1) & ",'" & SqlText(IdentityProof) & "'"
            strInsertDataSQL(1) = strInsertDataSQL(1) & ",'" & SqlText(PinCode) & "'"
            strInsertDataSQL(1) = strInsertDataSQL(1) & ",'" & SqlText(MicrCode) & "'"
            strInsertDataSQL(1) = strInsertDataSQL(1) & IIf(IsHtWtSubmitted, ",'" & "Submitted" & "'", ",'" & "Not Submitted" & "'")
            strInsertDataSQL(1) = strInsertDataSQL(1) & ",'" & SqlText(IncomeProof) & "'"
            strInsertDataSQL(1) = strInsertDataSQL(1) & IIf(IsSignedBI, ",'" & "Submitted" & "'", ",'" & "Not Submitted" & "'")
            strInsertDataSQL(1) = strInsertDataSQL(1) & IIf(IsNomPropAppointee, ",'" & "Submitted" & "'", ",'" & "Not Submitted" & "'")
            strInsertDataSQL(1) = strInsertDataSQL(1) & "," & TotalFPD
            strInsertDataSQL(1) = strInsertDataSQL(1) & ",'" & SqlText(PayModeFPD) & "','" & SqlText(strSalesChannel) & "'"
        End If

        ' This closes the values list for both modes, so every branch above must leave its
        ' statement open.
        strInsertDataSQL(1) = strInsertDataSQL(1) & ")"

        If (QPEorPQS = "QPE") Then
            strInsertDataSQL(2) = ""
        ElseIf (QPEorPQS = "PQS") Then
            ' The application-level decision comes from the first row of finalApplicationDecision.
            ' If the XML has no such table, Tables(...) returns Nothing and this line throws.
            strInsertDataSQL(2) = "Update PQS_LA_CUSTOMER_DETAILS set RuleName = '" & SqlText(dsXML.Tables("finalApplicationDecision").Rows(0)("ruleName")) &
                                   "', Decision = '" & SqlText(dsXML.Tables("finalApplicationDecision").Rows(0)("decision")) &
                                   "', Comment ='" & SqlText(dsXML.Tables("finalApplicationDecision").Rows(0)("comment")) &
                                   "', Requirement = '" & SqlText(dsXML.Tables("finalApplicationDecision").Rows(0)("requirement")) & "' Where APPLICATION_FORM_NO = '" & SqlText(AppNo) & "'"
        End If

        If (QPEorPQS = "QPE") Then
            strInsertDataSQL(3) = ""
        ElseIf (QPEorPQS = "PQS") Then
            ' The PAN column takes the PAN checkbox caption first, then the Form 60 caption, and
            ' an empty string when neither is set.
            Dim PAN As String
            If (IsPan = True) Then
                PAN = ChkPan.Text
            ElseIf (IsForm60 = True) Then
                PAN = chkFrm60.Text
            Else
                PAN = ""
            End If

            ' Row ProdSeq - 1 of finalProductDecision and products belongs to this product; for
            ' example ProdSeq 2 reads the second rows. The WHERE clause matches both the form
            ' number and PROD_SEQUENCE, so only the row inserted for this product changes.
            strInsertDataSQL(3) = "Update PQS_LA_PRODUCT_DETAILS set Pan='" & SqlText(PAN) & "',RuleName = '" & SqlText(dsXML.Tables("finalProductDecision").Rows(ProdSeq - 1)("ruleName")) &
                                   "', Decision = '" & SqlText(dsXML.Tables("finalProductDecision").Rows(ProdSeq - 1)("decision")) &
                                   "', Comment ='" & SqlText(dsXML.Tables("finalProductDecision").Rows(ProdSeq - 1)("comment")) &
                                   "', Requirement = '" & SqlText(dsXML.Tables("finalProductDecision").Rows(ProdSeq - 1)("requirement")) &
                                   "', APPLICATION_NUMBER='" & SqlText(dsXML.Tables("products").Rows(ProdSeq - 1)("applicationNumber")) &
                                   "' Where APPLICATION_FORM_NO = '" & SqlText(AppNo) & "' and PROD_SEQUENCE = " & ProdSeq
        End If

        ' The four slots run in array order: customer insert, product insert, then the two updates
        ' that modify those freshly inserted rows. Putting the updates first would leave them with
        ' no rows to match. In QPE mode slots 2 and 3 are empty strings, and in PQS mode slot 0 is
        ' empty for products after the first.
        objDB.ExecuteNonSql(strInsertDataSQL)

        Dim strRuleName() As String
        ' The array has two elements, indexes 0 and 1, and only index 0 is filled before each
        ' call.
        ReDim strRuleName(1)
        Dim iRcount As Integer
        ' Rule decisions for every product sit in one table. products_Id links each rule to its
        ' products row by zero-based position, so ProdSeq 1 picks rules with products_Id 0. The
        ' QPE branch does nothing here.
        For iRcount = 0 To dsXML.Tables("ruleDecisions").Rows.Count - 1
            If (QPEorPQS = "QPE") Then
            ElseIf (QPEorPQS = "PQS") Then
                If (dsXML.Tables("ruleDecisions").Rows(iRcount)("products_Id") = ProdSeq - 1) Then
                    strRuleName(0) = "Insert into PQS_BRE_DETAILS Values ('" &
                                    SqlText(dsXML.Tables("products").Rows(ProdSeq - 1)("applicationNumber")) & "','" &
                                    SqlText(dsXML.Tables("ruleDecisions").Rows(iRcount)("ruleName")) & "','" &
                                    SqlText(dsXML.Tables("ruleDecisions").Rows(iRcount)("decision")) & "','" &
                                    SqlText(dsXML.Tables("ruleDecisions").Rows(iRcount)("comment")) & "','" &
                                    SqlText(dsXML.Tables("ruleDecisions").Rows(iRcount)("requirement")) & "')"
                Else
                    ' A rule that belongs to another product leaves an empty statement, and the
                    ' call below still runs on each PQS iteration.
                    strRuleName(0) = ""
                End If
                objDB.ExecuteNonSql(strRuleName)
            End If
        Next

        Dim strRule(1) As String
        If (QPEorPQS = "QPE") Then
        ElseIf (QPEorPQS = "PQS") Then
            ' After the individual rules, one summary row is added per product. It has an empty
            ' rule name and decision ACCEPTED, with the product's productFPD value placed in the
            ' requirement column.
            strRule(0) = "Insert into PQS_BRE_DETAILS Values ('" &
                    SqlText(dsXML.Tables("products").Rows(ProdSeq - 1)("applicationNumber")) & "','','" &
                    "ACCEPTED" & "','" &
                    "Total First Premium" & "','" &
                    SqlText(dsXML.Tables("products").Rows(ProdSeq - 1)("productFPD")) & "')"
            objDB.ExecuteNonSql(strRule)
        End If
        ' This runs in both modes. In QPE mode it needs dsQPE to contain a products table with a
        ' row at ProdSeq - 1.
        SetSummaryFPD(dsXML.Tables("products").Rows(ProdSeq - 1)("productFPD"), AppNo)
        ' In QPE mode dsXML refers to the same object as dsQPE, so this disposes that dataset.
        dsXML.Dispose()

    End Sub

    ''' <summary>
    ''' Convert.ToString turns Nothing and DBNull into an empty string, so the empty XML fields
    ''' above become ''. Each single quote is then doubled, so O'Neil becomes O''Neil and stays
    ''' inside one quoted SQL literal.
    ''' </summary>
    Private Shared Function SqlText(ByVal value As Object) As String
        Return Replace(Convert.ToString(value), "'", "''")
    End Function

#End Region

End Class
