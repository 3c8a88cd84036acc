Partial Public Class EliteAdvantage
    Inherits Product
    ''' <summary>
    ''' Builds one batch of insert and update statements for the applicant and this product, runs it
    ''' through objDB, then for PQS adds business-rule rows, and finally calls SetSummaryFPD. QPE
    ''' writes to the QPE tables with the fixed form number 1 and takes rule results from dsQPE. PQS
    ''' writes under AppNo and reads rule results from the XML file at strFilePath. ProdSeq numbers
    ''' the products of one application from 1, and every table read from the XML is indexed with
    ''' ProdSeq - 1.
    ''' </summary>
    Public Overrides Sub InsertApplicantData(ByVal QPEorPQS As String, Optional ByVal ProdSeq As Integer = 1)
        '*** Function to insert applicant related data to OLTP
        Dim ds As DataSet
        Dim readFile As XmlReadMode
        Dim DistMarket As String
        Dim PPTMode As String
        ' DistanceMarket is stored as Yes or No text in the DISTANCEMARKET column of the customer
        ' row.
        If Convert.ToBoolean(DistanceMarket) Then
            DistMarket = "Yes"
        Else
            DistMarket = "No"
        End If
        ' Product code U87 always records the payment mode as Single Pay, whatever the
        ' payment-mode combo shows. Any other code records the combo text as it is.
        PPTMode = cmbPODPaymentMode.Text
        If strProductCode = "U87" Then
            PPTMode = "Single Pay"
        Else
            PPTMode = cmbPODPaymentMode.Text
        End If

        ' Only the first product of a PQS save clears old rows for this application, so saving the
        ' same application again starts from an empty slate. The calls for products 2 onward add
        ' to what product 1 just wrote.
        If QPEorPQS = "PQS" Then
            If ProdSeq = 1 Then
                strDeleteExitingData(0) = "Delete * from PQS_LA_CUSTOMER_DETAILS where APPLICATION_FORM_NO='" & AppNo & "'"
                strDeleteExitingData(1) = "Delete * from PQS_LA_PRODUCT_DETAILS where APPLICATION_FORM_NO='" & AppNo & "'"
                ' BRE rows carry the per-product application number, so they are matched by
                ' suffix. With an AppNo of 12345 the test becomes
                ' Right([APPLICATION_NO],5)='12345', which removes every row whose number ends in
                ' those five characters.
                strDeleteExitingData(2) = "Delete * from PQS_BRE_DETAILS where Right([APPLICATION_NO]," & AppNo.Length & ")='" & AppNo & "'"
                ' ExecuteNonSql takes the whole array, so the three deletes are sent in one call
                ' before any insert is built.
                objDB.ExecuteNonSql(strDeleteExitingData)
            End If
        End If

        Dim IsNoSerTax As String = "No"
        If NoServiceTax Then
            IsNoSerTax = "Yes"
        End If

        ' QPE rows use the literal form number 1 instead of AppNo, and the two branches differ
        ' only in STAFF, which is Yes when Staff is set. The date of birth becomes a #MM/dd/yyyy#
        ' literal under the invariant culture. The escaped slashes keep the separator a slash
        ' whatever the local settings, so 7 March 1985 becomes #03/07/1985#. ProposerNRI receives
        ' the NoServiceTax flag as Yes or No.
        If QPEorPQS = "QPE" Then
            If Staff Then
                strInsertDataSQL(0) = "insert into QPE_LA_CUSTOMER_DETAILS (APPLICATION_FORM_NO,FIRST_NAME,LAST_NAME,DOB,GENDER,AGE,AGE_PROOF,MARITAL_STATUS,STAFF,ProposerNRI,DISTANCEMARKET) values('" & 1 & "','" & EscapeSqlText(FirstName) & "','" & EscapeSqlText(LastName) & "',#" & CDate(DateOfBirth).ToString("MM\/dd\/yyyy", System.Globalization.CultureInfo.InvariantCulture) & "#,'" & Gender & "'," & Age & ",'" & AgeProof & "','" & MaritalStatus & "','" & "Yes" & "','" & IIf(NoServiceTax = True, "Yes", "No") & "','" & DistMarket & "')"
            Else
                strInsertDataSQL(0) = "insert into QPE_LA_CUSTOMER_DETAILS (APPLICATION_FORM_NO,FIRST_NAME,LAST_NAME,DOB,GENDER,AGE,AGE_PROOF,MARITAL_STATUS,STAFF,ProposerNRI,DISTANCEMARKET) values('" & 1 & "','" & EscapeSqlText(FirstName) & "','" & EscapeSqlText(LastName) & "',#" & CDate(DateOfBirth).ToString("MM\/dd\/yyyy", System.Globalization.CultureInfo.InvariantCulture) & "#,'" & Gender & "'," & Age & ",'" & AgeProof & "','" & MaritalStatus & "','" & "No" & "','" & IIf(NoServiceTax = True, "Yes", "No") & "','" & DistMarket & "')"
            End If
        ElseIf QPEorPQS = "PQS" Then
            ' Only the first product writes the customer row, and later products set slot 0 to
            ' empty text. This keeps one customer row per application, and the decision update in
            ' slot 2 lands on the row written during product 1's call. APPLICATION_DATE gets
            ' today's date as text.
            If ProdSeq = 1 Then
                If Staff Then
                    strInsertDataSQL(0) = "insert into PQS_LA_CUSTOMER_DETAILS (APPLICATION_FORM_NO,APPLICATION_DATE,FIRST_NAME,LAST_NAME,DOB,GENDER,AGE,AGE_PROOF,MARITAL_STATUS,STAFF,ProposerNRI,DISTANCEMARKET) values('" & EscapeSqlText(AppNo) & "','" & Date.Today & "','" & EscapeSqlText(FirstName) & "','" & EscapeSqlText(LastName) & "',#" & CDate(DateOfBirth).ToString("MM\/dd\/yyyy", System.Globalization.CultureInfo.InvariantCulture) & "#,'" & Gender & "'," & Age & ",'" & AgeProof & "','" & MaritalStatus & "','" & "Yes" & "','" & IIf(NoServiceTax = True, "Yes", "No") & "','" & DistMarket & "')"
                Else
                    strInsertDataSQL(0) = "insert into PQS_LA_CUSTOMER_DETAILS (APPLICATION_FORM_NO,APPLICATION_DATE,FIRST_NAME,LAST_NAME,DOB,GENDER,AGE,AGE_PROOF,MARITAL_STATUS,STAFF,ProposerNRI,DISTANCEMARKET) values('" & EscapeSqlText(AppNo) & "','" & Date.Today & "','" & EscapeSqlText(FirstName) & "','" & EscapeSqlText(LastName) & "',#" & CDate(DateOfBirth).ToString("MM\/dd\/yyyy", System.Globalization.CultureInfo.InvariantCulture) & "#,'" & Gender & "'," & Age & ",'" & AgeProof & "','" & MaritalStatus & "','" & "No" & "','" & IIf(NoServiceTax = True, "Yes", "No") & "','" & DistMarket & "')"
                End If
            Else : strInsertDataSQL(0) = ""
            End If
        End If

        If QPEorPQS = "QPE" Then
            ' The QPE product insert is left open after BASEPLANSUMASSURED. The values for
            ' PRODUCTTERM through MAXIMISER52 are appended below in column-list order, so a new
            ' column needs its value appended at the matching place. Box texts go in unquoted as
            ' numbers. T_CIR_PREMIUM and PAYMENTTERM are parsed first, which raises an exception
            ' for text that is not a whole number.
            strInsertDataSQL(1) = "insert into QPE_LA_PRODUCT_DETAILS (APPLICATION_FORM_NO,T_ADBR_PREMIUM, T_ABR_PREMIUM, T_CIR_PREMIUM,LSRP_PORTFOLIO, PROD_SEQUENCE, APPLICATION_NUMBER, PRODUCT_CODE, PROD_NAME, MODEOFPAYMENT, TOTAL_FIRST_PREMIUM,MAXIMISER, BALANCER, PROTECTOR, PRESERVER,MULTIPLIER,RICH,FLEXIBAL,NAVA,NAVB,NAVC,RGF5,RGF10, ANNUALPREMIUM, PAYMENTTERM,BASEPLANSUMASSURED, PRODUCTTERM, MODALPREMIUM, ADBR_SA, CIR_SA, WOPR_SA, ADBR_TERM, CIR_TERM, WOPR_TERM,SalesChannel,ECSCITY_UI, ECSCITY_NAME,MAXIMISER2, BALANCER2, PROTECTOR2, PRESERVER2,MULTIPLIER2,RICH2,FLEXIBAL2,MAXIMISER5,MAXIMISER52) values('" & 1 & "',0,0," & Convert.ToInt64(txtFRDRiderTotalPremium.Text) & ",'" & cmbPortfolio.Text & "'," & ProdSeq & ",'APP" & 1 & "','" & strProductCode & "','Elite Wealth','" & PPTMode & "'," & txtPODTotalFirstpremium.Text & "," & txtFRDGrowth.Text & "," & txtFRDBalance.Text & "," & txtFRDProtecter.Text & "," & txtFRDPreserver.Text & "," & txtFRDMultiplier.Text & "," & txtFRDRICH.Text & "," & txtFRDFlexiBal.Text & "," & txtFRDNAVA.Text & "," & txtFRDNAVB.Text & "," & txtFRDNAVC.Text & "," & txtFRDRGFFund5.Text & "," & txtFRDRGFFund10.Text & "," & txtPODAnnualPremium.Text & "," & Integer.Parse(txtPODPPT.Text) & "," & txtPODSumAssured.Text

        ElseIf QPEorPQS = "PQS" Then
            ' The PQS list puts ANNUALPREMIUM right after TOTAL_FIRST_PREMIUM and places
            ' ADDRESS_PROOF to MODEOFPAYMENTFPD before PRODUCTTERM, matching the PQS-only appends
            ' below. AppNo fills APPLICATION_NUMBER for now, and the update in slot 3 replaces it
            ' with the number from the XML.
            strInsertDataSQL(1) = "insert into PQS_LA_PRODUCT_DETAILS (APPLICATION_FORM_NO,T_ADBR_PREMIUM, T_ABR_PREMIUM, T_CIR_PREMIUM,LSRP_PORTFOLIO, PROD_SEQUENCE, APPLICATION_NUMBER, PRODUCT_CODE, PROD_NAME, MODEOFPAYMENT, TOTAL_FIRST_PREMIUM, ANNUALPREMIUM,MAXIMISER, BALANCER, PROTECTOR, PRESERVER,MULTIPLIER,RICH,FLEXIBAL,NAVA,NAVB,NAVC,RGF5,RGF10, PAYMENTTERM,BASEPLANSUMASSURED, ADDRESS_PROOF,IDENTITY_PROOF,PIN_CODE,MICR_CODE,HT_WT,INCOME_PROOF,EBI_PROOF,NOM_AP, COLLECTEDPRODUCTFPD, MODEOFPAYMENTFPD, PRODUCTTERM, MODALPREMIUM, ADBR_SA, CIR_SA, WOPR_SA, ADBR_TERM, CIR_TERM, WOPR_TERM,SalesChannel,ECSCITY_UI, ECSCITY_NAME,MAXIMISER2, BALANCER2, PROTECTOR2, PRESERVER2,MULTIPLIER2,RICH2,FLEXIBAL2,MAXIMISER5,MAXIMISER52) values('" & AppNo & "',0,0," & Convert.ToInt64(txtFRDRiderTotalPremium.Text) & ",'" & cmbPortfolio.Text & "'," & ProdSeq & ",'" & AppNo & "','" & strProductCode & "','Elite Wealth','" & PPTMode & "'," & txtPODTotalFirstpremium.Text & "," & txtPODAnnualPremium.Text & "," & txtFRDGrowth.Text & "," & txtFRDBalance.Text & "," & txtFRDProtecter.Text & "," & txtFRDPreserver.Text & "," & txtFRDMultiplier.Text & "," & txtFRDRICH.Text & "," & txtFRDFlexiBal.Text & "," & txtFRDNAVA.Text & "," & txtFRDNAVB.Text & "," & txtFRDNAVC.Text & "," & txtFRDRGFFund5.Text & "," & txtFRDRGFFund10.Text & "," & Integer.Parse(txtPODPPT.Text) & "," & txtPODSumAssured.Text
        End If

        ' Ten values for ADDRESS_PROOF through MODEOFPAYMENTFPD are appended only for PQS, because
        ' the QPE column list has no such columns. The flags become 'Submitted' or 'Not
        ' Submitted', and TotalFPD goes in unquoted.
        If QPEorPQS = "PQS" Then
            strInsertDataSQL(1) &= ",'" & AddressPhotoProof & "'"
            strInsertDataSQL(1) &= ",'" & IdentityProof & "'"
            strInsertDataSQL(1) &= ",'" & PinCode & "'"
            strInsertDataSQL(1) &= ",'" & MicrCode & "'"
            strInsertDataSQL(1) &= IIf(IsHtWtSubmitted, ",'Submitted'", ",'Not Submitted'")

            strInsertDataSQL(1) &= ",'" & IncomeProof & "'"
            strInsertDataSQL(1) &= IIf(IsSignedBI, ",'Submitted'", ",'Not Submitted'")
            strInsertDataSQL(1) &= IIf(IsNomPropAppointee, ",'Submitted'", ",'Not Submitted'")
            strInsertDataSQL(1) &= "," & TotalFPD
            strInsertDataSQL(1) &= ",'" & PayModeFPD & "'"
        End If

        ' Both modes share this tail: PRODUCTTERM and MODALPREMIUM, then ADBR_SA, CIR_SA, WOPR_SA,
        ' ADBR_TERM, CIR_TERM and WOPR_TERM. Only WOPR_SA and WOPR_TERM can be non-zero, taken
        ' from rider 3 when its box is checked. The other four are always 0.
        strInsertDataSQL(1) &= "," & txtPODTerm.Text
        strInsertDataSQL(1) &= "," & txtPODModalPremium.Text
        strInsertDataSQL(1) &= "," & 0

        strInsertDataSQL(1) &= "," & 0

        strInsertDataSQL(1) &= "," & IIf(chkFRDRider3.Checked, txtFRDRiderSA3.Text, 0)

        strInsertDataSQL(1) &= "," & 0

        strInsertDataSQL(1) &= "," & 0

        strInsertDataSQL(1) &= "," & IIf(chkFRDRider3.Checked, txtFRDRiderTerm3.Text, 0)

        strInsertDataSQL(1) &= ",'" & cmbSalesChannel.Text & "'"
        ' ECSCITY_UI and ECSCITY_NAME are built across two appends that split the quotes. For
        ' Monthly-ECS with city X, this line adds ,'X and the next adds ','X', giving ,'X','X'.
        ' For any other mode the result is ,'',''. Both columns therefore hold the same combo
        ' text.
        strInsertDataSQL(1) &= ",'" & IIf(cmbPODPaymentMode.Text = "Monthly-ECS", cmbPODECSCity.Text, "")
        strInsertDataSQL(1) &= "','" & IIf(cmbPODPaymentMode.Text = "Monthly-ECS", cmbPODECSCity.Text & "'", "'")

        ' Nine values for MAXIMISER2 through MAXIMISER52 close the statement: first the seven
        ' boxes whose names end in 2, then txtFRDMaxV and txtFRDMaxV2.
        strInsertDataSQL(1) &= "," & txtFRDGrowth2.Text & "," & txtFRDBalance2.Text & "," & txtFRDProtecter2.Text & "," & txtFRDPreserver2.Text & "," & txtFRDMultiplier2.Text & "," & txtFRDRICH2.Text & "," & txtFRDFlexiBal2.Text & "," & txtFRDMaxV.Text & "," & txtFRDMaxV2.Text & ")"

        ds = New DataSet

        ' QPE takes its rule results from dsQPE, already held in memory. PQS reads them from the
        ' XML file at strFilePath into the new DataSet.
        If QPEorPQS = "QPE" Then
            ds = dsQPE
        Else
            readFile = ds.ReadXml(strFilePath)
        End If

        ' Slots 2 and 3 are overwritten on every call, with empty text for QPE, so statements from
        ' an earlier call do not remain in these array slots. For PQS the customer row gets the
        ' first row of finalApplicationDecision, with each text passed through EscapeSqlText.
        If QPEorPQS = "QPE" Then
            strInsertDataSQL(2) = ""
        ElseIf QPEorPQS = "PQS" Then
            strInsertDataSQL(2) = "Update PQS_LA_CUSTOMER_DETAILS set RuleName = '" & EscapeSqlText(ds.Tables("finalApplicationDecision").Rows(0).Item("ruleName")) & "', Decision = '" & EscapeSqlText(ds.Tables("finalApplicationDecision").Rows(0).Item("decision")) & "', Comment ='" & EscapeSqlText(ds.Tables("finalApplicationDecision").Rows(0).Item("comment")) & "', Requirement = '" & EscapeSqlText(ds.Tables("finalApplicationDecision").Rows(0).Item("requirement")) & "' Where APPLICATION_FORM_NO = '" & EscapeSqlText(AppNo) & "'"
        End If

        Dim PanNo_Name As String
        If QPEorPQS = "QPE" Then
            strInsertDataSQL(3) = ""
        ElseIf QPEorPQS = "PQS" Then
            ' The Pan column gets the text of the first option that is set, checked in the order
            ' PAN, Form 60, NRI declaration. It is empty text when none is set.
            If IsPan = True Then
                PanNo_Name = ChkPan.Text
            ElseIf IsForm60 = True Then
                PanNo_Name = chkFrm60.Text
            ElseIf IsPanDeclarationNRI = True Then
                PanNo_Name = ChkNRI.Text
            Else
                PanNo_Name = ""
            End If
            ' Product decisions come from row ProdSeq - 1 of finalProductDecision and products, so
            ' ProdSeq 2 reads row index 1. The update also replaces the AppNo placeholder in
            ' APPLICATION_NUMBER with the applicationNumber from the XML, and the PROD_SEQUENCE
            ' test limits it to this product's row.
            strInsertDataSQL(3) = "Update PQS_LA_PRODUCT_DETAILS set Pan='" & PanNo_Name & "',RuleName = '" & EscapeSqlText(ds.Tables("finalProductDecision").Rows(ProdSeq - 1).Item("ruleName")) & "', Decision = '" & EscapeSqlText(ds.Tables("finalProductDecision").Rows(ProdSeq - 1).Item("decision")) & "', Comment ='" & EscapeSqlText(ds.Tables("finalProductDecision").Rows(ProdSeq - 1).Item("comment")) & "', Requirement = '" & EscapeSqlText(ds.Tables("finalProductDecision").Rows(ProdSeq - 1).Item("requirement")) & "', APPLICATION_NUMBER='" & ds.Tables("products").Rows(ProdSeq - 1).Item("applicationNumber") & "' Where APPLICATION_FORM_NO = '" & AppNo & "' and PROD_SEQUENCE = " & ProdSeq
        End If

        ' The four statements run in array order, so the inserts in slots 0 and 1 exist before the
        ' updates in slots 2 and 3 target them.
        objDB.ExecuteNonSql(strInsertDataSQL)

        Dim strInsertRuleData(1) As String
        Dim i As Integer
        Dim j As Integer
        ' j starts from i, which is never assigned and so is 0, and every ruleDecisions row is
        ' visited. In QPE mode the loop body does nothing.
        For j = i To ds.Tables("ruleDecisions").Rows.Count - 1
            If QPEorPQS = "QPE" Then
            ElseIf QPEorPQS = "PQS" Then
                ' A rule row belongs to this product when products_Id equals ProdSeq - 1, so
                ' product 1 takes the rows with products_Id 0. Rows of other products set slot 0
                ' to empty text, and ExecuteNonSql is called once per visited row either way.
                If ds.Tables("ruleDecisions").Rows(j).Item("products_Id") = ProdSeq - 1 Then
                    ' Each BRE row is keyed by the product's applicationNumber from the XML, which
                    ' is the value the suffix delete above matches on.
                    strInsertRuleData(0) = "Insert into PQS_BRE_DETAILS Values ('" & ds.Tables("products").Rows(ProdSeq - 1).Item("applicationNumber") & "','" & EscapeSqlText(ds.Tables("ruleDecisions").Rows(j).Item("ruleName")) & "','" & EscapeSqlText(ds.Tables("ruleDecisions").Rows(j).Item("decision")) & "','" & EscapeSqlText(ds.Tables("ruleDecisions").Rows(j).Item("comment")) & "','" & EscapeSqlText(ds.Tables("ruleDecisions").Rows(j).Item("requirement")) & "')"
                Else
                    strInsertRuleData(0) = ""
                End If
                objDB.ExecuteNonSql(strInsertRuleData)
            End If
        Next

        Dim strInsertFPDRule(1) As String
        If QPEorPQS = "QPE" Then
        ElseIf QPEorPQS = "PQS" Then
            ' For PQS one more BRE row records the product's first premium. It has an empty rule
            ' name, the decision ACCEPTED, the comment Total First Premium, and the productFPD
            ' value in the last column.
            strInsertFPDRule(0) = "Insert into PQS_BRE_DETAILS Values ('" & ds.Tables("products").Rows(ProdSeq - 1).Item("applicationNumber") & "','','ACCEPTED','Total First Premium','" & ds.Tables("products").Rows(ProdSeq - 1).Item("productFPD") & "')"
            objDB.ExecuteNonSql(strInsertFPDRule)
        End If

        ' SetSummaryFPD runs in both modes with this product's productFPD. For QPE that value
        ' comes from the products table of dsQPE.
        SetSummaryFPD(ds.Tables("products").Rows(ProdSeq - 1).Item("productFPD"), AppNo)

        ds.Dispose()
    End Sub

    ''' <summary>
    ''' Each single quote is doubled so the value can sit inside a quoted SQL literal: it's becomes
    ''' it''s. Taking Object lets DataRow items be passed straight in. Convert.ToString turns
    ''' Nothing and DBNull into empty text.
    ''' </summary>
    Private Shared Function EscapeSqlText(ByVal value As Object) As String
        Return Convert.ToString(value).Replace("'", "''")
    End Function

End Class
