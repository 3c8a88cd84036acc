Partial Public Class CrisisCover
    Inherits Product

    ''' <summary>
    ''' Writes the customer and product records for one product of an application, in either the QPE
    ''' or the PQS tables, chosen by QPEorPQS. It then stores the rule engine decisions and the
    ''' first premium deposit. The premium, tax, cess, arrear and interest values come from the
    ''' fields that CalcModalPremium and CalcTotalPre fill, so those must have run first. ProdSeq is
    ''' 1-based: product 1 maps to row 0 of each rule engine table.
    ''' </summary>
    Public Overrides Sub InsertApplicantData(ByVal QPEorPQS As String, Optional ByVal ProdSeq As Integer = 1)
        Dim strPODPolicyCommDate As String
        Dim dsRuleBre As DataSet
        Dim blnRead As XmlReadMode
        Dim strPanFormStatus As String
        Dim strProposerNRI As String
        Dim strInsertBreStaticData() As String
        Dim strInsertFpdData() As String
        Dim intRuleCtr, intMaxRuleCount As Integer

        ' The DistanceMarket flag becomes the "Yes"/"No" text in strProposerNRI, and that text is
        ' written to the DISTANCEMARKET column, not to ProposerNRI.
        Dim blnStaff As Boolean = Convert.ToBoolean(DistanceMarket)

        If blnStaff = True Then
            strProposerNRI = "Yes"
        Else
            strProposerNRI = "No"
        End If

        ' Only the first product of a PQS application clears the earlier rows, so later products
        ' of the same application add to what product 1 wrote rather than deleting it.
        If QPEorPQS = "PQS" Then
            If ProdSeq = 1 Then
                strDeleteExitingData(0) = "Delete * from PQS_LA_CUSTOMER_DETAILS where APPLICATION_FORM_NO='" & Replace(AppNo, "'", "''") & "'"
                strDeleteExitingData(1) = "Delete * from PQS_LA_PRODUCT_DETAILS where APPLICATION_FORM_NO='" & Replace(AppNo, "'", "''") & "'"
                ' Rule engine rows are matched by the tail of APPLICATION_NO. With AppNo "123",
                ' any application number ending in "123" is deleted, including "APP123".
                strDeleteExitingData(2) = "Delete * from PQS_BRE_DETAILS where Right([APPLICATION_NO]," & AppNo.Length & ")='" & Replace(AppNo, "'", "''") & "'"

                ' The three delete statements are passed together in one call.
                objDB.ExecuteNonSql(strDeleteExitingData)
            End If
        End If

        ''*** INSERT STATEMENT BEGINS ******
        If QPEorPQS = "QPE" Then
            'Customer Table
            If Staff Then
                ' The QPE form number is always '1'. DOB is formatted as MM/dd/yyyy with the
                ' invariant culture and wrapped in # as an Access date literal, so local date
                ' settings cannot swap day and month. ProposerNRI receives the NoServiceTax flag.
                ' The Staff and non-Staff statements differ only in the STAFF value.
                strInsertDataSQL(0) = "insert into QPE_LA_CUSTOMER_DETAILS (APPLICATION_FORM_NO,FIRST_NAME,LAST_NAME,DOB,GENDER,AGE,AGE_PROOF,MARITAL_STATUS,STAFF,ProposerNRI,DISTANCEMARKET) values('" & 1 & "','" & Replace(FirstName, "'", "''") & "','" & Replace(LastName, "'", "''") & "',#" & CDate(DateOfBirth).ToString("MM\/dd\/yyyy", System.Globalization.CultureInfo.InvariantCulture) & "#,'" & Gender & "'," & Age & ",'" & AgeProof & "','" & MaritalStatus & "','Yes','" & IIf(NoServiceTax = True, "Yes", "No") & "','" & strProposerNRI & "')"
            Else
                strInsertDataSQL(0) = "insert into QPE_LA_CUSTOMER_DETAILS (APPLICATION_FORM_NO,FIRST_NAME,LAST_NAME,DOB,GENDER,AGE,AGE_PROOF,MARITAL_STATUS,STAFF,ProposerNRI,DISTANCEMARKET) values('" & 1 & "','" & Replace(FirstName, "'", "''") & "','" & Replace(LastName, "'", "''") & "',#" & CDate(DateOfBirth).ToString("MM\/dd\/yyyy", System.Globalization.CultureInfo.InvariantCulture) & "#,'" & Gender & "'," & Age & ",'" & AgeProof & "','" & MaritalStatus & "','No','" & IIf(NoServiceTax = True, "Yes", "No") & "','" & strProposerNRI & "')"
            End If
        ElseIf QPEorPQS = "PQS" Then
            ' For PQS, only product 1 inserts the customer row. Later products leave slot 0 empty,
            ' and the update in slot 2 then targets the row that product 1 created.
            If ProdSeq = 1 Then
                If Staff Then
                    ' APPLICATION_DATE is today's date, written as quoted text in the current
                    ' culture's format, unlike DOB.
                    strInsertDataSQL(0) = "insert into PQS_LA_CUSTOMER_DETAILS (APPLICATION_FORM_NO,APPLICATION_DATE,FIRST_NAME,LAST_NAME,DOB,GENDER,AGE,AGE_PROOF,MARITAL_STATUS,STAFF,ProposerNRI,DISTANCEMARKET) values('" & Replace(AppNo, "'", "''") & "','" & Date.Today & "','" & Replace(FirstName, "'", "''") & "','" & Replace(LastName, "'", "''") & "',#" & CDate(DateOfBirth).ToString("MM\/dd\/yyyy", System.Globalization.CultureInfo.InvariantCulture) & "#,'" & Gender & "'," & Age & ",'" & AgeProof & "','" & MaritalStatus & "','Yes','" & IIf(NoServiceTax = True, "Yes", "No") & "','" & strProposerNRI & "')"
                Else
                    strInsertDataSQL(0) = "insert into PQS_LA_CUSTOMER_DETAILS (APPLICATION_FORM_NO,APPLICATION_DATE,FIRST_NAME,LAST_NAME,DOB,GENDER,AGE,AGE_PROOF,MARITAL_STATUS,STAFF,ProposerNRI,DISTANCEMARKET) values('" & Replace(AppNo, "'", "''") & "','" & Date.Today & "','" & Replace(FirstName, "'", "''") & "','" & Replace(LastName, "'", "''") & "',#" & CDate(DateOfBirth).ToString("MM\/dd\/yyyy", System.Globalization.CultureInfo.InvariantCulture) & "#,'" & Gender & "'," & Age & ",'" & AgeProof & "','" & MaritalStatus & "','No','" & IIf(NoServiceTax = True, "Yes", "No") & "','" & strProposerNRI & "')"
                End If
            Else
                ' An empty string keeps slot 0 in the batch without inserting a customer row.
                strInsertDataSQL(0) = ""
            End If
        End If

        ' Built as month/day/year from the combo texts so that it reads the same way as the
        ' MM/dd/yyyy DOB when wrapped in # below.
        strPODPolicyCommDate = Me.cmbPODPCMonth.Text & "/" & Me.cmbPODPCDay.Text & "/" & Me.cmbPODPCYear.Text

        ''*** INSERT STATEMENT BEGINS ******
        If QPEorPQS = "QPE" Then
            ' Sum assured and term are pasted unquoted straight from the controls, so they must be
            ' plain numbers. The H_*_80C columns take the mortality part and the H_*_80D columns
            ' the morbidity part. The ECS city is written only when the mode text is exactly
            ' "Monthly-ECS", matched case-sensitively. The last value is the combined NSAP charge.
            strInsertDataSQL(1) = "insert into QPE_LA_PRODUCT_DETAILS " & _
                                                                    "(APPLICATION_FORM_NO, " & _
                                                                  "PROD_SEQUENCE, APPLICATION_NUMBER, " & _
                                                                  "PRODUCT_CODE, PROD_NAME, MODEOFPAYMENT, " & _
                                                                  "BASEPLANSUMASSURED, PRODUCTTERM, BASEPREMIUM, " & _
                                                                  "SERVICETAX,EDUCESS,PREMIUMARREAR, " & _
                                                                  "STANDEDUCESSARREARS, " & _
                                                                  "INTERESTAMOUNT, TOTAL_FIRST_PREMIUM,H_PREMIUM_80C," & _
                                                                  "H_SERVICE_TAX_80C,H_EDUCESS_80C,H_PREMIUM_80D," & _
                                                                  "H_SERVICE_TAX_80D,H_EDUCESS_80D,POLICY_COMMENCE_DATE," & _
                                                                  "ECSCITY_UI, NONSTDAGEPROOFEXTRA) values('" & 1 & "'," & _
                                                                  ProdSeq & ",'APP" & 1 & "','" & "T16" & "','" & _
                                                                  "Crisis Cover" & "','" & Me.cmbPODPaymentMode.Text & "'," & _
                                                                  Me.txtPODSumAssured.Text & "," & _
                                                                  Me.cmbPODTermofIllustration.Text & "," & _
                                                                  Me.dFinalPremium & "," & _
                                                                  Me.dServiceTax & "," & _
                                                                  Me.dEduCess & "," & _
                                                                  Me.dPremiumArrear & "," & _
                                                                  Me.dSTEduCessArrear & "," & _
                                                                  Me.dInterestAmount & "," & _
                                                                  Me.dTotalFirstPremium & "," & _
                                                                  Me.dMortPrem & "," & _
                                                                  Me.dMortST & "," & _
                                                                  Me.dMortEC & "," & _
                                                                  Me.dMorbPrem & "," & _
                                                                  Me.dMorbST & "," & _
                                                                  Me.dMorbEC & ",#" & _
                                                                  strPODPolicyCommDate & _
                                                                  "#,'" & _
                                                                  IIf(Me.cmbPODPaymentMode.Text = "Monthly-ECS", _
                                                                       Me.cmbPODECSCity.Text, "") & "'" & "," & _
                                                                       dNSAPChargesMor + dNSAPChargesMorb & _
                                                                       ")"

        ElseIf QPEorPQS = "PQS" Then

            ' APPLICATION_NUMBER starts as AppNo and is replaced by the rule engine's number in
            ' the slot 3 update. This column order differs from QPE: NONSTDAGEPROOFEXTRA follows
            ' EDUCESS. The statement is left open after the ECS city, and the next block supplies
            ' the last eight values.
            strInsertDataSQL(1) = "insert into PQS_LA_PRODUCT_DETAILS (state," & _
                                "APPLICATION_FORM_NO, " & _
                              "PROD_SEQUENCE, APPLICATION_NUMBER, " & _
                              "PRODUCT_CODE, PROD_NAME, MODEOFPAYMENT, " & _
                              "BASEPLANSUMASSURED, PRODUCTTERM, BASEPREMIUM, " & _
                              "SERVICETAX,EDUCESS, NONSTDAGEPROOFEXTRA,PREMIUMARREAR, " & _
                              "STANDEDUCESSARREARS, " & _
                              "INTERESTAMOUNT, TOTAL_FIRST_PREMIUM,H_PREMIUM_80C," & _
                              "H_SERVICE_TAX_80C,H_EDUCESS_80C,H_PREMIUM_80D," & _
                              "H_SERVICE_TAX_80D,H_EDUCESS_80D,POLICY_COMMENCE_DATE," & _
                              "COLLECTEDPRODUCTFPD,MODEOFPAYMENTFPD,ECSCITY_UI, " & _
                               "ADDRESS_PROOF,IDENTITY_PROOF,PIN_CODE,MICR_CODE,HT_WT," & _
                               "INCOME_PROOF,EBI_PROOF,NOM_AP) values(" & 1 & ",'" & Replace(AppNo, "'", "''") & _
                              "'," & ProdSeq & ",'" & Replace(AppNo, "'", "''") & "','" & "T16" & "','" & _
                              "Crisis Cover" & "','" & Me.cmbPODPaymentMode.Text & "'," & _
                              Me.txtPODSumAssured.Text & "," & _
                              Me.cmbPODTermofIllustration.Text & "," & _
                              Me.dFinalPremium & "," & _
                              Me.dServiceTax & "," & _
                              Me.dEduCess & "," & _
                              dNSAPChargesMor + dNSAPChargesMorb & "," & _
                              Me.dPremiumArrear & "," & _
                              Me.dSTEduCessArrear & "," & _
                              Me.dInterestAmount & "," & _
                              Me.dTotalFirstPremium & "," & _
                              Me.dMortPrem & "," & _
                              Me.dMortST & "," & _
                              Me.dMortEC & "," & _
                              Me.dMorbPrem & "," & _
                              Me.dMorbST & "," & _
                              Me.dMorbEC & ",#" & _
                              strPODPolicyCommDate & "#,'" & _
                              Me.TotalFPD & "','" & _
                              Me.PayModeFPD & "','" & _
                               IIf(Me.cmbPODPaymentMode.Text = "Monthly-ECS", _
                                   Me.cmbPODECSCity.Text, "") & "'"

        End If

        ' Each piece ends with "','", which closes one text literal and opens the next. The final
        ' piece closes with "')". Adding or removing a column here therefore needs the list above
        ' changed to match.
        If QPEorPQS = "PQS" Then
            strInsertDataSQL(1) = strInsertDataSQL(1) & ",'" & Me.AddressPhotoProof & "','"


            strInsertDataSQL(1) = strInsertDataSQL(1) & Me.IdentityProof & "','" & Me.PinCode & "','" & Me.MicrCode & "','"

            ' HT_WT is stored as the text "Submitted" or "Not Submitted", not as a flag.
            If IsHtWtSubmitted Then
                strInsertDataSQL(1) = strInsertDataSQL(1) & "Submitted','"
            Else
                strInsertDataSQL(1) = strInsertDataSQL(1) & "Not Submitted','"
            End If

            strInsertDataSQL(1) = strInsertDataSQL(1) & Me.IncomeProof & "','"

            ' EBI_PROOF records whether the benefit illustration was signed.
            If IsSignedBI = True Then
                strInsertDataSQL(1) = strInsertDataSQL(1) & "Submitted','"
            Else
                strInsertDataSQL(1) = strInsertDataSQL(1) & "Not Submitted','"
            End If

            ' NOM_AP is the last value, so this piece also closes the VALUES list.
            If IsNomPropAppointee = True Then
                strInsertDataSQL(1) = strInsertDataSQL(1) & "Submitted')"
            Else
                strInsertDataSQL(1) = strInsertDataSQL(1) & "Not Submitted')"
            End If

        End If

        ''-------------------------- bRE Result List --------------------

        'READ FROM THE BRE result texts
        dsRuleBre = New DataSet
        'Read different XML depending on QPE or PQS
        If QPEorPQS = "QPE" Then
            ' QPE reuses the in-memory dsQPE object, and the new DataSet created above is
            ' discarded. PQS reads the rule engine result from the XML file at strFilePath.
            dsRuleBre = dsQPE
        Else
            blnRead = dsRuleBre.ReadXml(strFilePath)
        End If
        If QPEorPQS = "QPE" Then
            ' QPE has no decision update, so slot 2 is left empty.
            strInsertDataSQL(2) = ""
        ElseIf QPEorPQS = "PQS" Then
            ' The application-level decision always comes from row 0 of finalApplicationDecision.
            ' Single quotes in each text are doubled so they stay inside the SQL literals.
            strInsertDataSQL(2) = "Update PQS_LA_CUSTOMER_DETAILS set RuleName = '" & Replace(dsRuleBre.Tables("finalApplicationDecision").Rows(0).Item("ruleName").ToString(), "'", "''") & "', Decision = '" & Replace(dsRuleBre.Tables("finalApplicationDecision").Rows(0).Item("decision").ToString(), "'", "''") & "', Comment ='" & Replace(dsRuleBre.Tables("finalApplicationDecision").Rows(0).Item("comment").ToString(), "'", "''") & "', Requirement = '" & Replace(dsRuleBre.Tables("finalApplicationDecision").Rows(0).Item("requirement").ToString(), "'", "''") & "' Where APPLICATION_FORM_NO = '" & Replace(AppNo, "'", "''") & "'"

        End If


        If QPEorPQS = "QPE" Then
            strInsertDataSQL(3) = ""
        ElseIf QPEorPQS = "PQS" Then
            'CHECK whether Pan no Or Form 60
            If IsPan = True Then
                ' A PAN takes precedence over Form 60. The stored text is the checkbox caption,
                ' and it is empty when neither box is ticked.
                strPanFormStatus = ChkPan.Text
            ElseIf IsForm60 = True Then
                strPanFormStatus = chkFrm60.Text
            Else
                strPanFormStatus = ""
            End If

            ' Decision and application number come from row ProdSeq - 1 of finalProductDecision
            ' and products. Product 2 therefore reads row 1, and a missing row throws. The WHERE
            ' clause limits the update to this product's row.
            strInsertDataSQL(3) = "Update PQS_LA_PRODUCT_DETAILS set Pan='" & strPanFormStatus & "',RuleName = '" & Replace(dsRuleBre.Tables("finalProductDecision").Rows(ProdSeq - 1).Item("ruleName").ToString(), "'", "''") & "', Decision = '" & Replace(dsRuleBre.Tables("finalProductDecision").Rows(ProdSeq - 1).Item("decision").ToString(), "'", "''") & "', Comment ='" & Replace(dsRuleBre.Tables("finalProductDecision").Rows(ProdSeq - 1).Item("comment").ToString(), "'", "''") & "', Requirement = '" & Replace(dsRuleBre.Tables("finalProductDecision").Rows(ProdSeq - 1).Item("requirement").ToString(), "'", "''") & "', APPLICATION_NUMBER='" & dsRuleBre.Tables("products").Rows(ProdSeq - 1).Item("applicationNumber") & "' Where APPLICATION_FORM_NO = '" & Replace(AppNo, "'", "''") & "' and PROD_SEQUENCE = " & ProdSeq

        End If

        ' Slots run in order: inserts 0 and 1 first, then updates 2 and 3, which need those rows
        ' to exist.
        objDB.ExecuteNonSql(strInsertDataSQL)

        ' New String(1) {} creates two slots. Only slot 0 is filled, and slot 1 stays Nothing.
        strInsertBreStaticData = New String(1) {}
        ' With no rule decisions, intMaxRuleCount is -1 and the loop body never runs.
        intMaxRuleCount = dsRuleBre.Tables("ruleDecisions").Rows.Count - 1
        For intRuleCtr = 0 To intMaxRuleCount
            If QPEorPQS = "QPE" Then

            ElseIf QPEorPQS = "PQS" Then
                ' Only rules whose products_Id equals ProdSeq - 1 belong to this product. For
                ' other rules an empty statement is still sent, one call per rule.
                If dsRuleBre.Tables("ruleDecisions").Rows(intRuleCtr).Item("products_Id") = ProdSeq - 1 Then
                    strInsertBreStaticData(0) = "Insert into PQS_BRE_DETAILS Values ('" & dsRuleBre.Tables("products").Rows(ProdSeq - 1).Item("applicationNumber") & "','" & Replace(dsRuleBre.Tables("ruleDecisions").Rows(intRuleCtr).Item("ruleName").ToString(), "'", "''") & "','" & Replace(dsRuleBre.Tables("ruleDecisions").Rows(intRuleCtr).Item("decision").ToString(), "'", "''") & "','" & Replace(dsRuleBre.Tables("ruleDecisions").Rows(intRuleCtr).Item("comment").ToString(), "'", "''") & "','" & Replace(dsRuleBre.Tables("ruleDecisions").Rows(intRuleCtr).Item("requirement").ToString(), "'", "''") & "')"
                Else
                    strInsertBreStaticData(0) = ""
                End If
                objDB.ExecuteNonSql(strInsertBreStaticData)
            End If
        Next
        strInsertFpdData = New String(1) {}
        If QPEorPQS = "QPE" Then

        ElseIf QPEorPQS = "PQS" Then
            ' Adds a fixed summary row, with no column list, in the same value order as the rule
            ' rows above: application number, blank rule name, ACCEPTED, "Total First Premium",
            ' and the product's first premium deposit.
            strInsertFpdData(0) = "Insert into PQS_BRE_DETAILS Values ('" & dsRuleBre.Tables("products").Rows(ProdSeq - 1).Item("applicationNumber") & "','" & "" & "','" & "ACCEPTED" & "','" & "Total First Premium" & "','" & dsRuleBre.Tables("products").Rows(ProdSeq - 1).Item("productFPD") & "')"

            objDB.ExecuteNonSql(strInsertFpdData)

        End If

        'SET FPD values
        SetSummaryFPD(dsRuleBre.Tables("products").Rows(ProdSeq - 1).Item("productFPD"), AppNo)

        ' In the QPE case dsRuleBre refers to dsQPE, so this call acts on that shared object. The
        ' products table row ProdSeq - 1 was also read just before this, for both modes.
        dsRuleBre.Dispose()

    End Sub

End Class
