' Builds and runs the SQL that saves one applicant and one product of a ProtectPlus application,
' branching on whether the call targets the QPE or the PQS tables. For PQS, the first product in
' sequence clears earlier rows for the form number. The customer and product rows are then
' inserted and updated with decisions read from an XML file at strFilePath. For QPE, the literal
' "1" is written as the form number, and decisions come from dsQPE. Statements go to
' objDB.ExecuteNonSql as string arrays, with SqlText and SqlNumber preparing values before
' concatenation.
Imports System.Data.OleDb
Imports System.Globalization
Imports System.Math

Partial Public Class ProtectPlus
    Inherits LAProducts.Product


    ''' <summary>
    ''' ProdSeq is 1-based and selects row ProdSeq - 1 of the XML tables. Only ProdSeq 1 deletes
    ''' existing data and builds a customer row, so later products add only product and rule rows to
    ''' the same form.
    ''' </summary>
    Public Overrides Sub InsertApplicantData(ByVal QPEorPQS As String, Optional ByVal ProdSeq As Integer = 1)
        Dim strPayModeText As String = cmbPaymentMode.Text
        If "PQS" = QPEorPQS Then
            If 1 = ProdSeq Then
                ' The delete batch runs only for the first product so that calls for later
                ' products do not remove rows written for earlier ones. The BRE rows are matched
                ' on an APPLICATION_NO made of the form number between a fixed prefix and suffix.
                strDeleteExitingData(0) = "Delete * from PQS_LA_CUSTOMER_DETAILS where APPLICATION_FORM_NO='" & SqlText(AppNo) & "'"
                strDeleteExitingData(1) = "Delete * from PQS_LA_PRODUCT_DETAILS where APPLICATION_FORM_NO='" & SqlText(AppNo) & "'"
                strDeleteExitingData(2) = "Delete * from PQS_BRE_DETAILS where [APPLICATION_NO]='" & "CM" & SqlText(AppNo) & "AP0101'"
                objDB.ExecuteNonSql(strDeleteExitingData)
            End If
        End If

        If "QPE" = QPEorPQS Then
            If Staff Then
                ' The staff and non-staff statements differ only in the final STAFF literal. DOB
                ' is formatted MM/dd/yyyy with the invariant culture inside # delimiters, while
                ' APPLICATION_DATE is DateTime.Today converted by &, which follows the current
                ' culture.
                strInsertDataSQL(0) = "insert into QPE_LA_CUSTOMER_DETAILS (APPLICATION_FORM_NO,APPLICATION_DATE,FIRST_NAME,LAST_NAME,DOB,GENDER,AGE,AGE_PROOF,MARITAL_STATUS,STAFF) values('" & "1" & "','" & System.DateTime.Today & "','" &
                    SqlText(FirstName) & "','" & SqlText(LastName) & "',#" & CDate(DateOfBirth).ToString("MM\/dd\/yyyy", System.Globalization.CultureInfo.InvariantCulture) & "#,'" & SqlText(Gender) & "'," & Age & ",'" & SqlText(AgeProof) & "','" & SqlText(MaritalStatus) & "','Yes')"
            Else
                strInsertDataSQL(0) = "insert into QPE_LA_CUSTOMER_DETAILS (APPLICATION_FORM_NO,APPLICATION_DATE,FIRST_NAME,LAST_NAME,DOB,GENDER,AGE,AGE_PROOF,MARITAL_STATUS,STAFF) values('" & "1" & "','" & System.DateTime.Today & "','" &
                    SqlText(FirstName) & "','" & SqlText(LastName) & "',#" & CDate(DateOfBirth).ToString("MM\/dd\/yyyy", System.Globalization.CultureInfo.InvariantCulture) & "#,'" & SqlText(Gender) & "'," & Age & ",'" & SqlText(AgeProof) & "','" & SqlText(MaritalStatus) & "','No')"
            End If
        ElseIf "PQS" = QPEorPQS Then
            If 1 = ProdSeq Then
                If Staff Then
                    ' Unlike QPE, the PQS customer row also stores DISTANCEMARKET as 'Yes' or
                    ' 'No'.
                    strInsertDataSQL(0) = "insert into PQS_LA_CUSTOMER_DETAILS (APPLICATION_FORM_NO,APPLICATION_DATE,FIRST_NAME,LAST_NAME,DOB,GENDER,AGE,AGE_PROOF,MARITAL_STATUS,STAFF,DISTANCEMARKET) values('" & SqlText(AppNo) & "','" & System.DateTime.Today & "','" &
                    SqlText(FirstName) & "','" & SqlText(LastName) & "',#" & CDate(DateOfBirth).ToString("MM\/dd\/yyyy", System.Globalization.CultureInfo.InvariantCulture) & "#,'" & SqlText(Gender) & "'," & Age & ",'" & SqlText(AgeProof) & "','" & SqlText(MaritalStatus) & "','Yes'," & IIf(DistanceMarket, "'Yes'", "'No'") & ")"
                Else
                    strInsertDataSQL(0) = "insert into PQS_LA_CUSTOMER_DETAILS (APPLICATION_FORM_NO,APPLICATION_DATE,FIRST_NAME,LAST_NAME,DOB,GENDER,AGE,AGE_PROOF,MARITAL_STATUS,STAFF,DISTANCEMARKET) values('" & SqlText(AppNo) & "','" & System.DateTime.Today & "','" &
                   SqlText(FirstName) & "','" & SqlText(LastName) & "',#" & CDate(DateOfBirth).ToString("MM\/dd\/yyyy", System.Globalization.CultureInfo.InvariantCulture) & "#,'" & SqlText(Gender) & "'," & Age & ",'" & SqlText(AgeProof) & "','" & SqlText(MaritalStatus) & "','No'," & IIf(DistanceMarket, "'Yes'", "'No'") & ")"
                End If
            Else
                ' Slot 0 is left empty so no customer row is built for products after the first.
                strInsertDataSQL(0) = ""
            End If

        End If



        If "QPE" = QPEorPQS Then
            ' This INSERT is left open. Its column list is longer than its values, and the
            ' remaining values are appended further down in column order, so any added column
            ' needs a matching value in the same position.
            strInsertDataSQL(1) = "insert into QPE_LA_PRODUCT_DETAILS (APPLICATION_FORM_NO,T_ADBR_PREMIUM, T_ABR_PREMIUM, T_CIR_PREMIUM,LSRP_PORTFOLIO, PROD_SEQUENCE, APPLICATION_NUMBER, PRODUCT_CODE, PROD_NAME, MODEOFPAYMENT, " & _
               "TOTAL_FIRST_PREMIUM,MAXIMISER, BALANCER, PROTECTOR, PRESERVER,MULTIPLIER,RICH,FLEXIBAL,NAVA,NAVB,NAVC,RGF5,RGF10, ANNUALPREMIUM, PAYMENTTERM,BASEPLANSUMASSURED, PRODUCTTERM, MODALPREMIUM, ADBR_SA, CIR_SA, WOPR_SA, " & _
               "ADBR_TERM, CIR_TERM, WOPR_TERM,SalesChannel,ECSCITY_UI, ECSCITY_NAME,MAXIMISER2, BALANCER2, PROTECTOR2, PRESERVER2,MULTIPLIER2,RICH2,FLEXIBAL2,MAXIMISER5,MAXIMISER52) values('" & _
                "1" & "',0,0," & 0 & ",'Fixed'," & ProdSeq & ",'" & "APP" & "1" & "','" & SqlText(strProductCode) & "','" & SqlText(StrProductName) & "','" & SqlText(strPayModeText) & "'," & SqlNumber(txtModalPremium.Text) & "," & 0 & "," & 0 & "," & IncomeFundPer & "," & MoneyMarketPer & "," & _
                 0 & "," & 0 & "," & 0 & "," & 0 & "," & 0 & "," & 0 & "," & 0 & "," & 0 & "," & SqlNumber(txtModalPremium.Text) & "," & Integer.Parse(ppt) & "," & 0
        ElseIf "PQS" = QPEorPQS Then
            ' The PQS values stop at BASEPLANSUMASSURED, which is the sum of both products' sums
            ' assured. The ten proof and first-premium columns that follow are filled only in the
            ' PQS block below.
            strInsertDataSQL(1) = "insert into PQS_LA_PRODUCT_DETAILS (state,APPLICATION_FORM_NO,T_ADBR_PREMIUM, T_ABR_PREMIUM, T_CIR_PREMIUM,LSRP_PORTFOLIO, PROD_SEQUENCE, APPLICATION_NUMBER, PRODUCT_CODE, PROD_NAME, MODEOFPAYMENT, " & _
               "TOTAL_FIRST_PREMIUM, ANNUALPREMIUM,MAXIMISER, BALANCER, PROTECTOR, PRESERVER,MULTIPLIER,RICH,FLEXIBAL,NAVA,NAVB,NAVC,RGF5,RGF10, PAYMENTTERM,BASEPLANSUMASSURED, ADDRESS_PROOF,IDENTITY_PROOF,PIN_CODE,MICR_CODE,HT_WT,INCOME_PROOF,EBI_PROOF,NOM_AP, COLLECTEDPRODUCTFPD, MODEOFPAYMENTFPD, PRODUCTTERM, MODALPREMIUM, ADBR_SA, CIR_SA, WOPR_SA, " & _
               "ADBR_TERM, CIR_TERM, WOPR_TERM,SalesChannel,ECSCITY_UI, ECSCITY_NAME,MAXIMISER2, BALANCER2, PROTECTOR2, PRESERVER2,CHILDAGEATENTRY,PREMIUMARREAR,T_PREMIUM_INSTALLMENT,SERVICETAX,EDUCESS) values(" & _
               "1" & ",'" & SqlText(AppNo) & "',0,0," & 0 & ",'" & "Fixed" & "'," & ProdSeq & ",'" & SqlText(AppNo) & "','" & SqlText(strProductCode) & "','" & SqlText(StrProductName) & "','" & SqlText(strPayModeText) & "'," & TotalFPD & "," &
                SqlNumber(txtAnnualPremium.Text) & "," & EbiInput.MultiCapGrowthPCT & "," & EbiInput.MultiCapBalPCT & "," & EbiInput.IncomePCT & "," & EbiInput.MoneyMarketPCT & "," & _
                EbiInput.BluechipPCT & "," & EbiInput.OpportunityPCT & "," & EbiInput.MaximizerPCT & "," & 0 & "," & 0 & "," & 0 & "," & 0 & "," & 0 & "," & Integer.Parse(EbiInput.PremiumPaymentTerm) & "," & dblProduct1SumAssured + dblProduct2SumAssured
        End If

        If "PQS" = QPEorPQS Then
            ' These ten appends fill ADDRESS_PROOF through MODEOFPAYMENTFPD in order. The flags
            ' become 'Submitted' or 'Not Submitted'.
            strInsertDataSQL(1) &= ",'" & SqlText(AddressPhotoProof) & "'"
            strInsertDataSQL(1) &= ",'" & SqlText(IdentityProof) & "'"
            strInsertDataSQL(1) &= ",'" & SqlText(PinCode) & "'"
            strInsertDataSQL(1) &= ",'" & SqlText(MicrCode) & "'"
            strInsertDataSQL(1) &= IIf(IsHtWtSubmitted, ",'Submitted'", ",'Not Submitted'")
            strInsertDataSQL(1) &= ",'" & SqlText(IncomeProof) & "'"
            strInsertDataSQL(1) &= IIf(IsSignedBI, ",'Submitted'", ",'Not Submitted'")
            strInsertDataSQL(1) &= IIf(IsNomPropAppointee, ",'Submitted'", ",'Not Submitted'")
            strInsertDataSQL(1) &= "," & TotalFPD
            strInsertDataSQL(1) &= ",'" & SqlText(PayModeFPD) & "'"
        End If
        ' From here both modes share the tail of the statement: PRODUCTTERM, then MODALPREMIUM,
        ' six zero riders and SalesChannel.
        strInsertDataSQL(1) &= "," & EbiInput.Term
        strInsertDataSQL(1) &= "," & SqlNumber(txtModalPremium.Text) & "," & 0 & "," & 0 & "," & 0 & "," & 0 & "," & 0 & "," & 0 & ",'" & SqlText(cmbSalesChannel.Text) & "'"
        ' Both ECS city columns get the city text only when the payment mode is exactly
        ' "Monthly-ECS"; otherwise both are empty strings.
        strInsertDataSQL(1) &= ",'" & SqlText(IIf(cmbPaymentMode.Text = "Monthly-ECS", cmbPODECSCity.Text, "")) & "','" & SqlText(IIf(cmbPaymentMode.Text = "Monthly-ECS", cmbPODECSCity.Text, "")) & "'"
        ' Both column lists end with nine columns after ECSCITY_NAME, and nine values follow,
        ' though the columns they fill differ by mode. Because + binds tighter than &, the sums
        ' are computed as numbers first. For example, service tax 100 and 50 with cess 2 and 1
        ' gives 153 for the third value, 150 for SERVICETAX and 3 for EDUCESS.
        strInsertDataSQL(1) &= "," & 0 & "," & 0 & "," & 0 & "," & 0 & "," & CInt(EbiInput.PremiumPaymentTerm) & "," & dblServiceTax1 + dblServiceTax2 + dblEduCess1 + dblEduCess2 & "," & dblProduct1Premium + dblProduct2Premium & "," & (dblServiceTax1 + dblServiceTax2) & "," & (dblEduCess1 + dblEduCess2) & ")"

        ' For QPE, objDs refers to dsQPE itself, so the Dispose at the end acts on dsQPE. For PQS,
        ' a new dataset is filled from the XML file.
        Dim objDs As New DataSet
        If "QPE" = QPEorPQS Then
            objDs = dsQPE
        Else
            Dim intReadXML As XmlReadMode
            intReadXML = objDs.ReadXml(strFilePath)

        End If

        If "QPE" = QPEorPQS Then
            strInsertDataSQL(2) = ""
        ElseIf "PQS" = QPEorPQS Then
            ' The application-level decision comes from the first row of finalApplicationDecision.
            ' It is rewritten onto the customer row on every PQS call, not only the first.
            strInsertDataSQL(2) = "Update PQS_LA_CUSTOMER_DETAILS set RuleName = '" & SqlText(objDs.Tables("finalApplicationDecision").Rows(0)("ruleName")) & _
            "', Decision = '" & SqlText(objDs.Tables("finalApplicationDecision").Rows(0)("decision")) & "', Comment ='" & SqlText(objDs.Tables("finalApplicationDecision").Rows(0)("comment")) & _
            "', Requirement = '" & SqlText(objDs.Tables("finalApplicationDecision").Rows(0)("requirement")) & "' Where APPLICATION_FORM_NO = '" & SqlText(AppNo) & "'"
        End If

        Dim strPanCardSts As String
        If "QPE" = QPEorPQS Then
            strInsertDataSQL(3) = ""
        ElseIf "PQS" = QPEorPQS Then
            ' The PAN status takes the caption of the first set flag in the order PAN, Form 60,
            ' NRI declaration. If both IsPan and IsForm60 are true, ChkPan.Text is used.
            If IsPan = True Then
                strPanCardSts = ChkPan.Text
            ElseIf IsForm60 = True Then
                strPanCardSts = chkFrm60.Text
            ElseIf IsPanDeclarationNRI = True Then
                strPanCardSts = ChkNRI.Text
            Else
                strPanCardSts = ""
            End If
            ' The update is keyed on form number and PROD_SEQUENCE. It replaces the
            ' APPLICATION_NUMBER inserted above, which was AppNo, with the applicationNumber of
            ' products row ProdSeq - 1.
            strInsertDataSQL(3) = "Update PQS_LA_PRODUCT_DETAILS set Pan='" + SqlText(strPanCardSts) + "',RuleName = '" & SqlText(objDs.Tables("finalProductDecision").Rows(ProdSeq - 1)("ruleName")) & _
            "', Decision = '" & SqlText(objDs.Tables("finalProductDecision").Rows(ProdSeq - 1)("decision")) & "', Comment ='" & SqlText(objDs.Tables("finalProductDecision").Rows(ProdSeq - 1)("comment")) & _
            "', Requirement = '" & SqlText(objDs.Tables("finalProductDecision").Rows(ProdSeq - 1)("requirement")) & "', APPLICATION_NUMBER='" & SqlText(objDs.Tables("products").Rows(ProdSeq - 1)("applicationNumber")) & "' Where APPLICATION_FORM_NO = '" & SqlText(AppNo) & "' and PROD_SEQUENCE = " & ProdSeq
        End If

        ' All four slots run as one batch. For QPE, slots 2 and 3 are empty strings.
        objDB.ExecuteNonSql(strInsertDataSQL)


        Dim strInsertDataSQL1(1) As String
        Dim strInsertDataSQL2(1) As String
        Dim i As Integer

        ' The QPE branch does nothing here. For PQS, each rule row is handled separately, and a
        ' row not tied to this product still triggers a call with an empty statement.
        For i = 0 To objDs.Tables("ruleDecisions").Rows.Count - 1
            If "QPE" = QPEorPQS Then

            ElseIf "PQS" = QPEorPQS Then
                ' Only rules whose products_Id equals ProdSeq - 1 are written, so ProdSeq 2 keeps
                ' rows with products_Id 1.
                If objDs.Tables("ruleDecisions").Rows(i)("products_Id") = ProdSeq - 1 Then
                    ' The INSERT has no column list, so its five values must follow the table's
                    ' column order: application number, rule name, decision, comment, requirement.
                    strInsertDataSQL1(0) = "Insert into PQS_BRE_DETAILS Values ('" & SqlText(objDs.Tables("products").Rows(ProdSeq - 1)("applicationNumber")) & "','" & SqlText(objDs.Tables("ruleDecisions").Rows(i)("ruleName")) & _
                    "','" & SqlText(objDs.Tables("ruleDecisions").Rows(i)("decision")) & "','" & SqlText(objDs.Tables("ruleDecisions").Rows(i)("comment")) & "','" & SqlText(objDs.Tables("ruleDecisions").Rows(i)("requirement")) & "')"
                Else
                    strInsertDataSQL1(0) = ""
                End If
                objDB.ExecuteNonSql(strInsertDataSQL1)
            End If

        Next

        If "QPE" = QPEorPQS Then
        ElseIf "PQS" = QPEorPQS Then

            ' This adds one summary BRE row per product, with a blank rule name, decision
            ' 'ACCEPTED', comment 'Total First Premium' and the product's productFPD as
            ' requirement.
            strInsertDataSQL2(0) = "Insert into PQS_BRE_DETAILS Values ('" & SqlText(objDs.Tables("products").Rows(ProdSeq - 1)("applicationNumber")) & "','','ACCEPTED','Total First Premium','" & SqlText(objDs.Tables("products").Rows(ProdSeq - 1)("productFPD")) & "')"
            objDB.ExecuteNonSql(strInsertDataSQL2)
        End If
        ' This runs in both modes, so the QPE dataset must also contain a products table with row
        ' ProdSeq - 1.
        SetSummaryFPD(objDs.Tables("products").Rows(ProdSeq - 1)("productFPD"), AppNo)
        objDs.Dispose()

    End Sub

    ''' <summary>
    ''' Convert.ToString turns Nothing or DBNull into an empty string, and each single quote is
    ''' doubled, so O'Neil becomes O''Neil inside the literal.
    ''' </summary>
    Private Shared Function SqlText(ByVal value As Object) As String
        Return Convert.ToString(value).Replace("'", "''")
    End Function

    ''' <summary>
    ''' Parses with the invariant culture and Float style, so sign, decimal point and surrounding
    ''' spaces are accepted but a thousands separator is not. For example, " 1200.50 " becomes
    ''' "1200.50", while "1,200.50" or empty text throws FormatException.
    ''' </summary>
    Private Shared Function SqlNumber(ByVal value As String) As String
        Return Decimal.Parse(value, NumberStyles.Float, CultureInfo.InvariantCulture).ToString(CultureInfo.InvariantCulture)
    End Function

End Class
