Partial Public Class EliteWealthII
    Inherits Product
    ''' <summary>
    ''' Saves one product of an application by building SQL text into slots 0 to 3 of
    ''' strInsertDataSQL and passing the array to objDB.ExecuteNonSql. It then writes rule-decision
    ''' rows and a first-premium row. QPEorPQS chooses the table set. Only "QPE" and "PQS" are
    ''' handled; any other value leaves slots unassigned. ProdSeq is one-based and selects row
    ''' ProdSeq - 1 in the per-product data tables, so ProdSeq 2 reads row index 1.
    ''' </summary>
    Public Overrides Sub InsertApplicantData(ByVal QPEorPQS As String, Optional ByVal ProdSeq As Integer = 1)
        Dim ds As DataSet
        Dim i As Integer
        Dim xmlMode As XmlReadMode
        Dim IsPanDeclarationNRIAvailable As String
        Dim strPODPaymentMode, strDistanceMarket As String

        ' DistanceMarket is turned into the text "Yes" or "No" because the DISTANCEMARKET column
        ' is filled with a quoted string, not a Boolean.
        If Convert.ToBoolean(DistanceMarket) = True Then
            strDistanceMarket = "Yes"
        Else
            strDistanceMarket = "No"
        End If
        strPODPaymentMode = cmbPODPaymentMode.Text
        ' Product code ULA3 always saves "Single Pay" whatever the combo shows. Every other code
        ' keeps the combo text.
        If strProductCode = "ULA3" Then
            strPODPaymentMode = "Single Pay"
        Else
            strPODPaymentMode = cmbPODPaymentMode.Text
        End If

        If QPEorPQS = "PQS" Then
            ' Existing rows are cleared only for the first product. Later sequences of the same
            ' application would otherwise delete rows that earlier calls just wrote.
            If ProdSeq = 1 Then
                strDeleteExitingData(0) = "Delete * from PQS_LA_CUSTOMER_DETAILS where APPLICATION_FORM_NO='" & AppNo & "'"
                strDeleteExitingData(1) = "Delete * from PQS_LA_PRODUCT_DETAILS where APPLICATION_FORM_NO='" & AppNo & "'"
                ' BRE rows are matched on the last AppNo.Length characters of APPLICATION_NO. For
                ' example, AppNo "12345" has length 5 and matches APPLICATION_NO "XY12345".
                strDeleteExitingData(2) = "Delete * from PQS_BRE_DETAILS where Right([APPLICATION_NO]," & AppNo.Length & ")='" & AppNo & "'"
                objDB.ExecuteNonSql(strDeleteExitingData)
            End If
        End If
        Dim strTempNoServiceTax As String
        strTempNoServiceTax = "No"

        If CBool(NoServiceTax) = True Then
            strTempNoServiceTax = "Yes"
        End If

        If QPEorPQS = "QPE" Then
            If Staff Then
                ' The QPE row always uses the literal '1' as APPLICATION_FORM_NO. DOB is formatted
                ' with the invariant culture as MM/dd/yyyy inside # delimiters, so the regional
                ' date setting does not change the literal. The Staff branches differ only in the
                ' STAFF value.
                strInsertDataSQL(0) = "insert into QPE_LA_CUSTOMER_DETAILS (APPLICATION_FORM_NO,FIRST_NAME,LAST_NAME,DOB,GENDER,AGE,AGE_PROOF,MARITAL_STATUS,STAFF,ProposerNRI,DISTANCEMARKET) values('" & 1 & "','" & EscapeSqlText(FirstName) & "','" & EscapeSqlText(LastName) & "',#" & CDate(DateOfBirth).ToString("MM\/dd\/yyyy", System.Globalization.CultureInfo.InvariantCulture) & "#,'" & EscapeSqlText(Gender) & "'," & Age & ",'" & EscapeSqlText(AgeProof) & "','" & EscapeSqlText(MaritalStatus) & "','" & "Yes" & "','" & IIf(NoServiceTax = True, "Yes", "No") & "','" & strDistanceMarket & "')"
            Else
                strInsertDataSQL(0) = "insert into QPE_LA_CUSTOMER_DETAILS (APPLICATION_FORM_NO,FIRST_NAME,LAST_NAME,DOB,GENDER,AGE,AGE_PROOF,MARITAL_STATUS,STAFF,ProposerNRI,DISTANCEMARKET) values('" & 1 & "','" & EscapeSqlText(FirstName) & "','" & EscapeSqlText(LastName) & "',#" & CDate(DateOfBirth).ToString("MM\/dd\/yyyy", System.Globalization.CultureInfo.InvariantCulture) & "#,'" & EscapeSqlText(Gender) & "'," & Age & ",'" & EscapeSqlText(AgeProof) & "','" & EscapeSqlText(MaritalStatus) & "','" & "No" & "','" & IIf(NoServiceTax = True, "Yes", "No") & "','" & strDistanceMarket & "')"
            End If
        ElseIf QPEorPQS = "PQS" Then
            If ProdSeq = 1 Then
                If Staff Then
                    ' APPLICATION_DATE comes from Date.Today through default string conversion, so
                    ' its text follows the current culture, unlike DOB.
                    strInsertDataSQL(0) = "insert into PQS_LA_CUSTOMER_DETAILS (APPLICATION_FORM_NO,APPLICATION_DATE,FIRST_NAME,LAST_NAME,DOB,GENDER,AGE,AGE_PROOF,MARITAL_STATUS,STAFF,ProposerNRI,DISTANCEMARKET) values('" & AppNo & "','" & Date.Today & "','" & EscapeSqlText(FirstName) & "','" & EscapeSqlText(LastName) & "',#" & CDate(DateOfBirth).ToString("MM\/dd\/yyyy", System.Globalization.CultureInfo.InvariantCulture) & "#,'" & EscapeSqlText(Gender) & "'," & Age & ",'" & EscapeSqlText(AgeProof) & "','" & EscapeSqlText(MaritalStatus) & "','" & "Yes" & "','" & IIf(NoServiceTax = True, "Yes", "No") & "','" & strDistanceMarket & "')"
                Else
                    strInsertDataSQL(0) = "insert into PQS_LA_CUSTOMER_DETAILS (APPLICATION_FORM_NO,APPLICATION_DATE,FIRST_NAME,LAST_NAME,DOB,GENDER,AGE,AGE_PROOF,MARITAL_STATUS,STAFF,ProposerNRI,DISTANCEMARKET) values('" & AppNo & "','" & Date.Today & "','" & EscapeSqlText(FirstName) & "','" & EscapeSqlText(LastName) & "',#" & CDate(DateOfBirth).ToString("MM\/dd\/yyyy", System.Globalization.CultureInfo.InvariantCulture) & "#,'" & EscapeSqlText(Gender) & "'," & Age & ",'" & EscapeSqlText(AgeProof) & "','" & EscapeSqlText(MaritalStatus) & "','" & "No" & "','" & IIf(NoServiceTax = True, "Yes", "No") & "','" & strDistanceMarket & "')"
                End If
            Else
                ' Only the first product writes the customer row. Later products leave slot 0
                ' empty.
                strInsertDataSQL(0) = ""
            End If

        End If
        If QPEorPQS = "QPE" Then
            ' The statement is left open here and the remaining values are appended below. Their
            ' order must match the column list, where ANNUALPREMIUM sits after NAVs, unlike in
            ' PQS. Convert.ToInt64 and Integer.Parse throw on non-numeric text before anything is
            ' run.
            strInsertDataSQL(1) = "insert into QPE_LA_PRODUCT_DETAILS (APPLICATION_FORM_NO,T_ADBR_PREMIUM, T_ABR_PREMIUM, T_CIR_PREMIUM,LSRP_PORTFOLIO, PROD_SEQUENCE, APPLICATION_NUMBER, PRODUCT_CODE, PROD_NAME, MODEOFPAYMENT, TOTAL_FIRST_PREMIUM,MAXIMISER, BALANCER, PROTECTOR, PRESERVER,MULTIPLIER,RICH,FLEXIBAL,NAVA,NAVB,NAVC,RGF5,RGF10, ANNUALPREMIUM, PAYMENTTERM,BASEPLANSUMASSURED, PRODUCTTERM, MODALPREMIUM, ADBR_SA, CIR_SA, WOPR_SA, ADBR_TERM, CIR_TERM, WOPR_TERM,SalesChannel,ECSCITY_UI, ECSCITY_NAME,MAXIMISER2, BALANCER2, PROTECTOR2, PRESERVER2,MULTIPLIER2,RICH2,FLEXIBAL2,MAXIMISER5,MAXIMISER52) values('" & 1 & "',0,0," & Convert.ToInt64(txtFRDRiderTotalPremium.Text) & ",'" & cmbPortfolio.Text & "'," & ProdSeq & ",'" & "APP" & 1 & "','" & strProductCode & "','Elite Wealth II" & "','" & strPODPaymentMode & "'," & txtPODTotalFirstpremium.Text & "," & txtFRDGrowth.Text & "," & txtFRDBalance.Text & "," & txtFRDProtecter.Text & "," & txtFRDPreserver.Text & "," & txtFRDMultiplier.Text & "," & txtFRDRICH.Text & "," & 0 & "," & 0 & "," & 0 & "," & 0 & "," & 0 & "," & 0 & "," & txtPODAnnualPremium.Text & "," & Integer.Parse(txtPODPPT.Text) & "," & txtPODSumAssured.Text

        ElseIf QPEorPQS = "PQS" Then
            ' APPLICATION_NUMBER first receives AppNo. The slot 3 update later replaces it with
            ' the applicationNumber read from the decision data.
            strInsertDataSQL(1) = "insert into PQS_LA_PRODUCT_DETAILS (state,APPLICATION_FORM_NO,T_ADBR_PREMIUM, T_ABR_PREMIUM, T_CIR_PREMIUM,LSRP_PORTFOLIO, PROD_SEQUENCE, APPLICATION_NUMBER, PRODUCT_CODE, PROD_NAME, MODEOFPAYMENT, TOTAL_FIRST_PREMIUM, ANNUALPREMIUM,MAXIMISER, BALANCER, PROTECTOR, PRESERVER,MULTIPLIER,RICH,FLEXIBAL,NAVA,NAVB,NAVC,RGF5,RGF10, PAYMENTTERM,BASEPLANSUMASSURED, ADDRESS_PROOF,IDENTITY_PROOF,PIN_CODE,MICR_CODE,HT_WT,INCOME_PROOF,EBI_PROOF,NOM_AP, COLLECTEDPRODUCTFPD, MODEOFPAYMENTFPD, PRODUCTTERM, MODALPREMIUM, ADBR_SA, CIR_SA, WOPR_SA, ADBR_TERM, CIR_TERM, WOPR_TERM,SalesChannel,ECSCITY_UI, ECSCITY_NAME,MAXIMISER2, BALANCER2, PROTECTOR2, PRESERVER2,MULTIPLIER2,RICH2,FLEXIBAL2,MAXIMISER5,MAXIMISER52) values(" & 1 & ",'" & AppNo & "',0,0," & Convert.ToInt64(txtFRDRiderTotalPremium.Text) & ",'" & cmbPortfolio.Text & "'," & ProdSeq & ",'" & AppNo & "','" & strProductCode & "','Elite Wealth II" & "','" & strPODPaymentMode & "'," & txtPODTotalFirstpremium.Text & "," & txtPODAnnualPremium.Text & "," & txtFRDGrowth.Text & "," & txtFRDBalance.Text & "," & txtFRDProtecter.Text & "," & txtFRDPreserver.Text & "," & txtFRDMultiplier.Text & "," & txtFRDRICH.Text & "," & 0 & "," & 0 & "," & 0 & "," & 0 & "," & 0 & "," & 0 & "," & Integer.Parse(txtPODPPT.Text) & "," & txtPODSumAssured.Text
        End If
        ' PQS-only values for ADDRESS_PROOF through MODEOFPAYMENTFPD are appended in column order.
        ' The three Boolean flags are stored as 'Submitted' or 'Not Submitted'.
        If QPEorPQS = "PQS" Then
            strInsertDataSQL(1) += ",'" & AddressPhotoProof & "'"
            strInsertDataSQL(1) += ",'" & IdentityProof & "'"
            strInsertDataSQL(1) += ",'" & PinCode & "'"
            strInsertDataSQL(1) += ",'" & MicrCode & "'"
            strInsertDataSQL(1) += IIf(IsHtWtSubmitted, ",'Submitted'", ",'Not Submitted'")
            strInsertDataSQL(1) += ",'" & IncomeProof & "'"
            strInsertDataSQL(1) += IIf(IsSignedBI, ",'Submitted'", ",'Not Submitted'")
            strInsertDataSQL(1) += IIf(IsNomPropAppointee, ",'Submitted'", ",'Not Submitted'")
            strInsertDataSQL(1) += "," & TotalFPD
            strInsertDataSQL(1) += ",'" & PayModeFPD & "'"

        End If
        ' From here both modes share the tail: PRODUCTTERM, MODALPREMIUM, then six zeros for
        ' ADBR_SA through WOPR_TERM, then SalesChannel.
        strInsertDataSQL(1) += "," & cmbTerm.Text
        strInsertDataSQL(1) += "," & txtPODModalPremium.Text
        strInsertDataSQL(1) += "," & 0
        strInsertDataSQL(1) += "," & 0
        strInsertDataSQL(1) += "," & 0
        strInsertDataSQL(1) += "," & 0
        strInsertDataSQL(1) += "," & 0
        strInsertDataSQL(1) += "," & 0
        strInsertDataSQL(1) += ",'" & cmbSalesChannel.Text & "'"
        ' ECSCITY_UI and ECSCITY_NAME both get the ECS city only when the combo reads
        ' "Monthly-ECS", otherwise an empty string. The test uses the combo text, so the ULA3
        ' override does not affect it.
        strInsertDataSQL(1) += ",'" & IIf(cmbPODPaymentMode.Text = "Monthly-ECS", cmbPODECSCity.Text, "")

        ' The leading quote closes the previous value and opens the next. The closing quote comes
        ' at the start of the following append.
        strInsertDataSQL(1) += "','" & IIf(cmbPODPaymentMode.Text = "Monthly-ECS", cmbPODECSCity.Text, "")

        ' Nine zeros fill MAXIMISER2 through MAXIMISER52 and the parenthesis closes the values
        ' list.
        strInsertDataSQL(1) += "'," & 0 & "," & 0 & "," & 0 & "," & 0 & "," & 0 & "," & 0 & "," & 0 & "," & 0 & "," & 0 & ")"

        ds = New DataSet

        ' QPE reuses dsQPE in place of the new DataSet. PQS loads the XML at strFilePath. Either
        ' source must supply the tables finalApplicationDecision, finalProductDecision, products
        ' and ruleDecisions that are read below.
        If QPEorPQS = "QPE" Then
            ds = dsQPE
        Else
            xmlMode = ds.ReadXml(strFilePath)
        End If


        If QPEorPQS = "QPE" Then
            strInsertDataSQL(2) = ""
        ElseIf QPEorPQS = "PQS" Then
            ' The customer decision always comes from row 0 of finalApplicationDecision. A missing
            ' table or an empty table throws here, before any SQL is run.
            strInsertDataSQL(2) = "Update PQS_LA_CUSTOMER_DETAILS set RuleName = '" & EscapeSqlText(ds.Tables("finalApplicationDecision").Rows(0)("ruleName")) & "', Decision = '" & EscapeSqlText(ds.Tables("finalApplicationDecision").Rows(0)("decision")) & "', Comment ='" & EscapeSqlText(ds.Tables("finalApplicationDecision").Rows(0)("comment")) & "', Requirement = '" & EscapeSqlText(ds.Tables("finalApplicationDecision").Rows(0)("requirement")) & "' Where APPLICATION_FORM_NO = '" & AppNo & "'"
        End If

        If QPEorPQS = "QPE" Then
            strInsertDataSQL(3) = ""
        ElseIf QPEorPQS = "PQS" Then
            ' The checks run in order, so IsPan wins over IsForm60, and IsForm60 over
            ' IsPanDeclarationNRI. The stored value is the caption text of the matching checkbox,
            ' or an empty string if none is set.
            If IsPan = True Then
                IsPanDeclarationNRIAvailable = Me.ChkPan.Text
            ElseIf IsForm60 = True Then
                IsPanDeclarationNRIAvailable = Me.chkFrm60.Text
            ElseIf IsPanDeclarationNRI = True Then
                IsPanDeclarationNRIAvailable = Me.ChkNRI.Text
            Else
                IsPanDeclarationNRIAvailable = ""
            End If
            ' Filtering on both APPLICATION_FORM_NO and PROD_SEQUENCE limits the update to the row
            ' that slot 1 inserted for this product.
            strInsertDataSQL(3) = "Update PQS_LA_PRODUCT_DETAILS set Pan='" & IsPanDeclarationNRIAvailable & "',RuleName = '" & EscapeSqlText(ds.Tables("finalProductDecision").Rows(ProdSeq - 1)("ruleName")) & "', Decision = '" & EscapeSqlText(ds.Tables("finalProductDecision").Rows(ProdSeq - 1)("decision")) & "', Comment ='" & EscapeSqlText(ds.Tables("finalProductDecision").Rows(ProdSeq - 1)("comment")) & "', Requirement = '" & EscapeSqlText(ds.Tables("finalProductDecision").Rows(ProdSeq - 1)("requirement")) & "', APPLICATION_NUMBER='" & ds.Tables("products").Rows(ProdSeq - 1)("applicationNumber") & "' Where APPLICATION_FORM_NO = '" & AppNo & "' and PROD_SEQUENCE = " & ProdSeq
        End If


        ' Slots 2 and 3 update rows that slots 0 and 1 insert, so they rely on the array being run
        ' in index order.
        objDB.ExecuteNonSql(strInsertDataSQL)

        ' Only index 0 is ever filled; index 1 stays Nothing.
        Dim revisedBreInfo(1) As String
        ' Rows are walked for both modes, but only PQS acts on them.
        For i = 0 To ds.Tables("ruleDecisions").Rows.Count - 1
            If QPEorPQS = "QPE" Then

            ElseIf QPEorPQS = "PQS" Then
                ' products_Id is zero-based, so ProdSeq 1 keeps rule rows whose products_Id is 0.
                ' Rows of other products are skipped.
                If ds.Tables("ruleDecisions").Rows(i)("products_Id") = ProdSeq - 1 Then
                    revisedBreInfo(0) = "Insert into PQS_BRE_DETAILS Values ('" & ds.Tables("products").Rows(ProdSeq - 1)("applicationNumber") & "','" & EscapeSqlText(ds.Tables("ruleDecisions").Rows(i)("ruleName").ToString()) & "','" & EscapeSqlText(ds.Tables("ruleDecisions").Rows(i)("decision").ToString()) & "','" & EscapeSqlText(ds.Tables("ruleDecisions").Rows(i)("comment").ToString()) & "','" & EscapeSqlText(ds.Tables("ruleDecisions").Rows(i)("requirement").ToString()) & "')"
                Else
                    ' For non-matching rows the slot is set to an empty string, but the call below
                    ' still runs for every row.
                    revisedBreInfo(0) = ""
                End If
                objDB.ExecuteNonSql(revisedBreInfo)
            End If
        Next

        Dim insertFPD(1) As String
        If QPEorPQS = "QPE" Then

        ElseIf QPEorPQS = "PQS" Then
            ' One extra BRE row records the product's total first premium. Its rule name is empty,
            ' its decision is ACCEPTED and its requirement column holds productFPD.
            insertFPD(0) = "Insert into PQS_BRE_DETAILS Values ('" & ds.Tables("products").Rows(ProdSeq - 1)("applicationNumber") & "','','ACCEPTED','Total First Premium','" & ds.Tables("products").Rows(ProdSeq - 1)("productFPD") & "')"
            objDB.ExecuteNonSql(insertFPD)
        End If
        ' This runs in both modes, so the QPE path also needs a products table in dsQPE with a row
        ' at ProdSeq - 1.
        SetSummaryFPD(ds.Tables("products").Rows(ProdSeq - 1)("productFPD"), AppNo)
        ' In QPE mode ds refers to the same object as dsQPE, so this disposes that object.
        ds.Dispose()
    End Sub


End Class
