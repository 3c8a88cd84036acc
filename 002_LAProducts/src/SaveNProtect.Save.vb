' Saves one Save N Protect application to the database, either as a quick quote (QPE) or a full
' proposal (PQS), by building SQL text from the form controls, the premium fields and a decision
' DataSet. InsertApplicantData is the entry point: it picks the decision data, and for PQS it
' recalculates premiums and clears earlier rows when given the first product. It then fills
' strInsertDataSQL with customer and product statements, runs them in one call, and writes
' per-rule and first-premium rows. QuoteSqlText and FormatSqlNumber turn values into SQL literals.
' Because deletion and the customer insert happen only when ProdSeq is 1, the calls for a
' multi-product PQS application must begin with ProdSeq 1.
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports CrystalDecisions
Imports System.Data.OleDb
Imports iTextSharp.text.pdf
Imports iTextSharp.text
Imports System.math

Partial Public Class SaveNProtect
    Inherits LAProducts.Product

    Public Overrides Sub InsertApplicantData(ByVal QPEorPQS As String, Optional ByVal ProdSeq As Integer = 1)
        ' This empty DataSet is used only in PQS mode, where it is filled from XML; QPE mode
        ' replaces it with dsQPE.
        Dim dsDecision As New DataSet()

        Dim strProposerPanForm60DecNRI As String
        Dim dtePolicyCommencementDate As Date
        Dim arrPolicyCommencementDate(4) As String

        Dim strDistanceMarket As String

        ' The Yes/No text goes into the DISTANCEMARKET column of both customer tables.
        If Convert.ToBoolean(DistanceMarket) Then
            strDistanceMarket = "Yes"
        Else
            strDistanceMarket = "No"
        End If

        If QPEorPQS = "QPE" Then
            dsDecision = dsQPE
        Else
            Dim xreadmode As System.Data.XmlReadMode

            ' ReadXml fills the DataSet from the file at strFilePath; the code below expects
            ' tables named applicant, finalApplicationDecision, finalProductDecision, products and
            ' ruleDecisions.
            xreadmode = dsDecision.ReadXml(strFilePath)
        End If

        If QPEorPQS = "PQS" Then
            ' Premiums are recalculated before any SQL is built, because the product insert reads
            ' the premium, tax and arrear fields.
            CalcPrem()

            If ProdSeq = 1 Then

                ' Only the first product clears rows, so later products of the same application
                ' add to what the first call wrote instead of wiping it.
                Me.strDeleteExitingData(0) = "Delete * from PQS_LA_CUSTOMER_DETAILS where APPLICATION_FORM_NO='" & QuoteSqlText(Me.AppNo) & "'"
                Me.strDeleteExitingData(1) = "Delete * from PQS_LA_PRODUCT_DETAILS where APPLICATION_FORM_NO='" & QuoteSqlText(Me.AppNo) & "'"
                ' The rule rows are matched on the trailing characters of APPLICATION_NO; for
                ' AppNo "12345" the test is Right([APPLICATION_NO],5)='12345'.
                Me.strDeleteExitingData(2) = "Delete * from PQS_BRE_DETAILS where Right([APPLICATION_NO]," & Me.AppNo.Length & ")='" & QuoteSqlText(Me.AppNo) & "'"

                ' All three deletes are passed as one array, ahead of any insert.
                objDB.ExecuteNonSql(Me.strDeleteExitingData)
            End If
        End If

        If QPEorPQS = "QPE" Then
            If Staff Then
                ' A quick quote always uses application form number '1'. The # delimiters are the
                ' Access/Jet date-literal form, and the "\/" escape with the invariant culture
                ' writes a literal slash in MM/dd/yyyy order whatever the machine's settings.
                ' ProposerNRI is filled from NoServiceTax.
                Me.strInsertDataSQL(0) = "insert into QPE_LA_CUSTOMER_DETAILS (APPLICATION_FORM_NO,FIRST_NAME,LAST_NAME,DOB,GENDER,AGE,AGE_PROOF,MARITAL_STATUS,STAFF,ProposerNRI,DISTANCEMARKET) values('" & 1 & "','" & Replace(CStr(Me.FirstName), "'", "''") & "','" & Replace(CStr(Me.LastName), "'", "''") & "',#" & CDate(Me.DateOfBirth).ToString("MM\/dd\/yyyy", System.Globalization.CultureInfo.InvariantCulture) & "#,'" & QuoteSqlText(Me.Gender) & "'," & Me.Age & ",'" & QuoteSqlText(Me.AgeProof) & "','" & QuoteSqlText(Me.MaritalStatus) & "','Yes','" & IIf((Me.NoServiceTax = True), "Yes", "No") & "','" & strDistanceMarket & "')"
            Else
                Me.strInsertDataSQL(0) = "insert into QPE_LA_CUSTOMER_DETAILS (APPLICATION_FORM_NO,FIRST_NAME,LAST_NAME,DOB,GENDER,AGE,AGE_PROOF,MARITAL_STATUS,STAFF,ProposerNRI,DISTANCEMARKET) values('" & 1 & "','" & Replace(CStr(Me.FirstName), "'", "''") & "','" & Replace(CStr(Me.LastName), "'", "''") & "',#" & CDate(Me.DateOfBirth).ToString("MM\/dd\/yyyy", System.Globalization.CultureInfo.InvariantCulture) & "#,'" & QuoteSqlText(Me.Gender) & "'," & Me.Age & ",'" & QuoteSqlText(Me.AgeProof) & "','" & QuoteSqlText(Me.MaritalStatus) & "','No','" & IIf((Me.NoServiceTax = True), "Yes", "No") & "','" & strDistanceMarket & "')"
            End If

        ElseIf QPEorPQS = "PQS" Then
            If ProdSeq = 1 Then
                If Staff Then
                    ' A proposal is keyed by AppNo and also stores today's date as
                    ' APPLICATION_DATE.
                    Me.strInsertDataSQL(0) = "insert into PQS_LA_CUSTOMER_DETAILS (APPLICATION_FORM_NO,APPLICATION_DATE,FIRST_NAME,LAST_NAME,DOB,GENDER,AGE,AGE_PROOF,MARITAL_STATUS,STAFF,ProposerNRI,DISTANCEMARKET) values('" & QuoteSqlText(Me.AppNo) & "','" & Date.Today & "','" & Replace(CStr(Me.FirstName), "'", "''") & "','" & Replace(CStr(Me.LastName), "'", "''") & "',#" & CDate(Me.DateOfBirth).ToString("MM\/dd\/yyyy", System.Globalization.CultureInfo.InvariantCulture) & "#,'" & QuoteSqlText(Me.Gender) & "'," & Me.Age & ",'" & QuoteSqlText(Me.AgeProof) & "','" & QuoteSqlText(Me.MaritalStatus) & "','Yes','" & IIf((Me.NoServiceTax = True), "Yes", "No") & "','" & strDistanceMarket & "')"
                Else
                    Me.strInsertDataSQL(0) = "insert into PQS_LA_CUSTOMER_DETAILS (APPLICATION_FORM_NO,APPLICATION_DATE,FIRST_NAME,LAST_NAME,DOB,GENDER,AGE,AGE_PROOF,MARITAL_STATUS,STAFF,ProposerNRI,DISTANCEMARKET) values('" & QuoteSqlText(Me.AppNo) & "','" & Date.Today & "','" & Replace(CStr(Me.FirstName), "'", "''") & "','" & Replace(CStr(Me.LastName), "'", "''") & "',#" & CDate(Me.DateOfBirth).ToString("MM\/dd\/yyyy", System.Globalization.CultureInfo.InvariantCulture) & "#,'" & QuoteSqlText(Me.Gender) & "'," & Me.Age & ",'" & QuoteSqlText(Me.AgeProof) & "','" & QuoteSqlText(Me.MaritalStatus) & "','No','" & IIf((Me.NoServiceTax = True), "Yes", "No") & "','" & strDistanceMarket & "')"
                End If
            Else
                ' For later products the customer slot is blanked, because the customer row was
                ' already written with ProdSeq 1.
                Me.strInsertDataSQL(0) = ""
            End If
        End If

        arrPolicyCommencementDate(0) = cmbPODPCMonth.Text
        arrPolicyCommencementDate(1) = "/"
        arrPolicyCommencementDate(2) = cmbPODPCDay.Text
        arrPolicyCommencementDate(3) = "/"
        arrPolicyCommencementDate(4) = cmbPODPCYear.Text

        ' The text is built as month/day/year, for example "3/15/" followed by the year. It is
        ' parsed with the invariant culture.
        dtePolicyCommencementDate = Date.Parse(String.Concat(arrPolicyCommencementDate), System.Globalization.CultureInfo.InvariantCulture)

        Dim NSAPCharges As Double
        Dim FinalPremiumWithServiceTax As Double
        Dim dtotalFPW As Double

        ' Only the first applicant row is checked. With a non-standard age proof, the NSAP charge
        ' is added before rounding. For example, a premium of 1000.4 plus a charge of 50.3 stores
        ' 1051, while NSAPCharges alone rounds to 50. Math.Round rounds exact halves to the even
        ' number, so 2.5 becomes 2.
        If dsDecision.Tables("applicant").Rows(0)("ageProofType") = "Standard" Then
            NSAPCharges = 0
            FinalPremiumWithServiceTax = Math.Round(dFinalPremium)
            dtotalFPW = Math.Round(dTotalFirstPremWOXRT)
        Else
            NSAPCharges = Math.Round(dNSAPCharges)
            FinalPremiumWithServiceTax = Math.Round(dFinalPremium + dNSAPCharges)
            dtotalFPW = Math.Round(dTotalFirstPremXRT)
        End If


        If Common.B_OBTERO_SaleChannel = False Then
            ' Whichever way Common.B_OBTERO_SaleChannel is set, the sales channel comes from the
            ' combo box text.
            strSalesChannel = cmbSalesChannel.Text

        Else
            strSalesChannel = cmbSalesChannel.Text
        End If


        If QPEorPQS = "QPE" Then
            ' The statement is left without its closing parenthesis, which is added after the
            ' PQS-only values. The quick quote uses fixed values: form number '1', application
            ' number "APP1" and product code "E01". Rider fields go through FormatSqlNumber, so
            ' blank boxes become Null.
            Me.strInsertDataSQL(1) = "insert into QPE_LA_PRODUCT_DETAILS (APPLICATION_FORM_NO, PROD_SEQUENCE, APPLICATION_NUMBER, PRODUCT_CODE, PROD_NAME, MODEOFPAYMENT, BASEPLANSUMASSURED, PRODUCTTERM, T_AMOUNTOFCOVER, T_COVERAGETERM, T_COVERAGETILLAGE, ADBR_SA, ADBR_TERM, T_ADBR_COVERAGE_TILL_AGE, ABR_SA, ABR_TERM, T_ABR_COVERAGE_TILL_AGE, CIR_SA, CIR_TERM, T_CIR_COVERAGE_TILL_AGE, POLICY_COMMENCE_DATE, BASEPREMIUM, T_ADBR_PREMIUM, T_ABR_PREMIUM, T_CIR_PREMIUM, NONSTDAGEPROOFEXTRA, T_PREMIUM_INSTALLMENT,SERVICETAX,EDUCESS,PREMIUMARREAR,STANDEDUCESSARREARS, INTERESTAMOUNT, TOTAL_FIRST_PREMIUM, ECSCITY_UI, SALESCHANNEL) " & _
                                    "values('" & 1 & "'," & ProdSeq & ",'" & "APP" & 1 & "','" & "E01" & "','" & "Save N Protect" & "','" & QuoteSqlText(cmbPODPaymentMode.Text) & "'," & _
                                    FormatSqlNumber(txtPODSumAssured.Text) & "," & FormatSqlNumber(cmbPODTermofIllustration.Text) & "," & FormatSqlNumber(txtFRDRiderSumAssured1.Text) & "," & FormatSqlNumber(txtFRDRiderCoverageTerm1.Text) & "," & FormatSqlNumber(txtFRDRiderCoverageAge1.Text) & "," & FormatSqlNumber(txtFRDRiderSumAssured2.Text) & "," & FormatSqlNumber(txtFRDRiderCoverageTerm2.Text) & "," & FormatSqlNumber(txtFRDRiderCoverageAge2.Text) & "," & FormatSqlNumber(txtFRDRiderSumAssured3.Text) & "," & FormatSqlNumber(txtFRDRiderCoverageTerm3.Text) & "," & FormatSqlNumber(txtFRDRiderCoverageAge3.Text) & "," & FormatSqlNumber(txtFRDRiderSumAssured4.Text) & "," & FormatSqlNumber(txtFRDRiderCoverageTerm4.Text) & "," & FormatSqlNumber(txtFRDRiderCoverageAge4.Text) & ",#" & dtePolicyCommencementDate.ToString("MM\/dd\/yyyy", System.Globalization.CultureInfo.InvariantCulture) & "#," & dSNPPremDouble & "," & dADBRPremDouble & "," & dABRPremDouble & "," & dCIRPremDouble & "," & NSAPCharges & "," & FinalPremiumWithServiceTax & "," & dServiceTax & "," & dEduCess & "," & dPremiumArrear & "," & dSTEduCessArrear & "," & dInterestAmount & "," & dtotalFPW & ",'" & QuoteSqlText(cmbPODECSCity.Text) & "','" & QuoteSqlText(strSalesChannel) & "'"

        ElseIf QPEorPQS = "PQS" Then
            ' The ten extra columns after SALESCHANNEL must stay in the same order as the ten
            ' values appended below.
            Me.strInsertDataSQL(1) = "insert into PQS_LA_PRODUCT_DETAILS (APPLICATION_FORM_NO, PROD_SEQUENCE, APPLICATION_NUMBER, PRODUCT_CODE, PROD_NAME, MODEOFPAYMENT, BASEPLANSUMASSURED, PRODUCTTERM, T_AMOUNTOFCOVER, T_COVERAGETERM, T_COVERAGETILLAGE, ADBR_SA, ADBR_TERM, T_ADBR_COVERAGE_TILL_AGE, ABR_SA, ABR_TERM, T_ABR_COVERAGE_TILL_AGE, CIR_SA, CIR_TERM, T_CIR_COVERAGE_TILL_AGE, POLICY_COMMENCE_DATE, BASEPREMIUM, T_ADBR_PREMIUM, T_ABR_PREMIUM, T_CIR_PREMIUM, NONSTDAGEPROOFEXTRA, T_PREMIUM_INSTALLMENT,SERVICETAX,EDUCESS,PREMIUMARREAR,STANDEDUCESSARREARS, INTERESTAMOUNT, TOTAL_FIRST_PREMIUM, ECSCITY_UI, SALESCHANNEL, ADDRESS_PROOF,IDENTITY_PROOF,PIN_CODE,MICR_CODE,HT_WT,INCOME_PROOF,EBI_PROOF,NOM_AP, COLLECTEDPRODUCTFPD, MODEOFPAYMENTFPD) " & _
                            "values('" & QuoteSqlText(Me.AppNo) & "'," & ProdSeq & ",'" & QuoteSqlText(Me.AppNo) & "','" & "E01" & "','" & "Save N Protect" & "','" & QuoteSqlText(cmbPODPaymentMode.Text) & "'," & _
                            FormatSqlNumber(txtPODSumAssured.Text) & "," & FormatSqlNumber(cmbPODTermofIllustration.Text) & "," & FormatSqlNumber(txtFRDRiderSumAssured1.Text) & "," & FormatSqlNumber(txtFRDRiderCoverageTerm1.Text) & "," & FormatSqlNumber(txtFRDRiderCoverageAge1.Text) & "," & FormatSqlNumber(txtFRDRiderSumAssured2.Text) & "," & FormatSqlNumber(txtFRDRiderCoverageTerm2.Text) & "," & FormatSqlNumber(txtFRDRiderCoverageAge2.Text) & "," & FormatSqlNumber(txtFRDRiderSumAssured3.Text) & "," & FormatSqlNumber(txtFRDRiderCoverageTerm3.Text) & "," & FormatSqlNumber(txtFRDRiderCoverageAge3.Text) & "," & FormatSqlNumber(txtFRDRiderSumAssured4.Text) & "," & FormatSqlNumber(txtFRDRiderCoverageTerm4.Text) & "," & FormatSqlNumber(txtFRDRiderCoverageAge4.Text) & ",#" & dtePolicyCommencementDate.ToString("MM\/dd\/yyyy", System.Globalization.CultureInfo.InvariantCulture) & "#," & dSNPPremDouble & "," & _
                            dADBRPremDouble & "," & dABRPremDouble & "," & dCIRPremDouble & "," & NSAPCharges & "," & FinalPremiumWithServiceTax & "," & dServiceTax & "," & dEduCess & "," & dPremiumArrear & "," & dSTEduCessArrear & "," & dInterestAmount & "," & dtotalFPW & ",'" & QuoteSqlText(cmbPODECSCity.Text) & "','" & QuoteSqlText(strSalesChannel) & "'"
        End If

        If QPEorPQS = "PQS" Then
            ' Each append adds one value in column order: address proof, identity proof, PIN,
            ' MICR, height/weight, income proof, signed illustration, nominee appointee, collected
            ' first premium, and its payment mode.
            Me.strInsertDataSQL(1) = strInsertDataSQL(1) & ",'" & QuoteSqlText(Me.AddressPhotoProof) & "'"
            Me.strInsertDataSQL(1) = strInsertDataSQL(1) & ",'" & QuoteSqlText(IdentityProof) & "'"
            Me.strInsertDataSQL(1) = strInsertDataSQL(1) & ",'" & QuoteSqlText(Me.PinCode) & "'"
            Me.strInsertDataSQL(1) = strInsertDataSQL(1) & ",'" & QuoteSqlText(MicrCode) & "'"
            ' Flags are stored as the text 'Submitted' or 'Not Submitted' rather than as booleans.
            Me.strInsertDataSQL(1) = strInsertDataSQL(1) & IIf(Me.IsHtWtSubmitted, ",'Submitted'", ",'Not Submitted'")
            Me.strInsertDataSQL(1) = strInsertDataSQL(1) & ",'" & QuoteSqlText(Me.IncomeProof) & "'"
            Me.strInsertDataSQL(1) = strInsertDataSQL(1) & IIf(Me.IsSignedBI, ",'Submitted'", ",'Not Submitted'")
            Me.strInsertDataSQL(1) = strInsertDataSQL(1) & IIf(Me.IsNomPropAppointee, ",'Submitted'", ",'Not Submitted'")
            Me.strInsertDataSQL(1) = strInsertDataSQL(1) & "," & Me.TotalFPD
            Me.strInsertDataSQL(1) = strInsertDataSQL(1) & ",'" & QuoteSqlText(Me.PayModeFPD) & "'"


        End If
        ' This closing parenthesis finishes the product insert for both modes.
        Me.strInsertDataSQL(1) = strInsertDataSQL(1) + ")"

        If QPEorPQS = "QPE" Then
            Me.strInsertDataSQL(2) = ""
        ElseIf QPEorPQS = "PQS" Then

            ' The application-level decision always comes from the first row of
            ' finalApplicationDecision and is written onto the customer row, so it must run after
            ' slot 0's insert.
            Me.strInsertDataSQL(2) = "Update PQS_LA_CUSTOMER_DETAILS set RuleName = '" & QuoteSqlText(dsDecision.Tables("finalApplicationDecision").Rows(0).Item("ruleName")) & "', Decision = '" & QuoteSqlText(dsDecision.Tables("finalApplicationDecision").Rows(0).Item("decision")) & "', Comment ='" & QuoteSqlText(dsDecision.Tables("finalApplicationDecision").Rows(0).Item("comment")) & "', Requirement = '" & QuoteSqlText(dsDecision.Tables("finalApplicationDecision").Rows(0).Item("requirement")) & "' Where APPLICATION_FORM_NO = '" & QuoteSqlText(Me.AppNo) & "'"
        End If

        If QPEorPQS = "QPE" Then
            Me.strInsertDataSQL(3) = ""
        ElseIf QPEorPQS = "PQS" Then
            ' Only one declaration is stored, chosen in priority order: PAN first, then Form 60,
            ' then the NRI declaration. If none is set, empty text is stored.
            If Me.IsPan = True Then
                strProposerPanForm60DecNRI = ChkPan.Text
            ElseIf Me.IsForm60 = True Then
                strProposerPanForm60DecNRI = chkFrm60.Text
            ElseIf Me.IsPanDeclarationNRI = True Then
                strProposerPanForm60DecNRI = ChkNRI.Text
            Else
                strProposerPanForm60DecNRI = ""
            End If

            ' ProdSeq is 1-based and the DataSet rows are 0-based, so ProdSeq 2 reads row 1.
            ' APPLICATION_NUMBER, first inserted as AppNo, is replaced with the number from the
            ' products table.
            Me.strInsertDataSQL(3) = "Update PQS_LA_PRODUCT_DETAILS set " & "Pan='" & QuoteSqlText(strProposerPanForm60DecNRI) & "',RuleName = '" & QuoteSqlText(dsDecision.Tables("finalProductDecision").Rows(ProdSeq - 1).Item("ruleName")) & "', Decision = '" & QuoteSqlText(dsDecision.Tables("finalProductDecision").Rows(ProdSeq - 1).Item("decision")) & "', Comment ='" & QuoteSqlText(dsDecision.Tables("finalProductDecision").Rows(ProdSeq - 1).Item("comment")) & "', Requirement = '" & QuoteSqlText(dsDecision.Tables("finalProductDecision").Rows(ProdSeq - 1).Item("requirement")) & "', APPLICATION_NUMBER='" & QuoteSqlText(dsDecision.Tables("products").Rows(ProdSeq - 1).Item("applicationNumber")) & "' Where APPLICATION_FORM_NO = '" & QuoteSqlText(Me.AppNo) & "' and PROD_SEQUENCE = " & ProdSeq
        End If
        ' The slots run in array order, so each update in slots 2 and 3 follows the insert it
        ' changes.
        objDB.ExecuteNonSql(Me.strInsertDataSQL)

        ' The array has two elements; only element 0 is ever set, and element 1 stays Nothing.
        Dim strInsertBreDecisionSQL(1) As String

        ' QPE mode writes no rule rows. For PQS, a separate call is made for each rule row.
        For index As Integer = 0 To dsDecision.Tables("ruleDecisions").Rows.Count - 1

            If QPEorPQS = "QPE" Then
            ElseIf QPEorPQS = "PQS" Then
                ' products_Id is compared with the same zero-based index used for the products
                ' rows, so ProdSeq 1 keeps the rules whose products_Id is 0.
                If dsDecision.Tables("ruleDecisions").Rows(index).Item("products_Id") = ProdSeq - 1 Then
                    strInsertBreDecisionSQL(0) = "Insert into PQS_BRE_DETAILS Values ('" & QuoteSqlText(dsDecision.Tables("products").Rows(ProdSeq - 1).Item("applicationNumber")) & "','" & QuoteSqlText(dsDecision.Tables("ruleDecisions").Rows(index).Item("ruleName")) & "','" & QuoteSqlText(dsDecision.Tables("ruleDecisions").Rows(index).Item("decision")) & "','" & QuoteSqlText(dsDecision.Tables("ruleDecisions").Rows(index).Item("comment")) & "','" & QuoteSqlText(dsDecision.Tables("ruleDecisions").Rows(index).Item("requirement")) & "')"
                Else
                    ' Rules of other products leave the statement empty, not holding the previous
                    ' product's text.
                    strInsertBreDecisionSQL(0) = ""
                End If
                objDB.ExecuteNonSql(strInsertBreDecisionSQL)
            End If

        Next

        Dim strInsertProductFPDSQL(1) As String
        'Inserting Total First Premium

        If QPEorPQS = "QPE" Then
        ElseIf QPEorPQS = "PQS" Then
            ' The summary row has an empty rule name, the decision ACCEPTED and the comment "Total
            ' First Premium", with the product's productFPD value in the requirement column.
            strInsertProductFPDSQL(0) = "Insert into PQS_BRE_DETAILS Values ('" & QuoteSqlText(dsDecision.Tables("products").Rows(ProdSeq - 1).Item("applicationNumber")) & "','" & "" & "','" & "ACCEPTED" & "','" & "Total First Premium" & "','" & QuoteSqlText(dsDecision.Tables("products").Rows(ProdSeq - 1).Item("productFPD")) & "')"
            objDB.ExecuteNonSql(strInsertProductFPDSQL)
        End If

        ' This runs in both modes, so dsQPE also needs a products row at index ProdSeq - 1.
        SetSummaryFPD(dsDecision.Tables("products").Rows(ProdSeq - 1).Item("productFPD"), Me.AppNo)

        dsDecision.Dispose()
    End Sub

    ''' <summary>
    ''' Convert.ToString turns Nothing and DBNull into empty text, and each single quote is doubled,
    ''' so O'Neil becomes O''Neil.
    ''' </summary>
    Private Shared Function QuoteSqlText(ByVal value As Object) As String
        Return Convert.ToString(value).Replace("'", "''")
    End Function

    ''' <summary>
    ''' Blank text goes in as Null, and text that parses as a number in the current culture goes in unquoted.
    ''' Anything else is quoted as text. With NumberStyles.Float, "2.5E3" passes, but "100,000"
    ''' fails and becomes '100,000'.
    ''' </summary>
    Private Shared Function FormatSqlNumber(ByVal value As String) As String
        Dim number As Double
        ' Null is written without quotes, so the column gets a database null rather than empty
        ' text.
        If String.IsNullOrWhiteSpace(value) Then
            Return "Null"
        End If
        If Double.TryParse(value, System.Globalization.NumberStyles.Float, System.Globalization.CultureInfo.CurrentCulture, number) Then
            ' The caller's text is returned unchanged, not the parsed number, so " 12" keeps its
            ' spaces in the SQL.
            Return value
        End If
        Return "'" & QuoteSqlText(value) & "'"
    End Function

End Class
