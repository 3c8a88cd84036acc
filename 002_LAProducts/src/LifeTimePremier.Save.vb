Partial Public Class LifeTimePremier
    Inherits LAProducts.Product

#Region "Insert Applicant Data"
    ''' <summary>
    ''' Saves one product of an application, and for the first product also the applicant, by
    ''' building SQL text in the arrays strDeleteExitingData and strInsertDataSQL and passing them
    ''' to objDB.ExecuteNonSql. QPEorPQS picks the table family. "QPE" writes to the QPE tables
    ''' under a fixed form number of 1. "PQS" writes under AppNo and then copies the rule engine's
    ''' results into the saved rows and into PQS_BRE_DETAILS. ProdSeq counts products from 1 and
    ''' picks the matching row of each decision table.
    ''' </summary>
    Public Overrides Sub InsertApplicantData(ByVal QPEorPQS As String, Optional ByVal ProdSeq As Integer = 1)
        Dim dsFinalAppDecision As New DataSet
        Dim i As Integer
        Dim intReadXmlMode As XmlReadMode
        Dim strInsertDataBRE(), strInsertDataAppDecision() As String
        Dim DistanceMarketNRI As String
        ' DistanceMarket becomes the text "Yes" or "No" for the DISTANCEMARKET column of both
        ' customer tables. Convert.ToBoolean throws if the value cannot be read as a Boolean.
        If Convert.ToBoolean(DistanceMarket) Then
            DistanceMarketNRI = "Yes"
        Else
            DistanceMarketNRI = "No"
        End If
        If QPEorPQS = "PQS" Then
            If ProdSeq = 1 Then
                ' The application's old PQS rows are cleared first, so saving the same application
                ' again replaces its rows instead of adding duplicates. This runs only for product
                ' 1, so the rows product 1 writes are kept when products 2 and up are saved
                ' afterwards.
                strDeleteExitingData(0) = "Delete * from PQS_LA_CUSTOMER_DETAILS where APPLICATION_FORM_NO='" & Replace(AppNo, "'", "''") & "'"
                strDeleteExitingData(1) = "Delete * from PQS_LA_PRODUCT_DETAILS where APPLICATION_FORM_NO='" & Replace(AppNo, "'", "''") & "'"
                ' Rule rows are matched on the last AppNo.Length characters of APPLICATION_NO, so
                ' any number that ends in AppNo is cleared too. Example: AppNo "1234" matches
                ' "APP1234" as well as "1234".
                strDeleteExitingData(2) = "Delete * from PQS_BRE_DETAILS where Right([APPLICATION_NO]," & AppNo.Length & ")='" & Replace(AppNo, "'", "''") & "'"
                objDB.ExecuteNonSql(strDeleteExitingData)
            End If
        End If
        If QPEorPQS = "QPE" Then
            If Staff Then
                ' The QPE row takes the literal 1 as its form number, so every QPE save uses form
                ' '1' whatever AppNo holds. DOB is written as a #-delimited MM/dd/yyyy literal in
                ' the invariant culture, and the escaped slashes keep the separator fixed. The two
                ' branches differ only in the STAFF value, and NoServiceTax fills ProposerNRI.
                strInsertDataSQL(0) = "insert into QPE_LA_CUSTOMER_DETAILS (APPLICATION_FORM_NO,FIRST_NAME,LAST_NAME,DOB,GENDER,AGE,AGE_PROOF,MARITAL_STATUS,STAFF,ProposerNRI,DISTANCEMARKET) values('" & _
                                        1 & "','" & Replace(FirstName, "'", "''") & "','" & Replace(LastName, "'", "''") & "',#" & CDate(DateOfBirth).ToString("MM\/dd\/yyyy", System.Globalization.CultureInfo.InvariantCulture) & "#,'" & Gender & "'," & Age & ",'" & AgeProof & "','" _
                                        & MaritalStatus & "','" & "Yes" & "','" & IIf(NoServiceTax = True, "Yes", "No") & "','" & DistanceMarketNRI & "')"
            Else
                strInsertDataSQL(0) = "insert into QPE_LA_CUSTOMER_DETAILS (APPLICATION_FORM_NO,FIRST_NAME,LAST_NAME,DOB,GENDER,AGE,AGE_PROOF,MARITAL_STATUS,STAFF,ProposerNRI,DISTANCEMARKET) values('" & _
                                        1 & "','" & Replace(FirstName, "'", "''") & "','" & Replace(LastName, "'", "''") & "',#" & CDate(DateOfBirth).ToString("MM\/dd\/yyyy", System.Globalization.CultureInfo.InvariantCulture) & "#,'" & Gender & "'," & Age & ",'" & AgeProof & "','" _
                                        & MaritalStatus & "','" & "No" & "','" & IIf(NoServiceTax = True, "Yes", "No") & "','" & DistanceMarketNRI & "')"
            End If
        ElseIf QPEorPQS = "PQS" Then
            If ProdSeq = 1 Then

                If Staff Then
                    ' The PQS row also stores APPLICATION_DATE from Date.Today. Unlike DOB, that
                    ' date is joined as text in the current culture's date format.
                    strInsertDataSQL(0) = "insert into PQS_LA_CUSTOMER_DETAILS (APPLICATION_FORM_NO,APPLICATION_DATE,FIRST_NAME,LAST_NAME,DOB,GENDER,AGE,AGE_PROOF,MARITAL_STATUS,STAFF,ProposerNRI,DISTANCEMARKET) values('" & _
                                     Replace(AppNo, "'", "''") & "','" & Date.Today & "','" & Replace(FirstName, "'", "''") & "','" & Replace(LastName, "'", "''") & "',#" & CDate(DateOfBirth).ToString("MM\/dd\/yyyy", System.Globalization.CultureInfo.InvariantCulture) & "#,'" & Gender & "'," & Age & ",'" & AgeProof & "','" _
                                     & MaritalStatus & "','" & "Yes" & "','" & IIf(NoServiceTax = True, "Yes", "No") & "','" & DistanceMarketNRI & "')"
                Else
                    strInsertDataSQL(0) = "insert into PQS_LA_CUSTOMER_DETAILS (APPLICATION_FORM_NO,APPLICATION_DATE,FIRST_NAME,LAST_NAME,DOB,GENDER,AGE,AGE_PROOF,MARITAL_STATUS,STAFF,ProposerNRI,DISTANCEMARKET) values('" & _
                                        Replace(AppNo, "'", "''") & "','" & Date.Today & "','" & Replace(FirstName, "'", "''") & "','" & Replace(LastName, "'", "''") & "',#" & CDate(DateOfBirth).ToString("MM\/dd\/yyyy", System.Globalization.CultureInfo.InvariantCulture) & "#,'" & Gender & "'," & Age & ",'" & AgeProof & "','" _
                                        & MaritalStatus & "','" & "No" & "','" & IIf(NoServiceTax = True, "Yes", "No") & "','" & DistanceMarketNRI & "')"
                End If

            Else
                ' Products after the first write no customer row. Element 0 is set to an empty
                ' string so no statement left from an earlier call stays in it.
                strInsertDataSQL(0) = ""
            End If
        End If
        If QPEorPQS = "QPE" Then
            ' The product insert is left open here and finished by the appends below, which must
            ' follow the column list in order. T_ADBR_PREMIUM and T_ABR_PREMIUM are always 0, and
            ' APPLICATION_NUMBER is the fixed 'APP1'. T_CIR_PREMIUM takes the rider total premium
            ' through Convert.ToInt64, which throws on empty or decimal text. Premium boxes are
            ' joined unquoted, so they must hold plain numbers.
            strInsertDataSQL(1) = "insert into QPE_LA_PRODUCT_DETAILS (APPLICATION_FORM_NO, T_ADBR_PREMIUM, T_ABR_PREMIUM, T_CIR_PREMIUM, PROD_SEQUENCE, " & _
                                                " APPLICATION_NUMBER, PRODUCT_CODE, PROD_NAME, MODEOFPAYMENT, TOTAL_FIRST_PREMIUM, ANNUALPREMIUM,BASEPLANSUMASSURED,MAXIMISER, BALANCER," & _
                                    " PROTECTOR, PRESERVER,MULTIPLIER,RICH,FLEXIBAL, PRODUCTTERM, MODALPREMIUM, ECSCITY_UI, ECSCITY_NAME,LSRP_PORTFOLIO,COVERCONTINUANCEOPTIONAVAILE, PREMIUM_TYPE ,PAYMENTTERM,SalesChannel,RGFTerm, ADBR_SA, CIR_SA, WOPR_SA, ADBR_TERM, CIR_TERM, WOPR_TERM) values('" & _
                                                1 & "',0,0," & Convert.ToInt64(txtFRDRiderTotalPremium.Text) & "," & ProdSeq & ",'APP" & 1 & "','" & _
                                        strProductCode & "','" & StrProductName & "','" & cmbPODPaymentMode.Text & "'," & txtPODTotalFirstPremium.Text & "," & txtPODAnnualPremium.Text
        ElseIf QPEorPQS = "PQS" Then
            ' The PQS list starts with a state column set to 1, and it uses AppNo for both
            ' APPLICATION_FORM_NO and APPLICATION_NUMBER. APPLICATION_NUMBER is later overwritten
            ' with the rule engine's number. The list also has ten document and first-premium
            ' columns after RGFTerm, which is why those values are appended only for PQS.
            strInsertDataSQL(1) = "insert into PQS_LA_PRODUCT_DETAILS (state,APPLICATION_FORM_NO, T_ADBR_PREMIUM, T_ABR_PREMIUM, T_CIR_PREMIUM, PROD_SEQUENCE, " & _
                                                " APPLICATION_NUMBER, PRODUCT_CODE, PROD_NAME, MODEOFPAYMENT, TOTAL_FIRST_PREMIUM, ANNUALPREMIUM,BASEPLANSUMASSURED, MAXIMISER, BALANCER," & _
                                        " PROTECTOR, PRESERVER,MULTIPLIER,RICH,FLEXIBAL, PRODUCTTERM, MODALPREMIUM, ECSCITY_UI, ECSCITY_NAME,LSRP_PORTFOLIO,COVERCONTINUANCEOPTIONAVAILE,PREMIUM_TYPE ,PAYMENTTERM,SalesChannel,RGFTerm," & _
                                                "ADDRESS_PROOF,IDENTITY_PROOF,PIN_CODE,MICR_CODE,HT_WT,INCOME_PROOF,EBI_PROOF,NOM_AP, COLLECTEDPRODUCTFPD,MODEOFPAYMENTFPD, ADBR_SA, CIR_SA, WOPR_SA, ADBR_TERM, CIR_TERM, WOPR_TERM) values(" & _
                                                1 & ",'" & Replace(AppNo, "'", "''") & "',0,0," & Convert.ToInt64(txtFRDRiderTotalPremium.Text) & "," & ProdSeq & ",'" & Replace(AppNo, "'", "''") & "','" & _
                                        strProductCode & "','" & StrProductName & "','" & cmbPODPaymentMode.Text & "'," & txtPODTotalFirstPremium.Text & "," & txtPODAnnualPremium.Text
        End If
        ' By position, the sum assured goes to BASEPLANSUMASSURED. The seven fund boxes, from
        ' txtMultiCapGrowth to txtDynamic, fill MAXIMISER, BALANCER, PROTECTOR, PRESERVER,
        ' MULTIPLIER, RICH and FLEXIBAL in that order. All of them are unquoted numbers.
        strInsertDataSQL(1) = strInsertDataSQL(1) & "," & txtPODSumAssured.Text
        strInsertDataSQL(1) = strInsertDataSQL(1) & "," & txtMultiCapGrowth.Text
        strInsertDataSQL(1) = strInsertDataSQL(1) & "," & txtMultiBalaced.Text
        strInsertDataSQL(1) = strInsertDataSQL(1) & "," & txtIncome.Text
        strInsertDataSQL(1) = strInsertDataSQL(1) & "," & txtMoneyMarket.Text
        strInsertDataSQL(1) = strInsertDataSQL(1) & "," & txtbluechip.Text
        strInsertDataSQL(1) = strInsertDataSQL(1) & "," & txtOpportunity.Text
        strInsertDataSQL(1) = strInsertDataSQL(1) & "," & txtDynamic.Text
        ' The term of illustration fills PRODUCTTERM, and the next line's modal premium fills
        ' MODALPREMIUM.
        strInsertDataSQL(1) = strInsertDataSQL(1) & "," & cmbPODTermofIllustration.Text
        strInsertDataSQL(1) = strInsertDataSQL(1) & "," & txtPODModalPremium.Text
        ' The ECS city is written to both ECSCITY_UI and ECSCITY_NAME, and only when the mode is
        ' exactly "Monthly-ECS". Other modes store two empty strings. Each of these lines closes
        ' the previous quote and opens the next, so the quote pairs span lines.
        strInsertDataSQL(1) = strInsertDataSQL(1) & ",'" & IIf(cmbPODPaymentMode.Text = "Monthly-ECS", cmbPODECSCity.Text, "")
        strInsertDataSQL(1) = strInsertDataSQL(1) & "','" & IIf(cmbPODPaymentMode.Text = "Monthly-ECS", cmbPODECSCity.Text, "")
        strInsertDataSQL(1) = strInsertDataSQL(1) & "','" & cmbPODPortfolioStratergy.Text
        ' By position, the literal "LTPR" lands in COVERCONTINUANCEOPTIONAVAILE. The RGF Yes or No
        ' goes to PREMIUM_TYPE, the premium paying term to PAYMENTTERM, the sales channel to
        ' SalesChannel and the RGF term to RGFTerm.
        strInsertDataSQL(1) = strInsertDataSQL(1) & "','" & "LTPR"
        strInsertDataSQL(1) = strInsertDataSQL(1) & "','" & IIf(chkFRDRGF.Checked = True, "Yes", "No")
        strInsertDataSQL(1) = strInsertDataSQL(1) & "','" & txtPODPremiumPayingTerm.Text & "'"
        strInsertDataSQL(1) = strInsertDataSQL(1) & ",'" & cmbSalesChannel.Text & "'"
        ' With RGF unticked the RGF term is 0. With it ticked, the combo text goes in unquoted, so
        ' it must be a number. IIf evaluates both arms, so the combo is read either way.
        strInsertDataSQL(1) = strInsertDataSQL(1) & "," & IIf(chkFRDRGF.Checked = True, cmbRGFTerm.Text, 0)
        If QPEorPQS = "PQS" Then
            ' The PQS-only values follow in this order: ADDRESS_PROOF, IDENTITY_PROOF, PIN_CODE,
            ' MICR_CODE, HT_WT, INCOME_PROOF, EBI_PROOF, NOM_AP, COLLECTEDPRODUCTFPD and
            ' MODEOFPAYMENTFPD. Three of them are flags stored as 'Submitted' or 'Not Submitted',
            ' and TotalFPD is the one unquoted number.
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
        ' Riders 1, 2 and 3 fill the ADBR, CIR and WOPR columns by position, sums assured first
        ' and terms after. An unticked rider stores 0 for both.
        strInsertDataSQL(1) = strInsertDataSQL(1) & "," & IIf(chkFRDRider1.Checked = True, txtFRDRiderSA1.Text, 0)
        strInsertDataSQL(1) = strInsertDataSQL(1) & "," & IIf(chkFRDRider2.Checked = True, txtFRDRiderSA2.Text, 0)
        strInsertDataSQL(1) = strInsertDataSQL(1) & "," & IIf(chkFRDRider3.Checked = True, txtFRDRiderSA3.Text, 0)
        strInsertDataSQL(1) = strInsertDataSQL(1) & "," & IIf(chkFRDRider1.Checked = True, txtFRDRiderTerm1.Text, 0)
        strInsertDataSQL(1) = strInsertDataSQL(1) & "," & IIf(chkFRDRider2.Checked = True, txtFRDRiderTerm2.Text, 0)
        strInsertDataSQL(1) = strInsertDataSQL(1) & "," & IIf(chkFRDRider3.Checked = True, txtFRDRiderTerm3.Text, 0)
        strInsertDataSQL(1) = strInsertDataSQL(1) & ")"

        ' QPE reads the decisions already held in dsQPE. PQS loads them from the XML file at
        ' strFilePath on every call, and every table named below must be present in that file.
        If QPEorPQS = "QPE" Then
            dsFinalAppDecision = dsQPE
        Else
            intReadXmlMode = dsFinalAppDecision.ReadXml(strFilePath)
        End If

        If QPEorPQS = "QPE" Then
            strInsertDataSQL(2) = ""
        ElseIf QPEorPQS = "PQS" Then
            ' Row 0 of finalApplicationDecision holds the decision for the whole application.
            ' Joining each field with "" turns a DBNull into empty text before single quotes are
            ' doubled. This update targets the customer row written for product 1, so it also runs
            ' when later products are saved.
            strInsertDataSQL(2) = "Update PQS_LA_CUSTOMER_DETAILS set RuleName = '" & Replace(dsFinalAppDecision.Tables("finalApplicationDecision").Rows(0).Item("ruleName") & "", "'", "''") & _
                                                    "', Decision = '" & Replace(dsFinalAppDecision.Tables("finalApplicationDecision").Rows(0).Item("decision") & "", "'", "''") & _
                                                    "', Comment ='" & Replace(dsFinalAppDecision.Tables("finalApplicationDecision").Rows(0).Item("comment") & "", "'", "''") & _
                                                    "', Requirement = '" & Replace(dsFinalAppDecision.Tables("finalApplicationDecision").Rows(0).Item("requirement") & "", "'", "''") & "' Where APPLICATION_FORM_NO = '" & Replace(AppNo, "'", "''") & "'"
        End If

        Dim strNriPan As String
        If QPEorPQS = "QPE" Then
            strInsertDataSQL(3) = ""
        ElseIf QPEorPQS = "PQS" Then
            ' The first ticked choice wins, in the order PAN, Form 60, NRI declaration. The Pan
            ' column gets that checkbox's caption text, or an empty string when none is ticked.
            If IsPan = True Then
                strNriPan = ChkPan.Text
            ElseIf IsForm60 = True Then
                strNriPan = chkFrm60.Text
            ElseIf IsPanDeclarationNRI = True Then
                strNriPan = ChkNRI.Text
            Else
                strNriPan = ""
            End If
            ' Product decisions come from row ProdSeq - 1 of finalProductDecision and of products,
            ' so product 2 reads row 1. APPLICATION_NUMBER is replaced by the engine's number, and
            ' the condition on PROD_SEQUENCE limits the update to this product's row.
            strInsertDataSQL(3) = "Update PQS_LA_PRODUCT_DETAILS set Pan='" & strNriPan & _
                                                    "',RuleName = '" & Replace(dsFinalAppDecision.Tables("finalProductDecision").Rows(ProdSeq - 1).Item("ruleName") & "", "'", "''") & _
                                                    "', Decision = '" & Replace(dsFinalAppDecision.Tables("finalProductDecision").Rows(ProdSeq - 1).Item("decision") & "", "'", "''") & _
                                                    "', Comment ='" & Replace(dsFinalAppDecision.Tables("finalProductDecision").Rows(ProdSeq - 1).Item("comment") & "", "'", "''") & _
                                                    "', Requirement = '" & Replace(dsFinalAppDecision.Tables("finalProductDecision").Rows(ProdSeq - 1).Item("requirement") & "", "'", "''") & _
                                                    "', APPLICATION_NUMBER='" & Replace(dsFinalAppDecision.Tables("products").Rows(ProdSeq - 1).Item("applicationNumber") & "", "'", "''") & _
                                                    "' Where APPLICATION_FORM_NO = '" & Replace(AppNo, "'", "''") & "' and PROD_SEQUENCE = " & ProdSeq
        End If

        ' All four statements go in one call, in array order: customer insert, product insert,
        ' customer update, product update. The updates depend on the rows the inserts create, so
        ' this order must hold.
        objDB.ExecuteNonSql(strInsertDataSQL)

        ' New String(1) {} makes two elements. Only element 0 is ever set, so element 1 stays
        ' Nothing.
        strInsertDataBRE = New String(1) {}
        For i = 0 To dsFinalAppDecision.Tables("ruleDecisions").Rows.Count - 1
            If QPEorPQS = "QPE" Then
                'No need of any update
            ElseIf QPEorPQS = "PQS" Then
                ' products_Id links each rule row to its products row, numbered from 0, so ProdSeq
                ' - 1 picks this product's rules. Rules for other products leave element 0 empty,
                ' but ExecuteNonSql is still called once for every rule row.
                If dsFinalAppDecision.Tables("ruleDecisions").Rows(i).Item("products_Id") = ProdSeq - 1 Then
                    strInsertDataBRE(0) = "Insert into PQS_BRE_DETAILS Values ('" & Replace(dsFinalAppDecision.Tables("products").Rows(ProdSeq - 1).Item("applicationNumber") & "", "'", "''") & "','" & Replace(dsFinalAppDecision.Tables("ruleDecisions").Rows(i).Item("ruleName") & "", "'", "''") & "','" & Replace(dsFinalAppDecision.Tables("ruleDecisions").Rows(i).Item("decision") & "", "'", "''") & "','" & Replace(dsFinalAppDecision.Tables("ruleDecisions").Rows(i).Item("comment") & "", "'", "''") & "','" & Replace(dsFinalAppDecision.Tables("ruleDecisions").Rows(i).Item("requirement") & "", "'", "''") & "')"
                Else
                    strInsertDataBRE(0) = ""
                End If
                objDB.ExecuteNonSql(strInsertDataBRE)
            End If
        Next

        strInsertDataAppDecision = New String(1) {}
        If QPEorPQS = "QPE" Then
            'No need of any update
        ElseIf QPEorPQS = "PQS" Then
            ' One extra row records the accepted total first premium under this product's
            ' application number. Its requirement value is always read from products row 0,
            ' whichever product is being saved.
            strInsertDataAppDecision(0) = "Insert into PQS_BRE_DETAILS Values ('" & Replace(dsFinalAppDecision.Tables("products").Rows(ProdSeq - 1).Item("applicationNumber") & "", "'", "''") & "','','ACCEPTED','Total First Premium','" & dsFinalAppDecision.Tables("products").Rows(0).Item("productFPD") & "')"
            objDB.ExecuteNonSql(strInsertDataAppDecision)
        End If
        ' This runs for QPE as well, so dsQPE must also hold a products table with at least
        ' ProdSeq rows.
        SetSummaryFPD(dsFinalAppDecision.Tables("products").Rows(ProdSeq - 1).Item("productFPD"), AppNo)
        dsFinalAppDecision.Dispose()

    End Sub
#End Region

End Class
