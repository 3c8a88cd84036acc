Imports iTextSharp.text
Imports iTextSharp.text.pdf


Partial Public Class EliteLifeII : Inherits Product


    ''' <summary>
    ''' Saves the applicant and one product to either the QPE or the PQS tables. It fills slots 0 to
    ''' 3 of strInsertDataSQL and runs them in one ExecuteNonSql call. For PQS it then adds rule
    ''' decision rows and a first premium row from the decision XML. ProdSeq chooses row ProdSeq - 1
    ''' in each XML table, so ProdSeq 1 reads row 0.
    ''' </summary>
    Public Overrides Sub InsertApplicantData(ByVal QPEorPQS As String, Optional ByVal ProdSeq As Integer = 1)
        Dim uRow As Integer
        Dim readMode As XmlReadMode
        Dim strDecision As String
        Dim strIsPanSubmitted As String
        Dim strServiceTax As String
        Dim strDistmkt As String
        Dim strModePayment As String

        ' DistanceMarket is turned into a Boolean and stored as the text "Yes" or "No" in
        ' DISTANCEMARKET.
        If (Convert.ToBoolean(DistanceMarket)) Then
            strDistmkt = "Yes"
        Else : strDistmkt = "No"
        End If

        strModePayment = cmbPODPaymentMode.Text
        ' Product code UA1 always records "One pay" as the mode of payment, whatever the combo
        ' shows. Every other code keeps the combo text.
        If strProductCode = "UA1" Then
            strModePayment = "One pay"
        Else
            strModePayment = cmbPODPaymentMode.Text
        End If


        ' Old PQS rows are deleted only for the first product, so later products of the same
        ' application add to the rows it wrote. BRE rows are matched on their last AppNo.Length
        ' characters. With a five-character AppNo, any APPLICATION_NO ending in those five
        ' characters is removed.
        If QPEorPQS = "PQS" And ProdSeq = 1 Then
            strDeleteExitingData(0) = "Delete * from PQS_LA_CUSTOMER_DETAILS where APPLICATION_FORM_NO='" & AppNo & "'"
            strDeleteExitingData(1) = "Delete * from PQS_LA_PRODUCT_DETAILS where APPLICATION_FORM_NO='" & AppNo & "'"
            strDeleteExitingData(2) = "Delete * from PQS_BRE_DETAILS where Right([APPLICATION_NO]," & AppNo.Length & ")='" & AppNo & "'"
            objDB.ExecuteNonSql(strDeleteExitingData)
        End If

        strServiceTax = "No"
        If NoServiceTax Then strServiceTax = "Yes"
        If QPEorPQS = "QPE" Then

            ' QPE customer rows use the fixed form number 1, not AppNo. DOB is written as a
            ' #MM/dd/yyyy# date literal in the invariant culture, so the machine's locale cannot
            ' swap day and month. The NoServiceTax flag is what goes into the ProposerNRI column.
            If Staff Then strInsertDataSQL(0) = "insert into QPE_LA_CUSTOMER_DETAILS (APPLICATION_FORM_NO,FIRST_NAME,LAST_NAME,DOB,GENDER,AGE,AGE_PROOF,MARITAL_STATUS,STAFF,ProposerNRI,DISTANCEMARKET) values('" & 1 & "','" & EscapeSqlText(FirstName) & "','" & EscapeSqlText(LastName) & "',#" & CDate(DateOfBirth).ToString("MM\/dd\/yyyy", System.Globalization.CultureInfo.InvariantCulture) & "#,'" & Gender & "'," & Age & ",'" & AgeProof & "','" & MaritalStatus & "','Yes','" & IIf(NoServiceTax = True, "Yes", "No") & "','" & strDistmkt & "')" _
            Else : strInsertDataSQL(0) = "insert into QPE_LA_CUSTOMER_DETAILS (APPLICATION_FORM_NO,FIRST_NAME,LAST_NAME,DOB,GENDER,AGE,AGE_PROOF,MARITAL_STATUS,STAFF,ProposerNRI,DISTANCEMARKET) values('" & 1 & "','" & EscapeSqlText(FirstName) & "','" & EscapeSqlText(LastName) & "',#" & CDate(DateOfBirth).ToString("MM\/dd\/yyyy", System.Globalization.CultureInfo.InvariantCulture) & "#,'" & Gender & "'," & Age & ",'" & AgeProof & "','" & MaritalStatus & "','No','" & IIf(NoServiceTax = True, "Yes", "No") & "','" & strDistmkt & "')"
        Else
            If QPEorPQS = "PQS" Then
                If ProdSeq = 1 Then
                    ' This matches the QPE insert but also writes AppNo and APPLICATION_DATE.
                    ' Date.Today is quoted as text in the current culture's format, unlike DOB.
                    If Staff Then strInsertDataSQL(0) = "insert into PQS_LA_CUSTOMER_DETAILS (APPLICATION_FORM_NO,APPLICATION_DATE,FIRST_NAME,LAST_NAME,DOB,GENDER,AGE,AGE_PROOF,MARITAL_STATUS,STAFF,ProposerNRI,DISTANCEMARKET) values('" & EscapeSqlText(AppNo) & "','" & Date.Today & "','" & EscapeSqlText(FirstName) & "','" & EscapeSqlText(LastName) & "',#" & CDate(DateOfBirth).ToString("MM\/dd\/yyyy", System.Globalization.CultureInfo.InvariantCulture) & "#,'" & EscapeSqlText(Gender) & "'," & Age & ",'" & EscapeSqlText(AgeProof) & "','" & EscapeSqlText(MaritalStatus) & "','Yes','" & IIf(NoServiceTax = True, "Yes", "No") & "','" & strDistmkt & "')" _
                    Else : strInsertDataSQL(0) = "insert into PQS_LA_CUSTOMER_DETAILS (APPLICATION_FORM_NO,APPLICATION_DATE,FIRST_NAME,LAST_NAME,DOB,GENDER,AGE,AGE_PROOF,MARITAL_STATUS,STAFF,ProposerNRI,DISTANCEMARKET) values('" & EscapeSqlText(AppNo) & "','" & Date.Today & "','" & EscapeSqlText(FirstName) & "','" & EscapeSqlText(LastName) & "',#" & CDate(DateOfBirth).ToString("MM\/dd\/yyyy", System.Globalization.CultureInfo.InvariantCulture) & "#,'" & EscapeSqlText(Gender) & "'," & Age & ",'" & EscapeSqlText(AgeProof) & "','" & EscapeSqlText(MaritalStatus) & "','No','" & IIf(NoServiceTax = True, "Yes", "No") & "','" & strDistmkt & "')"
                Else
                    ' The customer row for later products was written when ProdSeq was 1, so no
                    ' customer insert is built here.
                    strInsertDataSQL(0) = ""
                End If

            End If
        End If
        If QPEorPQS = "QPE" Then
            ' The product insert is built in pieces. This part ends at the sum assured, and the
            ' statements below append the remaining values in column order. The rider premium goes
            ' through Convert.ToInt64, which throws on empty or non-integer text. The application
            ' number is written as the text APP1.
            strInsertDataSQL(1) = "insert into QPE_LA_PRODUCT_DETAILS (APPLICATION_FORM_NO,T_ADBR_PREMIUM, T_ABR_PREMIUM, T_CIR_PREMIUM,LSRP_PORTFOLIO, PROD_SEQUENCE, APPLICATION_NUMBER, PRODUCT_CODE, PROD_NAME, MODEOFPAYMENT, TOTAL_FIRST_PREMIUM,MAXIMISER, BALANCER, PROTECTOR, PRESERVER,MULTIPLIER,RICH,FLEXIBAL,NAVA,NAVB,NAVC,RGF5,RGF10, ANNUALPREMIUM, PAYMENTTERM,BASEPLANSUMASSURED, PRODUCTTERM, MODALPREMIUM, ADBR_SA, CIR_SA, WOPR_SA, ADBR_TERM, CIR_TERM, WOPR_TERM,SalesChannel,ECSCITY_UI, ECSCITY_NAME,MAXIMISER2, BALANCER2, PROTECTOR2, PRESERVER2,MULTIPLIER2,RICH2,FLEXIBAL2,MAXIMISER5,MAXIMISER52) values('" & 1 & "',0,0," & _
            Convert.ToInt64(txtFRDRiderTotalPremium.Text) & ",'" & cmbPortfolio.Text & "'," & ProdSeq & ",'APP" & 1 & "','" & strProductCode & "','Elite Life II','" & strModePayment & "'," & txtPODTotalFirstpremium.Text & "," & txtFRDGrowth.Text & "," & txtFRDBalance.Text & "," & txtFRDProtecter.Text & "," & txtFRDPreserver.Text & "," & txtFRDMultiplier.Text & "," & txtFRDRICH.Text & "," & 0 & "," & 0 & "," & 0 & "," & 0 & "," & 0 & "," & 0 & "," & txtPODAnnualPremium.Text & "," & Integer.Parse(txtPODPPT.Text) & _
            "," & txtPODSumAssured.Text
        Else
            If QPEorPQS = "PQS" Then
                ' Here state takes 1, and ANNUALPREMIUM comes straight after TOTAL_FIRST_PREMIUM.
                ' The values follow this column order, which differs from the QPE list.
                strInsertDataSQL(1) = "insert into PQS_LA_PRODUCT_DETAILS (state,APPLICATION_FORM_NO,T_ADBR_PREMIUM, T_ABR_PREMIUM, T_CIR_PREMIUM,LSRP_PORTFOLIO, PROD_SEQUENCE, APPLICATION_NUMBER, PRODUCT_CODE, PROD_NAME, MODEOFPAYMENT, TOTAL_FIRST_PREMIUM, ANNUALPREMIUM,MAXIMISER, BALANCER, PROTECTOR, PRESERVER,MULTIPLIER,RICH,FLEXIBAL,NAVA,NAVB,NAVC,RGF5,RGF10, PAYMENTTERM,BASEPLANSUMASSURED, ADDRESS_PROOF,IDENTITY_PROOF,PIN_CODE,MICR_CODE,HT_WT,INCOME_PROOF,EBI_PROOF,NOM_AP, COLLECTEDPRODUCTFPD, MODEOFPAYMENTFPD, PRODUCTTERM, MODALPREMIUM, ADBR_SA, CIR_SA, WOPR_SA, ADBR_TERM, CIR_TERM, WOPR_TERM,SalesChannel,ECSCITY_UI, ECSCITY_NAME,MAXIMISER2, BALANCER2, PROTECTOR2, PRESERVER2,MULTIPLIER2,RICH2,FLEXIBAL2,MAXIMISER5,MAXIMISER52) values( " & 1 & ",'" & AppNo & "',0,0," & _
                Convert.ToInt64(txtFRDRiderTotalPremium.Text) & ",'" & cmbPortfolio.Text & "'," & ProdSeq & ",'" & AppNo & "','" & strProductCode & "','Elite Life II','" & strModePayment & "'," & txtPODTotalFirstpremium.Text & "," & txtPODAnnualPremium.Text & "," & txtFRDGrowth.Text & "," & txtFRDBalance.Text & "," & txtFRDProtecter.Text & "," & txtFRDPreserver.Text & "," & txtFRDMultiplier.Text & "," & txtFRDRICH.Text & "," & 0 & "," & 0 & "," & 0 & "," & 0 & "," & 0 & "," & 0 & "," & Integer.Parse(txtPODPPT.Text) & _
                "," & txtPODSumAssured.Text
            End If
        End If

        ' These ten values fill ADDRESS_PROOF through MODEOFPAYMENTFPD, which only the PQS column
        ' list names. Their order must stay in step with that list.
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
        ' This tail is shared by both tables: PRODUCTTERM from cmbTerm, then MODALPREMIUM. Next
        ' come six zeros for ADBR_SA, CIR_SA, WOPR_SA, ADBR_TERM, CIR_TERM and WOPR_TERM.
        strInsertDataSQL(1) &= "," & cmbTerm.Text
        strInsertDataSQL(1) &= "," & txtPODModalPremium.Text
        strInsertDataSQL(1) &= "," & 0
        strInsertDataSQL(1) &= "," & 0
        strInsertDataSQL(1) &= "," & 0
        strInsertDataSQL(1) &= "," & 0
        strInsertDataSQL(1) &= "," & 0
        strInsertDataSQL(1) &= "," & 0
        strInsertDataSQL(1) &= ",'" & cmbSalesChannel.Text & "'"
        ' ECSCITY_UI and ECSCITY_NAME both get the city text, but only for Monthly-ECS; any other
        ' mode writes an empty value. Each quote opened here is closed by the next statement.
        strInsertDataSQL(1) &= ",'" & IIf(cmbPODPaymentMode.Text = "Monthly-ECS", cmbPODECSCity.Text, "")
        strInsertDataSQL(1) &= "','" & IIf(cmbPODPaymentMode.Text = "Monthly-ECS", cmbPODECSCity.Text, "")
        ' This closes the ECS name and adds seven zeros for MAXIMISER2 through FLEXIBAL2. Then
        ' txtFRDMaxV goes into MAXIMISER5, followed by a zero for MAXIMISER52 and the closing
        ' parenthesis.
        strInsertDataSQL(1) = strInsertDataSQL(1) & "'," & 0 & "," & 0 & "," & 0 & "," & 0 & "," & 0 & "," & 0 & "," & 0 & "," & txtFRDMaxV.Text & "," & 0 & ")"

        Dim xmlProductDS As New DataSet
        ' QPE reads its decisions from dsQPE, which is already in memory. PQS loads the decision
        ' result XML from strFilePath into a new DataSet.
        If QPEorPQS = "QPE" Then xmlProductDS = dsQPE Else readMode = xmlProductDS.ReadXml(strFilePath)
        If QPEorPQS = "QPE" Then
            strInsertDataSQL(2) = ""
        ElseIf QPEorPQS = "PQS" Then
            ' The application-level decision comes from row 0 of finalApplicationDecision. It
            ' updates the customer row that the slot 0 insert wrote for ProdSeq 1. A missing table
            ' or row throws here before anything is executed.
            strInsertDataSQL(2) = "Update PQS_LA_CUSTOMER_DETAILS set " & "RuleName = '" & EscapeSqlText(xmlProductDS.Tables("finalApplicationDecision").Rows(0).Item("ruleName")) & "', Decision = '" & EscapeSqlText(xmlProductDS.Tables("finalApplicationDecision").Rows(0).Item("decision")) & "', Comment ='" & EscapeSqlText(xmlProductDS.Tables("finalApplicationDecision").Rows(0).Item("comment")) & "', Requirement = '" & EscapeSqlText(xmlProductDS.Tables("finalApplicationDecision").Rows(0).Item("requirement")) & "' Where APPLICATION_FORM_NO = '" & EscapeSqlText(AppNo) & "'"

        End If

        If QPEorPQS = "QPE" Then
            strInsertDataSQL(3) = ""
        Else
            If QPEorPQS = "PQS" Then
                ' The PAN status is the caption of the first ticked box, checked in this order:
                ' PAN, then Form 60, then the NRI declaration. If none is ticked it is empty.
                If IsPan = True Then strIsPanSubmitted = ChkPan.Text _
                Else : If IsForm60 = True Then strIsPanSubmitted = chkFrm60.Text _
                Else : If IsPanDeclarationNRI = True Then strIsPanSubmitted = ChkNRI.Text _
                Else : strIsPanSubmitted = ""
                ' The product decision is read from row ProdSeq - 1. For example, ProdSeq 2 reads
                ' row 1. APPLICATION_NUMBER is overwritten with the product's applicationNumber
                ' from the XML, replacing the AppNo written by the insert. The row is found by
                ' form number and PROD_SEQUENCE, so this update relies on the slot 1 insert.
                strInsertDataSQL(3) = "Update PQS_LA_PRODUCT_DETAILS set Pan='" & strIsPanSubmitted & "'," _
                                        & "RuleName = '" & EscapeSqlText(xmlProductDS.Tables("finalProductDecision").Rows(ProdSeq - 1).Item("ruleName")) & "', Decision = '" & EscapeSqlText(xmlProductDS.Tables("finalProductDecision").Rows(ProdSeq - 1).Item("decision")) & "', Comment ='" & EscapeSqlText(xmlProductDS.Tables("finalProductDecision").Rows(ProdSeq - 1).Item("comment")) & "', Requirement = '" & EscapeSqlText(xmlProductDS.Tables("finalProductDecision").Rows(ProdSeq - 1).Item("requirement")) & "', APPLICATION_NUMBER='" & xmlProductDS.Tables("products").Rows(ProdSeq - 1).Item("applicationNumber") _
                                        & "' Where APPLICATION_FORM_NO = '" & AppNo & "' and PROD_SEQUENCE = " & ProdSeq

            End If
        End If

        'Insert data into Data base tables
        objDB.ExecuteNonSql(strInsertDataSQL)


        ' The array has two elements. Only slot 0 is ever filled, once per rule row.
        Dim strInsertBreData(1) As String
        ' QPE rows are skipped. ReadXml adds a products_Id column to nested tables holding the
        ' 0-based index of the parent products row. So only rules whose products_Id equals ProdSeq
        ' - 1 are written, under that product's applicationNumber.
        For uRow = 0 To xmlProductDS.Tables("ruleDecisions").Rows.Count - 1
            If QPEorPQS = "QPE" Then
            Else
                If QPEorPQS = "PQS" Then
                    If xmlProductDS.Tables("ruleDecisions").Rows(uRow).Item("products_Id") = ProdSeq - 1 Then
                        strInsertBreData(0) = "Insert into PQS_BRE_DETAILS Values ('" & xmlProductDS.Tables("products").Rows(ProdSeq - 1).Item("applicationNumber") & "','" & EscapeSqlText(xmlProductDS.Tables("ruleDecisions").Rows(uRow).Item("ruleName")) & "','" & EscapeSqlText(xmlProductDS.Tables("ruleDecisions").Rows(uRow).Item("decision")) & "','" & EscapeSqlText(xmlProductDS.Tables("ruleDecisions").Rows(uRow).Item("comment")) & "','" & EscapeSqlText(xmlProductDS.Tables("ruleDecisions").Rows(uRow).Item("requirement")) & "')"

                    Else
                        strInsertBreData(0) = ""
                    End If
                    ' This runs for every rule row. Rows belonging to other products leave slot 0
                    ' empty.
                    objDB.ExecuteNonSql(strInsertBreData)

                End If
            End If
        Next

        'Insertion of Total First Premium into PQS_BRE_DETAILS table

        Dim strProductFPD1(1) As String
        If QPEorPQS = "QPE" Then
        Else
            If QPEorPQS = "PQS" Then

                ' One more BRE row is added with an empty rule name, ACCEPTED and the comment
                ' Total First Premium. It carries productFPD in the requirement column beside the
                ' product's rule rows.
                strProductFPD1(0) = "Insert into PQS_BRE_DETAILS Values ('" & xmlProductDS.Tables("products").Rows(ProdSeq - 1).Item("applicationNumber") & "','','ACCEPTED','Total First Premium','" & xmlProductDS.Tables("products").Rows(ProdSeq - 1).Item("productFPD") & "')"
                objDB.ExecuteNonSql(strProductFPD1)
            End If
        End If

        ' This runs for QPE as well, so dsQPE must hold a products table with a row at ProdSeq -
        ' 1.
        SetSummaryFPD(xmlProductDS.Tables("products").Rows(ProdSeq - 1).Item("productFPD"), AppNo)

        'Dispose allocated resources
        xmlProductDS.Dispose()
    End Sub

    ''' <summary>
    ''' Doubles each single quote so the value stays inside one SQL string literal; it's becomes
    ''' it''s. Taking an Object lets DataRow items be passed directly, and Convert.ToString turns
    ''' Nothing and DBNull into empty text.
    ''' </summary>
    Private Shared Function EscapeSqlText(ByVal value As Object) As String
        Return Convert.ToString(value).Replace("'", "''")
    End Function
    

End Class
