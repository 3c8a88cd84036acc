Imports System.Data.SqlClient
Imports iTextSharp.text.pdf
Imports iTextSharp.text
Imports System.Windows.Forms.MessageBox
Imports CrystalDecisions.Shared
Imports CrystalDecisions.CrystalReports.Engine

Partial Public Class WealthBuilderII1
    Inherits LAProducts.Product

    ''' <summary>
    ''' Saves one Wealth Builder II product in one of two modes: "QPE" fills the QPE tables with
    ''' placeholder form number 1, and "PQS" fills the PQS tables under AppNo. ProdSeq is the
    ''' product's 1-based position, and rows are read at index ProdSeq - 1 of the rule dataset.
    ''' Statements run in a fixed order: the first-product cleanup, then the batched inserts and
    ''' updates, then the rule rows. SetSummaryFPD is called last.
    ''' </summary>
    Public Overrides Sub InsertApplicantData(ByVal QPEorPQS As String, Optional ByVal ProdSeq As Integer = 1)
        Dim tempSetRule As DataSet
        Dim i As Integer
        Dim XmlReadModeServiceTax As XmlReadMode


        Dim strinsertSQL2() As String
        Dim strInsertRule() As String
        Dim PayMode As String = cmbPODPaymentMode.Text
        Dim strDistanceMarket As String
        Dim StrNoservice As String
        Dim PanCardDetail As String

        ' For the first product of a PQS save, earlier rows for AppNo are removed so the save
        ' replaces them. Later products skip this so they do not erase rows just written for the
        ' same application.
        If (QPEorPQS = "PQS") Then
            If ProdSeq = 1 Then
                strDeleteExitingData(0) = "Delete * from PQS_LA_CUSTOMER_DETAILS where APPLICATION_FORM_NO='" & AppNo & "'"
                strDeleteExitingData(1) = "Delete * from PQS_LA_PRODUCT_DETAILS where APPLICATION_FORM_NO='" & AppNo & "'"
                ' BRE rows are matched on the rightmost AppNo.Length characters of APPLICATION_NO.
                ' For example, AppNo "12345" matches every APPLICATION_NO ending in "12345".
                strDeleteExitingData(2) = "Delete * from PQS_BRE_DETAILS where Right([APPLICATION_NO]," & AppNo.Length() & ")='" & AppNo & "'"

                objDB.ExecuteNonSql(strDeleteExitingData)
            End If
        End If
        ' DistanceMarket is stored as the text "Yes" or "No" in the DISTANCEMARKET column of both
        ' customer inserts.
        If Convert.ToBoolean(DistanceMarket) Then
            strDistanceMarket = "Yes"
        Else
            strDistanceMarket = "No"
        End If

        StrNoservice = "No"
        If NoServiceTax Then
            StrNoservice = "Yes"
        End If

        If QPEorPQS = "QPE" Then
            If Staff Then


                ' The date of birth is formatted as MM/dd/yyyy with the invariant culture and
                ' wrapped in # delimiters, so regional settings cannot reorder day and month.
                ' STAFF is the literal 'Yes' here and 'No' in the other branch.
                strInsertDataSQL(0) = "insert into QPE_LA_CUSTOMER_DETAILS (APPLICATION_FORM_NO,FIRST_NAME,LAST_NAME,DOB,GENDER,AGE,AGE_PROOF,MARITAL_STATUS,STAFF,ProposerNRI,DISTANCEMARKET) values('" _
                & 1 & "','" & Replace(FirstName, "'", "''") & "','" & Replace(LastName, "'", "''") & "',#" & CDate(DateOfBirth).ToString("MM\/dd\/yyyy", System.Globalization.CultureInfo.InvariantCulture) & "#,'" & Gender & "'," & Age & ",'" & Replace(AgeProof, "'", "''") & "','" & Replace(MaritalStatus, "'", "''") & "','Yes','" & IIf(NoServiceTax = True, "Yes", "No") & "','" & strDistanceMarket & "')"


            Else

                strInsertDataSQL(0) = "insert into QPE_LA_CUSTOMER_DETAILS (APPLICATION_FORM_NO,FIRST_NAME,LAST_NAME,DOB,GENDER,AGE,AGE_PROOF,MARITAL_STATUS,STAFF,ProposerNRI,DISTANCEMARKET) values('" _
                & 1 & "','" & Replace(FirstName, "'", "''") & "','" & Replace(LastName, "'", "''") & "',#" & CDate(DateOfBirth).ToString("MM\/dd\/yyyy", System.Globalization.CultureInfo.InvariantCulture) & "#,'" & Gender & "'," & Age & ",'" & Replace(AgeProof, "'", "''") & "','" & Replace(MaritalStatus, "'", "''") & "','No','" & IIf(NoServiceTax = True, "Yes", "No") & "','" & strDistanceMarket & "')"
            End If
        ElseIf QPEorPQS = "PQS" Then
            ' Only the first product writes the customer row. Later products leave slot 0 empty
            ' and rely on the row from the first call, which the update in slot 2 also targets.
            If ProdSeq = 1 Then
                If Staff Then
                    strInsertDataSQL(0) = "insert into PQS_LA_CUSTOMER_DETAILS (APPLICATION_FORM_NO,APPLICATION_DATE,FIRST_NAME,LAST_NAME,DOB,GENDER,AGE,AGE_PROOF,MARITAL_STATUS,STAFF,ProposerNRI,DISTANCEMARKET) values('" _
                    & Replace(AppNo, "'", "''") & "','" & System.DateTime.Today & "','" & Replace(FirstName, "'", "''") & "','" & Replace(LastName, "'", "''") & "',#" & CDate(DateOfBirth).ToString("MM\/dd\/yyyy", System.Globalization.CultureInfo.InvariantCulture) & "#,'" & Gender & "'," & Age & ",'" & Replace(AgeProof, "'", "''") & "','" & Replace(MaritalStatus, "'", "''") & "','Yes','" & IIf(NoServiceTax = True, "Yes", "No") & "','" & strDistanceMarket & "')"
                Else
                    strInsertDataSQL(0) = "insert into PQS_LA_CUSTOMER_DETAILS (APPLICATION_FORM_NO,APPLICATION_DATE,FIRST_NAME,LAST_NAME,DOB,GENDER,AGE,AGE_PROOF,MARITAL_STATUS,STAFF,ProposerNRI,DISTANCEMARKET) values('" _
                    & Replace(AppNo, "'", "''") & "','" & System.DateTime.Today & "','" & Replace(FirstName, "'", "''") & "','" & Replace(LastName, "'", "''") & "',#" & CDate(DateOfBirth).ToString("MM\/dd\/yyyy", System.Globalization.CultureInfo.InvariantCulture) & "#,'" & Gender & "'," & Age & ",'" & Replace(AgeProof, "'", "''") & "','" & Replace(MaritalStatus, "'", "''") & "','No','" & IIf(NoServiceTax = True, "Yes", "No") & "','" & strDistanceMarket & "')"
                End If
            Else
                strInsertDataSQL(0) = ""
            End If

        End If

        ' The product insert is left open after the sum assured value. The appends below supply
        ' the remaining values, which must follow the column list order exactly. QPE uses form
        ' number 1 and application number "APP1".
        If QPEorPQS = "QPE" Then
            strInsertDataSQL(1) = "insert into QPE_LA_PRODUCT_DETAILS (APPLICATION_FORM_NO,Premium_Option,T_ADBR_PREMIUM, T_ABR_PREMIUM, T_CIR_PREMIUM," & _
                                    "LSRP_PORTFOLIO, PROD_SEQUENCE, APPLICATION_NUMBER, PRODUCT_CODE, PROD_NAME, MODEOFPAYMENT, TOTAL_FIRST_PREMIUM," & _
                                    "MAXIMISER, BALANCER, PROTECTOR, PRESERVER,MULTIPLIER,RICH, " & _
                                    "ANNUALPREMIUM, PAYMENTTERM,BASEPLANSUMASSURED, PRODUCTTERM, MODALPREMIUM, ADBR_SA, CIR_SA, WOPR_SA, ADBR_TERM, CIR_TERM, WOPR_TERM,SalesChannel,ECSCITY_UI, ECSCITY_NAME,MAXIMISER2, BALANCER2, PROTECTOR2, PRESERVER2,MULTIPLIER2,RICH2,FLEXIBAL2,MAXIMISER5,MAXIMISER52) values('" _
                                    & 1 & "','" & CmbPPo.Text & "',0,0," & Convert.ToInt64(txtFRDRiderTotalPremium.Text) & ",'" & cmbPortfolio.Text & "'," & ProdSeq & ",'APP" & 1 & "','" & _
                                    strProductCode & "','Wealth Builder II','" & PayMode & "'," & txtPODTotalFirstpremium.Text & "," & _
                                     txtFRDGrowth.Text & "," & txtFRDBalance.Text & "," & _
                                             txtFRDProtecter.Text & "," & txtFRDPreserver.Text & "," & txtFRDMultiplier.Text & "," & txtFRDRICH.Text & "," & _
                                               txtPODAnnualPremium.Text & "," & Integer.Parse(txtPODPPT.Text) & "," & txtPODSumAssured.Text
        ElseIf QPEorPQS = "PQS" Then
            ' PQS starts with state 1 and puts AppNo in APPLICATION_NUMBER; the update in slot 3
            ' later overwrites it with the number from the rule XML. ANNUALPREMIUM sits earlier in
            ' this column list than in the QPE one, and its value is placed to match.
            strInsertDataSQL(1) = "insert into PQS_LA_PRODUCT_DETAILS (state,APPLICATION_FORM_NO,Premium_Option,T_ADBR_PREMIUM, T_ABR_PREMIUM, T_CIR_PREMIUM," & _
                        "LSRP_PORTFOLIO, PROD_SEQUENCE, APPLICATION_NUMBER, PRODUCT_CODE, PROD_NAME, MODEOFPAYMENT, TOTAL_FIRST_PREMIUM, ANNUALPREMIUM," & _
                        "MAXIMISER, BALANCER, PROTECTOR, PRESERVER,MULTIPLIER,RICH, " & _
                        "PAYMENTTERM,BASEPLANSUMASSURED, ADDRESS_PROOF,IDENTITY_PROOF,PIN_CODE,MICR_CODE,HT_WT,INCOME_PROOF,EBI_PROOF,NOM_AP, " & _
                        "COLLECTEDPRODUCTFPD, MODEOFPAYMENTFPD, " & _
                        "PRODUCTTERM, MODALPREMIUM, ADBR_SA, CIR_SA, WOPR_SA, ADBR_TERM, CIR_TERM, WOPR_TERM,SalesChannel,ECSCITY_UI, ECSCITY_NAME,MAXIMISER2, BALANCER2, PROTECTOR2, PRESERVER2,MULTIPLIER2,RICH2,FLEXIBAL2,MAXIMISER5,MAXIMISER52) values(1,'" _
                        & AppNo & "','" & CmbPPo.Text & "',0,0," & Convert.ToInt64(txtFRDRiderTotalPremium.Text) & ",'" & cmbPortfolio.Text & "'," & ProdSeq & ",'" & AppNo & "','" & _
                        strProductCode & "','Wealth Builder II','" & PayMode & "'," & txtPODTotalFirstpremium.Text & "," & txtPODAnnualPremium.Text & "," & _
                         txtFRDGrowth.Text & "," & txtFRDBalance.Text & "," & _
                                 txtFRDProtecter.Text & "," & txtFRDPreserver.Text & "," & txtFRDMultiplier.Text & "," & txtFRDRICH.Text & "," & _
                                      Integer.Parse(txtPODPPT.Text) & "," & txtPODSumAssured.Text

        End If
        ' These ten PQS-only values fill ADDRESS_PROOF through MODEOFPAYMENTFPD in order. The
        ' three flags become 'Submitted' or 'Not Submitted'.
        If QPEorPQS = "PQS" Then
            strInsertDataSQL(1) = strInsertDataSQL(1) & ",'" & AddressPhotoProof & "'"
            strInsertDataSQL(1) = strInsertDataSQL(1) & ",'" & IdentityProof & "'"
            strInsertDataSQL(1) = strInsertDataSQL(1) & ",'" & PinCode & "'"
            strInsertDataSQL(1) = strInsertDataSQL(1) & ",'" & MicrCode & "'"
            strInsertDataSQL(1) = strInsertDataSQL(1) & IIf(IsHtWtSubmitted, ",'Submitted'", ",'Not Submitted'")
            strInsertDataSQL(1) = strInsertDataSQL(1) & ",'" & IncomeProof & "'"
            strInsertDataSQL(1) = strInsertDataSQL(1) & IIf(IsSignedBI, ",'Submitted'", ",'Not Submitted'")
            strInsertDataSQL(1) = strInsertDataSQL(1) & IIf(IsNomPropAppointee, ",'Submitted'", ",'Not Submitted'")
            strInsertDataSQL(1) = strInsertDataSQL(1) & "," & TotalFPD
            strInsertDataSQL(1) = strInsertDataSQL(1) & ",'" & PayModeFPD & "'"
        End If
        ' This tail is shared by both modes: the term and the modal premium, then six zeros for
        ' the rider sum assured and term columns, then the sales channel.
        strInsertDataSQL(1) = strInsertDataSQL(1) & "," & cmbTerm.Text
        strInsertDataSQL(1) = strInsertDataSQL(1) & "," & txtPODModalPremium.Text
        strInsertDataSQL(1) = strInsertDataSQL(1) & "," & 0
        strInsertDataSQL(1) = strInsertDataSQL(1) & "," & 0
        strInsertDataSQL(1) = strInsertDataSQL(1) & "," & 0
        strInsertDataSQL(1) = strInsertDataSQL(1) & "," & 0
        strInsertDataSQL(1) = strInsertDataSQL(1) & "," & 0
        strInsertDataSQL(1) = strInsertDataSQL(1) & "," & 0
        strInsertDataSQL(1) = strInsertDataSQL(1) & ",'" & cmbSalesChannel.Text & "'"
        ' The quote opened here is closed on the next line. With Monthly-ECS and city X, both ECS
        ' columns get 'X'. Any other mode gives '',''.
        strInsertDataSQL(1) = strInsertDataSQL(1) & ",'" & IIf(cmbPODPaymentMode.Text = "Monthly-ECS", cmbPODECSCity.Text, "")
        strInsertDataSQL(1) = strInsertDataSQL(1) & "','" & IIf(cmbPODPaymentMode.Text = "Monthly-ECS", cmbPODECSCity.Text & "'", "'")
        ' Nine zeros fill MAXIMISER2 through MAXIMISER52, and the closing parenthesis ends the
        ' statement.
        strInsertDataSQL(1) = strInsertDataSQL(1) & "," & 0 & "," & 0 & "," & 0 & "," & 0 & "," & 0 & "," & 0 & "," & 0 & "," & 0 & "," & 0 & ")"

        tempSetRule = New DataSet
        ' QPE uses the already loaded dsQPE. PQS reads the XML file at strFilePath into the new
        ' DataSet, so that file must hold the decision, products and ruleDecisions tables.
        If QPEorPQS = "QPE" Then
            tempSetRule = dsQPE
        Else
            XmlReadModeServiceTax = tempSetRule.ReadXml(strFilePath)
        End If
        If QPEorPQS = "QPE" Then
            strInsertDataSQL(2) = ""
        ElseIf QPEorPQS = "PQS" Then
            ' The application-level decision comes from row 0 of finalApplicationDecision, with
            ' apostrophes doubled. Being slot 2, this update runs after the customer insert in
            ' slot 0.
            strInsertDataSQL(2) = "Update PQS_LA_CUSTOMER_DETAILS set RuleName = '" & Replace(tempSetRule.Tables("finalApplicationDecision").Rows(0).Item("ruleName").ToString(), "'", "''") & "', Decision = '" & _
                    Replace(tempSetRule.Tables("finalApplicationDecision").Rows(0).Item("decision").ToString(), "'", "''") & "', Comment ='" & Replace(tempSetRule.Tables("finalApplicationDecision").Rows(0).Item("comment").ToString(), "'", "''") & "', Requirement = '" & _
                    Replace(tempSetRule.Tables("finalApplicationDecision").Rows(0).Item("requirement").ToString(), "'", "''") & "' Where APPLICATION_FORM_NO = '" & AppNo & "'"
        End If

        If QPEorPQS = "QPE" Then
            strInsertDataSQL(3) = ""
        ElseIf QPEorPQS = "PQS" Then

            ' The PAN detail is the caption of the first set flag, checked in the order PAN, Form
            ' 60, then NRI declaration. If no flag is set, it is an empty string.
            If IsPan = True Then
                PanCardDetail = ChkPan.Text
            ElseIf IsForm60 = True Then
                PanCardDetail = chkFrm60.Text
            ElseIf IsPanDeclarationNRI = True Then
                PanCardDetail = ChkNRI.Text
            Else
                PanCardDetail = ""
            End If

            ' The product-level decision and application number come from row ProdSeq - 1. For
            ' example, ProdSeq 2 reads index 1, so both tables need at least ProdSeq rows. The
            ' update is limited to this product's sequence.
            strInsertDataSQL(3) = "Update PQS_LA_PRODUCT_DETAILS set Pan='" & PanCardDetail & "',RuleName = '" & Replace(tempSetRule.Tables("finalProductDecision").Rows(ProdSeq - 1).Item("ruleName").ToString(), "'", "''") & "', Decision = '" & _
                    Replace(tempSetRule.Tables("finalProductDecision").Rows(ProdSeq - 1).Item("decision").ToString(), "'", "''") & "', Comment ='" & Replace(tempSetRule.Tables("finalProductDecision").Rows(ProdSeq - 1).Item("comment").ToString(), "'", "''") & "', Requirement = '" & _
                    Replace(tempSetRule.Tables("finalProductDecision").Rows(ProdSeq - 1).Item("requirement").ToString(), "'", "''") & "', APPLICATION_NUMBER='" & tempSetRule.Tables("products").Rows(ProdSeq - 1).Item("applicationNumber") & "' Where APPLICATION_FORM_NO = '" & AppNo & "' and PROD_SEQUENCE = " & ProdSeq
        End If


        ' Slots 0 to 3 are executed together in index order, so the inserts precede the updates
        ' that target them.
        objDB.ExecuteNonSql(strInsertDataSQL)

        ReDim strinsertSQL2(1)
        ' In QPE mode the loop body does nothing. In PQS mode, each rule row whose products_Id
        ' equals ProdSeq - 1 becomes one BRE insert; for example, ProdSeq 1 keeps rows with
        ' products_Id 0. Non-matching rows leave slot 0 empty.
        For i = 0 To tempSetRule.Tables("ruleDecisions").Rows.Count - 1
            If QPEorPQS = "QPE" Then
            ElseIf QPEorPQS = "PQS" Then
                If tempSetRule.Tables("ruleDecisions").Rows(i).Item("products_Id") = ProdSeq - 1 Then
                    ' The columns are positional: the product's application number, then rule
                    ' name, decision, comment and requirement, each with apostrophes doubled.
                    strinsertSQL2(0) = "Insert into PQS_BRE_DETAILS Values ('" & tempSetRule.Tables("products").Rows(ProdSeq - 1).Item("applicationNumber") & "','" &
                         Replace(tempSetRule.Tables("ruleDecisions").Rows(i).Item("ruleName").ToString(), "'", "''") & "','" & Replace(tempSetRule.Tables("ruleDecisions").Rows(i).Item("decision").ToString(), "'", "''") & "','" &
                         Replace(tempSetRule.Tables("ruleDecisions").Rows(i).Item("comment").ToString(), "'", "''") & "','" & Replace(tempSetRule.Tables("ruleDecisions").Rows(i).Item("requirement").ToString(), "'", "''") & "')"

                Else
                    strinsertSQL2(0) = ""
                End If
                objDB.ExecuteNonSql(strinsertSQL2)
            End If
        Next


        ReDim strInsertRule(1)
        If QPEorPQS = "QPE" Then
        ElseIf QPEorPQS = "PQS" Then
            ' One extra BRE row records the product's first premium. The rule name is empty, the
            ' decision is 'ACCEPTED', the comment is the label 'Total First Premium', and
            ' productFPD goes in the requirement column.
            strInsertRule(0) = "Insert into PQS_BRE_DETAILS Values ('" & tempSetRule.Tables("products").Rows(ProdSeq - 1).Item("applicationNumber") & "','','ACCEPTED','Total First Premium','" &
                  tempSetRule.Tables("products").Rows(ProdSeq - 1).Item("productFPD") & "')"
            objDB.ExecuteNonSql(strInsertRule)
        End If

        ' This runs in both modes and reads productFPD from products row ProdSeq - 1. A QPE save
        ' therefore also needs a products table in dsQPE.
        SetSummaryFPD(tempSetRule.Tables("products").Rows(ProdSeq - 1).Item("productFPD"), AppNo)

        tempSetRule.Dispose()

    End Sub

End Class
