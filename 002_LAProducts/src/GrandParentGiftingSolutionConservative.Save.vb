Imports System.Data.OleDb
Imports System.Math
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports System.Net.Mail
Imports iTextSharp.text
Imports iTextSharp.text.pdf
Imports System.Data.SqlClient
Partial Public Class GrandParentGiftingSolutionConservative
    Inherits Product


    ''' <summary>
    ''' Builds SQL for the QPE or PQS path into the shared strInsertDataSQL array and runs it in one
    ''' ExecuteNonSql call. For PQS it also copies the rule-engine decisions from the XML at
    ''' strFilePath into the customer, product and BRE tables. It is called once per product, and
    ''' ProdSeq is 1-based.
    ''' </summary>
    Public Overrides Sub InsertApplicantData(ByVal QPEorPQS As String, Optional ByVal ProdSeq As Integer = 1)
        Dim intCount As XmlReadMode
        ' The payment mode text is read once here and stored as MODEOFPAYMENT.
        Dim strPaymentMode As String = cmbPaymentMode.Text
        Dim strPanDeclaration As String


        If QPEorPQS = "PQS" Then
            ' Only the first product clears earlier rows for this form number, so a second product
            ' (ProdSeq 2) adds to what the first one wrote instead of wiping it.
            If ProdSeq = 1 Then
                ' Single quotes are doubled throughout so that a value holding an apostrophe stays
                ' inside its SQL string literal.
                strDeleteExitingData(0) = "Delete * from PQS_LA_CUSTOMER_DETAILS where APPLICATION_FORM_NO='" & Replace(AppNo & "", "'", "''") & "'"
                strDeleteExitingData(1) = "Delete * from PQS_LA_PRODUCT_DETAILS where APPLICATION_FORM_NO='" & Replace(AppNo & "", "'", "''") & "'"
                ' BRE rows are keyed by "CM" + form number + "AP0101". For example, form 123456
                ' gives CM123456AP0101.
                strDeleteExitingData(2) = "Delete * from PQS_BRE_DETAILS where [APPLICATION_NO]='CM" & Replace(AppNo & "", "'", "''") & "AP0101'"
                objDB.ExecuteNonSql(strDeleteExitingData)
            End If
        End If
        If QPEorPQS = "QPE" Then
            If Staff Then
                ' QPE rows use the fixed form number '1'. The DOB is written between # delimiters
                ' in MM/dd/yyyy with the invariant culture, so the machine's date culture does not
                ' change the literal.
                strInsertDataSQL(0) = "insert into QPE_LA_CUSTOMER_DETAILS (APPLICATION_FORM_NO,APPLICATION_DATE," & _
                            "FIRST_NAME,LAST_NAME,DOB,GENDER,AGE,AGE_PROOF,MARITAL_STATUS,STAFF) values(" & _
                            "'" & 1 & "','" & Date.Today & "','" & Replace(FirstName & "", "'", "''") & "','" & Replace(LastName & "", "'", "''") & "',#" & CDate(DateOfBirth).ToString("MM\/dd\/yyyy", System.Globalization.CultureInfo.InvariantCulture) & "#,'" & Replace(Gender & "", "'", "''") & "'," & _
                            "" & Age & ",'" & Replace(AgeProof & "", "'", "''") & "','" & Replace(MaritalStatus & "", "'", "''") & "','Yes')"
            Else
                strInsertDataSQL(0) = "insert into QPE_LA_CUSTOMER_DETAILS (APPLICATION_FORM_NO,APPLICATION_DATE," & _
                             "FIRST_NAME,LAST_NAME,DOB,GENDER,AGE,AGE_PROOF,MARITAL_STATUS,STAFF) values(" & _
                             "'" & 1 & "','" & Date.Today & "','" & Replace(FirstName & "", "'", "''") & "','" & Replace(LastName & "", "'", "''") & "',#" & CDate(DateOfBirth).ToString("MM\/dd\/yyyy", System.Globalization.CultureInfo.InvariantCulture) & "#,'" & Replace(Gender & "", "'", "''") & "'," & _
                            "" & Age & ",'" & Replace(AgeProof & "", "'", "''") & "','" & Replace(MaritalStatus & "", "'", "''") & "','No')"
            End If
        ElseIf QPEorPQS = "PQS" Then
            ' The customer row is written only for the first product. Later products leave slot 0
            ' as an empty string.
            If ProdSeq = 1 Then
                If Staff Then
                    strInsertDataSQL(0) = "insert into PQS_LA_CUSTOMER_DETAILS (APPLICATION_FORM_NO,APPLICATION_DATE," & _
                           "FIRST_NAME,LAST_NAME,DOB,GENDER,AGE,AGE_PROOF,MARITAL_STATUS,STAFF) values(" & _
                           "'" & Replace(AppNo & "", "'", "''") & "','" & Date.Today & "','" & Replace(FirstName & "", "'", "''") & "','" & Replace(LastName & "", "'", "''") & "',#" & CDate(DateOfBirth).ToString("MM\/dd\/yyyy", System.Globalization.CultureInfo.InvariantCulture) & "#,'" & Replace(Gender & "", "'", "''") & "'," & _
                           "" & Age & ",'" & Replace(AgeProof & "", "'", "''") & "','" & Replace(MaritalStatus & "", "'", "''") & "','Yes')"

                Else
                    strInsertDataSQL(0) = "insert into PQS_LA_CUSTOMER_DETAILS (APPLICATION_FORM_NO,APPLICATION_DATE," & _
                                         "FIRST_NAME,LAST_NAME,DOB,GENDER,AGE,AGE_PROOF,MARITAL_STATUS,STAFF) values(" & _
                                         "'" & Replace(AppNo & "", "'", "''") & "','" & Date.Today & "','" & Replace(FirstName & "", "'", "''") & "','" & Replace(LastName & "", "'", "''") & "',#" & CDate(DateOfBirth).ToString("MM\/dd\/yyyy", System.Globalization.CultureInfo.InvariantCulture) & "#,'" & Replace(Gender & "", "'", "''") & "'," & _
                                         "" & Age & ",'" & Replace(AgeProof & "", "'", "''") & "','" & Replace(MaritalStatus & "", "'", "''") & "','No')"
                End If
            Else
                strInsertDataSQL(0) = ""
            End If

        End If

        If QPEorPQS = "QPE" Then

            ' The values list is left open. The shared appends further down supply the remaining
            ' columns in the same order as the column list, so adding a column means adding a
            ' value at the matching position. In this path PROTECTOR takes IncomeFundPer and
            ' PRESERVER takes MoneyMarketPer.
            strInsertDataSQL(1) = "insert into QPE_LA_PRODUCT_DETAILS (APPLICATION_FORM_NO,T_ADBR_PREMIUM, " & _
                                "T_ABR_PREMIUM, T_CIR_PREMIUM,LSRP_PORTFOLIO, " & _
            "PROD_SEQUENCE, APPLICATION_NUMBER, PRODUCT_CODE, PROD_NAME, MODEOFPAYMENT, " & _
            "TOTAL_FIRST_PREMIUM,MAXIMISER, BALANCER, PROTECTOR, PRESERVER,MULTIPLIER,RICH,FLEXIBAL,NAVA,NAVB,NAVC,RGF5,RGF10, " & _
            "ANNUALPREMIUM, PAYMENTTERM,BASEPLANSUMASSURED, PRODUCTTERM, MODALPREMIUM, ADBR_SA, CIR_SA, " & _
            "WOPR_SA, ADBR_TERM, CIR_TERM, WOPR_TERM,SalesChannel,ECSCITY_UI, ECSCITY_NAME," + _
            "MAXIMISER2, BALANCER2, PROTECTOR2, PRESERVER2,MULTIPLIER2,RICH2,FLEXIBAL2,MAXIMISER5,MAXIMISER52,CHILDAGEATENTRY,PREMIUMARREAR,T_PREMIUM_INSTALLMENT,SERVICETAX,EDUCESS)" + _
            " values(" & _
            "'" & 1 & "',0,0," & 0 & ",'" & "Fixed" & "'," & ProdSeq & ",'" & "APP" & 1 & "','" & Replace(strProductCode & "", "'", "''") & "','" & Replace(StrProductName & "", "'", "''") & "','" & Replace(strPaymentMode & "", "'", "''") & "'," & _
            "" & txtModalPremium.Text & "," & 0 & "," & 0 & "," & IncomeFundPer & "," & MoneyMarketPer & "," & _
            "" & 0 & "," & 0 & "," & 0 & "," & 0 & "," & _
            "" & 0 & "," & 0 & "," & 0 & "," & 0 & "," & _
            "" & txtModalPremium.Text & "," & Integer.Parse(ppt) & "," & 0


        ElseIf QPEorPQS = "PQS" Then
            ' The fund columns get the EbiInput fractions times 100; for example, 0.25 is stored
            ' as 25. The first-premium and sum-assured values add both products' figures.
            strInsertDataSQL(1) = "insert into PQS_LA_PRODUCT_DETAILS (state,APPLICATION_FORM_NO,T_ADBR_PREMIUM, " & _
            "T_ABR_PREMIUM, T_CIR_PREMIUM,LSRP_PORTFOLIO, " & _
            "PROD_SEQUENCE, APPLICATION_NUMBER, PRODUCT_CODE, PROD_NAME, MODEOFPAYMENT, " & _
            "TOTAL_FIRST_PREMIUM, ANNUALPREMIUM,MAXIMISER, BALANCER, PROTECTOR, PRESERVER,MULTIPLIER,RICH,FLEXIBAL,NAVA,NAVB,NAVC,RGF5,RGF10, " & _
            "PAYMENTTERM,BASEPLANSUMASSURED, ADDRESS_PROOF,IDENTITY_PROOF,PIN_CODE,MICR_CODE,HT_WT,INCOME_PROOF,EBI_PROOF,NOM_AP, COLLECTEDPRODUCTFPD, MODEOFPAYMENTFPD, " & _
            "PRODUCTTERM, MODALPREMIUM, ADBR_SA, CIR_SA, " & _
            "WOPR_SA, ADBR_TERM, CIR_TERM, WOPR_TERM,SalesChannel,ECSCITY_UI, ECSCITY_NAME," + _
            "MAXIMISER2, BALANCER2, PROTECTOR2, PRESERVER2,MULTIPLIER2,RICH2,FLEXIBAL2,MAXIMISER5,MAXIMISER52,CHILDAGEATENTRY,PREMIUMARREAR,T_PREMIUM_INSTALLMENT,SERVICETAX,EDUCESS)" + _
            " values(" & _
            "" & 1 & ",'" & Replace(AppNo & "", "'", "''") & "',0,0," & 0 & ",'" & "Fixed" & "'," & ProdSeq & ",'" & Replace(AppNo & "", "'", "''") & "','" & Replace(strProductCode & "", "'", "''") & "','" & Replace(StrProductName & "", "'", "''") & "','" & Replace(strPaymentMode & "", "'", "''") & "'," & _
            "" & dblProduct1TotalPremium + dblProduct2TotalPremium & "," & txtAnnualPremium.Text & "," & EbiInput.MultiCapGrowthPCT * 100 & "," & EbiInput.MultiCapBalPCT * 100 & "," & EbiInput.IncomePCT * 100 & "," & _
            "" & EbiInput.MoneyMarketPCT * 100 & "," & EbiInput.BluechipPCT * 100 & "," & EbiInput.OpportunityPCT * 100 & "," & EbiInput.MaximizerPCT * 100 & "," & _
            "" & 0 & "," & 0 & "," & 0 & "," & 0 & "," & _
            "" & 0 & "," & Integer.Parse(EbiInput.PremiumPaymentTerm) & "," & dblProduct1SumAssured + dblProduct2SumAssured & ""

        End If

        ' These ten values fill the PQS-only columns from ADDRESS_PROOF to MODEOFPAYMENTFPD, which
        ' come straight after BASEPLANSUMASSURED.
        If QPEorPQS = "PQS" Then
            strInsertDataSQL(1) = strInsertDataSQL(1) & ",'" & Replace(AddressPhotoProof & "", "'", "''") & "'"
            strInsertDataSQL(1) = strInsertDataSQL(1) & ",'" & Replace(IdentityProof & "", "'", "''") & "'"
            strInsertDataSQL(1) = strInsertDataSQL(1) & ",'" & Replace(PinCode & "", "'", "''") & "'"
            strInsertDataSQL(1) = strInsertDataSQL(1) & ",'" & Replace(MicrCode & "", "'", "''") & "'"
            strInsertDataSQL(1) = strInsertDataSQL(1) & IIf(IsHtWtSubmitted, ",'Submitted'", ",'Not Submitted'")
            strInsertDataSQL(1) = strInsertDataSQL(1) & ",'" & Replace(IncomeProof & "", "'", "''") & "'"
            strInsertDataSQL(1) = strInsertDataSQL(1) & IIf(IsSignedBI, ",'Submitted'", ",'Not Submitted'")
            strInsertDataSQL(1) = strInsertDataSQL(1) & IIf(IsNomPropAppointee, ",'Submitted'", ",'Not Submitted'")
            ' TotalFPD goes in without quotes, so it has to be numeric text. Validate_LA rejects
            ' an empty value.
            strInsertDataSQL(1) = strInsertDataSQL(1) & "," & TotalFPD
            strInsertDataSQL(1) = strInsertDataSQL(1) & ",'" & Replace(PayModeFPD & "", "'", "''") & "'"
        End If


        ' From here the values are shared by both paths: PRODUCTTERM, then MODALPREMIUM, then six
        ' zeros for the rider sums and terms.
        strInsertDataSQL(1) = strInsertDataSQL(1) & "," & EbiInput.Term
        strInsertDataSQL(1) = strInsertDataSQL(1) & "," & txtModalPremium.Text

        strInsertDataSQL(1) = strInsertDataSQL(1) & "," & 0
        strInsertDataSQL(1) = strInsertDataSQL(1) & "," & 0
        strInsertDataSQL(1) = strInsertDataSQL(1) & "," & 0
        strInsertDataSQL(1) = strInsertDataSQL(1) & "," & 0
        strInsertDataSQL(1) = strInsertDataSQL(1) & "," & 0
        strInsertDataSQL(1) = strInsertDataSQL(1) & "," & 0
        strInsertDataSQL(1) = strInsertDataSQL(1) & ",'" & Replace(cmbSalesChannel.Text & "", "'", "''") & "'"
        ' The ECS city is filled only for Monthly-ECS and goes into both ECSCITY_UI and
        ' ECSCITY_NAME. The quote that closes one value and opens the next is split across these
        ' lines.
        strInsertDataSQL(1) = strInsertDataSQL(1) & ",'" & Replace(IIf(cmbPaymentMode.Text = "Monthly-ECS", cmbPODECSCity.Text, "") & "", "'", "''")
        strInsertDataSQL(1) = strInsertDataSQL(1) & "','" & Replace(IIf(cmbPaymentMode.Text = "Monthly-ECS", cmbPODECSCity.Text, "") & "", "'", "''")
        ' Nine zeros fill MAXIMISER2 through MAXIMISER52.
        strInsertDataSQL(1) = strInsertDataSQL(1) & "'," & 0
        strInsertDataSQL(1) = strInsertDataSQL(1) & "," & 0
        strInsertDataSQL(1) = strInsertDataSQL(1) & "," & 0
        strInsertDataSQL(1) = strInsertDataSQL(1) & "," & 0
        strInsertDataSQL(1) = strInsertDataSQL(1) & "," & 0
        strInsertDataSQL(1) = strInsertDataSQL(1) & "," & 0
        strInsertDataSQL(1) = strInsertDataSQL(1) & "," & 0
        strInsertDataSQL(1) = strInsertDataSQL(1) & "," & 0
        strInsertDataSQL(1) = strInsertDataSQL(1) & "," & 0
        ' This fills CHILDAGEATENTRY with the premium payment term.
        strInsertDataSQL(1) = strInsertDataSQL(1) & "," & EbiInput.PremiumPaymentTerm
        ' PREMIUMARREAR is the sum of both products' service tax and cess. For example, taxes of
        ' 100 and 50 with cess of 2 and 1 give 153.
        strInsertDataSQL(1) = strInsertDataSQL(1) & "," & dblServiceTax1 + dblServiceTax2 + dblEduCess1 + dblEduCess2
        strInsertDataSQL(1) = strInsertDataSQL(1) & "," & dblProduct1Premium + dblProduct2Premium
        strInsertDataSQL(1) = strInsertDataSQL(1) & "," & dblServiceTax1 + dblServiceTax2
        strInsertDataSQL(1) = strInsertDataSQL(1) & "," & dblEduCess1 + dblEduCess2
        strInsertDataSQL(1) = strInsertDataSQL(1) & ")"

        Dim dsXMLInput As New DataSet

        ' QPE reuses the dsQPE dataset that is already loaded. PQS parses the rule-engine XML
        ' file, and ReadXml returns an XmlReadMode, not a row count.
        If QPEorPQS = "QPE" Then
            dsXMLInput = dsQPE
        Else
            intCount = dsXMLInput.ReadXml(strFilePath)
        End If

        If QPEorPQS = "QPE" Then
            strInsertDataSQL(2) = ""
        ElseIf QPEorPQS = "PQS" Then
            ' This takes row 0 of finalApplicationDecision and throws if that table is missing or
            ' empty. It updates the customer row that slot 0 inserts, so it relies on the array
            ' running in index order.
            strInsertDataSQL(2) = "Update PQS_LA_CUSTOMER_DETAILS set RuleName = '" & Replace(dsXMLInput.Tables("finalApplicationDecision").Rows(0)("ruleName") & "", "'", "''") & "', Decision = '" & Replace(dsXMLInput.Tables("finalApplicationDecision").Rows(0)("decision") & "", "'", "''") & "', Comment ='" & Replace(dsXMLInput.Tables("finalApplicationDecision").Rows(0)("comment") & "", "'", "''") & "', Requirement = '" & Replace(dsXMLInput.Tables("finalApplicationDecision").Rows(0)("requirement") & "", "'", "''") & "' Where APPLICATION_FORM_NO = '" & Replace(AppNo & "", "'", "''") & "'"
        End If

        If QPEorPQS = "QPE" Then
            strInsertDataSQL(3) = ""
        ElseIf QPEorPQS = "PQS" Then
            ' PAN takes precedence over Form 60, and Form 60 over the NRI declaration. The caption
            ' of the matching checkbox is what gets stored.
            If IsPan = True Then
                strPanDeclaration = ChkPan.Text
            ElseIf IsForm60 = True Then
                strPanDeclaration = chkFrm60.Text
            ElseIf IsPanDeclarationNRI = True Then
                strPanDeclaration = ChkNRI.Text
            Else
                strPanDeclaration = ""
            End If
            ' Product decisions are read from row ProdSeq - 1, so product 2 reads row 1. The
            ' update also replaces APPLICATION_NUMBER with the products row's applicationNumber,
            ' and it matches on both form number and PROD_SEQUENCE so that only this product's row
            ' changes.
            strInsertDataSQL(3) = "Update PQS_LA_PRODUCT_DETAILS set Pan='" & Replace(strPanDeclaration & "", "'", "''") & "',RuleName = '" & Replace(dsXMLInput.Tables("finalProductDecision").Rows(ProdSeq - 1)("ruleName") & "", "'", "''") & "', Decision = '" & Replace(dsXMLInput.Tables("finalProductDecision").Rows(ProdSeq - 1)("decision") & "", "'", "''") & "', Comment ='" & Replace(dsXMLInput.Tables("finalProductDecision").Rows(ProdSeq - 1)("comment") & "", "'", "''") & "', Requirement = '" & Replace(dsXMLInput.Tables("finalProductDecision").Rows(ProdSeq - 1)("requirement") & "", "'", "''") & "', APPLICATION_NUMBER='" & Replace(dsXMLInput.Tables("products").Rows(ProdSeq - 1)("applicationNumber") & "", "'", "''") & "' Where APPLICATION_FORM_NO = '" & Replace(AppNo & "", "'", "''") & "' and PROD_SEQUENCE = " & ProdSeq
        End If
        objDB.ExecuteNonSql(strInsertDataSQL)
        ' Only element 0 is ever set; element 1 stays Nothing.
        Dim strInsertDataBRE(1) As String
        For intRowIndex = 0 To dsXMLInput.Tables("ruleDecisions").Rows.Count - 1
            If QPEorPQS = "QPE" Then

            ElseIf QPEorPQS = "PQS" Then
                ' products_Id is the column DataSet.ReadXml adds to link nested ruleDecisions rows
                ' to their parent products row, counting from 0. ProdSeq 1 therefore matches
                ' products_Id 0. A row for another product still calls ExecuteNonSql, with an
                ' empty string.
                If dsXMLInput.Tables("ruleDecisions").Rows(intRowIndex)("products_Id") = ProdSeq - 1 Then
                    strInsertDataBRE(0) = "Insert into PQS_BRE_DETAILS Values ('" & Replace(dsXMLInput.Tables("products").Rows(ProdSeq - 1)("applicationNumber") & "", "'", "''") & "','" & Replace(dsXMLInput.Tables("ruleDecisions").Rows(intRowIndex)("ruleName") & "", "'", "''") & "','" & Replace(dsXMLInput.Tables("ruleDecisions").Rows(intRowIndex)("decision") & "", "'", "''") & "','" & Replace(dsXMLInput.Tables("ruleDecisions").Rows(intRowIndex)("comment") & "", "'", "''") & "','" & Replace(dsXMLInput.Tables("ruleDecisions").Rows(intRowIndex)("requirement") & "", "'", "''") & "')"
                Else
                    strInsertDataBRE(0) = ""
                End If
                objDB.ExecuteNonSql(strInsertDataBRE)
            End If
        Next
        Dim strInsertFTP(1) As String
        If QPEorPQS = "QPE" Then

        ElseIf QPEorPQS = "PQS" Then

            ' After the rule rows, one more BRE row records this product's first premium deposit.
            ' It has an empty rule name, the decision ACCEPTED and the comment Total First
            ' Premium.
            strInsertFTP(0) = "Insert into PQS_BRE_DETAILS Values ('" & Replace(dsXMLInput.Tables("products").Rows(ProdSeq - 1)("applicationNumber") & "", "'", "''") & "','','ACCEPTED','Total First Premium','" & Replace(dsXMLInput.Tables("products").Rows(ProdSeq - 1)("productFPD") & "", "'", "''") & "')"
            objDB.ExecuteNonSql(strInsertFTP)
        End If
        ' This runs on both paths and reads productFPD from row ProdSeq - 1. CStr throws if that
        ' cell is DBNull.
        SetSummaryFPD(CStr(dsXMLInput.Tables("products").Rows(ProdSeq - 1)("productFPD")), AppNo)
        dsXMLInput.Dispose()
    End Sub


End Class
