' Writes one Cash Bak product to the QPE or PQS tables, and with the first PQS product also writes
' its customer. It builds SQL text from form controls, inherited fields and a DataSet of decision
' tables. The DataSet is dsQPE in QPE mode; in any other mode it is read from the XML file at
' strFilePath. Its products, finalApplicationDecision, finalProductDecision and ruleDecisions
' tables feed the PQS statements, indexed by ProdSeq - 1. The customer insert, product insert and
' the two decision updates share the strInsertDataSQL array and run in one ExecuteNonSql call. PQS
' mode then adds rule rows to PQS_BRE_DETAILS, and both modes end by passing the product's first
' premium to SetSummaryFPD.
Imports System.Data.OleDb
Imports System.Windows.Forms
Imports LAProducts.SQLDBUtil
Partial Public Class CashBak
    Inherits Product

    ''' <summary>
    ''' ProdSeq is the one-based position of this product in the application. In PQS mode sequence 1
    ''' clears old rows and writes the customer, while later sequences add only product, decision
    ''' and rule rows. Any mode text other than "QPE" reads the XML file.
    ''' </summary>
    Public Overrides Sub InsertApplicantData(ByVal QPEorPQS As String, Optional ByVal ProdSeq As Integer = 1)
        'Inserts Data from DataSet to DB
        Dim strDistanceMarket As String
        Dim dstLocal As New DataSet

        ' DISTANCEMARKET is stored as Yes or No text rather than as a Boolean value.
        If Convert.ToBoolean(DistanceMarket) = True Then
            strDistanceMarket = "Yes"
        Else
            strDistanceMarket = "No"
        End If

        If QPEorPQS = "QPE" Then
            dstLocal = dsQPE
        Else
            ' The returned read mode is not used. ReadXml fills the new DataSet, and that file
            ' must supply every table indexed later in this method.
            Dim readMode As System.Data.XmlReadMode = dstLocal.ReadXml(strFilePath)
        End If

        If QPEorPQS = "PQS" Then
            ' In PQS mode this runs before any premium figure is read into the statements below.
            CalcModalPremium()      'Mantis. Item### 0001362
            If ProdSeq = 1 Then 'First Product
                '   delete data from the table if already existing.
                strDeleteExitingData(0) = "Delete * from PQS_LA_CUSTOMER_DETAILS where APPLICATION_FORM_NO='" & SqlText(AppNo) & "'"
                strDeleteExitingData(1) = "Delete * from PQS_LA_PRODUCT_DETAILS where APPLICATION_FORM_NO='" & SqlText(AppNo) & "'"
                ' Rule rows are matched by the tail of their application number. For example,
                ' AppNo "12345" has length 5, so a row numbered "AB12345" is deleted.
                strDeleteExitingData(2) = "Delete * from PQS_BRE_DETAILS where Right([APPLICATION_NO]," & AppNo.Length & ")='" & SqlText(AppNo) & "'"
                ' The deletes run before the inserts, so saving the first product again replaces
                ' its rows instead of adding duplicates.
                objDB.ExecuteNonSql(strDeleteExitingData)
            End If
        End If

        'Insert Customer Details
        If QPEorPQS = "QPE" Then
            If Staff Then
                ' QPE rows always use form number '1' instead of AppNo. STAFF is fixed text chosen
                ' by the Staff flag, and ProposerNRI is Yes when NoServiceTax is set. DOB becomes
                ' a #-delimited literal in month/day/year order; for example, 15 March 1980 gives
                ' #03/15/1980#.
                strInsertDataSQL(0) = "insert into QPE_LA_CUSTOMER_DETAILS (APPLICATION_FORM_NO,FIRST_NAME,LAST_NAME,DOB,GENDER,AGE,AGE_PROOF,MARITAL_STATUS,STAFF,ProposerNRI,DISTANCEMARKET) values(" _
            & "'" & 1 & "','" & SqlText(FirstName) & "','" & SqlText(LastName) & "',#" & CDate(DateOfBirth).ToString("MM\/dd\/yyyy", System.Globalization.CultureInfo.InvariantCulture) & "#,'" & SqlText(Gender) & "'," & Age & ",'" & SqlText(AgeProof) & "','" & SqlText(MaritalStatus) _
            & "','Yes','" & IIf(NoServiceTax = True, "Yes", "No") & "','" & strDistanceMarket & "')"
            Else
                strInsertDataSQL(0) = "insert into QPE_LA_CUSTOMER_DETAILS (APPLICATION_FORM_NO,FIRST_NAME,LAST_NAME,DOB,GENDER,AGE,AGE_PROOF,MARITAL_STATUS,STAFF,ProposerNRI,DISTANCEMARKET) values(" _
                & "'" & 1 & "','" & SqlText(FirstName) & "','" & SqlText(LastName) & "',#" & CDate(DateOfBirth).ToString("MM\/dd\/yyyy", System.Globalization.CultureInfo.InvariantCulture) & "#,'" & SqlText(Gender) & "'," & Age & ",'" & SqlText(AgeProof) & "','" & SqlText(MaritalStatus) _
                & "','No','" & IIf(NoServiceTax = True, "Yes", "No") & "','" & strDistanceMarket & "')"
            End If
        ElseIf QPEorPQS = "PQS" Then
            If ProdSeq = 1 Then
                If Staff Then
                    ' APPLICATION_DATE gets today's date as quoted text in the current culture's
                    ' format. DOB, by contrast, is a # literal in invariant month/day/year order.
                    strInsertDataSQL(0) = "insert into PQS_LA_CUSTOMER_DETAILS (APPLICATION_FORM_NO,APPLICATION_DATE,FIRST_NAME,LAST_NAME,DOB,GENDER,AGE,AGE_PROOF,MARITAL_STATUS,STAFF,ProposerNRI,DISTANCEMARKET) values('" & SqlText(AppNo) & "','" & Date.Today _
                & "','" & SqlText(FirstName) & "','" & SqlText(LastName) & "',#" & CDate(DateOfBirth).ToString("MM\/dd\/yyyy", System.Globalization.CultureInfo.InvariantCulture) & "#,'" & SqlText(Gender) & "'," & Age & ",'" & SqlText(AgeProof) & "','" & SqlText(MaritalStatus) _
                & "','Yes','" & IIf(NoServiceTax = True, "Yes", "No") & "','" & strDistanceMarket & "')"
                Else
                    strInsertDataSQL(0) = "insert into PQS_LA_CUSTOMER_DETAILS (APPLICATION_FORM_NO,APPLICATION_DATE,FIRST_NAME,LAST_NAME,DOB,GENDER,AGE,AGE_PROOF,MARITAL_STATUS,STAFF,ProposerNRI,DISTANCEMARKET) values('" & SqlText(AppNo) & "','" & Date.Today _
                & "','" & SqlText(FirstName) & "','" & SqlText(LastName) & "',#" & CDate(DateOfBirth).ToString("MM\/dd\/yyyy", System.Globalization.CultureInfo.InvariantCulture) & "#,'" & SqlText(Gender) & "'," & Age & ",'" & SqlText(AgeProof) & "','" & SqlText(MaritalStatus) _
                & "','No','" & IIf(NoServiceTax = True, "Yes", "No") & "','" & strDistanceMarket & "')"
                End If
            Else
                ' For later products the customer row already exists from sequence 1, so this slot
                ' is left blank.
                strInsertDataSQL(0) = ""
            End If

        End If

        'Insert Product Details
        Dim dNSAPChrg As Double    'Insert Non Std Age Proof charges in the table 
        ' dTotalFirstPremium fills T_PREMIUM_INSTALLMENT, and dTotalFirstPremium555 fills
        ' TOTAL_FIRST_PREMIUM, by their positions in the value lists below.
        Dim dTotalFirstPremium As Double
        Dim dTotalFirstPremium555 As Double

        'Mantis Item # 000-1362
        Dim strDateSQL() As String = {cmbPODPCMonth.Text, "/", cmbPODPCDay.Text, "/", cmbPODPCYear.Text}
        ' The date is built as month/day/year, for example 3/15/2014, and read month first
        ' whatever the culture. Date.Parse throws if the combos do not make a valid date.
        Dim dateSQL As Date = Date.Parse(String.Concat(strDateSQL), System.Globalization.CultureInfo.InvariantCulture)

        ' Only the first applicant row is checked. For a non-standard proof with dFinalPremium
        ' 10000 and dNSAPCharges 250, the installment column gets 10250 and the charge column gets
        ' 250; for "Standard" they get 10000 and 0.
        If dstLocal.Tables("applicant").Rows(0)("ageProofType") = "Standard" Then
            dNSAPChrg = 0
            dTotalFirstPremium = dFinalPremium
            dTotalFirstPremium555 = dTotalFirstPremWOXRT
        Else
            dNSAPChrg = dNSAPCharges
            dTotalFirstPremium = dFinalPremium + dNSAPCharges
            dTotalFirstPremium555 = dTotalFirstPremXRT
        End If

        If Common.B_OBTERO_SaleChannel = False Then
            strSalesChannel = cmbSalesChannel.Text
        Else
            strSalesChannel = cmbSalesChannel.Text
        End If
        If QPEorPQS = "QPE" Then
            ' The QPE row uses form number '1', application number 'APP1' and a fixed product
            ' name. CDbl throws if any of the sum assured, term or rider text boxes is blank or
            ' not numeric. The closing parenthesis is left off here and added once for both modes
            ' after the PQS values are appended.
            strInsertDataSQL(1) = "insert into QPE_LA_PRODUCT_DETAILS (APPLICATION_FORM_NO, PROD_SEQUENCE, APPLICATION_NUMBER, PRODUCT_CODE, " _
            & "PROD_NAME, MODEOFPAYMENT, BASEPLANSUMASSURED, PRODUCTTERM, T_AMOUNTOFCOVER, T_COVERAGETERM, T_COVERAGETILLAGE, ADBR_SA, " _
            & "ADBR_TERM, T_ADBR_COVERAGE_TILL_AGE, ABR_SA, ABR_TERM, T_ABR_COVERAGE_TILL_AGE, CIR_SA, CIR_TERM, T_CIR_COVERAGE_TILL_AGE, POLICY_COMMENCE_DATE, " _
            & "BASEPREMIUM, T_ADBR_PREMIUM, T_ABR_PREMIUM, T_CIR_PREMIUM, NONSTDAGEPROOFEXTRA, T_PREMIUM_INSTALLMENT,SERVICETAX,EDUCESS,PREMIUMARREAR,STANDEDUCESSARREARS, INTERESTAMOUNT, TOTAL_FIRST_PREMIUM, " _
            & "ECSCITY_UI,SALESCHANNEL) values('" _
            & 1 & "'," & ProdSeq & ",'" & "APP" & 1 & "','" & SqlText(strProductCode) _
            & "','" & "Cash Bak" _
            & "','" & SqlText(cmbPODPaymentMode.Text) _
            & "'," & CDbl(txtPODSumAssured.Text) _
            & "," & CDbl(cmbPODTermofIllustration.Text) _
            & "," & CDbl(txtFRDRiderSumAssured1.Text) _
            & "," & CDbl(txtFRDRiderCoverageTerm1.Text) _
            & "," & CDbl(txtFRDRiderCoverageAge1.Text) _
            & "," & CDbl(txtFRDRiderSumAssured2.Text) _
            & "," & CDbl(txtFRDRiderCoverageTerm2.Text) _
            & "," & CDbl(txtFRDRiderCoverageAge2.Text) _
            & "," & CDbl(txtFRDRiderSumAssured3.Text) _
            & "," & CDbl(txtFRDRiderCoverageTerm3.Text) _
            & "," & CDbl(txtFRDRiderCoverageAge3.Text) _
            & "," & CDbl(txtFRDRiderSumAssured4.Text) _
            & "," & CDbl(txtFRDRiderCoverageTerm4.Text) _
            & "," & CDbl(txtFRDRiderCoverageAge4.Text) _
            & ",#" & dateSQL.ToString("MM\/dd\/yyyy", System.Globalization.CultureInfo.InvariantCulture) & "#," & dBase_PremAmt _
             & "," & dADBR_PremAmt _
             & "," & dABR_PremAmt _
             & "," & dCIBR_PremAmt _
            & "," & dNSAPChrg _
            & "," & dTotalFirstPremium _
            & "," & dServiceTax _
            & "," & dEduCess _
            & "," & dPremiumArrear _
            & "," & dSTEduCessArrear _
            & "," & dInterestAmount _
            & "," & dTotalFirstPremium555 _
            & ",'" & SqlText(cmbPODECSCity.Text) _
            & "','" & SqlText(strSalesChannel) & "'"

        ElseIf QPEorPQS = "PQS" Then
            ' The PQS row writes AppNo to both APPLICATION_FORM_NO and APPLICATION_NUMBER. The
            ' update in slot 3 later replaces the application number with the one from the
            ' products table. The value list stops after the ECS city, and the remaining values
            ' are appended below.
            strInsertDataSQL(1) = "insert into PQS_LA_PRODUCT_DETAILS (state,APPLICATION_FORM_NO, PROD_SEQUENCE, APPLICATION_NUMBER, PRODUCT_CODE, " _
            & "PROD_NAME, MODEOFPAYMENT, BASEPLANSUMASSURED, PRODUCTTERM, T_AMOUNTOFCOVER, T_COVERAGETERM, T_COVERAGETILLAGE, ADBR_SA, " _
            & "ADBR_TERM, T_ADBR_COVERAGE_TILL_AGE, ABR_SA, ABR_TERM, T_ABR_COVERAGE_TILL_AGE, CIR_SA, CIR_TERM, T_CIR_COVERAGE_TILL_AGE, POLICY_COMMENCE_DATE, " _
            & "BASEPREMIUM, T_ADBR_PREMIUM, T_ABR_PREMIUM, T_CIR_PREMIUM, NONSTDAGEPROOFEXTRA, T_PREMIUM_INSTALLMENT,SERVICETAX,EDUCESS,PREMIUMARREAR,STANDEDUCESSARREARS, INTERESTAMOUNT, TOTAL_FIRST_PREMIUM, " _
            & "ECSCITY_UI, ADDRESS_PROOF,IDENTITY_PROOF,PIN_CODE,MICR_CODE,HT_WT,INCOME_PROOF,EBI_PROOF,NOM_AP, COLLECTEDPRODUCTFPD, " _
            & "MODEOFPAYMENTFPD,SALESCHANNEL) values(" _
             & 1 & ",'" & SqlText(AppNo) _
             & "'," & ProdSeq & ",'" & SqlText(AppNo) _
             & "','" & SqlText(strProductCode) _
             & "','" & "Cash Bak" _
             & "','" & SqlText(cmbPODPaymentMode.Text) _
             & "'," & CDbl(txtPODSumAssured.Text) _
             & "," & CDbl(cmbPODTermofIllustration.Text) _
             & "," & CDbl(txtFRDRiderSumAssured1.Text) _
             & "," & CDbl(txtFRDRiderCoverageTerm1.Text) _
             & "," & CDbl(txtFRDRiderCoverageAge1.Text) _
             & "," & CDbl(txtFRDRiderSumAssured2.Text) _
             & "," & CDbl(txtFRDRiderCoverageTerm2.Text) _
             & "," & CDbl(txtFRDRiderCoverageAge2.Text) _
             & "," & CDbl(txtFRDRiderSumAssured3.Text) _
             & "," & CDbl(txtFRDRiderCoverageTerm3.Text) _
             & "," & CDbl(txtFRDRiderCoverageAge3.Text) _
             & "," & CDbl(txtFRDRiderSumAssured4.Text) _
             & "," & CDbl(txtFRDRiderCoverageTerm4.Text) _
             & "," & CDbl(txtFRDRiderCoverageAge4.Text) _
             & ",#" & dateSQL.ToString("MM\/dd\/yyyy", System.Globalization.CultureInfo.InvariantCulture) & "#," & dBase_PremAmt _
             & "," & dADBR_PremAmt _
             & "," & dABR_PremAmt _
             & "," & dCIBR_PremAmt _
            & "," & dNSAPChrg _
            & "," & dTotalFirstPremium _
            & "," & dServiceTax _
            & "," & dEduCess _
            & "," & dPremiumArrear _
            & "," & dSTEduCessArrear _
            & "," & dInterestAmount _
            & "," & dTotalFirstPremium555 _
            & ",'" & SqlText(cmbPODECSCity.Text) _
            & "'"
        End If
        If Common.B_OBTERO_SaleChannel = False Then
            strSalesChannel = cmbSalesChannel.Text
        Else
            strSalesChannel = cmbSalesChannel.Text
        End If
        If QPEorPQS = "PQS" Then
            ' These appended values must follow the column order ADDRESS_PROOF through
            ' SALESCHANNEL given in the PQS insert. Adding or moving a column means changing both
            ' lists together.
            strInsertDataSQL(1) = strInsertDataSQL(1) _
            & ",'" & SqlText(AddressPhotoProof) & "'"
            strInsertDataSQL(1) = strInsertDataSQL(1) _
            & ",'" & SqlText(IdentityProof) & "'"
            strInsertDataSQL(1) = strInsertDataSQL(1) _
            & ",'" & SqlText(PinCode) & "'"
            strInsertDataSQL(1) = strInsertDataSQL(1) _
            & ",'" & SqlText(MicrCode) & "'"
            ' Document flags are stored as the text Submitted or Not Submitted.
            strInsertDataSQL(1) = strInsertDataSQL(1) _
            & IIf(IsHtWtSubmitted, ",'Submitted'", ",'Not Submitted'")
            'Mantis Issue : 3661
            strInsertDataSQL(1) = strInsertDataSQL(1) _
            & ",'" & SqlText(IncomeProof) & "'"
            'End of mantis Issue : 3661
            strInsertDataSQL(1) = strInsertDataSQL(1) _
            & IIf(IsSignedBI, ",'Submitted'", ",'Not Submitted'")
            strInsertDataSQL(1) = strInsertDataSQL(1) _
            & IIf(IsNomPropAppointee, ",'Submitted'", ",'Not Submitted'")
            ' TotalFPD is placed unquoted as a number in COLLECTEDPRODUCTFPD.
            strInsertDataSQL(1) = strInsertDataSQL(1) _
            & "," & TotalFPD
            strInsertDataSQL(1) = strInsertDataSQL(1) _
            & ",'" & SqlText(PayModeFPD) _
            & "','" & SqlText(strSalesChannel) _
            & "'"
        End If
        ' This closes the value list for both QPE and PQS statements.
        strInsertDataSQL(1) = strInsertDataSQL(1) & ")"

        If QPEorPQS = "QPE" Then
            strInsertDataSQL(2) = ""
        ElseIf QPEorPQS = "PQS" Then
            ' This always reads row 0 of finalApplicationDecision. It runs for every product
            ' sequence, so the customer decision is rewritten each time a product is saved.
            strInsertDataSQL(2) = "Update PQS_LA_CUSTOMER_DETAILS set " _
                        & "RuleName = '" & SqlText(dstLocal.Tables("finalApplicationDecision").Rows(0)("ruleName")) _
                        & "', Decision = '" & SqlText(dstLocal.Tables("finalApplicationDecision").Rows(0)("decision")) _
                        & "', Comment ='" & SqlText(dstLocal.Tables("finalApplicationDecision").Rows(0)("comment")) _
                        & "', Requirement = '" & SqlText(dstLocal.Tables("finalApplicationDecision").Rows(0)("requirement")) & "'" _
                        & " Where APPLICATION_FORM_NO = '" & SqlText(AppNo) & "'"
        End If

        Dim strPan As String
        If QPEorPQS = "QPE" Then
            strInsertDataSQL(3) = ""
        ElseIf QPEorPQS = "PQS" Then
            ' The first flag that is set wins, in the order PAN, then Form 60, then NRI
            ' declaration. The stored value is that check box's caption text; with none set, Pan
            ' is written empty.
            If IsPan = True Then
                strPan = ChkPan.Text
            ElseIf IsForm60 = True Then
                strPan = chkFrm60.Text
            ElseIf IsPanDeclarationNRI = True Then
                strPan = ChkNRI.Text
            Else
                strPan = ""
            End If

            ' Row ProdSeq - 1 is the zero-based decision for this product. The WHERE clause limits
            ' the update to the row just inserted for this form and sequence.
            strInsertDataSQL(3) = "Update PQS_LA_PRODUCT_DETAILS set " & "Pan='" & SqlText(strPan) & "', " _
                        & "RuleName = '" & SqlText(dstLocal.Tables("finalProductDecision").Rows(ProdSeq - 1)("ruleName")) _
                        & "', Decision = '" & SqlText(dstLocal.Tables("finalProductDecision").Rows(ProdSeq - 1)("decision")) _
                        & "', Comment ='" & SqlText(dstLocal.Tables("finalProductDecision").Rows(ProdSeq - 1)("comment")) _
                        & "', Requirement = '" & SqlText(dstLocal.Tables("finalProductDecision").Rows(ProdSeq - 1)("requirement")) _
                        & "', APPLICATION_NUMBER='" & SqlText(dstLocal.Tables("products").Rows(ProdSeq - 1)("applicationNumber")) & "'" _
                        & " Where APPLICATION_FORM_NO = '" & SqlText(AppNo) & "' and PROD_SEQUENCE = " & ProdSeq
        End If

        ' The inserts sit in the lower slots, so within this one call the updates in slots 2 and 3
        ' follow the rows they change.
        objDB.ExecuteNonSql(strInsertDataSQL)
        'Insert Rules Details 

        Dim strInsertBRESQL(1) As String
        Dim j As Integer
        ' The loop also runs in QPE mode, where each pass does nothing.
        For j = 0 To dstLocal.Tables("ruleDecisions").Rows.Count - 1

            If QPEorPQS = "QPE" Then

            ElseIf QPEorPQS = "PQS" Then
                ' products_Id is zero-based. For example, ProdSeq 2 matches rule rows with
                ' products_Id 1 and takes the application number from products row 1.
                If dstLocal.Tables("ruleDecisions").Rows(j)("products_Id") = (ProdSeq - 1) Then
                    strInsertBRESQL(0) = "Insert into PQS_BRE_DETAILS Values ('" _
                        & SqlText(dstLocal.Tables("products").Rows(ProdSeq - 1)("applicationNumber")) _
                        & "','" & SqlText(dstLocal.Tables("ruleDecisions").Rows(j)("ruleName")) _
                        & "','" & SqlText(dstLocal.Tables("ruleDecisions").Rows(j)("decision")) _
                        & "','" & SqlText(dstLocal.Tables("ruleDecisions").Rows(j)("comment")) _
                        & "','" & SqlText(dstLocal.Tables("ruleDecisions").Rows(j)("requirement")) & "')"
                Else
                    ' Rows belonging to other products leave a blank statement, but ExecuteNonSql
                    ' is still called for them.
                    strInsertBRESQL(0) = ""
                End If
                objDB.ExecuteNonSql(strInsertBRESQL)
            End If
        Next j

        Dim strInsertBRESQLFPD(1) As String
        If QPEorPQS = "QPE" Then

        ElseIf QPEorPQS = "PQS" Then
            ' One more rule row records the product's first premium, with a blank rule name and a
            ' fixed ACCEPTED decision.
            strInsertBRESQLFPD(0) = "Insert into PQS_BRE_DETAILS Values ('" _
                & SqlText(dstLocal.Tables("products").Rows(ProdSeq - 1)("applicationNumber")) _
                & "','" & "" _
                & "','" & "ACCEPTED" _
                & "','" & "Total First Premium" _
                & "','" & SqlText(dstLocal.Tables("products").Rows(ProdSeq - 1)("productFPD")) & "')"
            objDB.ExecuteNonSql(strInsertBRESQLFPD)
        End If

        ' This runs in both modes, so dsQPE must also hold a products table with a row at ProdSeq
        ' - 1.
        SetSummaryFPD(CStr(dstLocal.Tables("products").Rows(ProdSeq - 1)("productFPD")), CStr(AppNo))

        ' In QPE mode dstLocal refers to the same object as dsQPE, so that DataSet is disposed
        ' here as well.
        dstLocal.Dispose()
    End Sub

    'Doubles single quotes so that a text value can be placed inside a quoted SQL literal
    Private Shared Function SqlText(ByVal value As Object) As String
        ' Concatenating with an empty string turns Nothing into an empty string and lets
        ' non-string values such as DataRow fields pass through. For example, O'Brien becomes
        ' O''Brien.
        Return CStr(value & "").Replace("'", "''")
    End Function

End Class
