' Saves a Pinnacle II application. The generate button validates the form and then either shows a
' popup or produces the illustration and its report. InsertApplicantData writes the customer,
' product and rule-engine rows for either a QPE or a PQS record. SQL is built by string
' concatenation, with SqlText quoting text and SqlNumber formatting numbers for the literals. For
' PQS the method clears earlier rows when ProdSeq is 1, reads the rule-engine result from the XML
' file at strFilePath, inserts, then updates with the final decisions and adds per-rule and
' first-premium rows, while QPE uses the in-memory dsQPE and skips the decision steps; both paths
' end by passing the product's first premium to SetSummaryFPD.
Option Explicit On
Imports System
Imports System.Text
Imports System.Data
Imports System.Data.SqlClient
Imports CrystalDecisions.Shared
Imports CrystalDecisions.CrystalReports.Engine
Imports iTextSharp.text.pdf
Imports Microsoft.Office.Interop.Outlook
Imports Microsoft.Win32

Partial Public Class PinnacleII
    Inherits Product

    ''' <summary>
    ''' Nothing happens unless ValidateInputData passes. When ShowPopUp returns True, focus moves to
    ''' the product form's popup and nothing is generated. Otherwise EBI_Generate runs first and
    ''' CReport with the "PINII" key runs after it.
    ''' </summary>
    Private Sub btnGenerateEBI_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGenerateEBI.Click
        ' Combo is reset to False before validation, so every check and step below runs with it
        ' off for this button.
        Combo = False

        If ValidateInputData() = True Then

            If ShowPopUp() Then
                objFrmProduct.ComboShowPopUpFocus()

            Else
                ' The wait cursor goes back to Default only after both the illustration and the
                ' report have finished.
                Cursor = Cursors.WaitCursor

                EBI_Generate()

                CReport("PINII")

                Cursor = Cursors.Default

            End If

        End If

    End Sub

    ''' <summary>
    ''' Doubles each single quote so the value can sit inside a quoted SQL literal, e.g. O'Neil
    ''' becomes O''Neil. A Nothing value converts to an empty string.
    ''' </summary>
    Private Shared Function SqlText(ByVal value As Object) As String
        Return Convert.ToString(value).Replace("'", "''")
    End Function

    ''' <summary>
    ''' Parses with Convert.ToDecimal under the current culture and writes the number back with the
    ''' invariant culture, so the SQL always gets a dot as the decimal separator, e.g. 1500.5 gives
    ''' "1500.5". An empty or non-numeric text throws FormatException.
    ''' </summary>
    Private Shared Function SqlNumber(ByVal value As Object) As String
        Return Convert.ToDecimal(value).ToString(System.Globalization.CultureInfo.InvariantCulture)
    End Function

    ''' <summary>
    ''' Builds and runs the statements for one product of an application. QPEorPQS picks the target
    ''' tables ("QPE" or "PQS"). ProdSeq is the 1-based position of the product: it is written as
    ''' PROD_SEQUENCE and, minus one, used as the row index into the rule-engine tables.
    ''' </summary>
    Overrides Sub InsertApplicantData(ByVal QPEorPQS As String, Optional ByVal ProdSeq As Integer = 1)

        If QPEorPQS = "PQS" Then

            ' Old rows are deleted only for the first product, so later products of the same
            ' application add to what the first one wrote instead of wiping it.
            If ProdSeq = 1 Then

                strDeleteExitingData(0) = "Delete * from PQS_LA_CUSTOMER_DETAILS where APPLICATION_FORM_NO='" & SqlText(AppNo) & "'"

                strDeleteExitingData(1) = "Delete * from PQS_LA_PRODUCT_DETAILS where APPLICATION_FORM_NO='" & SqlText(AppNo) & "'"

                ' Rule-engine rows carry the product application number, so they are matched on
                ' its last AppNo.Length characters. E.g. AppNo "12345" has length 5 and matches
                ' any APPLICATION_NO ending in 12345.
                strDeleteExitingData(2) = "Delete * from PQS_BRE_DETAILS where Right([APPLICATION_NO]," & AppNo.Length & ")='" & SqlText(AppNo) & "'"

                objDB.ExecuteNonSql(strDeleteExitingData)

            End If

        End If

        If QPEorPQS = "QPE" Then

            If Staff Then

                ' The QPE customer row always uses form number 1. The two branches differ only in
                ' writing Yes or No to STAFF.
                strInsertDataSQL(0) = "insert into QPE_LA_CUSTOMER_DETAILS " & _
                                "(APPLICATION_FORM_NO,APPLICATION_DATE,FIRST_NAME,LAST_NAME,DOB,GENDER,AGE,AGE_PROOF,MARITAL_STATUS,STAFF) " & _
                                "values(" & _
                                "'" & 1 & "','" & _
                                Date.Today & "','" & _
                                SqlText(FirstName) & "','" & SqlText(LastName) & "'," & _
                                "#" & CDate(DateOfBirth).ToString("MM\/dd\/yyyy", System.Globalization.CultureInfo.InvariantCulture) & "#,'" & SqlText(Gender) & "'," & Age & ",'" & _
                                SqlText(AgeProof) & "','" & SqlText(MaritalStatus) & "','" & "Yes" & "')"

            Else

                strInsertDataSQL(0) = "insert into QPE_LA_CUSTOMER_DETAILS " & _
                                "(APPLICATION_FORM_NO,APPLICATION_DATE,FIRST_NAME,LAST_NAME,DOB,GENDER,AGE,AGE_PROOF,MARITAL_STATUS,STAFF) " & _
                                "values(" & _
                                "'" & 1 & "','" & Date.Today & "','" & _
                                SqlText(FirstName) & "','" & SqlText(LastName) & "'," & _
                                "#" & CDate(DateOfBirth).ToString("MM\/dd\/yyyy", System.Globalization.CultureInfo.InvariantCulture) & "#,'" & SqlText(Gender) & "'," & Age & ",'" & _
                                SqlText(AgeProof) & "','" & SqlText(MaritalStatus) & "','" & "No" & "')"

            End If


        ElseIf QPEorPQS = "PQS" Then

            ' Only the first product creates the PQS customer row; for later products slot 0 is
            ' left empty and that row is only touched by the update in slot 2.
            If ProdSeq = 1 Then

                If Staff Then

                    ' DOB is written as a #MM/dd/yyyy# date literal formatted with the invariant
                    ' culture, so 5 March 1980 becomes #03/05/1980# whatever the machine's
                    ' regional settings.
                    strInsertDataSQL(0) = "insert into PQS_LA_CUSTOMER_DETAILS " & _
                                    "(APPLICATION_FORM_NO,APPLICATION_DATE,FIRST_NAME,LAST_NAME,DOB,GENDER,AGE,AGE_PROOF,MARITAL_STATUS,STAFF) " & _
                                    "values(" & _
                                    "'" & SqlText(AppNo) & "','" & _
                                    Date.Today & "','" & _
                                    SqlText(FirstName) & "','" & SqlText(LastName) & "'," & _
                                    "#" & CDate(DateOfBirth).ToString("MM\/dd\/yyyy", System.Globalization.CultureInfo.InvariantCulture) & "#,'" & SqlText(Gender) & "'," & Age & ",'" & _
                                    SqlText(AgeProof) & "','" & SqlText(MaritalStatus) & "','" & "Yes" & "')"
                Else

                    strInsertDataSQL(0) = "insert into PQS_LA_CUSTOMER_DETAILS " & _
                                    "(APPLICATION_FORM_NO,APPLICATION_DATE,FIRST_NAME,LAST_NAME,DOB,GENDER,AGE,AGE_PROOF,MARITAL_STATUS,STAFF) " & _
                                    "values(" & _
                                    "'" & SqlText(AppNo) & "','" & Date.Today & "','" & _
                                    SqlText(FirstName) & "','" & SqlText(LastName) & "'," & _
                                    "#" & CDate(DateOfBirth).ToString("MM\/dd\/yyyy", System.Globalization.CultureInfo.InvariantCulture) & "#,'" & SqlText(Gender) & "'," & Age & ",'" & _
                                    SqlText(AgeProof) & "','" & SqlText(MaritalStatus) & "','" & "No" & "')"
                End If

            Else
                strInsertDataSQL(0) = ""
            End If

        End If

        If QPEorPQS = "QPE" Then

            ' The VALUES text is left open here, and the shared tail below must append values in
            ' exactly the order of the remaining columns. T_ADBR_PREMIUM and T_ABR_PREMIUM get 0
            ' and the rider total goes to T_CIR_PREMIUM. Convert.ToInt64 needs that total to be a
            ' whole number. PAYMENTTERM is fixed at 5 and APPLICATION_NUMBER at APP1.
            strInsertDataSQL(1) = "insert into QPE_LA_PRODUCT_DETAILS (" & _
                                            "APPLICATION_FORM_NO, " & _
                                            "T_ADBR_PREMIUM, " & _
                                            "T_ABR_PREMIUM, " & _
                                            "T_CIR_PREMIUM, " & _
                                            "PROD_SEQUENCE, " & _
                                            "APPLICATION_NUMBER, " & _
                                            "PRODUCT_CODE, " & _
                                            "PROD_NAME, " & _
                                            "MODEOFPAYMENT, " & _
                                            "TOTAL_FIRST_PREMIUM, " & _
                                            "ANNUALPREMIUM, " & _
                                            "PAYMENTTERM," & _
                                            "BASEPLANSUMASSURED, " & _
                                            "PRODUCTTERM, " & _
                                            "MODALPREMIUM," & _
                                            "SalesChannel," & _
                                            "ECSCITY_UI, " & _
                                            "ECSCITY_NAME, " & _
                                            "ADBR_SA, CIR_SA, WOPR_SA, ADBR_TERM, CIR_TERM, WOPR_TERM" & _
                                            ") " & _
                                    "values(" & _
                                            "'" & 1 & "'," & _
                                            "0,0," & _
                                            System.Convert.ToInt64(txtFRDRiderTotalPremium.Text) & "," & _
                                            ProdSeq & "," & _
                                            "'" & "APP" & 1 & "','" & _
                                            "U77" & "','" & _
                                            "Pinnacle II" & "','" & _
                                            SqlText(cmbPODPaymentMode.Text) & "'," & _
                                            SqlNumber(txtPODTotalFirstpremium.Text) & "," & _
                                            SqlNumber(txtPODAnnualPremium.Text) & "," & _
                                            "5" & "," & _
                                            SqlNumber(txtPODSumAssured.Text)

        ElseIf QPEorPQS = "PQS" Then

            ' The PQS list adds a state column, set to 1, and ten proof and first-premium columns
            ' between BASEPLANSUMASSURED and PRODUCTTERM, which the next block fills in order.
            ' APPLICATION_NUMBER starts as AppNo and is replaced later from the rule-engine
            ' result.
            strInsertDataSQL(1) = "insert into PQS_LA_PRODUCT_DETAILS (" & _
                                            "state," & _
                                            "APPLICATION_FORM_NO, " & _
                                            "T_ADBR_PREMIUM, " & _
                                            "T_ABR_PREMIUM, " & _
                                            "T_CIR_PREMIUM, " & _
                                            "PROD_SEQUENCE, " & _
                                            "APPLICATION_NUMBER, " & _
                                            "PRODUCT_CODE, " & _
                                            "PROD_NAME, " & _
                                            "MODEOFPAYMENT, " & _
                                            "TOTAL_FIRST_PREMIUM, " & _
                                            "ANNUALPREMIUM, " & _
                                            "PAYMENTTERM," & _
                                            "BASEPLANSUMASSURED, " & _
                                            "ADDRESS_PROOF," & _
                                            "IDENTITY_PROOF," & _
                                            "PIN_CODE," & _
                                            "MICR_CODE," & _
                                            "HT_WT," & _
                                            "INCOME_PROOF," & _
                                            "EBI_PROOF," & _
                                            "NOM_AP, " & _
                                            "COLLECTEDPRODUCTFPD, " & _
                                            "MODEOFPAYMENTFPD, " & _
                                            "PRODUCTTERM, " & _
                                            "MODALPREMIUM," & _
                                            "SalesChannel," & _
                                            "ECSCITY_UI, " & _
                                            "ECSCITY_NAME, " & _
                                            "ADBR_SA, CIR_SA, WOPR_SA, ADBR_TERM, CIR_TERM, WOPR_TERM" & _
                                            ") " & _
                                    "values(1," & _
                                            "'" & SqlText(AppNo) & "'," & _
                                            "0,0," & _
                                            System.Convert.ToInt64(txtFRDRiderTotalPremium.Text) & "," & _
                                            ProdSeq & "," & _
                                            "'" & SqlText(AppNo) & "','" & _
                                            "U77" & "','" & _
                                            "Pinnacle II" & "','" & _
                                            SqlText(cmbPODPaymentMode.Text) & "'," & _
                                            SqlNumber(txtPODTotalFirstpremium.Text) & "," & _
                                            SqlNumber(txtPODAnnualPremium.Text) & "," & _
                                            "5" & "," & _
                                            SqlNumber(txtPODSumAssured.Text)


        End If

        ' Ten values for ADDRESS_PROOF through MODEOFPAYMENTFPD, in column order. Each yes/no flag
        ' is stored as 'Submitted' or 'Not Submitted'.
        If QPEorPQS = "PQS" Then

            strInsertDataSQL(1) = strInsertDataSQL(1) & ",'" & SqlText(AddressPhotoProof) & "'"

            strInsertDataSQL(1) = strInsertDataSQL(1) & ",'" & SqlText(IdentityProof) & "'"

            strInsertDataSQL(1) = strInsertDataSQL(1) & ",'" & SqlText(PinCode) & "'"

            strInsertDataSQL(1) = strInsertDataSQL(1) & ",'" & SqlText(MicrCode) & "'"

            strInsertDataSQL(1) = strInsertDataSQL(1) & IIf(IsHtWtSubmitted, ",'Submitted'", ",'Not Submitted'")

            strInsertDataSQL(1) = strInsertDataSQL(1) & ",'" & SqlText(IncomeProof) & "'"

            strInsertDataSQL(1) = strInsertDataSQL(1) & IIf(IsSignedBI, ",'Submitted'", ",'Not Submitted'")

            strInsertDataSQL(1) = strInsertDataSQL(1) & IIf(IsNomPropAppointee, ",'Submitted'", ",'Not Submitted'")

            ' TotalFPD is appended without quotes or SqlNumber, so it goes in as its plain string
            ' form.
            strInsertDataSQL(1) = strInsertDataSQL(1) & "," & TotalFPD

            strInsertDataSQL(1) = strInsertDataSQL(1) & ",'" & SqlText(PayModeFPD) & "'"

        End If

        ' This is the tail shared by both record types. It matches PRODUCTTERM, MODALPREMIUM,
        ' SalesChannel, the two ECS city columns and the six rider columns, in that order.
        strInsertDataSQL(1) = strInsertDataSQL(1) & "," & SqlNumber(txtPODTerm.Text)

        strInsertDataSQL(1) = strInsertDataSQL(1) & "," & SqlNumber(txtPODModalPremium.Text)

        strInsertDataSQL(1) = strInsertDataSQL(1) & ",'" & SqlText(cmbSalesChannel.Text) & "'"

        ' The ECS city is kept only for the Monthly-ECS mode and is otherwise an empty string. The
        ' same text goes into both ECSCITY_UI and ECSCITY_NAME.
        strInsertDataSQL(1) = strInsertDataSQL(1) & ",'" & SqlText(IIf(cmbPODPaymentMode.Text = "Monthly-ECS", cmbPODECSCity.Text, "")) & "'"

        strInsertDataSQL(1) = strInsertDataSQL(1) & ",'" & SqlText(IIf(cmbPODPaymentMode.Text = "Monthly-ECS", cmbPODECSCity.Text, "")) & "'"

        ' Riders 1, 2 and 3 map by position to the ADBR, CIR and WOPR columns. An unchecked rider
        ' writes 0 for both sum assured and term, e.g. rider 2 unchecked gives CIR_SA 0 and
        ' CIR_TERM 0. A checked rider with a blank box throws in SqlNumber.
        strInsertDataSQL(1) = strInsertDataSQL(1) & "," & SqlNumber(IIf(chkFRDRider1.Checked, txtFRDRiderSA1.Text, 0))
        strInsertDataSQL(1) = strInsertDataSQL(1) & "," & SqlNumber(IIf(chkFRDRider2.Checked, txtFRDRiderSA2.Text, 0))
        strInsertDataSQL(1) = strInsertDataSQL(1) & "," & SqlNumber(IIf(chkFRDRider3.Checked, txtFRDRiderSA3.Text, 0))
        strInsertDataSQL(1) = strInsertDataSQL(1) & "," & SqlNumber(IIf(chkFRDRider1.Checked, txtFRDRiderTerm1.Text, 0))
        strInsertDataSQL(1) = strInsertDataSQL(1) & "," & SqlNumber(IIf(chkFRDRider2.Checked, txtFRDRiderTerm2.Text, 0))
        strInsertDataSQL(1) = strInsertDataSQL(1) & "," & SqlNumber(IIf(chkFRDRider3.Checked, txtFRDRiderTerm3.Text, 0))
        ' Closes the VALUES list; the insert statement is complete only from here on.
        strInsertDataSQL(1) = strInsertDataSQL(1) & ")"


        Dim QPEorPQSds As New DataSet

        Dim returnval As System.Data.XmlReadMode

        ' QPE reads decisions from dsQPE, which is already in memory. PQS loads the rule-engine
        ' XML from strFilePath into a new DataSet. The tables named below
        ' (finalApplicationDecision, finalProductDecision, products, ruleDecisions) come from that
        ' data.
        If QPEorPQS = "QPE" Then
            QPEorPQSds = dsQPE
        Else
            returnval = QPEorPQSds.ReadXml(strFilePath)
        End If

        ' The application-level decision is stored only for PQS. The first
        ' finalApplicationDecision row fills RuleName, Decision, Comment and Requirement on the
        ' customer row, on every product call.
        If QPEorPQS = "QPE" Then
            strInsertDataSQL(2) = ""

        ElseIf QPEorPQS = "PQS" Then
            strInsertDataSQL(2) = "Update PQS_LA_CUSTOMER_DETAILS" & _
                " set RuleName = '" & SqlText(QPEorPQSds.Tables("finalApplicationDecision").Rows(0)("ruleName")) & _
                "', Decision = '" & SqlText(QPEorPQSds.Tables("finalApplicationDecision").Rows(0)("decision")) & _
                                        "', Comment ='" & SqlText(QPEorPQSds.Tables("finalApplicationDecision").Rows(0)("comment")) & _
                                        "', Requirement = '" & SqlText(QPEorPQSds.Tables("finalApplicationDecision").Rows(0)("requirement")) & "' Where APPLICATION_FORM_NO = '" & SqlText(AppNo) & "'"

        End If

        If QPEorPQS = "QPE" Then

            strInsertDataSQL(3) = ""

        ElseIf QPEorPQS = "PQS" Then

            Dim strTempCustIdProof As String

            ' PAN wins over Form 60 when both flags are set, and with neither, Pan is stored
            ' empty. What is stored is the checkbox's own text.
            If IsPan = True Then
                strTempCustIdProof = ChkPan.Text
            ElseIf IsForm60 = True Then
                strTempCustIdProof = chkFrm60.Text
            Else
                strTempCustIdProof = ""
            End If

            ' Rows are picked by ProdSeq - 1, e.g. ProdSeq 2 reads the second finalProductDecision
            ' and products rows. The update is limited to this product by PROD_SEQUENCE and
            ' overwrites APPLICATION_NUMBER with the product's applicationNumber.
            strInsertDataSQL(3) = "Update PQS_LA_PRODUCT_DETAILS " & _
                                    "set Pan='" & SqlText(strTempCustIdProof) & "'" & _
                                    ",RuleName = '" & SqlText(QPEorPQSds.Tables("finalProductDecision").Rows(ProdSeq - 1)("ruleName")) & _
                                    "', Decision = '" & SqlText(QPEorPQSds.Tables("finalProductDecision").Rows(ProdSeq - 1)("decision")) & _
                                    "', Comment ='" & SqlText(QPEorPQSds.Tables("finalProductDecision").Rows(ProdSeq - 1)("comment")) & _
                                    "', Requirement = '" & SqlText(QPEorPQSds.Tables("finalProductDecision").Rows(ProdSeq - 1)("requirement")) & _
                                    "', APPLICATION_NUMBER='" & SqlText(QPEorPQSds.Tables("products").Rows(ProdSeq - 1)("applicationNumber")) & _
                                    "' Where APPLICATION_FORM_NO = '" & SqlText(AppNo) & "' and PROD_SEQUENCE = " & ProdSeq

        End If

        ' Slots 2 and 3 update rows that slots 0 and 1 insert, so the array has to run in index
        ' order. Slots set to an empty string mark steps that don't apply to this call.
        objDB.ExecuteNonSql(strInsertDataSQL)

        ' Declared with two slots, but only slot 0 is ever filled.
        Dim strInsertAppAndProdDecSQL(1) As String


        For cnt As Integer = 0 To QPEorPQSds.Tables("ruleDecisions").Rows.Count - 1

            ' The QPE branch is empty, so no per-rule rows are written for QPE.
            If QPEorPQS = "QPE" Then

            ElseIf QPEorPQS = "PQS" Then

                ' products_Id is the key ReadXml adds when it nests ruleDecisions under products,
                ' numbered from 0. A rule therefore belongs to this product when it equals ProdSeq
                ' - 1. For any other product's rule the slot is set empty, and ExecuteNonSql is
                ' still called.
                If QPEorPQSds.Tables("ruleDecisions").Rows(cnt)("products_Id") = ProdSeq - 1 Then

                    strInsertAppAndProdDecSQL(0) = "Insert into PQS_BRE_DETAILS Values ('" & SqlText(QPEorPQSds.Tables("products").Rows(ProdSeq - 1)("applicationNumber")) & _
                                            "','" & SqlText(QPEorPQSds.Tables("ruleDecisions").Rows(cnt)("ruleName")) & _
                                            "','" & SqlText(QPEorPQSds.Tables("ruleDecisions").Rows(cnt)("decision")) & _
                                            "','" & SqlText(QPEorPQSds.Tables("ruleDecisions").Rows(cnt)("comment")) & _
                                            "','" & SqlText(QPEorPQSds.Tables("ruleDecisions").Rows(cnt)("requirement")) & "')"
                Else
                    strInsertAppAndProdDecSQL(0) = ""
                End If

                objDB.ExecuteNonSql(strInsertAppAndProdDecSQL)

            End If

        Next

        Dim strInsertFPDSQL(1) As String

        If QPEorPQS = "QPE" Then

        ElseIf QPEorPQS = "PQS" Then

            ' Adds one more BRE row per product: empty rule name, decision ACCEPTED, comment
            ' 'Total First Premium' and the product's productFPD in the requirement column. It is
            ' keyed by the same applicationNumber as the rule rows.
            strInsertFPDSQL(0) = "Insert into PQS_BRE_DETAILS Values ('" & _
                        SqlText(QPEorPQSds.Tables("products").Rows(ProdSeq - 1)("applicationNumber")) & "','','ACCEPTED','Total First Premium','" & _
                        SqlText(QPEorPQSds.Tables("products").Rows(ProdSeq - 1)("productFPD")) & "')"

            objDB.ExecuteNonSql(strInsertFPDSQL)

        End If

        'The Summary FPD will be inserted here for both QPE and PQS
        SetSummaryFPD(QPEorPQSds.Tables("products").Rows(ProdSeq - 1)("productFPD"), AppNo)

        QPEorPQSds.Dispose()

    End Sub

End Class
