' Saves one product of a proposal by building SQL text into the class's statement arrays and
' running it through objDB.ExecuteNonSql. On the PQS path, the call with ProdSeq 1 clears earlier
' rows for AppNo and writes the customer row. Each PQS call then writes its product row, loads
' rule-engine results from the XML file at strFilePath, copies the application and product
' decisions onto those rows, and adds per-rule and first-premium detail rows. The QPE path writes
' its customer row with a fixed form number and takes its decisions from dsQPE. Text from fields,
' controls and the DataSet passes through SqlText before being spliced in.
#Region "Directives"
Option Strict Off
Imports CrystalDecisions.Shared
Imports CrystalDecisions.CrystalReports
Imports CrystalDecisions.ReportSource
Imports CrystalDecisions.CrystalReports.Engine
Imports System.Data.SqlClient
Imports System.Data
Imports System.Drawing
Imports System.Drawing.Imaging
Imports System.Drawing.Drawing2D
Imports Microsoft.VisualBasic
#End Region

Partial Public Class ShubhVivahSolution
    Inherits Product

#Region "Functions"

#Region "Insert Data Into DB"
    ''' <summary>
    ''' Makes a value usable inside a single-quoted SQL literal by doubling each apostrophe, so
    ''' O'Brien becomes O''Brien. Convert.ToString turns Nothing into an empty string, so a missing
    ''' value is stored as ''.
    ''' </summary>
    Private Shared Function SqlText(ByVal value As Object) As String
        Return Convert.ToString(value).Replace("'", "''")
    End Function

    ''' <summary>
    ''' Callers must use ProdSeq 1 first for a PQS application, because only that call deletes old
    ''' rows and inserts the customer row that later updates target. ProdSeq also selects row
    ''' ProdSeq - 1 of the DataSet's products and finalProductDecision tables, so ProdSeq 2 reads
    ''' row 1.
    ''' </summary>
    Public Sub InsertApplicantData1(ByVal QPEorPQS As String, ByVal term As Integer, ByVal PPterm As Integer, ByVal SA As Double, ByVal Prem As Double, ByVal strProd_name As String, ByVal strProductCode1 As String, Optional ByVal ProdSeq As Integer = 1)
        Dim PremPayTerm As String
        Dim iIncomeFundPer As Integer
        Dim ModeOfPayment As String = cmbPODPaymentMode.Text
        Dim DistanceMarkt As String
        ' DistanceMarket is converted with Convert.ToBoolean and stored as the literal Yes or No
        ' rather than as a boolean.
        If Convert.ToBoolean(DistanceMarket) = True Then
            DistanceMarkt = "Yes"
        Else
            DistanceMarkt = "No"
        End If
        ''''''''''''Fund Related
        If ProdSeq = 1 Then
            ' For the first product the fund split is all-or-nothing: "Income Fund" puts 100 into
            ' IncomeFundPer, which lands in the PROTECTOR column, and any other choice puts 100
            ' into MoneyMarketPer, which lands in PRESERVER.
            If cmbFunds.Text = "Income Fund" Then
                IncomeFundPer = 100
                MoneyMarketPer = 0
            Else
                MoneyMarketPer = 100
                IncomeFundPer = 0
            End If
        Else
            ' Later products take their split from the class field iTerm, not the term argument.
            ' They store 100 in NAVB only when iTerm is 10, and they zero both class-level fund
            ' fields.
            If iTerm = 10 Then
                iIncomeFundPer = 100
            Else
                iIncomeFundPer = 0
            End If
            MoneyMarketPer = 0
            IncomeFundPer = 0
        End If

        If QPEorPQS = "PQS" Then
            If ProdSeq = 1 Then
                ' Clears the customer, product and rule-detail rows so that saving the same
                ' application again replaces rather than duplicates. The rule-detail keys are six
                ' fixed suffixes appended to "CM" plus the application number.
                strDeleteExitingData(0) = "Delete * from PQS_LA_CUSTOMER_DETAILS where APPLICATION_FORM_NO='" & SqlText(AppNo) & "'"
                strDeleteExitingData(1) = "Delete * from PQS_LA_PRODUCT_DETAILS where APPLICATION_FORM_NO='" & SqlText(AppNo) & "'"
                strDeleteExitingData(2) = "Delete * from PQS_BRE_DETAILS where [APPLICATION_NO] IN('CM" & SqlText(AppNo) & "AR0201" & "','CM" & SqlText(AppNo) & "AR0202','CM" & SqlText(AppNo) & "AR0203','CM" & SqlText(AppNo) & "AS0201','CM" & SqlText(AppNo) & "AS0202','CM" & SqlText(AppNo) & "AS0203')"
                objDB.ExecuteNonSql(strDeleteExitingData)
            End If
        End If

        ' NoServiceTax is written into the ProposerNRI column as Yes or No.
        Dim NoSvcTax As String = "No"
        If NoServiceTax Then
            NoSvcTax = "Yes"
        End If

        If QPEorPQS = "QPE" Then
            If Staff Then
                ' QPE rows always use '1' as the form number instead of AppNo. The date of birth
                ' is a #-delimited literal in invariant month/day/year order, so the result does
                ' not depend on the machine's culture.
                strInsertDataSQL(0) = "insert into QPE_LA_CUSTOMER_DETAILS (APPLICATION_FORM_NO,FIRST_NAME,LAST_NAME,DOB,GENDER,AGE,AGE_PROOF,MARITAL_STATUS,STAFF,ProposerNRI,DISTANCEMARKET) values('" + CStr(1) + "','" & SqlText(FirstName) & "','" & SqlText(LastName) & "',#" & CDate(DateOfBirth).ToString("MM\/dd\/yyyy", System.Globalization.CultureInfo.InvariantCulture) & "#,'" & SqlText(Gender) & "'," & Age & ",'" & SqlText(AgeProof) & "','" & SqlText(MaritalStatus) & "','Yes','" & NoSvcTax & "','" & DistanceMarkt & "')"
            Else
                strInsertDataSQL(0) = "insert into QPE_LA_CUSTOMER_DETAILS (APPLICATION_FORM_NO,FIRST_NAME,LAST_NAME,DOB,GENDER,AGE,AGE_PROOF,MARITAL_STATUS,STAFF,ProposerNRI,DISTANCEMARKET) values('" + CStr(1) + "','" & SqlText(FirstName) & "','" & SqlText(LastName) & "',#" & CDate(DateOfBirth).ToString("MM\/dd\/yyyy", System.Globalization.CultureInfo.InvariantCulture) & "#,'" & SqlText(Gender) & "'," & Age & ",'" & SqlText(AgeProof) & "','" & SqlText(MaritalStatus) & "','No','" & NoSvcTax & "','" & DistanceMarkt & "')"
            End If
        ElseIf QPEorPQS = "PQS" Then
            If ProdSeq = 1 Then
                If Staff Then
                    ' APPLICATION_DATE instead concatenates Date.Today with the current culture's
                    ' default formatting.
                    strInsertDataSQL(0) = "insert into PQS_LA_CUSTOMER_DETAILS (APPLICATION_FORM_NO,APPLICATION_DATE,FIRST_NAME,LAST_NAME,DOB,GENDER,AGE,AGE_PROOF,MARITAL_STATUS,STAFF,ProposerNRI,DISTANCEMARKET) values('" & SqlText(AppNo) & "','" & Date.Today & "','" & SqlText(FirstName) & "','" & SqlText(LastName) & "',#" & CDate(DateOfBirth).ToString("MM\/dd\/yyyy", System.Globalization.CultureInfo.InvariantCulture) & "#,'" & SqlText(Gender) & "'," & Age & ",'" & SqlText(AgeProof) & "','" & SqlText(MaritalStatus) & "','Yes','" & NoSvcTax & "','" & DistanceMarkt & "')"
                Else
                    strInsertDataSQL(0) = "insert into PQS_LA_CUSTOMER_DETAILS (APPLICATION_FORM_NO,APPLICATION_DATE,FIRST_NAME,LAST_NAME,DOB,GENDER,AGE,AGE_PROOF,MARITAL_STATUS,STAFF,ProposerNRI,DISTANCEMARKET) values('" & SqlText(AppNo) & "','" & Date.Today & "','" & SqlText(FirstName) & "','" & SqlText(LastName) & "',#" & CDate(DateOfBirth).ToString("MM\/dd\/yyyy", System.Globalization.CultureInfo.InvariantCulture) & "#,'" & SqlText(Gender) & "'," & Age & ",'" & SqlText(AgeProof) & "','" & SqlText(MaritalStatus) & "','No','" & NoSvcTax & "','" & DistanceMarkt & "')"
                End If
            Else
                ' Later products leave the customer statement empty, so only the first PQS call
                ' creates the customer row.
                strInsertDataSQL(0) = ""
            End If
        End If

        ' Only terms of 5, 7 and 10 are mapped. Any other value leaves PremPayTerm as Nothing,
        ' which SqlText stores as an empty Premium_Option.
        If PPterm = 5 Then
            PremPayTerm = "Limited Pay 5"
        ElseIf PPterm = 7 Then
            PremPayTerm = "Limited Pay 7"
        ElseIf PPterm = 10 Then
            PremPayTerm = "Limited Pay 10"
        End If

        Dim iSerTaxE05 As Integer = 0
        If strProductCode1 = "E05" Then
            ' Totals the premium plus the separately rounded service tax and cess. For example, if
            ' the two helpers gave 1030.4 and 30.9 on a 10000 premium, the stored total would be
            ' 10000 + 1030 + 31 = 11061.
            iSerTaxE05 = Math.Round(GSIP_Premium + Math.Round(GetServiceTax_Trad(GSIP_Premium)) + Math.Round(GetEducationCess_Trad(GSIP_Premium)))
        End If

        If QPEorPQS = "QPE" Then
        ElseIf QPEorPQS = "PQS" Then
            If strProductCode1 = "E05" Then
                ' The E05 statement is left open after SALESCHANNEL. The document and FPD values
                ' appended below fill its last ten columns, and a lone ")" then closes it.
                strInsertDataSQL(1) = "insert into PQS_LA_PRODUCT_DETAILS (state,APPLICATION_FORM_NO, PROD_SEQUENCE, APPLICATION_NUMBER, PRODUCT_CODE, PROD_NAME, MODEOFPAYMENT, BASEPLANSUMASSURED, PRODUCTTERM, T_AMOUNTOFCOVER, T_COVERAGETERM, CHILDAGEATENTRY, ADBR_SA, ADBR_TERM, T_ADBR_COVERAGE_TILL_AGE, ABR_SA, ABR_TERM, T_ABR_COVERAGE_TILL_AGE, CIR_SA, CIR_TERM, T_CIR_COVERAGE_TILL_AGE, POLICY_COMMENCE_DATE, BASEPREMIUM, T_ADBR_PREMIUM, T_ABR_PREMIUM, T_CIR_PREMIUM, NONSTDAGEPROOFEXTRA, T_PREMIUM_INSTALLMENT,SERVICETAX,EDUCESS,PREMIUMARREAR,STANDEDUCESSARREARS, INTERESTAMOUNT, TOTAL_FIRST_PREMIUM, ECSCITY_UI, SALESCHANNEL, ADDRESS_PROOF,IDENTITY_PROOF,PIN_CODE,MICR_CODE,HT_WT,INCOME_PROOF,EBI_PROOF,NOM_AP, COLLECTEDPRODUCTFPD, MODEOFPAYMENTFPD) values(" + CStr(1) + ",'" & SqlText(AppNo) & "'," & ProdSeq & ",'" & SqlText(AppNo) & "','" & SqlText(strProductCode1) & "','" & SqlText(strProd_name) & "','" & SqlText(cmbPODPaymentMode.Text) & "'," & GSIP_SumAssured & "," & term & "," & GSIP_SumAssured & "," & term & "," & PPterm & "," & 0 & "," & 0 & "," & 0 & "," & 0 & "," & 0 & "," & 0 & "," & 0 & "," & 0 & "," & 0 & ",#" & Date.Now.ToString("MM\/dd\/yyyy", System.Globalization.CultureInfo.InvariantCulture) & "#," & GSIP_Premium & "," & 0 & "," & 0 & "," & 0 & "," & 0 & "," & GSIP_Premium & "," & Math.Round(GetServiceTax_Trad(GSIP_Premium)) & "," & Math.Round(GetEducationCess_Trad(GSIP_Premium)) & "," & 0 & "," & 0 & "," & 0 & "," & iSerTaxE05 & ",'" & "" & "','" & SqlText(cmbSalesChannel.Text) & "'"
            Else
                ' The non-E05 statement stops at BASEPLANSUMASSURED. The appends below must follow
                ' the column list exactly: ten document and FPD values, then term, premium, six
                ' zero rider values, sales channel, the two ECS city values and nine zero fund
                ' columns.
                strInsertDataSQL(1) = "insert into PQS_LA_PRODUCT_DETAILS (state,APPLICATION_FORM_NO,T_ADBR_PREMIUM,Premium_Option, T_ABR_PREMIUM, T_CIR_PREMIUM,LSRP_PORTFOLIO, PROD_SEQUENCE, APPLICATION_NUMBER, PRODUCT_CODE, PROD_NAME, MODEOFPAYMENT, TOTAL_FIRST_PREMIUM, ANNUALPREMIUM,MAXIMISER, BALANCER, PROTECTOR, PRESERVER,MULTIPLIER,RICH,FLEXIBAL,NAVA,NAVB,NAVC,RGF5,RGF10, PAYMENTTERM,BASEPLANSUMASSURED, ADDRESS_PROOF,IDENTITY_PROOF,PIN_CODE,MICR_CODE,HT_WT,INCOME_PROOF,EBI_PROOF,NOM_AP, COLLECTEDPRODUCTFPD, MODEOFPAYMENTFPD, PRODUCTTERM, MODALPREMIUM, ADBR_SA, CIR_SA, WOPR_SA, ADBR_TERM, CIR_TERM, WOPR_TERM,SalesChannel,ECSCITY_UI, ECSCITY_NAME,MAXIMISER2, BALANCER2, PROTECTOR2, PRESERVER2,MULTIPLIER2,RICH2,FLEXIBAL2,MAXIMISER5,MAXIMISER52) values(" + CStr(1) + ",'" & SqlText(AppNo) & "',0,'" & SqlText(PremPayTerm) & "',0," & 0 & ",'" & "Fixed" & "'," & ProdSeq & ",'" & SqlText(AppNo) & "','" & SqlText(strProductCode1) & "','" & SqlText(strProd_name) & "','" & SqlText(ModeOfPayment) & "'," & Prem & "," & Prem & "," & 0 & "," & 0 & "," & IncomeFundPer & "," & MoneyMarketPer & "," & 0 & "," & 0 & "," & 0 & "," & 0 & "," & iIncomeFundPer & "," & 0 & "," & 0 & "," & 0 & "," & PPterm & "," & SA
            End If
        End If
        If QPEorPQS = "PQS" Then
            strInsertDataSQL(1) = strInsertDataSQL(1) + ",'" & SqlText(AddressPhotoProof) & "'"
            strInsertDataSQL(1) = strInsertDataSQL(1) + ",'" & SqlText(IdentityProof) & "'"
            strInsertDataSQL(1) = strInsertDataSQL(1) + ",'" & SqlText(PinCode) & "'"
            strInsertDataSQL(1) = strInsertDataSQL(1) + ",'" & SqlText(MicrCode) & "'"
            ' IIf returns Object, and with Option Strict Off it is concatenated directly as the
            ' quoted Submitted or Not Submitted text.
            strInsertDataSQL(1) = strInsertDataSQL(1) & IIf(IsHtWtSubmitted, ",'Submitted'", ",'Not Submitted'")
            strInsertDataSQL(1) = strInsertDataSQL(1) + ",'" & SqlText(IncomeProof) & "'"
            strInsertDataSQL(1) = strInsertDataSQL(1) & IIf(IsSignedBI, ",'Submitted'", ",'Not Submitted'")
            strInsertDataSQL(1) = strInsertDataSQL(1) & IIf(IsNomPropAppointee, ",'Submitted'", ",'Not Submitted'")
            strInsertDataSQL(1) = strInsertDataSQL(1) + "," & TotalFPD
            strInsertDataSQL(1) = strInsertDataSQL(1) + ",'" & SqlText(PayModeFPD) & "'"
        End If
        If strProductCode1 = "E05" Then
            strInsertDataSQL(1) = strInsertDataSQL(1) + ")"
        Else
            strInsertDataSQL(1) = strInsertDataSQL(1) + "," + CStr(term)
            strInsertDataSQL(1) = strInsertDataSQL(1) + "," + CStr(Prem)
            strInsertDataSQL(1) = strInsertDataSQL(1) + "," + CStr(0)
            strInsertDataSQL(1) = strInsertDataSQL(1) + "," + CStr(0)
            strInsertDataSQL(1) = strInsertDataSQL(1) + "," + CStr(0)
            strInsertDataSQL(1) = strInsertDataSQL(1) + "," + CStr(0)
            strInsertDataSQL(1) = strInsertDataSQL(1) + "," + CStr(0)
            strInsertDataSQL(1) = strInsertDataSQL(1) + "," + CStr(0)
            strInsertDataSQL(1) = strInsertDataSQL(1) + ",'" + SqlText(cmbSalesChannel.Text) + "'"

            ' Both IIf branches are identical, so this line and the next always produce two empty
            ' string literals, ,'','' , for ECSCITY_UI and ECSCITY_NAME.
            strInsertDataSQL(1) = strInsertDataSQL(1) + ",'" & IIf(cmbPODPaymentMode.Text = "Monthly-ECS", "", "") 'ECSCITY_UI
            strInsertDataSQL(1) = strInsertDataSQL(1) + "','" & IIf(cmbPODPaymentMode.Text = "Monthly-ECS", "'", "'") 'ECSCITY_NAME
            ' Nine zeros fill MAXIMISER2 through MAXIMISER52, and the final parenthesis closes the
            ' VALUES list.
            strInsertDataSQL(1) = strInsertDataSQL(1) & "," & CStr(0) & "," & CStr(0) & "," & CStr(0) & "," & CStr(0) & "," & CStr(0) & "," & CStr(0) & "," & CStr(0) & "," & CStr(0) & "," & CStr(0) & ")"
        End If
        Dim ds As DataSet = New DataSet
        If (QPEorPQS = "QPE") Then
            ds = dsQPE
        Else
            ' PQS reads the rule-engine output from the XML file. The tables
            ' finalApplicationDecision, finalProductDecision, products and ruleDecisions must
            ' exist, and they need enough rows for the index ProdSeq - 1.
            ds.ReadXml(strFilePath)
        End If
        If (QPEorPQS = "QPE") Then
            strInsertDataSQL(2) = ""
        ElseIf (QPEorPQS = "PQS") Then
            ' The application-level decision always comes from the first row of
            ' finalApplicationDecision, whichever product is being saved.
            strInsertDataSQL(2) = "Update PQS_LA_CUSTOMER_DETAILS set RuleName = '" & SqlText(ds.Tables("finalApplicationDecision").Rows(0).Item("ruleName")) & "', Decision = '" & SqlText(ds.Tables("finalApplicationDecision").Rows(0).Item("decision")) & "', Comment ='" & SqlText(ds.Tables("finalApplicationDecision").Rows(0).Item("comment")) & "', Requirement = '" & SqlText(ds.Tables("finalApplicationDecision").Rows(0).Item("requirement")) & "' Where APPLICATION_FORM_NO = '" & SqlText(AppNo) & "'"
        End If
        If (QPEorPQS = "QPE") Then
            strInsertDataSQL(3) = ""
        ElseIf (QPEorPQS = "PQS") Then
            Dim strPAN As String
            ' The PAN column receives the caption of the first checked option, in the order PAN,
            ' Form 60, NRI, or an empty string when none applies.
            If IsPan = True Then
                strPAN = ChkPan.Text
            ElseIf IsForm60 = True Then
                strPAN = chkFrm60.Text
            ElseIf chkNRI.Checked = True Then
                strPAN = chkNRI.Text
            Else
                strPAN = ""
            End If
            ' Besides copying this product's decision, the update replaces APPLICATION_NUMBER,
            ' first inserted as AppNo, with the number from the products table.
            strInsertDataSQL(3) = "Update PQS_LA_PRODUCT_DETAILS set Pan='" + SqlText(strPAN) + "',RuleName = '" & SqlText(ds.Tables("finalProductDecision").Rows(ProdSeq - 1).Item("ruleName")) & "', Decision = '" & SqlText(ds.Tables("finalProductDecision").Rows(ProdSeq - 1).Item("decision")) & "', Comment ='" & SqlText(ds.Tables("finalProductDecision").Rows(ProdSeq - 1).Item("comment")) & "', Requirement = '" & SqlText(ds.Tables("finalProductDecision").Rows(ProdSeq - 1).Item("requirement")) & "', APPLICATION_NUMBER='" & SqlText(ds.Tables("products").Rows(ProdSeq - 1).Item("applicationNumber")) & "' Where APPLICATION_FORM_NO = '" & SqlText(AppNo) & "' and PROD_SEQUENCE = " & ProdSeq
        End If
        ' All four statements go in one call. The customer update at index 2 relies on the
        ' customer row written at index 0 or by an earlier ProdSeq 1 call.
        objDB.ExecuteNonSql(strInsertDataSQL)

        Dim strInsertDataBREOnly(1) As String
        Dim iCnt As Integer

        For iCnt = 0 To ds.Tables("ruleDecisions").Rows.Count - 1
            If (QPEorPQS = "QPE") Then
            ElseIf (QPEorPQS = "PQS") Then
                ' Rule rows are tied to a product through products_Id, which is zero-based, so
                ' they match ProdSeq - 1. With Option Strict Off this comparison is late-bound on
                ' the DataSet value.
                If ds.Tables("ruleDecisions").Rows(iCnt).Item("products_Id") = ProdSeq - 1 Then
                    strInsertDataBREOnly(0) = "Insert into PQS_BRE_DETAILS Values ('" & SqlText(ds.Tables("products").Rows(ProdSeq - 1).Item("applicationNumber")) & "','" & SqlText(ds.Tables("ruleDecisions").Rows(iCnt).Item("ruleName")) & "','" & SqlText(ds.Tables("ruleDecisions").Rows(iCnt).Item("decision")) & "','" & SqlText(ds.Tables("ruleDecisions").Rows(iCnt).Item("comment")) & "','" & SqlText(ds.Tables("ruleDecisions").Rows(iCnt).Item("requirement")) & "')"
                Else
                    ' Rule rows for other products still trigger an ExecuteNonSql call, with an
                    ' empty statement.
                    strInsertDataBREOnly(0) = ""
                End If
                objDB.ExecuteNonSql(strInsertDataBREOnly)
            End If
        Next

        'Insert Premium details for BRE
        Dim strInsertDataPremDet(1) As String
        If (QPEorPQS = "QPE") Then
        ElseIf (QPEorPQS = "PQS") Then
            ' Adds one extra detail row for this product. It uses ACCEPTED as the decision and
            ' 'Total First Premium' as the comment, with the first-premium figure in the
            ' requirement column.
            strInsertDataPremDet(0) = "Insert into PQS_BRE_DETAILS Values ('" & SqlText(ds.Tables("products").Rows(ProdSeq - 1).Item("applicationNumber")) & "','','ACCEPTED','Total First Premium','" & SqlText(ds.Tables("products").Rows(ProdSeq - 1).Item("productFPD")) & "')"
            objDB.ExecuteNonSql(strInsertDataPremDet)
        End If
        ' Passes this product's first-premium figure and the application number on to
        ' SetSummaryFPD on both paths.
        SetSummaryFPD(ds.Tables("products").Rows(ProdSeq - 1).Item("productFPD"), AppNo)
        ds.Dispose()
    End Sub

#End Region

#End Region

End Class
