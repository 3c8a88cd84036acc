' Saves one product of an Easy Retirement application by building SQL text and passing string
' arrays to objDB.ExecuteNonSql. InsertApplicantData works in one of two modes, chosen by its
' QPEorPQS argument. QPE fills QPE_ tables with a fixed form number "1", reads decisions from
' dsQPE and writes no decision updates. PQS fills PQS_ tables keyed by AppNo and copies
' rule-engine decisions from an XML file into update statements, per-rule PQS_BRE_DETAILS rows and
' a first-premium summary row. The two private helpers turn values into SQL literals: SqlText
' doubles single quotes, and SqlNumber rewrites a number in the invariant culture.
Partial Public Class EasyRetirement
    Inherits Product

    ''' <summary>
    ''' QPEorPQS is compared with "QPE" and "PQS" exactly. ProdSeq is 1-based: it is stored in
    ''' PROD_SEQUENCE, and ProdSeq - 1 is the row index into the products and finalProductDecision
    ''' tables. For example, ProdSeq 2 reads row 1, so the decision data must hold at least ProdSeq
    ''' product rows. In PQS mode only sequence 1 clears earlier rows and writes the customer row.
    ''' </summary>
    Public Overrides Sub InsertApplicantData(ByVal QPEorPQS As String, Optional ByVal ProdSeq As Integer = 1)
        Dim strDistanceMarket As String
        Dim strPODPMode As String
        Dim intPPT As Integer
        Dim readMode As XmlReadMode
        Dim strPan As String
        '--------------------------------------------------------------
        If System.Convert.ToBoolean(DistanceMarket) Then
            strDistanceMarket = "Yes"
        Else
            strDistanceMarket = "No"
        End If
        strPODPMode = cmbPODPaymentMode.Text

        '----- Insert Applicant Data	
        '------insert data into QPE --------
        If QPEorPQS = "PQS" Then
            If ProdSeq = 1 Then
                strDeleteExitingData(0) = "Delete * from PQS_LA_CUSTOMER_DETAILS where APPLICATION_FORM_NO='" & SqlText(AppNo) & "'"
                strDeleteExitingData(1) = "Delete * from PQS_LA_PRODUCT_DETAILS where APPLICATION_FORM_NO='" & SqlText(AppNo) & "'"
                ' Bre rows are matched on the trailing characters of APPLICATION_NO rather than by
                ' equality. With an 8-character AppNo, Right(APPLICATION_NO, 8) is compared, so
                ' any stored number ending in AppNo is deleted.
                strDeleteExitingData(2) = "Delete * from PQS_BRE_DETAILS where Right([APPLICATION_NO]," & AppNo.Length & ")='" & SqlText(AppNo) & "'"
                ' The deletes run only after the inserts below are built. A conversion error
                ' further down, such as an empty fund box, leaves the saved rows in place.
                ' Only the first product clears the form, and later sequences add to it.
            End If
        End If

        ' The two Staff branches differ only in the STAFF value, 'Yes' or 'No'. The QPE statement
        ' stores the literal '1' as APPLICATION_FORM_NO and has no APPLICATION_DATE column.
        If QPEorPQS = "QPE" Then
            If Staff Then
                ' DOB is written as a #-delimited MM/dd/yyyy literal in the invariant culture, so
                ' a 5 March birth date becomes #03/05/yyyy# whatever the machine's regional
                ' settings. ProposerNRI takes its Yes/No from NoServiceTax.
                strInsertDataSQL(0) = "insert into QPE_LA_CUSTOMER_DETAILS " & _
                                        "(APPLICATION_FORM_NO," & _
                                        "FIRST_NAME," & _
                                        "LAST_NAME," & _
                                        "DOB," & _
                                        "GENDER," & _
                                        "AGE," & _
                                        "AGE_PROOF," & _
                                        "MARITAL_STATUS," & _
                                        "STAFF," & _
                                        "ProposerNRI," & _
                                        "DISTANCEMARKET" & _
                                        ") values(" & _
                                        "'" & 1 & "'," & _
                                        "'" & SqlText(FirstName) & "'," & _
                                        "'" & SqlText(LastName) & "'," & _
                                        "#" & CDate(DateOfBirth).ToString("MM\/dd\/yyyy", System.Globalization.CultureInfo.InvariantCulture) & "#," & _
                                        "'" & SqlText(Gender) & "'," & _
                                        "" & Age & "," & _
                                        "'" & SqlText(AgeProof) & "'," & _
                                        "'" & SqlText(MaritalStatus) & "'," & _
                                        "'" & "Yes" & "','" & IIf(NoServiceTax = True, "Yes", "No") & "','" & strDistanceMarket & "')"
            Else
                strInsertDataSQL(0) = "insert into QPE_LA_CUSTOMER_DETAILS " & _
                                        "(APPLICATION_FORM_NO," & _
                                        "FIRST_NAME," & _
                                        "LAST_NAME," & _
                                        "DOB," & _
                                        "GENDER," & _
                                        "AGE," & _
                                        "AGE_PROOF," & _
                                        "MARITAL_STATUS," & _
                                        "STAFF," & _
                                        "ProposerNRI," & _
                                        "DISTANCEMARKET" & _
                                        ") values(" & _
                                        "'" & 1 & "'," & _
                                        "'" & SqlText(FirstName) & "'," & _
                                        "'" & SqlText(LastName) & "'," & _
                                        "#" & CDate(DateOfBirth).ToString("MM\/dd\/yyyy", System.Globalization.CultureInfo.InvariantCulture) & "#," & _
                                        "'" & SqlText(Gender) & "'," & _
                                        "" & Age & "," & _
                                        "'" & SqlText(AgeProof) & "'," & _
                                        "'" & SqlText(MaritalStatus) & "'," & _
                                        "'" & "No" & "','" & IIf(NoServiceTax = True, "Yes", "No") & "','" & strDistanceMarket & "')"
            End If
        ElseIf QPEorPQS = "PQS" Then
            If ProdSeq = 1 Then
                If Staff Then
                    ' APPLICATION_DATE is Date.Today concatenated as a quoted string, so it uses
                    ' the current culture's date format, unlike DOB, which is fixed to MM/dd/yyyy.
                    strInsertDataSQL(0) = "insert into PQS_LA_CUSTOMER_DETAILS " & _
                                            "(APPLICATION_FORM_NO," & _
                                            "APPLICATION_DATE," & _
                                            "FIRST_NAME," & _
                                            "LAST_NAME," & _
                                            "DOB," & _
                                            "GENDER," & _
                                            "AGE," & _
                                            "AGE_PROOF," & _
                                            "MARITAL_STATUS," & _
                                            "STAFF," & _
                                            "ProposerNRI," & _
                                            "DISTANCEMARKET" & _
                                            ") values(" & _
                                            "'" & SqlText(AppNo) & "'," & _
                                            "'" & Date.Today & "'," & _
                                            "'" & SqlText(FirstName) & "'," & _
                                            "'" & SqlText(LastName) & "'," & _
                                            "#" & CDate(DateOfBirth).ToString("MM\/dd\/yyyy", System.Globalization.CultureInfo.InvariantCulture) & "#," & _
                                            "'" & SqlText(Gender) & "'," & _
                                            "" & Age & "," & _
                                            "'" & SqlText(AgeProof) & "'," & _
                                            "'" & SqlText(MaritalStatus) & "'," & _
                                            "'" & "Yes" & "','" & IIf(NoServiceTax = True, "Yes", "No") & "','" & strDistanceMarket & "')"
                Else
                    strInsertDataSQL(0) = "insert into PQS_LA_CUSTOMER_DETAILS " & _
                                        "(APPLICATION_FORM_NO," & _
                                        "APPLICATION_DATE," & _
                                        "FIRST_NAME," & _
                                        "LAST_NAME," & _
                                        "DOB," & _
                                        "GENDER," & _
                                        "AGE," & _
                                        "AGE_PROOF," & _
                                        "MARITAL_STATUS," & _
                                        "STAFF," & _
                                        "ProposerNRI," & _
                                        "DISTANCEMARKET" & _
                                        ") values(" & _
                                        "'" & SqlText(AppNo) & "'," & _
                                        "'" & Date.Today & "'," & _
                                        "'" & SqlText(FirstName) & "'," & _
                                        "'" & SqlText(LastName) & "'," & _
                                        "#" & CDate(DateOfBirth).ToString("MM\/dd\/yyyy", System.Globalization.CultureInfo.InvariantCulture) & "#," & _
                                        "'" & SqlText(Gender) & "'," & _
                                        "" & Age & "," & _
                                        "'" & SqlText(AgeProof) & "'," & _
                                        "'" & SqlText(MaritalStatus) & "'," & _
                                        "'" & "No" & "','" & IIf(NoServiceTax = True, "Yes", "No") & "','" & strDistanceMarket & "')"
                End If
            Else
                ' Later products of the same form leave slot 0 empty, so the customer row written
                ' by sequence 1 is kept. The decision update in slot 2 still rewrites that row for
                ' every sequence.
                strInsertDataSQL(0) = ""
            End If
        End If

        ' The spouse-age box feeds VESTINGAGE. Assigning the Double to an Integer rounds to the
        ' nearest even integer, so "60.5" stores 60, and non-numeric text throws before any
        ' statement runs.
        If txtPODSpouseAge.Visible Then
            intPPT = Convert.ToDouble(txtPODSpouseAge.Text)
        Else
            intPPT = 0
        End If

        '---- Insert Product Details
        If QPEorPQS = "QPE" Then
            strInsertDataSQL(1) = "insert into QPE_LA_PRODUCT_DETAILS (APPLICATION_FORM_NO,WITHDB,VESTINGAGE,T_ADBR_PREMIUM, T_ABR_PREMIUM, T_CIR_PREMIUM,LSRP_PORTFOLIO, " & _
                            "PROD_SEQUENCE, APPLICATION_NUMBER, " & _
                            "PRODUCT_CODE, " & _
                            "PROD_NAME, " & _
                            "MODEOFPAYMENT, " & _
                            "TOTAL_FIRST_PREMIUM," & _
                            "MAXIMISER, " & _
                            "BALANCER, " & _
                            "PROTECTOR, " & _
                            "PRESERVER," & _
                            "MULTIPLIER," & _
                            "RICH," & _
                            "FLEXIBAL," & _
                            "NAVA," & _
                            "NAVB," & _
                            "NAVC," & _
                            "RGF5," & _
                            "RGF10, " & _
                            "ANNUALPREMIUM, " & _
                            "PAYMENTTERM," & _
                            "Premium_Option," & _
                            "BASEPLANSUMASSURED, " & _
                            "PRODUCTTERM, " & _
                            "MODALPREMIUM, " & _
                            "ADBR_SA, " & _
                            "CIR_SA, " & _
                            "WOPR_SA, " & _
                            "ADBR_TERM, " & _
                            "CIR_TERM, " & _
                            "WOPR_TERM," & _
                            "SalesChannel," & _
                            "ECSCITY_UI, " & _
                            "ECSCITY_NAME," & _
                            "MAXIMISER2, " & _
                            "BALANCER2, " & _
                            "PROTECTOR2, " & _
                            "PRESERVER2," & _
                            "MULTIPLIER2," & _
                            "RICH2," & _
                            "FLEXIBAL2," & _
                            "MAXIMISER5," & _
                            "MAXIMISER52" & _
                            ") values(" & _
                            "'" & 1 & "'," & _
                            "'" & SqlText(cmbPremPayOption.Text.Trim) & "'," & _
                            "" & intPPT & "," & _
                            "" & 0 & "," & _
                            "" & 0 & "," & _
                            "" & 0 & "," & _
                            "'" & SqlText(cmbAnnuityOption.Text) & "'," & _
                            "" & ProdSeq & "," & _
                            "'" & "APP" & 1 & "','" & SqlText(strProductCode) & "','" & SqlText(StrProductName) & "','" & SqlText(strPODPMode) & "'," & SqlNumber(txtPODTotalFirstPremium.Text) & "," & Convert.ToInt64(Me.TxtBalancedFund.Text) & "," & 0 & "," & 0 & "," & 0 & "," & Convert.ToInt64(Me.TxtSecureFund.Text) & "," & 0 & "," & 0 & "," & 0 & "," & 0 & "," & 0 & "," & 0 & "," & 0 & "," & SqlNumber(txtPODAnnualPremium.Text) & "," & Convert.ToInt32(Val(txtPPTerm.Text)) & ",'" & SqlText(cmbPremPayOption.Text) & "'," & 0
        ElseIf QPEorPQS = "PQS" Then
            strInsertDataSQL(1) = "insert into PQS_LA_PRODUCT_DETAILS (state,APPLICATION_FORM_NO,WITHDB,VESTINGAGE,T_ADBR_PREMIUM, T_ABR_PREMIUM, T_CIR_PREMIUM,LSRP_PORTFOLIO, " & _
                            "PROD_SEQUENCE, APPLICATION_NUMBER, " & _
                            "PRODUCT_CODE, " & _
                            "PROD_NAME, " & _
                            "MODEOFPAYMENT, " & _
                            "TOTAL_FIRST_PREMIUM," & _
                            " ANNUALPREMIUM," & _
                            "MAXIMISER, " & _
                            "BALANCER, " & _
                            "PROTECTOR, " & _
                            "PRESERVER," & _
                            "MULTIPLIER," & _
                            "RICH," & _
                            "FLEXIBAL," & _
                            "NAVA," & _
                            "NAVB," & _
                            "NAVC," & _
                            "RGF5," & _
                            "RGF10, " & _
                            "PAYMENTTERM," & _
                            "Premium_Option," & _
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
                            "MODALPREMIUM, " & _
                            "ADBR_SA, " & _
                            "CIR_SA, " & _
                            "WOPR_SA, " & _
                            "ADBR_TERM, " & _
                            "CIR_TERM, " & _
                            "WOPR_TERM," & _
                            "SalesChannel," & _
                            "ECSCITY_UI, " & _
                            "ECSCITY_NAME," & _
                            "MAXIMISER2, " & _
                            "BALANCER2, " & _
                            "PROTECTOR2, " & _
                            "PRESERVER2," & _
                            "MULTIPLIER2," & _
                            "RICH2," & _
                            "FLEXIBAL2," & _
                            "MAXIMISER5," & _
                            "MAXIMISER52" & _
                            ") values(" & _
                            "" & 1 & "" & _
                            ",'" & SqlText(AppNo) & "','" & SqlText(cmbPremPayOption.Text.Trim) & "'," & intPPT & "," & 0 & "," & 0 & "," & 0 & ",'" & SqlText(cmbAnnuityOption.Text) & "'," & ProdSeq & ",'" & SqlText(AppNo) & "','" & SqlText(strProductCode) & "','" & SqlText(StrProductName) & "','" & SqlText(strPODPMode) & "'," & SqlNumber(txtPODTotalFirstPremium.Text) & "," & SqlNumber(txtPODAnnualPremium.Text) & "," & Convert.ToInt64(Me.TxtBalancedFund.Text) & "," & 0 & "," & 0 & "," & 0 & "," & Convert.ToInt64(Me.TxtSecureFund.Text) & "," & 0 & "," & 0 & "," & 0 & "," & 0 & "," & 0 & "," & 0 & "," & 0 & "," & Convert.ToInt32(Val(txtPPTerm.Text)) & ",'" & SqlText(cmbPremPayOption.Text) & "'," & 0 & _
                            ""
            ' These ten appends fill ADDRESS_PROOF through MODEOFPAYMENTFPD, in the column-list
            ' order. Adding or moving one here needs the same change in the column list.
            strInsertDataSQL(1) &= ",'" & SqlText(AddressPhotoProof) & "'"
            strInsertDataSQL(1) &= ",'" & SqlText(IdentityProof) & "'"
            strInsertDataSQL(1) &= ",'" & SqlText(PinCode) & "'"
            strInsertDataSQL(1) &= ",'" & SqlText(MicrCode) & "'"
            ' Each boolean flag becomes the quoted text 'Submitted' or 'Not Submitted', including
            ' its leading comma.
            strInsertDataSQL(1) &= IIf(IsHtWtSubmitted, ",'Submitted'", ",'Not Submitted'")
            strInsertDataSQL(1) &= ",'" & SqlText(IncomeProof) & "'"
            strInsertDataSQL(1) &= IIf(IsSignedBI, ",'Submitted'", ",'Not Submitted'")
            strInsertDataSQL(1) &= IIf(IsNomPropAppointee, ",'Submitted'", ",'Not Submitted'")
            ' TotalFPD is inserted unquoted, so it must render as a plain number in the current
            ' culture.
            strInsertDataSQL(1) &= "," & TotalFPD
            strInsertDataSQL(1) &= ",'" & SqlText(PayModeFPD) & "'"

        End If
        ' A tail shared by both modes starts here: PRODUCTTERM, MODALPREMIUM, six zero rider
        ' values, SalesChannel, two ECS city columns and nine zero fund columns, 19 values in all.
        ' It matches the last 19 names of both column lists.
        strInsertDataSQL(1) &= "," & SqlNumber(cmbPolicyTerm.Text)
        strInsertDataSQL(1) &= "," & SqlNumber(txtModalPremium.Text)
        strInsertDataSQL(1) &= "," & 0
        strInsertDataSQL(1) &= "," & 0
        strInsertDataSQL(1) &= "," & 0
        strInsertDataSQL(1) &= "," & 0
        strInsertDataSQL(1) &= "," & 0
        strInsertDataSQL(1) &= "," & 0
        strInsertDataSQL(1) &= ",'" & SqlText(cmbSalesChannel.Text) & "'"
        ' ECSCITY_UI and ECSCITY_NAME both get the city text, but only when the payment mode is
        ' exactly "Monthly-ECS". Otherwise both are empty strings.
        strInsertDataSQL(1) &= ",'" & SqlText(IIf(cmbPODPaymentMode.Text = "Monthly-ECS", cmbPODECSCity.Text, "")) & "'"
        strInsertDataSQL(1) &= ",'" & SqlText(IIf(cmbPODPaymentMode.Text = "Monthly-ECS", cmbPODECSCity.Text, "")) & "'"
        strInsertDataSQL(1) &= "," & 0
        strInsertDataSQL(1) &= "," & 0
        strInsertDataSQL(1) &= "," & 0
        strInsertDataSQL(1) &= "," & 0
        strInsertDataSQL(1) &= "," & 0
        strInsertDataSQL(1) &= "," & 0
        strInsertDataSQL(1) &= "," & 0
        strInsertDataSQL(1) &= "," & 0
        strInsertDataSQL(1) &= "," & 0
        strInsertDataSQL(1) &= ")"

        ' Both modes need a DataSet with the tables finalApplicationDecision,
        ' finalProductDecision, products and ruleDecisions. The tables are looked up by name, so a
        ' missing table or row fails later, after the SQL has already run.
        Dim dsDecisions As New DataSet()

        If QPEorPQS = "QPE" Then
            ' QPE mode replaces the new DataSet with the shared dsQPE reference, so the Dispose
            ' call at the end of the method acts on dsQPE itself.
            dsDecisions = dsQPE
        Else
            readMode = dsDecisions.ReadXml(strFilePath)
        End If

        '------Insert final Application Decision----------
        If QPEorPQS = "QPE" Then
            strInsertDataSQL(2) = ""
        ElseIf QPEorPQS = "PQS" Then
            ' The application decision is taken from row 0 of finalApplicationDecision, the only
            ' row read. As an update in slot 2, it runs after the customer insert in slot 0 within
            ' the same ExecuteNonSql call.
            strInsertDataSQL(2) = "Update PQS_LA_CUSTOMER_DETAILS set " & "RuleName = '" & SqlText(dsDecisions.Tables("finalApplicationDecision").Rows(0).Item("ruleName")) & "', " & "Decision = '" & SqlText(dsDecisions.Tables("finalApplicationDecision").Rows(0).Item("decision")) & "', " & "Comment ='" & SqlText(dsDecisions.Tables("finalApplicationDecision").Rows(0).Item("comment")) & "', " & "Requirement = '" & SqlText(dsDecisions.Tables("finalApplicationDecision").Rows(0).Item("requirement")) & "'" & " Where APPLICATION_FORM_NO = '" & SqlText(AppNo) & "'"
        End If

        '------Insert final Product Decision----------
        If QPEorPQS = "QPE" Then
            strInsertDataSQL(3) = ""
        ElseIf QPEorPQS = "PQS" Then

            ' The first true flag picks the value: IsPan, then IsForm60, then IsPanDeclarationNRI.
            ' The caption text of the matching checkbox is stored in the Pan column, and an empty
            ' string is stored when no flag is set.
            If IsPan = True Then
                strPan = ChkPan.Text
            ElseIf IsForm60 = True Then
                strPan = chkFrm60.Text
            ElseIf (IsPanDeclarationNRI = True) Then
                strPan = ChkNRI.Text
            Else
                strPan = ""
            End If

            ' The update targets the single product row for this form and sequence. It overwrites
            ' the APPLICATION_NUMBER set at insert time with products(ProdSeq -
            ' 1).applicationNumber, the same number later written into each PQS_BRE_DETAILS row.
            strInsertDataSQL(3) = "Update PQS_LA_PRODUCT_DETAILS set " & "Pan='" & SqlText(strPan) & "'," & "RuleName = '" & SqlText(dsDecisions.Tables("finalProductDecision").Rows(ProdSeq - 1).Item("ruleName")) & "', " & "Decision = '" & SqlText(dsDecisions.Tables("finalProductDecision").Rows(ProdSeq - 1).Item("decision")) & "', " & "Comment ='" & SqlText(dsDecisions.Tables("finalProductDecision").Rows(ProdSeq - 1).Item("comment")) & "', " & "Requirement = '" & SqlText(dsDecisions.Tables("finalProductDecision").Rows(ProdSeq - 1).Item("requirement")) & "', " & "APPLICATION_NUMBER='" & SqlText(dsDecisions.Tables("products").Rows(ProdSeq - 1).Item("applicationNumber")) & "'" & " Where APPLICATION_FORM_NO = '" & SqlText(AppNo) & "' and PROD_SEQUENCE = " & ProdSeq
        End If

        ' Deletes go in a separate call made before the insert array. This way the rows of an
        ' earlier save for this form are gone before sequence 1 writes its new rows.
        If QPEorPQS = "PQS" AndAlso ProdSeq = 1 Then
            objDB.ExecuteNonSql(strDeleteExitingData)
        End If
        objDB.ExecuteNonSql(strInsertDataSQL)

        ' The array has two slots. Only slot 0 is ever set, and the whole array is passed on each
        ' call.
        Dim strRuleDecision(1) As String
        Dim i As Integer
        '---- Rule decisions-----
        For i = 0 To dsDecisions.Tables("ruleDecisions").Rows.Count - 1
            If QPEorPQS = "QPE" Then
            ElseIf QPEorPQS = "PQS" Then
                If dsDecisions.Tables("ruleDecisions").Rows(i).Item("products_Id") = ProdSeq - 1 Then
                    ' The insert has no column list, so the five values rely on the table's column
                    ' order: application number, rule name, decision, comment, requirement.
                    strRuleDecision(0) = "Insert into PQS_BRE_DETAILS Values ('" & SqlText(dsDecisions.Tables("products").Rows(ProdSeq - 1).Item("applicationNumber")) & "','" & SqlText(dsDecisions.Tables("ruleDecisions").Rows(i).Item("ruleName")) & "','" & SqlText(dsDecisions.Tables("ruleDecisions").Rows(i).Item("decision")) & "','" & SqlText(dsDecisions.Tables("ruleDecisions").Rows(i).Item("comment")) & "','" & SqlText(dsDecisions.Tables("ruleDecisions").Rows(i).Item("requirement")) & "')"
                Else
                    strRuleDecision(0) = ""
                End If
                objDB.ExecuteNonSql(strRuleDecision)
            End If
        Next

        '----Insert FPD summary----
        Dim strFPD(1) As String
        If QPEorPQS = "QPE" Then
        ElseIf QPEorPQS = "PQS" Then
            ' A summary row is added with an empty rule name, decision 'ACCEPTED' and comment
            ' 'Total First Premium'. The product's productFPD goes in the requirement position,
            ' following the same five-value order as the rule rows.
            strFPD(0) = "Insert into PQS_BRE_DETAILS Values ('" & SqlText(dsDecisions.Tables("products").Rows(ProdSeq - 1).Item("applicationNumber")) & "','','ACCEPTED','Total First Premium','" & SqlText(dsDecisions.Tables("products").Rows(ProdSeq - 1).Item("productFPD")) & "')"
            objDB.ExecuteNonSql(strFPD)
        End If

        ' This runs in both modes, so QPE's dsQPE must also hold a products table with row ProdSeq
        ' - 1.
        SetSummaryFPD(dsDecisions.Tables("products").Rows(ProdSeq - 1).Item("productFPD"), AppNo)
        dsDecisions.Dispose()
    End Sub

    ''' <summary>
    ''' Doubling single quotes keeps the value inside its quoted literal, so "it's" becomes "it''s".
    ''' Convert.ToString turns Nothing and DBNull into an empty string, so such values store ''.
    ''' </summary>
    Private Shared Function SqlText(ByVal value As Object) As String
        Return Convert.ToString(value).Replace("'", "''")
    End Function

    ''' <summary>
    ''' The text is parsed in the current culture and written back with a period decimal separator.
    ''' Under a comma-decimal culture, "1234,5" becomes "1234.5". Empty or non-numeric text throws
    ''' FormatException, while Nothing converts to 0.
    ''' </summary>
    Private Shared Function SqlNumber(ByVal value As String) As String
        Return Convert.ToDecimal(value).ToString(System.Globalization.CultureInfo.InvariantCulture)
    End Function
End Class
