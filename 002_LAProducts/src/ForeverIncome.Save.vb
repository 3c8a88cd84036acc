' Saves one product line of an application from this class into database tables, in one of two
' modes chosen by the string "QPE" or "PQS". In "QPE" mode the input dataset is the in-memory
' dsQPE; for any other mode value it is read from the XML file at strFilePath. Applicant fields,
' form controls and premium fields computed elsewhere in the class supply the values. SQL text is
' built into the slots of strInsertDataSQL and run as one batch through objDB.ExecuteNonSql, and
' "PQS" mode then adds per-rule rows and a first-premium row. For a multi-product "PQS"
' application the call with ProdSeq 1 must come first, since only that call clears earlier rows
' for AppNo and writes the customer row.
Imports System.Data.OleDb
Imports System.Math
Imports iTextSharp
Imports iTextSharp.text
Imports iTextSharp.text.pdf
Imports iTextSharp.text.html
Partial Public Class ForeverIncome
    Inherits Product

    ''' <summary>
    ''' ProdSeq is 1-based and selects row ProdSeq - 1 of the dataset's products and
    ''' finalProductDecision tables. In "QPE" mode the form number is the fixed value '1' rather
    ''' than AppNo, so QPE rows written by different calls share that key.
    ''' </summary>
    Public Overrides Sub InsertApplicantData(ByVal QPEorPQS As String, Optional ByVal ProdSeq As Integer = 1)


        Dim dsSavingsInsert As New DataSet
        Dim dtPropDOB As Date
        Dim intCount As Integer

        ' DistanceMarket goes through Convert.ToBoolean, so it must convert to a Boolean (for a
        ' string, "True" or "False"). The result is stored as "Yes" or "No" text in the
        ' DISTANCEMARKET column.
        Dim strSystemDistancemarketting As String
        If Convert.ToBoolean(DistanceMarket) = True Then
            strSystemDistancemarketting = "Yes"
        Else
            strSystemDistancemarketting = "No"
        End If

        ' In "QPE" mode the dataset is the same object as dsQPE, not a copy, so the Dispose at the
        ' end of this method applies to dsQPE as well.
        If QPEorPQS = "QPE" Then
            dsSavingsInsert = dsQPE
        Else
            ' Any mode other than "QPE" reads the XML at strFilePath into the empty DataSet. The
            ' code below looks up tables such as applicant, products, finalApplicationDecision,
            ' finalProductDecision and ruleDecisions by name, so a missing table or row throws.
            Dim dsReadXMLFile = dsSavingsInsert.ReadXml(strFilePath)
        End If

        If QPEorPQS = "PQS" Then
            If ProdSeq = 1 Then
                ' Only the first product of a "PQS" application clears the previous customer,
                ' product and rule rows for AppNo. A resubmission therefore replaces those rows
                ' rather than duplicating them, while later products append to what the first call
                ' wrote.
                strDeleteExitingData(0) = "Delete * from PQS_LA_CUSTOMER_DETAILS where APPLICATION_FORM_NO='" & SqlLiteral(AppNo) & "'"
                strDeleteExitingData(1) = "Delete * from PQS_LA_PRODUCT_DETAILS where APPLICATION_FORM_NO='" & SqlLiteral(AppNo) & "'"
                ' Rule rows are matched here by a composed number; for example, AppNo "12345"
                ' gives 'CM12345AA0101'.
                strDeleteExitingData(2) = "Delete * from PQS_BRE_DETAILS where [APPLICATION_NO]='CM" & SqlLiteral(AppNo) & "AA0101'"
                objDB.ExecuteNonSql(strDeleteExitingData)
            End If
        End If

        ' The date of birth is written as a #MM/dd/yyyy# literal formatted with the invariant
        ' culture, so the text does not depend on the machine's regional settings. The STAFF
        ' column is the only value that differs between the two branches.
        If QPEorPQS = "QPE" Then
            ' CType(Staff, Boolean) throws if Staff cannot convert. The ProposerNRI column takes
            ' its Yes/No value from NoServiceTax.
            If CType(Staff, Boolean) = True Then
                strInsertDataSQL(0) = "insert into QPE_LA_CUSTOMER_DETAILS (APPLICATION_FORM_NO,FIRST_NAME,LAST_NAME,DOB,GENDER,AGE,AGE_PROOF,MARITAL_STATUS,STAFF,ProposerNRI,DISTANCEMARKET) values('" & 1 & "','" & Replace(CStr(FirstName & ""), "'", "''") & "','" & Replace(CStr(LastName & ""), "'", "''") & "',#" & CDate(DateOfBirth).ToString("MM\/dd\/yyyy", System.Globalization.CultureInfo.InvariantCulture) & "#,'" & SqlLiteral(Gender) & "'," & CDbl(Age) & ",'" & SqlLiteral(AgeProof) & "','" & SqlLiteral(MaritalStatus) & "','" & "Yes" & "','" & IIf(NoServiceTax = True, "Yes", "No") & "','" & strSystemDistancemarketting & "')"
            Else
                strInsertDataSQL(0) = "insert into QPE_LA_CUSTOMER_DETAILS (APPLICATION_FORM_NO,FIRST_NAME,LAST_NAME,DOB,GENDER,AGE,AGE_PROOF,MARITAL_STATUS,STAFF,ProposerNRI,DISTANCEMARKET) values('" & 1 & "','" & Replace(CStr(FirstName & ""), "'", "''") & "','" & Replace(CStr(LastName & ""), "'", "''") & "',#" & CDate(DateOfBirth).ToString("MM\/dd\/yyyy", System.Globalization.CultureInfo.InvariantCulture) & "#,'" & SqlLiteral(Gender) & "'," & CDbl(Age) & ",'" & SqlLiteral(AgeProof) & "','" & SqlLiteral(MaritalStatus) & "','" & "No" & "','" & IIf(NoServiceTax = True, "Yes", "No") & "','" & strSystemDistancemarketting & "')"
            End If
        ElseIf QPEorPQS = "PQS" Then
            ' The customer row is written only by the ProdSeq 1 call, with APPLICATION_DATE as
            ' today's date in quoted current-culture text. Later sequences put an empty string in
            ' slot 0 instead of a second customer insert.
            If ProdSeq = 1 Then
                If CType(Staff, Boolean) = True Then
                    strInsertDataSQL(0) = "insert into PQS_LA_CUSTOMER_DETAILS (APPLICATION_FORM_NO,APPLICATION_DATE,FIRST_NAME,LAST_NAME,DOB,GENDER,AGE,AGE_PROOF,MARITAL_STATUS,STAFF,ProposerNRI,DISTANCEMARKET) values('" & SqlLiteral(AppNo) & "','" & Date.Today & "','" & Replace(CStr(FirstName & ""), "'", "''") & "','" & Replace(CStr(LastName & ""), "'", "''") & "',#" & CDate(DateOfBirth).ToString("MM\/dd\/yyyy", System.Globalization.CultureInfo.InvariantCulture) & "#,'" & SqlLiteral(Gender) & "'," & CDbl(Age) & ",'" & SqlLiteral(AgeProof) & "','" & SqlLiteral(MaritalStatus) & "','" & "Yes" & "','" & IIf(NoServiceTax = True, "Yes", "No") & "','" & strSystemDistancemarketting & "')"
                Else
                    strInsertDataSQL(0) = "insert into PQS_LA_CUSTOMER_DETAILS (APPLICATION_FORM_NO,APPLICATION_DATE,FIRST_NAME,LAST_NAME,DOB,GENDER,AGE,AGE_PROOF,MARITAL_STATUS,STAFF,ProposerNRI,DISTANCEMARKET) values('" & SqlLiteral(AppNo) & "','" & Date.Today & "','" & Replace(CStr(FirstName & ""), "'", "''") & "','" & Replace(CStr(LastName & ""), "'", "''") & "',#" & CDate(DateOfBirth).ToString("MM\/dd\/yyyy", System.Globalization.CultureInfo.InvariantCulture) & "#,'" & SqlLiteral(Gender) & "'," & CDbl(Age) & ",'" & SqlLiteral(AgeProof) & "','" & SqlLiteral(MaritalStatus) & "','" & "No" & "','" & IIf(NoServiceTax = True, "Yes", "No") & "','" & strSystemDistancemarketting & "')"
                End If
            Else
                strInsertDataSQL(0) = ""
            End If
        End If

        ' The date is built from the year, month and day numbers of the three combo boxes.
        dtPropDOB = New Date(Integer.Parse(cmbPODPCYear.Text), Integer.Parse(cmbPODPCMonth.Text), Integer.Parse(cmbPODPCDay.Text))


        ' These three values feed the NONSTDAGEPROOFEXTRA, T_PREMIUM_INSTALLMENT and
        ' TOTAL_FIRST_PREMIUM columns.
        Dim TotalPremiumFirstLoadingWOXRT As Double
        Dim NSAPCharges As Double
        Dim TotalPremiumFirstLoadingXRT As Double

        ' A "Standard" age proof adds no charge. Otherwise the NSAP charge is added to the
        ' installment: dFinalPremium 10000 and dNSAPCharges 250 give 10250, and the total switches
        ' from dTotalFirstPremWOXRT to dTotalFirstPremXRT. The test reads row 0 of the applicant
        ' table, so that table is needed in both modes.
        If dsSavingsInsert.Tables("applicant").Rows(0)("ageProofType") = "Standard" Then
            NSAPCharges = 0#
            TotalPremiumFirstLoadingWOXRT = dFinalPremium
            TotalPremiumFirstLoadingXRT = dTotalFirstPremWOXRT
        Else
            NSAPCharges = dNSAPCharges
            TotalPremiumFirstLoadingWOXRT = dFinalPremium + dNSAPCharges
            TotalPremiumFirstLoadingXRT = dTotalFirstPremXRT
        End If

        If QPEorPQS = "QPE" Then

            ' The VALUES list is left open here and is closed after the "PQS" extras below. Each
            ' CDbl on a text box throws on empty or non-numeric text, so every term and rider box
            ' read here must hold a number before saving. POLICY_COMMENCE_DATE comes from
            ' dtPropDOB.
            strInsertDataSQL(1) = "insert into QPE_LA_PRODUCT_DETAILS (APPLICATION_FORM_NO, PROD_SEQUENCE, APPLICATION_NUMBER, PRODUCT_CODE, PROD_NAME, MODEOFPAYMENT, BASEPLANSUMASSURED, PRODUCTTERM, T_AMOUNTOFCOVER, T_COVERAGETERM, CHILDAGEATENTRY, ADBR_SA, ADBR_TERM, T_ADBR_COVERAGE_TILL_AGE, ABR_SA, ABR_TERM, T_ABR_COVERAGE_TILL_AGE, CIR_SA, CIR_TERM, T_CIR_COVERAGE_TILL_AGE, POLICY_COMMENCE_DATE, BASEPREMIUM, T_ADBR_PREMIUM, T_ABR_PREMIUM, T_CIR_PREMIUM, NONSTDAGEPROOFEXTRA, T_PREMIUM_INSTALLMENT,SERVICETAX,EDUCESS,PREMIUMARREAR,STANDEDUCESSARREARS, INTERESTAMOUNT, TOTAL_FIRST_PREMIUM, ECSCITY_UI, SALESCHANNEL) values('" & 1 & "'," & ProdSeq & ",'" & "APP" & 1 & "','C01','Retirement Income Solution','" & SqlLiteral(cmbPODPaymentMode.Text) & "'," & CDbl(txtPODSumAssured.Text) & "," & CDbl(txtPODTerm.Text) & "," & CDbl(txtFRDRiderSumAssured1.Text) & "," & CDbl(txtPODTerm.Text) & "," & CDbl(cmbPODPPT.Text) & "," & CDbl(txtFRDRiderSumAssured2.Text) & "," & CDbl(txtFRDRiderCoverageTerm2.Text) & "," & CDbl(txtFRDRiderCoverageAge2.Text) & "," & CDbl(txtFRDRiderSumAssured3.Text) & "," & CDbl(txtFRDRiderCoverageTerm3.Text) & "," & CDbl(txtFRDRiderCoverageAge3.Text) & "," & CDbl(txtFRDRiderSumAssured4.Text) & "," & CDbl(txtFRDRiderCoverageTerm4.Text) & "," & CDbl(txtFRDRiderCoverageAge4.Text) & ",#" & dtPropDOB.ToString("MM\/dd\/yyyy", System.Globalization.CultureInfo.InvariantCulture) & "#," & CDbl(txtPODModalPremium.Text) & "," & dADBRPremDouble & "," & dABRPremDouble & "," & dCIRPremDouble & "," & NSAPCharges & "," & TotalPremiumFirstLoadingWOXRT & "," & dServiceTax & "," & dEduCess & "," & dPremiumArrear & "," & dSTEduCessArrear & "," & dInterestAmount & "," & TotalPremiumFirstLoadingXRT & ",'" & SqlLiteral(cmbPODECSCity.Text) & "','" & SqlLiteral(cmbSalesChannel.Text) & "'"

        ElseIf QPEorPQS = "PQS" Then

            ' This statement differs from the "QPE" one in three ways: it uses AppNo for both form
            ' and application number, it uses product code 'AA', and it adds a T_COVERAGETILLAGE
            ' value from txtFRDRiderCoverageAge1. Its last ten columns, ADDRESS_PROOF through
            ' MODEOFPAYMENTFPD, receive the ten values appended below, in the same order.
            strInsertDataSQL(1) = "insert into PQS_LA_PRODUCT_DETAILS (APPLICATION_FORM_NO, PROD_SEQUENCE, APPLICATION_NUMBER, PRODUCT_CODE, PROD_NAME, MODEOFPAYMENT, BASEPLANSUMASSURED, PRODUCTTERM, T_AMOUNTOFCOVER, T_COVERAGETERM, T_COVERAGETILLAGE, CHILDAGEATENTRY, ADBR_SA, ADBR_TERM, T_ADBR_COVERAGE_TILL_AGE, ABR_SA, ABR_TERM, T_ABR_COVERAGE_TILL_AGE, CIR_SA, CIR_TERM, T_CIR_COVERAGE_TILL_AGE, POLICY_COMMENCE_DATE, BASEPREMIUM, T_ADBR_PREMIUM, T_ABR_PREMIUM, T_CIR_PREMIUM, NONSTDAGEPROOFEXTRA, T_PREMIUM_INSTALLMENT,SERVICETAX,EDUCESS,PREMIUMARREAR,STANDEDUCESSARREARS, INTERESTAMOUNT, TOTAL_FIRST_PREMIUM, ECSCITY_UI, SALESCHANNEL, ADDRESS_PROOF,IDENTITY_PROOF,PIN_CODE,MICR_CODE,HT_WT,INCOME_PROOF,EBI_PROOF,NOM_AP, COLLECTEDPRODUCTFPD, MODEOFPAYMENTFPD) values('" & SqlLiteral(AppNo) & "'," & ProdSeq & ",'" & SqlLiteral(AppNo) & "','AA','Retirement Income Solution','" & SqlLiteral(cmbPODPaymentMode.Text) & "'," & CDbl(txtPODSumAssured.Text) & "," & CDbl(txtPODTerm.Text) & "," & CDbl(txtFRDRiderSumAssured1.Text) & "," & CDbl(txtPODTerm.Text) & "," & CDbl(txtFRDRiderCoverageAge1.Text) & "," & CDbl(cmbPODPPT.Text) & "," & CDbl(txtFRDRiderSumAssured2.Text) & "," & CDbl(txtFRDRiderCoverageTerm2.Text) & "," & CDbl(txtFRDRiderCoverageAge2.Text) & "," & CDbl(txtFRDRiderSumAssured3.Text) & "," & CDbl(txtFRDRiderCoverageTerm3.Text) & "," & CDbl(txtFRDRiderCoverageAge3.Text) & "," & CDbl(txtFRDRiderSumAssured4.Text) & "," & CDbl(txtFRDRiderCoverageTerm4.Text) & "," & CDbl(txtFRDRiderCoverageAge4.Text) & ",#" & dtPropDOB.ToString("MM\/dd\/yyyy", System.Globalization.CultureInfo.InvariantCulture) & "#," & CDbl(txtPODModalPremium.Text) & "," & dADBRPremDouble & "," & dABRPremDouble & "," & dCIRPremDouble & "," & NSAPCharges & "," & TotalPremiumFirstLoadingWOXRT & "," & dServiceTax & "," & dEduCess & "," & dPremiumArrear & "," & dSTEduCessArrear & "," & dInterestAmount & "," & TotalPremiumFirstLoadingXRT & ",'" & SqlLiteral(cmbPODECSCity.Text) & "','" & SqlLiteral(cmbSalesChannel.Text) & "'"

        End If
        ' Each appended value must match the column order of the statement above. Adding a column
        ' means adding its name there and its value here at the same position.
        If QPEorPQS = "PQS" Then
            strInsertDataSQL(1) = strInsertDataSQL(1) & ",'" & SqlLiteral(AddressPhotoProof) & "'"
            strInsertDataSQL(1) = strInsertDataSQL(1) & ",'" & SqlLiteral(IdentityProof) & "'"
            strInsertDataSQL(1) = strInsertDataSQL(1) & ",'" & SqlLiteral(PinCode) & "'"
            strInsertDataSQL(1) = strInsertDataSQL(1) & ",'" & SqlLiteral(MicrCode) & "'"
            ' The three document flags are stored as the text "Submitted" or "Not Submitted"
            ' rather than as Booleans. CBool throws if a flag cannot convert.
            strInsertDataSQL(1) = strInsertDataSQL(1) & IIf(CBool(IsHtWtSubmitted) = True, ",'" & "Submitted" & "'", ",'" & "Not Submitted" & "'")
            strInsertDataSQL(1) = strInsertDataSQL(1) & ",'" & SqlLiteral(IncomeProof) & "'"
            strInsertDataSQL(1) = strInsertDataSQL(1) & IIf(CBool(IsSignedBI) = True, ",'" & "Submitted" & "'", ",'" & "Not Submitted" & "'")
            strInsertDataSQL(1) = strInsertDataSQL(1) & IIf(CBool(IsNomPropAppointee) = True, ",'" & "Submitted" & "'", ",'" & "Not Submitted" & "'")
            ' TotalFPD is appended without quotes, so COLLECTEDPRODUCTFPD receives a number.
            strInsertDataSQL(1) = strInsertDataSQL(1) & "," & CDbl(TotalFPD)
            strInsertDataSQL(1) = strInsertDataSQL(1) & ",'" & SqlLiteral(PayModeFPD) & "'"
        End If
        ' This closes the VALUES list for both modes; without it neither insert statement would be
        ' complete.
        strInsertDataSQL(1) = strInsertDataSQL(1) & ")"
        If QPEorPQS = "QPE" Then
            ' Slots 2 and 3 are set to empty strings in "QPE" mode, so the array carries no update
            ' text from an earlier call into this batch.
            strInsertDataSQL(2) = ""
        ElseIf QPEorPQS = "PQS" Then
            ' The application-level decision from row 0 of finalApplicationDecision is written
            ' onto the customer row. Because the update keys only on AppNo, every "PQS" call
            ' rewrites that row, whatever its ProdSeq.
            strInsertDataSQL(2) = "Update PQS_LA_CUSTOMER_DETAILS set RuleName = '" & SqlLiteral(dsSavingsInsert.Tables("finalApplicationDecision").Rows(0).Item("ruleName")) & "', Decision = '" & SqlLiteral(dsSavingsInsert.Tables("finalApplicationDecision").Rows(0).Item("decision")) & "', Comment ='" & _
            SqlLiteral(dsSavingsInsert.Tables("finalApplicationDecision").Rows(0).Item("comment")) & "', Requirement = '" & SqlLiteral(dsSavingsInsert.Tables("finalApplicationDecision").Rows(0).Item("requirement")) & "' Where APPLICATION_FORM_NO = '" & SqlLiteral(AppNo) & "'"
        End If

        If QPEorPQS = "QPE" Then
            strInsertDataSQL(3) = ""
        ElseIf QPEorPQS = "PQS" Then
            ' The PAN column takes the caption text of the first option that is set, checked in
            ' the order IsPan, IsForm60, IsPanDeclarationNRI. It gets an empty string when none is
            ' set.
            Dim PanSoft As String
            If IsPan = True Then
                PanSoft = ChkPan.Text
            ElseIf IsForm60 = True Then
                PanSoft = chkFrm60.Text
            ElseIf IsPanDeclarationNRI = True Then
                PanSoft = ChkNRI.Text
            Else
                PanSoft = ""
            End If

            ' Only the product row for this ProdSeq is updated with its own decision; for example,
            ' ProdSeq 2 reads row 1 of finalProductDecision and products. APPLICATION_NUMBER,
            ' first written as AppNo, is replaced with that product's applicationNumber.
            strInsertDataSQL(3) = "Update PQS_LA_PRODUCT_DETAILS set Pan='" & SqlLiteral(PanSoft) & "',RuleName = '" & SqlLiteral(dsSavingsInsert.Tables("finalProductDecision").Rows(ProdSeq - 1).Item("ruleName")) & "', Decision = '" & SqlLiteral(dsSavingsInsert.Tables("finalProductDecision").Rows(ProdSeq - 1).Item("decision")) & "', Comment ='" & _
            SqlLiteral(dsSavingsInsert.Tables("finalProductDecision").Rows(ProdSeq - 1).Item("comment")) & "', Requirement = '" & SqlLiteral(dsSavingsInsert.Tables("finalProductDecision").Rows(ProdSeq - 1).Item("requirement")) & "', APPLICATION_NUMBER='" & SqlLiteral(dsSavingsInsert.Tables("products").Rows(ProdSeq - 1).Item("applicationNumber")) & "' Where APPLICATION_FORM_NO = '" & SqlLiteral(AppNo) & "' and PROD_SEQUENCE = " & ProdSeq
        End If

        ' Slots 0 to 3 run in one call. The two updates need the rows inserted in slots 0 and 1
        ' (or, for the customer row, by the ProdSeq 1 call) to exist already.
        objDB.ExecuteNonSql(strInsertDataSQL)

        Dim strRuleSQL(1) As String

        ' Only "PQS" writes rule rows; in "QPE" mode the loop walks the table without effect.
        For intCount = 0 To dsSavingsInsert.Tables("ruleDecisions").Rows.Count - 1
            If QPEorPQS = "QPE" Then
            ElseIf QPEorPQS = "PQS" Then

                ' products_Id is compared with ProdSeq - 1, the 0-based row of this product in
                ' products, so only this product's rules are inserted. They are stored under the
                ' product's applicationNumber rather than AppNo.
                If dsSavingsInsert.Tables("ruleDecisions").Rows(intCount).Item("products_Id") = ProdSeq - 1 Then
                    strRuleSQL(0) = "Insert into PQS_BRE_DETAILS Values ('" & SqlLiteral(dsSavingsInsert.Tables("products").Rows(ProdSeq - 1).Item("applicationNumber")) & "','" & SqlLiteral(dsSavingsInsert.Tables("ruleDecisions").Rows(intCount).Item("ruleName")) & "','" & SqlLiteral(dsSavingsInsert.Tables("ruleDecisions").Rows(intCount).Item("decision")) & "','" & SqlLiteral(dsSavingsInsert.Tables("ruleDecisions").Rows(intCount).Item("comment")) & "','" & SqlLiteral(dsSavingsInsert.Tables("ruleDecisions").Rows(intCount).Item("requirement")) & "')"
                Else
                    strRuleSQL(0) = ""
                End If
                ' ExecuteNonSql is called once for every rule row, with an empty slot 0 for rows
                ' of other products. strRuleSQL(1) is never set.
                objDB.ExecuteNonSql(strRuleSQL)

            End If

        Next

        Dim strFPDSQL(1) As String
        If QPEorPQS = "QPE" Then
        ElseIf QPEorPQS = "PQS" Then
            ' Adds one extra rule row per product that records its total first premium: an empty
            ' rule name, decision 'ACCEPTED', comment 'Total First Premium', and the productFPD
            ' value in the requirement column.
            strFPDSQL(0) = "Insert into PQS_BRE_DETAILS Values ('" & SqlLiteral(dsSavingsInsert.Tables("products").Rows(ProdSeq - 1).Item("applicationNumber")) & "','','ACCEPTED','Total First Premium','" & SqlLiteral(dsSavingsInsert.Tables("products").Rows(ProdSeq - 1).Item("productFPD")) & "')"
            objDB.ExecuteNonSql(strFPDSQL)
        End If

        ' This runs in both modes, so the "QPE" dataset also needs a products row at ProdSeq - 1
        ' with a productFPD item.
        SetSummaryFPD(dsSavingsInsert.Tables("products").Rows(ProdSeq - 1).Item("productFPD"), AppNo)
        dsSavingsInsert.Dispose()

    End Sub

    ''' <summary>
    ''' The &amp; "" concatenation turns Nothing into an empty string, and each single quote is
    ''' doubled so the value fits inside a '...' SQL literal; for example, O'Neil becomes O''Neil.
    ''' Non-string values go through CStr, so numbers take the current culture's text form.
    ''' </summary>
    Private Shared Function SqlLiteral(ByVal value As Object) As String
        Return Replace(CStr(value & ""), "'", "''")
    End Function

End Class
