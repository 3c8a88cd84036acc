Option Explicit On

Partial Public Class PinnacleSuper
    Inherits Product

    ''' <summary>
    ''' Builds this product's rows for either the QPE tables or the PQS tables. For PQS it first
    ''' deletes the earlier rows, then inserts customer and product rows and overwrites them with
    ''' the decisions read from the XML at strFilePath. Per-rule BRE rows and a first-premium row
    ''' are added after that, and the summary first premium is passed on last. Only "QPE" and "PQS"
    ''' are handled; any other QPEorPQS value leaves both insert slots as they were before the call.
    ''' </summary>
    Public Overrides Sub InsertApplicantData(ByVal QPEorPQS As String, Optional ByVal ProdSeq As Integer = 1)
        Dim dsQPEorPQS As DataSet
        Dim k As Integer
        Dim xmlRMode As XmlReadMode
        Dim Distance As String
        Dim strPodPayMode As String
        Dim strInsertIntoBRE() As String
        Dim strAccDecline() As String
        ' The DistanceMarket flag is stored as the text Yes or No in the DISTANCEMARKET column of
        ' the customer row.
        If Convert.ToBoolean(DistanceMarket) = True Then
            Distance = "Yes"
        Else
            Distance = "No"
        End If
        strPodPayMode = cmbPODPaymentMode.Text

        ' Product code U92 is always saved as Single Pay, whatever the payment-mode combo shows;
        ' every other code saves the combo text.
        If strProductCode = "U92" Then
            strPodPayMode = "Single Pay"
        Else
            strPodPayMode = cmbPODPaymentMode.Text
        End If

        ' Only the first product of a PQS save clears the old rows, so a resave replaces them,
        ' while later sequences add to what sequence 1 wrote. BRE rows are matched on the
        ' rightmost AppNo.Length characters of APPLICATION_NO, so with AppNo "12345" any
        ' APPLICATION_NO ending in "12345" is deleted.
        If QPEorPQS = "PQS" Then
            If ProdSeq = 1 Then
                strDeleteExitingData(0) = "Delete * from PQS_LA_CUSTOMER_DETAILS where APPLICATION_FORM_NO='" & SqlLiteral(AppNo) & "'"
                strDeleteExitingData(1) = "Delete * from PQS_LA_PRODUCT_DETAILS where APPLICATION_FORM_NO='" & SqlLiteral(AppNo) & "'"
                strDeleteExitingData(2) = "Delete * from PQS_BRE_DETAILS where Right([APPLICATION_NO]," & AppNo.Length & ")='" & SqlLiteral(AppNo) & "'"
                objDB.ExecuteNonSql(strDeleteExitingData)
            End If
        End If

        If QPEorPQS = "QPE" Then
            ' QPE rows use the fixed form number 1, and the two branches differ only in the STAFF
            ' text. DOB goes in as a #MM/dd/yyyy# literal built with the invariant culture, so the
            ' month-day order does not follow the machine's culture.
            If CBool(Staff) = True Then
                strInsertDataSQL(0) = "insert into QPE_LA_CUSTOMER_DETAILS (APPLICATION_FORM_NO,APPLICATION_DATE,FIRST_NAME,LAST_NAME,DOB,GENDER,AGE,AGE_PROOF,MARITAL_STATUS,STAFF,DISTANCEMARKET) values('" & 1 & "','" & Date.Today & "','" & SqlLiteral(FirstName) & "','" & SqlLiteral(LastName) & "',#" & CDate(DateOfBirth).ToString("MM\/dd\/yyyy", System.Globalization.CultureInfo.InvariantCulture) & "#,'" & Gender & "'," & Age & ",'" & AgeProof & "','" & MaritalStatus & "','Yes','" & Distance & "')"
            Else
                strInsertDataSQL(0) = "insert into QPE_LA_CUSTOMER_DETAILS (APPLICATION_FORM_NO,APPLICATION_DATE,FIRST_NAME,LAST_NAME,DOB,GENDER,AGE,AGE_PROOF,MARITAL_STATUS,STAFF,DISTANCEMARKET) values('" & 1 & "','" & Date.Today & "','" & SqlLiteral(FirstName) & "','" & SqlLiteral(LastName) & "',#" & CDate(DateOfBirth).ToString("MM\/dd\/yyyy", System.Globalization.CultureInfo.InvariantCulture) & "#,'" & Gender & "'," & Age & ",'" & AgeProof & "','" & MaritalStatus & "','No','" & Distance & "')"
            End If
        ElseIf QPEorPQS = "PQS" Then
            ' The PQS customer row is written only for product sequence 1, so the details are
            ' entered once per application; later sequences put an empty string in slot 0.
            If ProdSeq = 1 Then
                If CBool(Staff) = True Then
                    strInsertDataSQL(0) = "insert into PQS_LA_CUSTOMER_DETAILS (APPLICATION_FORM_NO,APPLICATION_DATE,FIRST_NAME,LAST_NAME,DOB,GENDER,AGE,AGE_PROOF,MARITAL_STATUS,STAFF,DISTANCEMARKET) values('" & SqlLiteral(AppNo) & "','" & Date.Today & "','" & SqlLiteral(FirstName) & "','" & SqlLiteral(LastName) & "',#" & CDate(DateOfBirth).ToString("MM\/dd\/yyyy", System.Globalization.CultureInfo.InvariantCulture) & "#,'" & Gender & "'," & Age & ",'" & AgeProof & "','" & MaritalStatus & "','Yes','" & Distance & "')"
                Else
                    strInsertDataSQL(0) = "insert into PQS_LA_CUSTOMER_DETAILS (APPLICATION_FORM_NO,APPLICATION_DATE,FIRST_NAME,LAST_NAME,DOB,GENDER,AGE,AGE_PROOF,MARITAL_STATUS,STAFF,DISTANCEMARKET) values('" & SqlLiteral(AppNo) & "','" & Date.Today & "','" & SqlLiteral(FirstName) & "','" & SqlLiteral(LastName) & "',#" & CDate(DateOfBirth).ToString("MM\/dd\/yyyy", System.Globalization.CultureInfo.InvariantCulture) & "#,'" & Gender & "'," & Age & ",'" & AgeProof & "','" & MaritalStatus & "','No','" & Distance & "')"
                End If
            Else
                strInsertDataSQL(0) = ""
            End If
        End If

        If QPEorPQS = "QPE" Then
            ' The product insert is left open, without its closing parenthesis, and the lines
            ' after the If block append the remaining values. T_ADBR_PREMIUM and T_ABR_PREMIUM are
            ' 0, while T_CIR_PREMIUM takes the rider total premium, which Convert.ToInt64 requires
            ' to be numeric. The text-box values are concatenated unquoted, so each must already
            ' hold a number. APPLICATION_NUMBER becomes "APP1" for QPE.
            strInsertDataSQL(1) = "insert into QPE_LA_PRODUCT_DETAILS " & _
                "(APPLICATION_FORM_NO,T_ADBR_PREMIUM, T_ABR_PREMIUM, T_CIR_PREMIUM," _
                & "LSRP_PORTFOLIO, PROD_SEQUENCE, APPLICATION_NUMBER, PRODUCT_CODE, PROD_NAME, MODEOFPAYMENT, TOTAL_FIRST_PREMIUM," _
                & "MAXIMISER, BALANCER, PROTECTOR, PRESERVER,MULTIPLIER,RICH,FLEXIBAL,NAVA,NAVB,NAVC,RGF5,RGF10," _
                & " ANNUALPREMIUM, PAYMENTTERM,BASEPLANSUMASSURED," _
                & " PRODUCTTERM, MODALPREMIUM, ADBR_SA, CIR_SA, WOPR_SA, ADBR_TERM, CIR_TERM, WOPR_TERM," _
                & "SalesChannel,ECSCITY_UI, ECSCITY_NAME,MAXIMISER2, BALANCER2, PROTECTOR2, PRESERVER2,MULTIPLIER2,RICH2,FLEXIBAL2,MAXIMISER5,MAXIMISER52) " _
                & "values('" & 1 & "',0,0," & Convert.ToInt64(txtFRDRiderTotalPremium.Text) & ",'" & cmbPortfolio.Text & "'," & ProdSeq & ",'" & "APP" & 1 & "','" & strProductCode & "','Pinnacle Super','" & strPodPayMode & "'," & _
                txtPODTotalFirstpremium.Text & "," & txtFRDGrowth.Text & "," & txtFRDBalance.Text & "," & txtFRDProtecter.Text & "," & txtFRDPreserver.Text & "," & txtFRDMultiplier.Text & "," & txtFRDRICH.Text & "," & txtFRDFlexiBal.Text & "," & txtFRDNAVA.Text & "," & txtFRDNAVB.Text & "," & txtFRDNAVC.Text & "," & _
                txtFRDRGFFund5.Text & "," & txtFRDRGFFund10.Text & "," & txtPODAnnualPremium.Text & "," & Integer.Parse(txtPODPPT.Text) & "," & _
                txtPODSumAssured.Text

        ElseIf QPEorPQS = "PQS" Then
            ' The PQS column order differs from QPE: ANNUALPREMIUM comes right after
            ' TOTAL_FIRST_PREMIUM, and the values follow that order. APPLICATION_NUMBER starts as
            ' AppNo and is replaced by the XML applicationNumber in the update built later.
            strInsertDataSQL(1) = "insert into PQS_LA_PRODUCT_DETAILS " & _
                "(state,APPLICATION_FORM_NO,T_ADBR_PREMIUM, T_ABR_PREMIUM, T_CIR_PREMIUM," _
                & "LSRP_PORTFOLIO, PROD_SEQUENCE, APPLICATION_NUMBER, PRODUCT_CODE, PROD_NAME, MODEOFPAYMENT, TOTAL_FIRST_PREMIUM, ANNUALPREMIUM," _
                & "MAXIMISER, BALANCER, PROTECTOR, PRESERVER,MULTIPLIER,RICH,FLEXIBAL,NAVA,NAVB,NAVC,RGF5,RGF10," _
                & " PAYMENTTERM,BASEPLANSUMASSURED, ADDRESS_PROOF,IDENTITY_PROOF,PIN_CODE,MICR_CODE,HT_WT,INCOME_PROOF,EBI_PROOF,NOM_AP," _
                & " COLLECTEDPRODUCTFPD, MODEOFPAYMENTFPD, PRODUCTTERM," _
                & " MODALPREMIUM, ADBR_SA, CIR_SA, WOPR_SA, ADBR_TERM, CIR_TERM, WOPR_TERM,SalesChannel,ECSCITY_UI, ECSCITY_NAME,MAXIMISER2, BALANCER2, PROTECTOR2, PRESERVER2,MULTIPLIER2,RICH2,FLEXIBAL2,MAXIMISER5,MAXIMISER52) " _
                & "values(" & 1 & ",'" & SqlLiteral(AppNo) & "',0,0," & Convert.ToInt64(txtFRDRiderTotalPremium.Text) & ",'" & cmbPortfolio.Text & "'," & ProdSeq & ",'" & SqlLiteral(AppNo) & "','" & strProductCode & "','Pinnacle Super','" & strPodPayMode & "'," & _
                txtPODTotalFirstpremium.Text & "," & txtPODAnnualPremium.Text & "," & txtFRDGrowth.Text & "," & txtFRDBalance.Text & "," & txtFRDProtecter.Text & "," & txtFRDPreserver.Text & "," & txtFRDMultiplier.Text & "," & txtFRDRICH.Text & "," & txtFRDFlexiBal.Text & "," & txtFRDNAVA.Text & "," & txtFRDNAVB.Text & "," & txtFRDNAVC.Text & "," & _
                txtFRDRGFFund5.Text & "," & txtFRDRGFFund10.Text & "," & Integer.Parse(txtPODPPT.Text) & "," & _
                txtPODSumAssured.Text
        End If

        ' These are the ten PQS-only values, from ADDRESS_PROOF through MODEOFPAYMENTFPD, in
        ' column-list order. TotalFPD is unquoted, so it must be numeric text.
        If QPEorPQS = "PQS" Then
            strInsertDataSQL(1) = strInsertDataSQL(1) & ",'" & AddressPhotoProof & "'"
            strInsertDataSQL(1) = strInsertDataSQL(1) & ",'" & IdentityProof & "'"
            strInsertDataSQL(1) = strInsertDataSQL(1) & ",'" & PinCode & "'"
            strInsertDataSQL(1) = strInsertDataSQL(1) & ",'" & MicrCode & "'"
            ' Boolean document flags are stored as the words Submitted or Not Submitted.
            strInsertDataSQL(1) = strInsertDataSQL(1) & IIf(CBool(IsHtWtSubmitted) = True, ",'Submitted'", ",'Not Submitted'")
            strInsertDataSQL(1) = strInsertDataSQL(1) & ",'" & IncomeProof & "'"
            strInsertDataSQL(1) = strInsertDataSQL(1) & IIf(CBool(IsSignedBI) = True, ",'Submitted'", ",'Not Submitted'")
            strInsertDataSQL(1) = strInsertDataSQL(1) & IIf(CBool(IsNomPropAppointee) = True, ",'Submitted'", ",'Not Submitted'")
            strInsertDataSQL(1) = strInsertDataSQL(1) & "," & TotalFPD
            strInsertDataSQL(1) = strInsertDataSQL(1) & ",'" & PayModeFPD & "'"
        End If
        ' This tail is shared by both tables: PRODUCTTERM and MODALPREMIUM, then the three rider
        ' sums assured and the three rider terms.
        strInsertDataSQL(1) = strInsertDataSQL(1) & "," & txtPODTerm.Text
        strInsertDataSQL(1) = strInsertDataSQL(1) & "," & txtPODModalPremium.Text
        ' ADBR_SA and CIR_SA are always 0. Rider 3's sum assured goes into WOPR_SA, or 0 when the
        ' rider is unchecked; EDRiders unchecks it whenever it is disabled.
        strInsertDataSQL(1) = strInsertDataSQL(1) & "," & 0
        strInsertDataSQL(1) = strInsertDataSQL(1) & "," & 0
        strInsertDataSQL(1) = strInsertDataSQL(1) & "," & IIf(chkFRDRider3.Checked = True, txtFRDRiderSA3.Text, 0)
        ' ADBR_TERM and CIR_TERM are always 0. WOPR_TERM takes rider 3's term box when the rider
        ' is checked.
        strInsertDataSQL(1) = strInsertDataSQL(1) & "," & 0
        strInsertDataSQL(1) = strInsertDataSQL(1) & "," & 0
        strInsertDataSQL(1) = strInsertDataSQL(1) & "," & IIf(chkFRDRider3.Checked = True,
        txtFRDRiderTerm3.Text, 0)
        strInsertDataSQL(1) = strInsertDataSQL(1) & ",'" & cmbSalesChannel.Text & "'"
        ' The ECS city is written to both ECSCITY_UI and ECSCITY_NAME only for Monthly-ECS and is
        ' otherwise empty. This line opens the quote that the next line closes.
        strInsertDataSQL(1) = strInsertDataSQL(1) & ",'" & IIf(cmbPODPaymentMode.Text = "Monthly-ECS", cmbPODECSCity.Text, "")
        strInsertDataSQL(1) = strInsertDataSQL(1) & "','" & IIf(cmbPODPaymentMode.Text = "Monthly-ECS", cmbPODECSCity.Text, "") & "'"
        ' The second fund split follows, then MAXIMISER5 and MAXIMISER52, and finally the closing
        ' parenthesis. The second split is all zeros when txtFRDRGFFund_Validated found both
        ' guaranteed-fund shares at 0.
        strInsertDataSQL(1) = strInsertDataSQL(1) & "," & txtFRDGrowth2.Text & "," & txtFRDBalance2.Text & "," & txtFRDProtecter2.Text & "," & txtFRDPreserver2.Text & "," & txtFRDMultiplier2.Text & "," & txtFRDRICH2.Text & "," & txtFRDFlexiBal2.Text & "," & txtFRDMaxV.Text & "," & txtFRDMaxV2.Text & ")"

        dsQPEorPQS = New DataSet
        ' QPE reuses the shared dsQPE in place of the new DataSet. PQS fills the new DataSet from
        ' the decision XML, which must contain the finalApplicationDecision, finalProductDecision,
        ' products and ruleDecisions tables used below.
        If QPEorPQS = "QPE" Then
            dsQPEorPQS = dsQPE
        Else
            xmlRMode = dsQPEorPQS.ReadXml(strFilePath)
        End If
        If QPEorPQS = "QPE" Then
            strInsertDataSQL(2) = ""
        ElseIf QPEorPQS = "PQS" Then
            ' The application-level decision always comes from row 0 of finalApplicationDecision
            ' and is stored on the customer row.
            strInsertDataSQL(2) = "Update PQS_LA_CUSTOMER_DETAILS set RuleName = '" & SqlLiteral(dsQPEorPQS.Tables("finalApplicationDecision").Rows(0)("ruleName")) & "', Decision = '" & SqlLiteral(dsQPEorPQS.Tables("finalApplicationDecision").Rows(0)("decision")) & "', Comment ='" & SqlLiteral(dsQPEorPQS.Tables("finalApplicationDecision").Rows(0)("comment")) & "', Requirement = '" & SqlLiteral(dsQPEorPQS.Tables("finalApplicationDecision").Rows(0)("requirement")) & "' Where APPLICATION_FORM_NO = '" & SqlLiteral(AppNo) & "'"
        End If
        If QPEorPQS = "QPE" Then
            strInsertDataSQL(3) = ""
        ElseIf QPEorPQS = "PQS" Then
            ' The Pan column takes the caption of the first option set, checked in the order PAN,
            ' Form 60, NRI, or empty if none is set.
            Dim strPan As String
            If IsPan = True Then
                strPan = ChkPan.Text
            Else
                If IsForm60 = True Then
                    strPan = chkFrm60.Text
                Else
                    If chkNRI.Checked = True Then
                        strPan = chkNRI.Text
                    Else
                        strPan = ""
                    End If
                End If
            End If

            ' Product-level rows are zero-based, so ProdSeq 2 reads row 1. The update also swaps
            ' APPLICATION_NUMBER to the XML value, and PROD_SEQUENCE limits it to this product's
            ' row.
            strInsertDataSQL(3) = "Update PQS_LA_PRODUCT_DETAILS set Pan='" & strPan & "',RuleName = '" & SqlLiteral(dsQPEorPQS.Tables("finalProductDecision").Rows(ProdSeq - 1)("ruleName")) & "', Decision = '" & SqlLiteral(dsQPEorPQS.Tables("finalProductDecision").Rows(ProdSeq - 1)("decision")) & "', Comment ='" & SqlLiteral(dsQPEorPQS.Tables("finalProductDecision").Rows(ProdSeq - 1)("comment")) & "', Requirement = '" & SqlLiteral(dsQPEorPQS.Tables("finalProductDecision").Rows(ProdSeq - 1)("requirement")) & "', APPLICATION_NUMBER='" & SqlLiteral(dsQPEorPQS.Tables("products").Rows(ProdSeq - 1)("applicationNumber")) & "' Where APPLICATION_FORM_NO = '" & SqlLiteral(AppNo) & "' and PROD_SEQUENCE = " & ProdSeq
        End If

        ' All four slots run in one call in array order, so the inserts in slots 0 and 1 come
        ' before the updates in slots 2 and 3 that need those rows.
        objDB.ExecuteNonSql(strInsertDataSQL)

        ' Each rule decision is executed by its own call through slot 0 of this array.
        ReDim strInsertIntoBRE(1)
        ' QPE does nothing for rule decisions. For PQS, only rules whose products_Id equals
        ' ProdSeq - 1 belong to this product and become BRE rows; every other rule leaves slot 0
        ' empty.
        For k = 0 To dsQPEorPQS.Tables("ruleDecisions").Rows.Count - 1
            If QPEorPQS = "QPE" Then
            ElseIf QPEorPQS = "PQS" Then
                If dsQPEorPQS.Tables("ruleDecisions").Rows(k)("products_Id") = ProdSeq - 1 Then
                    strInsertIntoBRE(0) = "Insert into PQS_BRE_DETAILS Values ('" & SqlLiteral(dsQPEorPQS.Tables("products").Rows(ProdSeq - 1)("applicationNumber")) & "','" & SqlLiteral(dsQPEorPQS.Tables("ruleDecisions").Rows(k)("ruleName")) & "','" & SqlLiteral(dsQPEorPQS.Tables("ruleDecisions").Rows(k)("decision")) & "','" & SqlLiteral(dsQPEorPQS.Tables("ruleDecisions").Rows(k)("comment")) & "','" & SqlLiteral(dsQPEorPQS.Tables("ruleDecisions").Rows(k)("requirement")) & "')"

                Else
                    strInsertIntoBRE(0) = ""
                End If
                objDB.ExecuteNonSql(strInsertIntoBRE)
            End If
        Next
        ReDim strAccDecline(1)
        If QPEorPQS = "QPE" Then
        ElseIf QPEorPQS = "PQS" Then
            ' Besides the rule rows, every PQS product gets an ACCEPTED BRE row with an empty rule
            ' name, the comment Total First Premium, and the product's productFPD in the
            ' requirement column.
            strAccDecline(0) = "Insert into PQS_BRE_DETAILS Values ('" & SqlLiteral(dsQPEorPQS.Tables("products").Rows(ProdSeq - 1)("applicationNumber")) & "','','ACCEPTED','Total First Premium','" & dsQPEorPQS.Tables("products").Rows(ProdSeq - 1)("productFPD") & "')"
            objDB.ExecuteNonSql(strAccDecline)
        End If
        ' This runs for QPE as well, so dsQPE also needs a products row at ProdSeq - 1 with a
        ' productFPD value.
        SetSummaryFPD(CStr(dsQPEorPQS.Tables("products").Rows(ProdSeq - 1)("productFPD")), CStr(AppNo))
        dsQPEorPQS.Dispose()
    End Sub

End Class
