Option Strict Off
Option Explicit On

Partial Public Class EliteWealthRetirement
    Inherits Product
    ''' <summary>
    ''' Builds the SQL for one product of an application in the shared strInsertDataSQL array and
    ''' runs it in one ExecuteNonSql call. For PQS it then writes the rule-engine results into
    ''' PQS_BRE_DETAILS. QPEorPQS picks the target tables. ProdSeq is the product's 1-based position
    ''' and selects the matching row in each rule-engine table.
    ''' </summary>
    Public Overrides Sub InsertApplicantData(ByVal QPEorPQS As String, Optional ByVal ProdSeq As Integer = 1)
        'insert case of PQS
        '----------------------------------------------------------------------------------------------------------

        Dim xmlReadProd As System.Data.XmlReadMode
        Dim dsProdDtl As New System.Data.DataSet

        'Package 
        Dim dDistanceMarket As Boolean
        Dim strDistanceMarket As String
        Dim ModeOfPayment As String

        ' Gives the "Yes"/"No" text stored in DISTANCEMARKET. Convert.ToBoolean throws if
        ' DistanceMarket cannot be read as a Boolean.
        dDistanceMarket = System.Convert.ToBoolean(DistanceMarket)
        If dDistanceMarket = True Then strDistanceMarket = "Yes" Else strDistanceMarket = "No"

        ' The payment-mode combo text is stored quoted in MODEOFPAYMENT.
        ModeOfPayment = cmbPODPaymentMode.Text '2

        ModeOfPayment = cmbPODPaymentMode.Text '2
        If QPEorPQS = "PQS" Then
            If (ProdSeq = 1) Then
                ' Existing rows are cleared only for the first product, so later sequences of the
                ' same application add to what the first one wrote. The BRE key wraps the form
                ' number, so AppNo 12345 gives CM12345AN0101.
                strDeleteExitingData(0) = "Delete * from PQS_LA_CUSTOMER_DETAILS where APPLICATION_FORM_NO='" & AppNo & "'"
                strDeleteExitingData(1) = "Delete * from PQS_LA_PRODUCT_DETAILS where APPLICATION_FORM_NO='" & AppNo & "'"
                strDeleteExitingData(2) = "Delete * from PQS_BRE_DETAILS where [APPLICATION_NO]='CM" & AppNo & "AN0101'"
                objDB.ExecuteNonSql(strDeleteExitingData)
            Else
            End If
        End If

        If QPEorPQS = "QPE" Then
            If Staff Then

                ' QPE rows always use form number 1 instead of AppNo. Staff only switches the
                ' STAFF value between 'Yes' and 'No'. Names have single quotes doubled. DOB
                ' becomes a #MM/dd/yyyy# literal using the invariant culture so the slashes are
                ' kept; for example, 5 March 1970 gives #03/05/1970#.
                strInsertDataSQL(0) = "insert into QPE_LA_CUSTOMER_DETAILS (APPLICATION_FORM_NO,APPLICATION_DATE,FIRST_NAME,LAST_NAME,DOB,GENDER,AGE,AGE_PROOF,MARITAL_STATUS,STAFF,DISTANCEMARKET) values('" & 1 & "','" & System.DateTime.Today & "','" & Replace(FirstName & "", "'", "''") & "','" & Replace(LastName & "", "'", "''") & "',#" & CDate(DateOfBirth).ToString("MM\/dd\/yyyy", System.Globalization.CultureInfo.InvariantCulture) & "#,'" & Gender & "'," & Age & ",'" & AgeProof & "','" & MaritalStatus & "','Yes','" & strDistanceMarket & "')"
            Else
                strInsertDataSQL(0) = "insert into QPE_LA_CUSTOMER_DETAILS (APPLICATION_FORM_NO,APPLICATION_DATE,FIRST_NAME,LAST_NAME,DOB,GENDER,AGE,AGE_PROOF,MARITAL_STATUS,STAFF,DISTANCEMARKET) values('" & 1 & "','" & System.DateTime.Today & "','" & Replace(FirstName & "", "'", "''") & "','" & Replace(LastName & "", "'", "''") & "',#" & CDate(DateOfBirth).ToString("MM\/dd\/yyyy", System.Globalization.CultureInfo.InvariantCulture) & "#,'" & Gender & "'," & Age & ",'" & AgeProof & "','" & MaritalStatus & "','No','" & strDistanceMarket & "')"

            End If

        ElseIf QPEorPQS = "PQS" Then 'str
            ' Only the first product writes the customer row. Later sequences leave slot 0 empty,
            ' so only their product row is inserted.
            If ProdSeq = 1 Then
                If Staff Then
                    strInsertDataSQL(0) = "insert into PQS_LA_CUSTOMER_DETAILS (APPLICATION_FORM_NO,APPLICATION_DATE,FIRST_NAME,LAST_NAME,DOB,GENDER,AGE,AGE_PROOF,MARITAL_STATUS,STAFF,DISTANCEMARKET) values('" & AppNo & "','" & System.DateTime.Today & "','" & Replace(FirstName & "", "'", "''") & "','" & Replace(LastName & "", "'", "''") & "',#" & CDate(DateOfBirth).ToString("MM\/dd\/yyyy", System.Globalization.CultureInfo.InvariantCulture) & "#,'" & Gender & "'," & Age & ",'" & AgeProof & "','" & MaritalStatus & "','Yes','" & strDistanceMarket & "')"
                Else
                    strInsertDataSQL(0) = "insert into PQS_LA_CUSTOMER_DETAILS (APPLICATION_FORM_NO,APPLICATION_DATE,FIRST_NAME,LAST_NAME,DOB,GENDER,AGE,AGE_PROOF,MARITAL_STATUS,STAFF,DISTANCEMARKET) values('" & AppNo & "','" & System.DateTime.Today & "','" & Replace(FirstName & "", "'", "''") & "','" & Replace(LastName & "", "'", "''") & "',#" & CDate(DateOfBirth).ToString("MM\/dd\/yyyy", System.Globalization.CultureInfo.InvariantCulture) & "#,'" & Gender & "'," & Age & ",'" & AgeProof & "','" & MaritalStatus & "','No','" & strDistanceMarket & "')"
                End If

            Else
                strInsertDataSQL(0) = ""
            End If
        End If

        If QPEorPQS = "QPE" Then
            ' The column list and the values are built side by side, and the statement is left
            ' open, without its closing parenthesis, for the appends below. In QPE,
            ' APPLICATION_NUMBER is "APP1", PAYMENTTERM is 5, and the modal premium fills both
            ' TOTAL_FIRST_PREMIUM and ANNUALPREMIUM. Numeric text-box values are placed unquoted.
            strInsertDataSQL(1) = "insert into QPE_LA_PRODUCT_DETAILS (APPLICATION_FORM_NO,T_ADBR_PREMIUM, T_ABR_PREMIUM, T_CIR_PREMIUM,LSRP_PORTFOLIO, " & "PROD_SEQUENCE, APPLICATION_NUMBER, PRODUCT_CODE, PROD_NAME, MODEOFPAYMENT, TOTAL_FIRST_PREMIUM," & "MAXIMISER, BALANCER, PROTECTOR, PRESERVER,MULTIPLIER,RICH,FLEXIBAL,NAVA,NAVB,NAVC,RGF5,RGF10, ANNUALPREMIUM, PAYMENTTERM," & "BASEPLANSUMASSURED, PRODUCTTERM, MODALPREMIUM, ADBR_SA, CIR_SA, WOPR_SA, ADBR_TERM, CIR_TERM, " & "WOPR_TERM,SalesChannel,ECSCITY_UI, ECSCITY_NAME,MAXIMISER2, BALANCER2, PROTECTOR2, PRESERVER2,MULTIPLIER2,RICH2,FLEXIBAL2,MAXIMISER5,MAXIMISER52) values(" & _
            "'" & 1 & "',0,0," & 0 & ",'" & cmbPortfolio.Text & "'," & ProdSeq & ",'" & "APP" & 1 & "','" & strProductCode & "','Elite Retirement Solution','" & ModeOfPayment & "'," & txtPODModalPremium.Text & "," & _
            "" & txtFRDGrowth.Text & "," & txtFRDBalance.Text & "," & txtFRDProtecter.Text & "," & txtFRDPreserver.Text & "," & _
            "" & txtFRDMultiplier.Text & "," & txtFRDRICH.Text & "," & txtFRDFlexiBal.Text & "," & 0 & "," & 0 & "," & 0 & "," & txtFRDRGFFund5.Text & "," & txtFRDRGFFund10.Text & "," & _
            "" & txtPODModalPremium.Text & "," & 5 & "," & dSumAssured
        ElseIf QPEorPQS = "PQS" Then 'str
            ' The PQS variant sets state to 1 and uses AppNo for both the form number and the
            ' application number; slot 3 later replaces the application number with the engine's
            ' value. Its column list puts ANNUALPREMIUM earlier and adds the document columns that
            ' the next block fills.
            strInsertDataSQL(1) = "insert into PQS_LA_PRODUCT_DETAILS (state,APPLICATION_FORM_NO,T_ADBR_PREMIUM, T_ABR_PREMIUM, T_CIR_PREMIUM,LSRP_PORTFOLIO, " & "PROD_SEQUENCE, APPLICATION_NUMBER, PRODUCT_CODE, PROD_NAME, MODEOFPAYMENT, TOTAL_FIRST_PREMIUM, ANNUALPREMIUM," & _
            "MAXIMISER, BALANCER, PROTECTOR, PRESERVER,MULTIPLIER,RICH,FLEXIBAL,NAVA,NAVB,NAVC,RGF5,RGF10, PAYMENTTERM," & _
            "BASEPLANSUMASSURED, ADDRESS_PROOF,IDENTITY_PROOF,PIN_CODE,MICR_CODE,HT_WT,INCOME_PROOF,EBI_PROOF,NOM_AP, COLLECTEDPRODUCTFPD, MODEOFPAYMENTFPD, PRODUCTTERM, MODALPREMIUM, ADBR_SA, CIR_SA, WOPR_SA, ADBR_TERM, CIR_TERM, " & _
            "WOPR_TERM,SalesChannel,ECSCITY_UI, ECSCITY_NAME,MAXIMISER2, BALANCER2, PROTECTOR2, PRESERVER2,MULTIPLIER2,RICH2,FLEXIBAL2,MAXIMISER5,MAXIMISER52) values(" & _
            "" & 1 & ",'" & AppNo & "',0,0," & 0 & ",'" & cmbPortfolio.Text & "'," & ProdSeq & ",'" & AppNo & "','" & strProductCode & "','Elite Retirement Solution','" & ModeOfPayment & "'," & txtPODModalPremium.Text & "," & txtPODModalPremium.Text & "," & _
            "" & txtFRDGrowth.Text & "," & txtFRDBalance.Text & "," & txtFRDProtecter.Text & "," & txtFRDPreserver.Text & "," & _
            "" & txtFRDMultiplier.Text & "," & txtFRDRICH.Text & "," & txtFRDFlexiBal.Text & "," & 0 & "," & 0 & "," & 0 & "," & txtFRDRGFFund5.Text & "," & txtFRDRGFFund10.Text & "," & _
            "" & 5 & "," & dSumAssured
        End If

        ' These appends fill ADDRESS_PROOF through MODEOFPAYMENTFPD in order, so changing either
        ' this order or the column list shifts values into the wrong columns. Boolean flags are
        ' stored as 'Submitted' or 'Not Submitted'.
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

        'Additional Product  Data 
        strInsertDataSQL(1) = strInsertDataSQL(1) & "," & txtPODTerm.Text
        ' After the term appended just above, these fill MODALPREMIUM, and the six zeros fill
        ' ADBR_SA, CIR_SA, WOPR_SA, ADBR_TERM, CIR_TERM and WOPR_TERM.
        strInsertDataSQL(1) = strInsertDataSQL(1) & "," & txtPODModalPremium.Text
        strInsertDataSQL(1) = strInsertDataSQL(1) & "," & 0
        strInsertDataSQL(1) = strInsertDataSQL(1) & "," & 0
        strInsertDataSQL(1) = strInsertDataSQL(1) & "," & 0
        strInsertDataSQL(1) = strInsertDataSQL(1) & "," & 0
        strInsertDataSQL(1) = strInsertDataSQL(1) & "," & 0
        strInsertDataSQL(1) = strInsertDataSQL(1) & "," & 0

        ' After SalesChannel, the next two appends give two empty strings for ECSCITY_UI and
        ' ECSCITY_NAME: one line opens a quote and the other closes it and adds ''. The nine fund
        ' values that follow fill MAXIMISER2 through MAXIMISER52 and close the values list.
        strInsertDataSQL(1) = strInsertDataSQL(1) & ",'" & cmbSalesChannel.Text & "'"
        strInsertDataSQL(1) = strInsertDataSQL(1) & ",'"
        strInsertDataSQL(1) = strInsertDataSQL(1) & "',''"

        '------------
        strInsertDataSQL(1) = strInsertDataSQL(1) & "," & txtFRDGrowth2.Text & "," & txtFRDBalance2.Text & "," & txtFRDProtecter2.Text & "," & txtFRDPreserver2.Text & "," & _
            "" & txtFRDMultiplier2.Text & "," & txtFRDRICH2.Text & "," & txtFRDFlexiBal2.Text & "," & txtFRDMaxV.Text & "," & txtFRDMaxV2.Text & ")"

        ' QPE reuses the in-memory dsQPE, and PQS loads the rule-engine result from the XML at
        ' strFilePath. Later steps read the tables finalApplicationDecision, finalProductDecision,
        ' products and ruleDecisions from this dataset.
        Dim dsRule As New System.Data.DataSet
        If QPEorPQS = "QPE" Then
            dsRule = dsQPE
        Else
            xmlReadProd = dsRule.ReadXml(strFilePath)

        End If

        If QPEorPQS = "QPE" Then
            strInsertDataSQL(2) = ""
        ElseIf QPEorPQS = "PQS" Then
            ' Copies the application-level decision from the first row of finalApplicationDecision
            ' onto the customer row, with each value's quotes doubled. QPE leaves this slot empty.
            strInsertDataSQL(2) = "Update PQS_LA_CUSTOMER_DETAILS set RuleName = '" & Replace(dsRule.Tables("finalApplicationDecision").Rows(0)("ruleName") & "", "'", "''") & "', Decision = '" & Replace(dsRule.Tables("finalApplicationDecision").Rows(0)("decision") & "", "'", "''") & "', Comment ='" & Replace(dsRule.Tables("finalApplicationDecision").Rows(0)("comment") & "", "'", "''") & "', Requirement = '" & Replace(dsRule.Tables("finalApplicationDecision").Rows(0)("requirement") & "", "'", "''") & "' Where APPLICATION_FORM_NO = '" & AppNo & "'"
        End If
        Dim sPanDec As String

        If QPEorPQS = "QPE" Then
            strInsertDataSQL(3) = ""
        ElseIf QPEorPQS = "PQS" Then
            ' The first true flag among IsPan, IsForm60 and IsPanDeclarationNRI picks the matching
            ' checkbox caption to store as Pan. If none is set, Pan is stored empty.
            If IsPan = True Then
                sPanDec = ChkPan.Text
            ElseIf IsForm60 = True Then
                sPanDec = chkFrm60.Text
            ElseIf IsPanDeclarationNRI = True Then
                sPanDec = ChkNRI.Text
            Else
                sPanDec = ""
            End If
            ' The rows are zero-based, so ProdSeq 2 reads row 1 of finalProductDecision and
            ' products. The update matches on the form number and PROD_SEQUENCE, so it depends on
            ' the product row inserted from slot 1, which comes before it in the array.
            strInsertDataSQL(3) = "Update PQS_LA_PRODUCT_DETAILS set Pan='" & sPanDec & "',RuleName = '" & Replace(dsRule.Tables("finalProductDecision").Rows(ProdSeq - 1)("ruleName") & "", "'", "''") & "', Decision = '" & Replace(dsRule.Tables("finalProductDecision").Rows(ProdSeq - 1)("decision") & "", "'", "''") & "', Comment ='" & Replace(dsRule.Tables("finalProductDecision").Rows(ProdSeq - 1)("comment") & "", "'", "''") & "', Requirement = '" & Replace(dsRule.Tables("finalProductDecision").Rows(ProdSeq - 1)("requirement") & "", "'", "''") & "', APPLICATION_NUMBER='" & dsRule.Tables("products").Rows(ProdSeq - 1)("applicationNumber") & "' Where APPLICATION_FORM_NO = '" & AppNo & "' and PROD_SEQUENCE = " & ProdSeq
        End If

        ' Runs every slot together. Slots not used in this mode (2 and 3 for QPE, 0 for later PQS
        ' products) are passed as empty strings.
        objDB.ExecuteNonSql(strInsertDataSQL)


        ' A two-element array of which only slot 0 is set, reused for each rule row.
        Dim strapplicantProposerRulesInsertCmd(1) As String
        ' For PQS, each ruleDecisions row whose products_Id equals ProdSeq - 1 becomes a
        ' PQS_BRE_DETAILS row keyed by that product's applicationNumber. Other rows pass an empty
        ' statement. For QPE the loop writes nothing.
        For k As Integer = 0 To dsRule.Tables("ruleDecisions").Rows.Count - 1

            If QPEorPQS = "QPE" Then
            ElseIf QPEorPQS = "PQS" Then
                If dsRule.Tables("ruleDecisions").Rows(k)("products_Id") = (ProdSeq - 1) Then
                    strapplicantProposerRulesInsertCmd(0) = "Insert into PQS_BRE_DETAILS Values ('" & dsRule.Tables("products").Rows(ProdSeq - 1)("applicationNumber") & "','" & Replace(dsRule.Tables("ruleDecisions").Rows(k)("ruleName") & "", "'", "''") & "','" & Replace(dsRule.Tables("ruleDecisions").Rows(k)("decision") & "", "'", "''") & "','" & Replace(dsRule.Tables("ruleDecisions").Rows(k)("comment") & "", "'", "''") & "','" & Replace(dsRule.Tables("ruleDecisions").Rows(k)("requirement") & "", "'", "''") & "')"
                Else
                    strapplicantProposerRulesInsertCmd(0) = ""
                End If

                objDB.ExecuteNonSql(strapplicantProposerRulesInsertCmd)
            End If
        Next

        Dim strapplicantProposerSummaryInsertCmd(1) As String

        If QPEorPQS = "QPE" Then
        ElseIf QPEorPQS = "PQS" Then
            ' Adds a summary row with an empty rule name, ACCEPTED, the comment 'Total First
            ' Premium', and the product's productFPD in the last position. With no column list,
            ' the five values fill the table's columns in order.
            strapplicantProposerSummaryInsertCmd(0) = "Insert into PQS_BRE_DETAILS Values ('" & dsRule.Tables("products").Rows(ProdSeq - 1)("applicationNumber") & "','','ACCEPTED','Total First Premium','" & dsRule.Tables("products").Rows(ProdSeq - 1)("productFPD") & "')"
            objDB.ExecuteNonSql(strapplicantProposerSummaryInsertCmd)
        End If
        ' Runs in both modes with the productFPD of product ProdSeq - 1, so the QPE dataset also
        ' needs a products table with that row.
        SetSummaryFPD(CStr(dsRule.Tables("products").Rows(ProdSeq - 1)("productFPD")), CStr(AppNo))
        ' In the QPE path, dsRule points to the same object as dsQPE, so this Dispose applies to
        ' dsQPE.
        dsRule.Dispose()

    End Sub

End Class
