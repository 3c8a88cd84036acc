Partial Public Class LifeLinkPensionSP
    Inherits Product

    ''' <summary>
    ''' Saves one product of an application: a life-assured customer row, a product row and, for
    ''' "PQS", the decisions of the rule engine. For "QPE" it writes to the QPE tables under the
    ''' fixed form number 1 and reads decisions from dsQPE. For "PQS" it first clears earlier rows
    ''' when ProdSeq is 1, inserts under AppNo, updates both rows with the final decisions read from
    ''' the XML at strFilePath, and adds rule rows to PQS_BRE_DETAILS. The main statements fill
    ''' slots 0 to 3 of strInsertDataSQL and are passed as one array to objDB.ExecuteNonSql. ProdSeq
    ''' is 1-based and picks row ProdSeq - 1 of each decision table, so it must stay within their
    ''' row counts.
    ''' </summary>
    Public Overrides Sub InsertApplicantData(ByVal QPEorPQS As String, Optional ByVal ProdSeq As Integer = 1)
        If QPEorPQS = "PQS" Then
            If ProdSeq = 1 Then
                ' Only the first product clears old rows, so later products of the same
                ' application add to its rows instead of wiping them.
                strDeleteExitingData(0) = "Delete * from PQS_LA_CUSTOMER_DETAILS where APPLICATION_FORM_NO='" & Replace(AppNo, "'", "''") & "'"
                strDeleteExitingData(1) = "Delete * from PQS_LA_PRODUCT_DETAILS where APPLICATION_FORM_NO='" & Replace(AppNo, "'", "''") & "'"
                ' BRE rows are matched on the last AppNo.Length characters of APPLICATION_NO, so
                ' any stored number ending in AppNo is deleted; for example "A123" also removes
                ' "XYA123".
                strDeleteExitingData(2) = "Delete * from PQS_BRE_DETAILS where Right([APPLICATION_NO]," & AppNo.Length & ")='" & Replace(AppNo, "'", "''") & "'"
                objDB.ExecuteNonSql(strDeleteExitingData)
            End If
        End If

        Dim strDistanceMarket As String
        ' The flag is stored as the text "Yes" or "No".
        If Convert.ToBoolean(DistanceMarket) Then
            strDistanceMarket = "Yes"
        Else
            strDistanceMarket = "No"
        End If

        'Customer Details
        If QPEorPQS = "QPE" Then
            ' The two branches differ only in the STAFF value. ProposerNRI takes its Yes or No
            ' from NoServiceTax.
            If Staff Then
                ' Date of birth goes between # delimiters in invariant MM/dd/yyyy form, where the
                ' backslash makes "/" a literal slash, so month and day order never depends on the
                ' machine's culture.
                strInsertDataSQL(0) = "insert into QPE_LA_CUSTOMER_DETAILS " & _
                                      "(APPLICATION_FORM_NO,FIRST_NAME,LAST_NAME,DOB,GENDER,AGE,AGE_PROOF,MARITAL_STATUS,STAFF,ProposerNRI,DISTANCEMARKET) " & _
                                      "values('" & 1 & "','" & Replace(CStr(FirstName), "'", "''") & "','" & Replace(CStr(LastName), "'", "''") & "',#" & CDate(DateOfBirth).ToString("MM\/dd\/yyyy", System.Globalization.CultureInfo.InvariantCulture) & "#,'" & Gender & "'," & Age & ",'" & AgeProof & "','" & MaritalStatus & "','Yes','" & IIf(NoServiceTax = True, "Yes", "No") & "','" & strDistanceMarket & "')"
            Else
                strInsertDataSQL(0) = "insert into QPE_LA_CUSTOMER_DETAILS " & _
                        "(APPLICATION_FORM_NO,FIRST_NAME,LAST_NAME,DOB,GENDER,AGE,AGE_PROOF,MARITAL_STATUS,STAFF,ProposerNRI,DISTANCEMARKET) " & _
                        "values('" & 1 & "','" & Replace(CStr(FirstName), "'", "''") & "','" & Replace(CStr(LastName), "'", "''") & "',#" & CDate(DateOfBirth).ToString("MM\/dd\/yyyy", System.Globalization.CultureInfo.InvariantCulture) & "#,'" & Gender & "'," & Age & ",'" & AgeProof & "','" & MaritalStatus & "','No','" & IIf(NoServiceTax = True, "Yes", "No") & "','" & strDistanceMarket & "')"
            End If
        ElseIf QPEorPQS = "PQS" Then
            If ProdSeq = 1 Then
                If Staff Then
                    strInsertDataSQL(0) = "insert into PQS_LA_CUSTOMER_DETAILS " & _
                                   "(APPLICATION_FORM_NO,APPLICATION_DATE,FIRST_NAME,LAST_NAME,DOB,GENDER,AGE,AGE_PROOF,MARITAL_STATUS,STAFF,ProposerNRI,DISTANCEMARKET) " & _
                                   "values('" & Replace(AppNo, "'", "''") & "','" & Date.Today & "','" & Replace(CStr(FirstName), "'", "''") & "','" & Replace(CStr(LastName), "'", "''") & "',#" & CDate(DateOfBirth).ToString("MM\/dd\/yyyy", System.Globalization.CultureInfo.InvariantCulture) & "#,'" & Gender & "'," & Age & ",'" & AgeProof & "','" & MaritalStatus & "','Yes','" & IIf(NoServiceTax = True, "Yes", "No") & "','" & strDistanceMarket & "')"
                Else
                    strInsertDataSQL(0) = "insert into PQS_LA_CUSTOMER_DETAILS " & _
                                        "(APPLICATION_FORM_NO,APPLICATION_DATE,FIRST_NAME,LAST_NAME,DOB,GENDER,AGE,AGE_PROOF,MARITAL_STATUS,STAFF,ProposerNRI,DISTANCEMARKET) " & _
                                        "values('" & Replace(AppNo, "'", "''") & "','" & Date.Today & "','" & Replace(CStr(FirstName), "'", "''") & "','" & Replace(CStr(LastName), "'", "''") & "',#" & CDate(DateOfBirth).ToString("MM\/dd\/yyyy", System.Globalization.CultureInfo.InvariantCulture) & "#,'" & Gender & "'," & Age & ",'" & AgeProof & "','" & MaritalStatus & "','No','" & IIf(NoServiceTax = True, "Yes", "No") & "','" & strDistanceMarket & "')"
                End If
            Else
                ' The customer row belongs to the first product, so later products leave slot 0
                ' empty.
                strInsertDataSQL(0) = ""
            End If
        End If

        'Product Details
        If QPEorPQS = "QPE" Then

            ' Text box values go in unquoted, so each must hold a number. The statement stays
            ' open, and the values appended below must follow the column list from VESTINGAGE on.
            ' The seven fund boxes fill MAXIMISER through FLEXIBAL by position.
            strInsertDataSQL(1) = "insert into QPE_LA_PRODUCT_DETAILS " & _
                                  "(APPLICATION_FORM_NO, PROD_SEQUENCE, APPLICATION_NUMBER, " & _
                                  "PRODUCT_CODE, PROD_NAME, PRODUCTTERM, MODALPREMIUM,ANNUALPREMIUM," & _
                                  "MODEOFPAYMENT, TOTAL_FIRST_PREMIUM, BASEPLANSUMASSURED, LSRP_PORTFOLIO, MAXIMISER, BALANCER, PROTECTOR, PRESERVER,MULTIPLIER,RICH,FLEXIBAL,PREMIUM_TYPE, " & _
                                  " VESTINGAGE, LIFEANNUITYWROP, LIFEANNUITYROP, LASTSURVIVORROP, LASTSURVIVORWROP, LIFEANNUITYGUARANTEEDFOR, FREQUENCYOFPENSION, SPOUSE_AGE, ECSCITY_UI,SalesChannel) " & _
                                  "values('" & 1 & "'," & ProdSeq & ",'" & "APP" & 1 & "','" & strProductCode & "','" & "LifeLink Pension SP" & "'," & cmbPODTermofIllustration.Text & "," & txtPODModalPremium.Text & "," & txtPODAnnualPremium.Text & ",'" & "Single" & "'," & txtPODTotalFirstPremium.Text & "," & txtPODSumAssured.Text & ",'" & " " & "'," & txtFRDMulticapGrowth.Text & "," & txtFRDMulticapBal.Text & "," & txtFRDIncome.Text & "," & txtFRDMoneyMarket.Text & "," & txtFRDBlueChip.Text & "," & txtFRDOpportunity.Text & "," & txtFRDFlexiBal.Text & ",'" & IIf(chkFRDRGF.Checked, "Yes", "No") & "'"

        ElseIf QPEorPQS = "PQS" Then

            ' PQS adds a leading state of 1 and uses AppNo for both form and application number.
            ' Slot 3 later overwrites APPLICATION_NUMBER with the engine's number.
            strInsertDataSQL(1) = "insert into PQS_LA_PRODUCT_DETAILS " & _
                                  "(state,APPLICATION_FORM_NO, PROD_SEQUENCE, APPLICATION_NUMBER, " & _
                                 "PRODUCT_CODE, PROD_NAME, PRODUCTTERM, MODALPREMIUM,ANNUALPREMIUM," & _
                                 "MODEOFPAYMENT, TOTAL_FIRST_PREMIUM, BASEPLANSUMASSURED, LSRP_PORTFOLIO, MAXIMISER, BALANCER, PROTECTOR, PRESERVER,MULTIPLIER,RICH,FLEXIBAL,PREMIUM_TYPE, " & _
                                  " VESTINGAGE, LIFEANNUITYWROP, LIFEANNUITYROP, LASTSURVIVORROP, LASTSURVIVORWROP, LIFEANNUITYGUARANTEEDFOR, FREQUENCYOFPENSION, SPOUSE_AGE, ECSCITY_UI,SalesChannel, ADDRESS_PROOF,IDENTITY_PROOF,PIN_CODE,MICR_CODE,HT_WT,INCOME_PROOF,EBI_PROOF,NOM_AP, COLLECTEDPRODUCTFPD, MODEOFPAYMENTFPD,NRI) " & _
                                  "values(" & 1 & ",'" & Replace(AppNo, "'", "''") & "'," & ProdSeq & ",'" & Replace(AppNo, "'", "''") & "','" & strProductCode & "','" & "LifeLink Pension SP" & "'," & cmbPODTermofIllustration.Text & "," & txtPODModalPremium.Text & "," & txtPODAnnualPremium.Text & ",'" & "Single" & "'," & txtPODTotalFirstPremium.Text & "," & txtPODSumAssured.Text & ",'" & " " & "'," & txtFRDMulticapGrowth.Text & "," & txtFRDMulticapBal.Text & "," & txtFRDIncome.Text & "," & txtFRDMoneyMarket.Text & "," & txtFRDBlueChip.Text & "," & txtFRDOpportunity.Text & "," & txtFRDFlexiBal.Text & ",'" & IIf(chkFRDRGF.Checked, "Yes", "No") & "'"


        End If
        strInsertDataSQL(1) = strInsertDataSQL(1) & "," & txtVestingAge.Text

        ' The four annuity flags are stored as text "True" or "False" in the column order
        ' LIFEANNUITYWROP, LIFEANNUITYROP, LASTSURVIVORROP, LASTSURVIVORWROP.
        strInsertDataSQL(1) = strInsertDataSQL(1) & ",'" & IIf(optFRDAnnuityLifeWoRPP.Checked, "True", "False") & "'"
        strInsertDataSQL(1) = strInsertDataSQL(1) & ",'" & IIf(optFRDAnnuityLifeWRPP.Checked, "True", "False") & "'"
        strInsertDataSQL(1) = strInsertDataSQL(1) & ",'" & IIf(optFRDAnnuityJointWRPP.Checked, "True", "False") & "'"
        strInsertDataSQL(1) = strInsertDataSQL(1) & ",'" & IIf(optFRDAnnuityJointWoRPP.Checked, "True", "False") & "'"
        ' Flag and guarantee period share one column: "True " or "False " followed by whatever the
        ' guarantee combo shows.
        strInsertDataSQL(1) = strInsertDataSQL(1) & ",'" & IIf(optFRDAnnuityLifeGuarented.Checked, "True", "False") & " " & cmbFRDAnnuityLifeGuarented.Text & "'"
        strInsertDataSQL(1) = strInsertDataSQL(1) & ",'" & cmbFRDFrequencyofPension.Text & "'"

        ' Spouse age is unquoted, so an empty combo is written as 0 to keep the statement valid.
        strInsertDataSQL(1) = strInsertDataSQL(1) & "," & IIf(cmbFRDSpouseAge.Text = "", 0, cmbFRDSpouseAge.Text)

        ' The ECS city is kept only for Monthly-ECS; every other mode stores an empty string.
        strInsertDataSQL(1) = strInsertDataSQL(1) & ",'" & IIf(cmbPODPaymentMode.Text = "Monthly-ECS", cmbPODECSCity.Text, "") & "'"

        strInsertDataSQL(1) = strInsertDataSQL(1) & ",'" & cmbSalesChannel.Text & "'"

        ' PQS appends eleven more values, ADDRESS_PROOF through NRI, while the QPE column list
        ' ends at SalesChannel.
        If QPEorPQS = "PQS" Then

            strInsertDataSQL(1) = strInsertDataSQL(1) & ",'" & AddressPhotoProof & "'"
            strInsertDataSQL(1) = strInsertDataSQL(1) & ",'" & IdentityProof & "'"
            strInsertDataSQL(1) = strInsertDataSQL(1) & ",'" & PinCode & "'"
            strInsertDataSQL(1) = strInsertDataSQL(1) & ",'" & MicrCode & "'"
            ' HT_WT, EBI_PROOF and NOM_AP hold "Submitted" or "Not Submitted" rather than a flag.
            strInsertDataSQL(1) = strInsertDataSQL(1) & IIf(IsHtWtSubmitted, ",'" & "Submitted" & "'", ",'Not Submitted'")

            strInsertDataSQL(1) = strInsertDataSQL(1) & ",'" & IncomeProof & "'"
            strInsertDataSQL(1) = strInsertDataSQL(1) & IIf(IsSignedBI, ",'" & "Submitted" & "'", ",'" & "Not Submitted" & "'")
            strInsertDataSQL(1) = strInsertDataSQL(1) & IIf(IsNomPropAppointee, ",'" & "Submitted" & "'", ",'Not Submitted'")
            ' TotalFPD is unquoted and must be numeric.
            strInsertDataSQL(1) = strInsertDataSQL(1) & "," & TotalFPD
            strInsertDataSQL(1) = strInsertDataSQL(1) & ",'" & PayModeFPD & "'"
            ' IsNRI is compared with the exact text "true"; anything else stores "No".
            strInsertDataSQL(1) = strInsertDataSQL(1) & ",'" & IIf(IsNRI = "true", "Yes", "No") & "'"
        End If

        strInsertDataSQL(1) = strInsertDataSQL(1) & ")"


        ' Both modes later read the products table from dsTotal for the first premium, so dsQPE
        ' must carry it too.
        Dim dsTotal As New DataSet
        If QPEorPQS = "QPE" Then
            dsTotal = dsQPE
        Else
            Dim objResult As XmlReadMode
            objResult = dsTotal.ReadXml(strFilePath)
        End If
        'Final Decision
        If QPEorPQS = "QPE" Then

            strInsertDataSQL(2) = ""

        ElseIf QPEorPQS = "PQS" Then

            ' Appending "" turns a DBNull field into an empty string before quotes are doubled.
            ' The application decision always comes from row 0.
            strInsertDataSQL(2) = "Update PQS_LA_CUSTOMER_DETAILS set " & _
            "RuleName = '" & Replace(dsTotal.Tables("finalApplicationDecision").Rows(0).Item("ruleName") & "", "'", "''") & "', " & _
            "Decision = '" & Replace(dsTotal.Tables("finalApplicationDecision").Rows(0).Item("decision") & "", "'", "''") & "', " & _
            "Comment ='" & Replace(dsTotal.Tables("finalApplicationDecision").Rows(0).Item("comment") & "", "'", "''") & "', " & _
            "Requirement = '" & Replace(dsTotal.Tables("finalApplicationDecision").Rows(0).Item("requirement") & "", "'", "''") & "' Where APPLICATION_FORM_NO = '" & Replace(AppNo, "'", "''") & "'"

        End If

        If QPEorPQS = "QPE" Then

            strInsertDataSQL(3) = ""

        ElseIf QPEorPQS = "PQS" Then

            ' The product decision and engine application number come from row ProdSeq - 1;
            ' ProdSeq 2 reads row 1.
            strInsertDataSQL(3) = "Update PQS_LA_PRODUCT_DETAILS set " & _
            "RuleName = '" & Replace(dsTotal.Tables("finalProductDecision").Rows(ProdSeq - 1).Item("ruleName") & "", "'", "''") & "', " & _
            "Decision = '" & Replace(dsTotal.Tables("finalProductDecision").Rows(ProdSeq - 1).Item("decision") & "", "'", "''") & "', " & _
            "Comment ='" & Replace(dsTotal.Tables("finalProductDecision").Rows(ProdSeq - 1).Item("comment") & "", "'", "''") & "', " & _
            "Requirement = '" & Replace(dsTotal.Tables("finalProductDecision").Rows(ProdSeq - 1).Item("requirement") & "", "'", "''") & "', " & _
            "APPLICATION_NUMBER='" & Replace(dsTotal.Tables("products").Rows(ProdSeq - 1).Item("applicationNumber") & "", "'", "''") & _
            "' Where APPLICATION_FORM_NO = '" & Replace(AppNo, "'", "''") & "' and PROD_SEQUENCE = " & ProdSeq

        End If

        ' Slots 2 and 3 update rows inserted by slots 0 and 1, so the array must keep this order;
        ' for ProdSeq above 1, slot 2 updates the customer row the first product wrote.
        objDB.ExecuteNonSql(strInsertDataSQL)

        'Rule & Decision
        Dim strnewsql(1) As String
        Dim i As Integer = 0
        ' ruleDecisions rows link to a product through a zero-based products_Id, compared with
        ' ProdSeq - 1; ProdSeq 1 keeps rows with products_Id 0.
        For i = 0 To dsTotal.Tables("ruleDecisions").Rows.Count - 1

            If QPEorPQS = "QPE" Then

            ElseIf QPEorPQS = "PQS" Then

                If dsTotal.Tables("ruleDecisions").Rows(i).Item("products_Id") = ProdSeq - 1 Then

                    ' The insert has no column list, so the values must follow the table's column
                    ' order: application number, rule name, decision, comment, requirement. Only
                    ' slot 0 is used; slot 1 stays Nothing.
                    strnewsql(0) = "Insert into PQS_BRE_DETAILS Values ('" & Replace(dsTotal.Tables("products").Rows(ProdSeq - 1).Item("applicationNumber") & "", "'", "''") & "','" & _
                            Replace(dsTotal.Tables("ruleDecisions").Rows(i).Item("ruleName") & "", "'", "''") & "','" & Replace(dsTotal.Tables("ruleDecisions").Rows(i).Item("decision") & "", "'", "''") & "','" & Replace(dsTotal.Tables("ruleDecisions").Rows(i).Item("comment") & "", "'", "''") & "','" & Replace(dsTotal.Tables("ruleDecisions").Rows(i).Item("requirement") & "", "'", "''") & "')"
                Else
                    ' Rows of other products empty slot 0, yet ExecuteNonSql is still called for
                    ' them.
                    strnewsql(0) = ""
                End If
                objDB.ExecuteNonSql(strnewsql)
            End If
        Next

        'Product FPD 
        Dim strnewsql1(1) As String

        If QPEorPQS = "QPE" Then

        ElseIf QPEorPQS = "PQS" Then

            ' One extra row records the product's first premium as an ACCEPTED entry with an empty
            ' rule name, the comment "Total First Premium" and productFPD as requirement.
            strnewsql1(0) = "Insert into PQS_BRE_DETAILS Values ('" & Replace(dsTotal.Tables("products").Rows(ProdSeq - 1).Item("applicationNumber") & "", "'", "''") & "','" & _
                                        "" & "','" & "ACCEPTED" & "','Total First Premium','" & dsTotal.Tables("products").Rows(ProdSeq - 1).Item("productFPD") & "')"

            objDB.ExecuteNonSql(strnewsql1)

        End If

        ' The first premium from the engine's products row goes to the summary in both modes.
        SetSummaryFPD(dsTotal.Tables("products").Rows(ProdSeq - 1).Item("productFPD"), AppNo)

        dsTotal.Dispose()

    End Sub

End Class
