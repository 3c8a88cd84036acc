Imports VB = Microsoft.VisualBasic
Imports System.Data.Odbc
Imports CrystalDecisions
Imports CrystalDecisions.Shared
Imports CrystalDecisions.CrystalReports
Imports CrystalDecisions.CrystalReports.Engine
Imports LAProducts.Classes
Imports iTextSharp.text.pdf
Imports iTextSharp.text
Imports System.Runtime.InteropServices
Imports System.Security.Cryptography
Partial Public Class ShubhLife
    Inherits Product

#Region " Generate Parameters "
    ''' <summary>
    ''' Saves one product of an application to the QPE or PQS tables. It builds the customer and
    ''' product statements, runs them in one batch, and then copies rule-engine decisions from a
    ''' DataSet into update statements and BRE rows. For PQS, ProdSeq selects both the product row
    ''' and the zero-based decision rows, so product 1 uses row 0. Call it with ProdSeq 1 first,
    ''' because only that call clears old rows and writes the customer row.
    ''' </summary>
    Public Overrides Sub InsertApplicantData(ByVal QPEorPQS As String, Optional ByVal ProdSeq As Integer = 1)
        Dim i As Integer
        Dim Strpan As String
        Dim strDistanceMarket As String
        Dim strRGFTerm As Integer
        If QPEorPQS = "PQS" Then
            If ProdSeq = 1 Then
                strDeleteExitingData(0) = "Delete * from PQS_LA_CUSTOMER_DETAILS where APPLICATION_FORM_NO='" & SqlText(AppNo) & "'"
                strDeleteExitingData(1) = "Delete * from PQS_LA_PRODUCT_DETAILS where APPLICATION_FORM_NO='" & SqlText(AppNo) & "'"
                strDeleteExitingData(2) = "Delete * from PQS_BRE_DETAILS where Right([APPLICATION_NO]," & AppNo.Length & ")='" & SqlText(AppNo) & "'"
                objDB.ExecuteNonSql(strDeleteExitingData)
            End If
        End If
        ' DISTANCEMARKET is stored as "Yes"/"No" text, not as a boolean.
        If Convert.ToBoolean(DistanceMarket) = True Then
            strDistanceMarket = "Yes"
        Else
            strDistanceMarket = "No"
        End If

        If QPEorPQS = "QPE" Then
            ' QPE rows always use 1 as the form number. The STAFF column gets "Yes" or "No", and
            ' ProposerNRI stores NoServiceTax as "Yes"/"No". The # delimiters and the fixed
            ' month-first invariant format keep the date literal independent of the machine's
            ' culture.
            If CType(Staff, Boolean) = True Then
                strInsertDataSQL(0) = "insert into QPE_LA_CUSTOMER_DETAILS (APPLICATION_FORM_NO,FIRST_NAME,LAST_NAME,DOB,GENDER,AGE,AGE_PROOF,MARITAL_STATUS,STAFF,ProposerNRI,DISTANCEMARKET) values('" & 1 & "','" & Replace(CStr(FirstName), "'", "''") & "','" & Replace(CStr(LastName), "'", "''") & "',#" & CDate(DateOfBirth).ToString("MM\/dd\/yyyy", System.Globalization.CultureInfo.InvariantCulture) & "#,'" & SqlText(Gender) & "'," & Age & ",'" & SqlText(AgeProof) & "','" & SqlText(MaritalStatus) & "','Yes','" & IIf(NoServiceTax = True, "Yes", "No") & "','" & strDistanceMarket & "')"
            Else
                strInsertDataSQL(0) = "insert into QPE_LA_CUSTOMER_DETAILS (APPLICATION_FORM_NO,FIRST_NAME,LAST_NAME,DOB,GENDER,AGE,AGE_PROOF,MARITAL_STATUS,STAFF,ProposerNRI,DISTANCEMARKET) values('" & 1 & "','" & Replace(CStr(FirstName), "'", "''") & "','" & Replace(CStr(LastName), "'", "''") & "',#" & CDate(DateOfBirth).ToString("MM\/dd\/yyyy", System.Globalization.CultureInfo.InvariantCulture) & "#,'" & SqlText(Gender) & "'," & Age & ",'" & SqlText(AgeProof) & "','" & SqlText(MaritalStatus) & "','No','" & IIf(NoServiceTax = True, "Yes", "No") & "','" & strDistanceMarket & "')"
            End If
        ElseIf QPEorPQS = "PQS" Then

            ' The customer row belongs to the whole application, so only product sequence 1 writes
            ' it. Later sequences leave slot 0 empty, and the update at slot 2 then targets the
            ' row that sequence 1 created.
            If ProdSeq = 1 Then
                If CType(Staff, Boolean) = True Then
                    strInsertDataSQL(0) = "insert into PQS_LA_CUSTOMER_DETAILS (APPLICATION_FORM_NO,APPLICATION_DATE,FIRST_NAME,LAST_NAME,DOB,GENDER,AGE,AGE_PROOF,MARITAL_STATUS,STAFF,ProposerNRI,DISTANCEMARKET) values('" & SqlText(AppNo) & "','" & Date.Today & "','" & Replace(CStr(FirstName), "'", "''") & "','" & Replace(CStr(LastName), "'", "''") & "',#" & CDate(DateOfBirth).ToString("MM\/dd\/yyyy", System.Globalization.CultureInfo.InvariantCulture) & "#,'" & SqlText(Gender) & "'," & Age & ",'" & SqlText(AgeProof) & "','" & SqlText(MaritalStatus) & "','Yes','" & IIf(NoServiceTax = True, "Yes", "No") & "','" & strDistanceMarket & "')"
                Else
                    strInsertDataSQL(0) = "insert into PQS_LA_CUSTOMER_DETAILS (APPLICATION_FORM_NO,APPLICATION_DATE,FIRST_NAME,LAST_NAME,DOB,GENDER,AGE,AGE_PROOF,MARITAL_STATUS,STAFF,ProposerNRI,DISTANCEMARKET) values('" & SqlText(AppNo) & "','" & Date.Today & "','" & Replace(CStr(FirstName), "'", "''") & "','" & Replace(CStr(LastName), "'", "''") & "',#" & CDate(DateOfBirth).ToString("MM\/dd\/yyyy", System.Globalization.CultureInfo.InvariantCulture) & "#,'" & SqlText(Gender) & "'," & Age & ",'" & SqlText(AgeProof) & "','" & SqlText(MaritalStatus) & "','No','" & IIf(NoServiceTax = True, "Yes", "No") & "','" & strDistanceMarket & "')"
                End If
            Else
                strInsertDataSQL(0) = ""
            End If
        End If
        If QPEorPQS = "QPE" Then
            strInsertDataSQL(1) = "insert into QPE_LA_PRODUCT_DETAILS (APPLICATION_FORM_NO,WITHDB,WITHOUTDB, T_ADBR_PREMIUM, T_ABR_PREMIUM, T_CIR_PREMIUM, PROD_SEQUENCE, APPLICATION_NUMBER, PRODUCT_CODE, PROD_NAME, PRODUCTTERM, MODALPREMIUM,ANNUALPREMIUM,MODEOFPAYMENT, BASEPLANSUMASSURED, TOTAL_FIRST_PREMIUM,   ECSCITY_UI,PAYMENTTERM,Premium_Option, ADBR_SA, CIR_SA, WOPR_SA, ADBR_TERM, CIR_TERM, WOPR_TERM, CHILDAGEATENTRY, CHILDAGEATMATURITY,SalesChannel,RGFTerm) values('" & 1 & "','" & SqlText(cmbLifeCover.Text) & "','" & SqlText(cmbPremPayOption.Text) & "',0,0," & Convert.ToInt64(txtFRDRiderTotalPremium.Text) & "," & ProdSeq & ",'APP" & 1 & "','" & SqlText(strProductCode) & "','" & SqlText(StrProductName) & "'," & cmbPolicyTerm.Text & "," & txtModalPremium.Text & "," & txtPODAnnualPremium.Text & ",'" & SqlText(cmbPODPaymentMode.Text) & "'," & txtSA.Text & "," & txtPODTotalFirstPremium.Text & ",'" & SqlText(cmbPODECSCity.Text) & "'," & txtPPTerm.Text & ",'" & SqlText(txtPPTerm.Text) & "'"
        ElseIf QPEorPQS = "PQS" Then
            strInsertDataSQL(1) = "insert into PQS_LA_PRODUCT_DETAILS (state,APPLICATION_FORM_NO,WITHDB,WITHOUTDB, T_ADBR_PREMIUM, T_ABR_PREMIUM, T_CIR_PREMIUM, PROD_SEQUENCE, APPLICATION_NUMBER, PRODUCT_CODE, PROD_NAME, PRODUCTTERM, MODALPREMIUM,ANNUALPREMIUM,MODEOFPAYMENT, BASEPLANSUMASSURED, TOTAL_FIRST_PREMIUM,  ECSCITY_UI,PAYMENTTERM,Premium_Option, ADBR_SA, CIR_SA, WOPR_SA, ADBR_TERM, CIR_TERM, WOPR_TERM, CHILDAGEATENTRY, CHILDAGEATMATURITY, SalesChannel,ADDRESS_PROOF,IDENTITY_PROOF,PIN_CODE,MICR_CODE,HT_WT,INCOME_PROOF,EBI_PROOF,NOM_AP, COLLECTEDPRODUCTFPD, MODEOFPAYMENTFPD,RGFTerm) values(1,'" & SqlText(AppNo) & "','" & SqlText(cmbLifeCover.Text) & "','" & SqlText(cmbPremPayOption.Text) & "',0,0," & Convert.ToInt64(txtFRDRiderTotalPremium.Text) & "," & ProdSeq & ",'" & SqlText(AppNo) & "','" & SqlText(strProductCode) & "','" & SqlText(StrProductName) & "'," & cmbPolicyTerm.Text & "," & txtModalPremium.Text & "," & txtPODAnnualPremium.Text & ",'" & SqlText(cmbPODPaymentMode.Text) & "'," & txtSA.Text & "," & txtPODTotalFirstPremium.Text & ",'" & SqlText(cmbPODECSCity.Text) & "'" & "," & txtPPTerm.Text & ",'" & SqlText(txtPPTerm.Text) & "'"
        End If

        ' These eight appends fill ADBR_SA through CHILDAGEATMATURITY in order. Only WOPR_SA and
        ' WOPR_TERM carry data, and only when rider 3 is checked; every other value is 0.
        strInsertDataSQL(1) = strInsertDataSQL(1) & "," & 0
        strInsertDataSQL(1) = strInsertDataSQL(1) & "," & 0
        strInsertDataSQL(1) = strInsertDataSQL(1) & "," & IIf(chkFRDRider3.Checked, txtFRDRiderSA3.Text, 0)
        strInsertDataSQL(1) = strInsertDataSQL(1) & "," & 0
        strInsertDataSQL(1) = strInsertDataSQL(1) & "," & 0
        strInsertDataSQL(1) = strInsertDataSQL(1) & "," & IIf(chkFRDRider3.Checked, txtFRDRiderTerm3.Text, 0)
        strInsertDataSQL(1) = strInsertDataSQL(1) & ",0"
        strInsertDataSQL(1) = strInsertDataSQL(1) & ",0"
        strInsertDataSQL(1) = strInsertDataSQL(1) & ",'" & SqlText(cmbSalesChannel.Text) & "'"
        If QPEorPQS = "PQS" Then
            strInsertDataSQL(1) = strInsertDataSQL(1) & ",'" & SqlText(AddressPhotoProof) & "'"
            strInsertDataSQL(1) = strInsertDataSQL(1) & ",'" & SqlText(IdentityProof) & "'"
            strInsertDataSQL(1) = strInsertDataSQL(1) & ",'" & SqlText(PinCode) & "'"
            strInsertDataSQL(1) = strInsertDataSQL(1) & ",'" & SqlText(MicrCode) & "'"
            strInsertDataSQL(1) = strInsertDataSQL(1) & IIf(IsHtWtSubmitted, ",'Submitted'", ",'Not Submitted'")
            strInsertDataSQL(1) = strInsertDataSQL(1) & ",'" & SqlText(IncomeProof) & "'"
            strInsertDataSQL(1) = strInsertDataSQL(1) & IIf(IsSignedBI, ",'Submitted'", ",'Not Submitted'")
            strInsertDataSQL(1) = strInsertDataSQL(1) & IIf(IsNomPropAppointee, ",'Submitted'", ",'Not Submitted'")
            strInsertDataSQL(1) = strInsertDataSQL(1) & "," & TotalFPD
            strInsertDataSQL(1) = strInsertDataSQL(1) & ",'" & SqlText(PayModeFPD) & "'"
        End If

        ' RGFTerm closes the value list for both variants.
        strInsertDataSQL(1) = strInsertDataSQL(1) & "," & strRGFTerm & ")"

        Dim ds1 As New DataSet
        ' QPE takes its decisions from the in-memory dsQPE, while PQS reads the rule-engine XML
        ' from strFilePath. Both sources must provide the finalApplicationDecision,
        ' finalProductDecision, products and ruleDecisions tables used below.
        If QPEorPQS = "QPE" Then
            ds1 = dsQPE
        Else
            Dim readSuccess As XmlReadMode = ds1.ReadXml(strFilePath)
        End If

        If QPEorPQS = "QPE" Then
            strInsertDataSQL(2) = ""

        ElseIf QPEorPQS = "PQS" Then
            ' Application-level decisions come from row 0. This update is rebuilt and re-run for
            ' every product sequence.
            strInsertDataSQL(2) = "Update PQS_LA_CUSTOMER_DETAILS set RuleName = '" & SqlText(ds1.Tables("finalApplicationDecision").Rows(0).Item("ruleName")) & "', Decision = '" & SqlText(ds1.Tables("finalApplicationDecision").Rows(0).Item("decision")) & "', Comment ='" & SqlText(ds1.Tables("finalApplicationDecision").Rows(0).Item("comment")) & "', Requirement = '" & SqlText(ds1.Tables("finalApplicationDecision").Rows(0).Item("requirement")) & "' Where APPLICATION_FORM_NO = '" & SqlText(AppNo) & "'"
        End If

        If QPEorPQS = "QPE" Then
            strInsertDataSQL(3) = ""
        ElseIf QPEorPQS = "PQS" Then
            ' The PAN column takes the first ticked option in this order: PAN, Form 60, NRI
            ' declaration. If none is ticked, it is empty.
            If IsPan = True Then
                Strpan = ChkPan.Text
            ElseIf IsForm60 = True Then
                Strpan = chkFrm60.Text
            ElseIf IsPanDeclarationNRI = True Then
                Strpan = ChkNRI.Text
            Else : Strpan = ""
            End If

            ' The product update is keyed on both form number and sequence, so each call touches
            ' only its own product row.
            strInsertDataSQL(3) = "Update PQS_LA_PRODUCT_DETAILS set Pan='" & SqlText(Strpan) & "',RuleName = '" & SqlText(ds1.Tables("finalProductDecision").Rows(ProdSeq - 1).Item("ruleName")) & "', Decision = '" & SqlText(ds1.Tables("finalProductDecision").Rows(ProdSeq - 1).Item("decision")) & "', Comment ='" & SqlText(ds1.Tables("finalProductDecision").Rows(ProdSeq - 1).Item("comment")) & "', Requirement = '" & SqlText(ds1.Tables("finalProductDecision").Rows(ProdSeq - 1).Item("requirement")) & "', APPLICATION_NUMBER='" & SqlText(ds1.Tables("products").Rows(ProdSeq - 1).Item("applicationNumber")) & "' Where APPLICATION_FORM_NO = '" & SqlText(AppNo) & "' and PROD_SEQUENCE = " & ProdSeq
        End If


        ' Slots 0 to 3 run in order in one call, which lets the updates in slots 2 and 3 find the
        ' rows that slots 0 and 1 insert.
        objDB.ExecuteNonSql(strInsertDataSQL)

        Dim strBRE(1) As String
        ' For QPE the loop body does nothing. For PQS, only decisions whose products_Id equals
        ' ProdSeq - 1 become inserts; for example, ProdSeq 2 takes products_Id 1. Other rows leave
        ' slot 0 empty, but ExecuteNonSql is still called for them.
        For i = 0 To ds1.Tables("ruleDecisions").Rows.Count - 1
            If QPEorPQS = "QPE" Then

            ElseIf QPEorPQS = "PQS" Then
                If ds1.Tables("ruleDecisions").Rows(i).Item("products_Id") = ProdSeq - 1 Then
                    ' Values are positional: application number, rule name, decision, comment,
                    ' requirement.
                    strBRE(0) = "Insert into PQS_BRE_DETAILS Values ('" & SqlText(ds1.Tables("products").Rows(ProdSeq - 1).Item("applicationNumber")) & "','" & SqlText(ds1.Tables("ruleDecisions").Rows(i).Item("ruleName")) & "','" & _
                    SqlText(ds1.Tables("ruleDecisions").Rows(i).Item("decision")) & "','" & SqlText(ds1.Tables("ruleDecisions").Rows(i).Item("comment")) & "','" & _
                    SqlText(ds1.Tables("ruleDecisions").Rows(i).Item("requirement")) & "')"
                Else
                    strBRE(0) = ""

                End If
                objDB.ExecuteNonSql(strBRE)
            End If
        Next

        Dim strBREFPD(1) As String
        If QPEorPQS = "QPE" Then

        ElseIf QPEorPQS = "PQS" Then
            ' This adds one extra BRE row for the product's total first premium. Its rule name is
            ' empty, its decision is ACCEPTED, and productFPD goes in the requirement position.
            strBREFPD(0) = "Insert into PQS_BRE_DETAILS Values ('" & SqlText(ds1.Tables("products").Rows(ProdSeq - 1).Item("applicationNumber")) & "','','" & "ACCEPTED','Total First Premium','" & SqlText(ds1.Tables("products").Rows(ProdSeq - 1).Item("productFPD")) & "')"
            objDB.ExecuteNonSql(strBREFPD)
        End If
        ' This runs for both QPE and PQS, with the first-premium figure from this sequence's
        ' products row.
        SetSummaryFPD(ds1.Tables("products").Rows(ProdSeq - 1).Item("productFPD"), AppNo)
        ds1.Dispose()
    End Sub

    ''' <summary>
    ''' Converts any value to text and doubles its single quotes so it stays inside a quoted SQL
    ''' literal; for example, O'Neil becomes O''Neil. Convert.ToString turns Nothing into an empty
    ''' string.
    ''' </summary>
    Private Function SqlText(ByVal value As Object) As String
        Return Replace(Convert.ToString(value), "'", "''")
    End Function
#End Region

End Class
