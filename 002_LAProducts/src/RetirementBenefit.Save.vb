#Region " Retirement Benefit Product Specific Functions "
Partial Public Class RetirementBenefit
    Inherits Product

    ''' <summary>
    ''' Writes two product rows for one application: first the U93 row priced from the PinSup share,
    ''' then the E05 row priced from the GSIP share. CalculateComboPremium must already have set
    ''' GSIP_Premium, PinSup_Premium and both sums assured. "QPE" writes to the QPE tables under
    ''' form number 1 and skips all rule-engine work. "PQS" replaces the stored rows for AppNo and
    ''' copies decisions from the XML at strFilePath. Any other value runs no insert text of its own
    ''' for slots 0 and 1.
    ''' </summary>
    Public Overrides Sub InsertApplicantData(ByVal QPEorPQS As String, Optional ByVal ProdSeq As Integer = 1)

        Dim dAPCharges As Double
        Dim dRPBS_Modal_Premium As Double

        Dim dPayFreqWisePrem As Double

        Dim ProdNo As Integer
        Dim dtPolicyCommence As Date

        Dim dtToday As Date

        Dim DistMrkt As String
        ' The flag becomes the "Yes" or "No" text stored in the DISTANCEMARKET column of the
        ' customer insert.
        Dim DistanceMktng As Boolean = Convert.ToBoolean(DistanceMarket)

        If DistanceMktng = True Then

            DistMrkt = "Yes"

        Else

            DistMrkt = "No"

        End If

        Dim PaymentMode As String
        ' ProdSeq is forced to 1, so the value the caller passes is never used. Every later row
        ' index and PROD_SEQUENCE is worked out from this 1.
        ProdSeq = 1
        PaymentMode = cmbPODPaymentMode.Text

        ' The result depends on the product code left over from an earlier call. A finished call
        ' leaves "E05", so the next call takes the combo text. Only a code of exactly "U93" on
        ' entry gives "Single Pay".
        If strProductCode = "U93" Then
            PaymentMode = "Single Pay"
        Else
            PaymentMode = cmbPODPaymentMode.Text
        End If
        strProductCode = "U93"

        ' PQS clears the earlier save for this form number before inserting, so saving again
        ' replaces the rows instead of adding to them. Quotes are doubled, so "A'1" is matched as
        ' the literal A'1.
        If QPEorPQS = "PQS" Then
            If ProdSeq = 1 Then

                strDeleteExitingData(0) = "Delete * from PQS_LA_CUSTOMER_DETAILS where APPLICATION_FORM_NO='" & Replace(AppNo, "'", "''") & "'"
                strDeleteExitingData(1) = "Delete * from PQS_LA_PRODUCT_DETAILS where APPLICATION_FORM_NO='" & Replace(AppNo, "'", "''") & "'"
                ' The two rule-engine keys wrap AppNo in fixed text. They must match the
                ' application numbers the BRE inserts below write, or old rule rows stay behind.
                strDeleteExitingData(2) = "Delete * from PQS_BRE_DETAILS where [APPLICATION_NO]='CM" & Replace(AppNo, "'", "''") & "AG0201'"
                strDeleteExitingData(3) = "Delete * from PQS_BRE_DETAILS where [APPLICATION_NO]='CM" & Replace(AppNo, "'", "''") & "AG0202'"

                objDB.ExecuteNonSql(strDeleteExitingData)

            End If
        End If

        If QPEorPQS = "QPE" Then

            If Staff Then
                ' The dates are written with escaped slashes and InvariantCulture inside #...#,
                ' which always gives month/day/year with "/" whatever the machine culture.
                ' APPLICATION_DATE uses the default Date-to-string conversion instead. Staff
                ' changes only the STAFF value.
                strInsertDataSQL(0) = "insert into QPE_LA_CUSTOMER_DETAILS (APPLICATION_FORM_NO,APPLICATION_DATE,FIRST_NAME,LAST_NAME,DOB,GENDER,AGE,AGE_PROOF,MARITAL_STATUS,STAFF,DISTANCEMARKET) values('" & 1 & "','" & Date.Today & "','" & Replace(FirstName, "'", "''") & "','" & Replace(LastName, "'", "''") & "',#" & CDate(DateOfBirth).ToString("MM\/dd\/yyyy", System.Globalization.CultureInfo.InvariantCulture) & "#,'" & Gender & "'," & Age & ",'" & AgeProof & "','" & MaritalStatus & "','Yes','" & DistMrkt & "')"
            Else
                strInsertDataSQL(0) = "insert into QPE_LA_CUSTOMER_DETAILS (APPLICATION_FORM_NO,APPLICATION_DATE,FIRST_NAME,LAST_NAME,DOB,GENDER,AGE,AGE_PROOF,MARITAL_STATUS,STAFF,DISTANCEMARKET) values('" & 1 & "','" & Date.Today & "','" & Replace(FirstName, "'", "''") & "','" & Replace(LastName, "'", "''") & "',#" & CDate(DateOfBirth).ToString("MM\/dd\/yyyy", System.Globalization.CultureInfo.InvariantCulture) & "#,'" & Gender & "'," & Age & ",'" & AgeProof & "','" & MaritalStatus & "','No','" & DistMrkt & "')"
            End If

        ElseIf QPEorPQS = "PQS" Then
            If ProdSeq = 1 Then
                If Staff Then
                    strInsertDataSQL(0) = "insert into PQS_LA_CUSTOMER_DETAILS (APPLICATION_FORM_NO,APPLICATION_DATE,FIRST_NAME,LAST_NAME,DOB,GENDER,AGE,AGE_PROOF,MARITAL_STATUS,STAFF,DISTANCEMARKET) values('" & Replace(AppNo, "'", "''") & "','" & Date.Today & "','" & Replace(FirstName, "'", "''") & "','" & Replace(LastName, "'", "''") & "',#" & CDate(DateOfBirth).ToString("MM\/dd\/yyyy", System.Globalization.CultureInfo.InvariantCulture) & "#,'" & Gender & "'," & Age & ",'" & AgeProof & "','" & MaritalStatus & "','Yes','" & DistMrkt & "')"
                Else
                    strInsertDataSQL(0) = "insert into PQS_LA_CUSTOMER_DETAILS (APPLICATION_FORM_NO,APPLICATION_DATE,FIRST_NAME,LAST_NAME,DOB,GENDER,AGE,AGE_PROOF,MARITAL_STATUS,STAFF,DISTANCEMARKET) values('" & Replace(AppNo, "'", "''") & "','" & Date.Today & "','" & Replace(FirstName, "'", "''") & "','" & Replace(LastName, "'", "''") & "',#" & CDate(DateOfBirth).ToString("MM\/dd\/yyyy", System.Globalization.CultureInfo.InvariantCulture) & "#,'" & Gender & "'," & Age & ",'" & AgeProof & "','" & MaritalStatus & "','No','" & DistMrkt & "')"
                End If
            Else
                strInsertDataSQL(0) = ""
            End If

        End If

        If QPEorPQS = "QPE" Then
            ' The column list is complete, but the values stop after BASEPLANSUMASSURED. The
            ' appends below must supply PRODUCTTERM through MAXIMISER52 in exactly the listed
            ' order. Fund box text goes in unquoted, so each box must hold a number. The boxes go
            ' in by position, for example txtFRDGrowth into MAXIMISER.
            strInsertDataSQL(1) = "insert into QPE_LA_PRODUCT_DETAILS (APPLICATION_FORM_NO,T_ADBR_PREMIUM, T_ABR_PREMIUM, T_CIR_PREMIUM,LSRP_PORTFOLIO, PROD_SEQUENCE, APPLICATION_NUMBER, PRODUCT_CODE, PROD_NAME, MODEOFPAYMENT, TOTAL_FIRST_PREMIUM,MAXIMISER, BALANCER, PROTECTOR, PRESERVER,MULTIPLIER,RICH,FLEXIBAL,NAVA,NAVB,NAVC,RGF5,RGF10, ANNUALPREMIUM, PAYMENTTERM,BASEPLANSUMASSURED, PRODUCTTERM, MODALPREMIUM, ADBR_SA, CIR_SA, WOPR_SA, ADBR_TERM, CIR_TERM, WOPR_TERM,SalesChannel,ECSCITY_UI, ECSCITY_NAME,MAXIMISER2, BALANCER2, PROTECTOR2, PRESERVER2,MULTIPLIER2,RICH2,FLEXIBAL2,MAXIMISER5,MAXIMISER52) values('" & 1 & "',0,0," & 0 & ",'" & cmbPortfolio.Text & "'," & ProdSeq & ",'APP" & 1 & "','" & strProductCode & "','Retirement Benefit Solution(II)','" & PaymentMode & "'," & PinSup_Premium & "," & txtFRDGrowth.Text & "," & txtFRDBalance.Text & "," & txtFRDProtecter.Text & "," & txtFRDPreserver.Text & "," & txtFRDMultiplier.Text & "," & txtFRDRICH.Text & "," & txtFRDFlexiBal.Text & "," & txtFRDNAVA.Text & "," & txtFRDNAVB.Text & "," & txtFRDNAVC.Text & "," & txtFRDRGFFund5.Text & "," & txtFRDRGFFund10.Text & "," & PinSup_Premium & "," & 5 & "," & PinSup_SumAssured
        ElseIf QPEorPQS = "PQS" Then

            ' Unlike QPE, this starts with state = 1 and puts ANNUALPREMIUM before the fund
            ' columns. Both premium columns get PinSup_Premium, and PAYMENTTERM is fixed at 5. The
            ' ten PQS-only columns from ADDRESS_PROOF to MODEOFPAYMENTFPD are filled next, in that
            ' order.
            strInsertDataSQL(1) = "insert into PQS_LA_PRODUCT_DETAILS (state,APPLICATION_FORM_NO,T_ADBR_PREMIUM, T_ABR_PREMIUM, T_CIR_PREMIUM,LSRP_PORTFOLIO, PROD_SEQUENCE, APPLICATION_NUMBER, PRODUCT_CODE, PROD_NAME, MODEOFPAYMENT, TOTAL_FIRST_PREMIUM, ANNUALPREMIUM,MAXIMISER, BALANCER, PROTECTOR, PRESERVER,MULTIPLIER,RICH,FLEXIBAL,NAVA,NAVB,NAVC,RGF5,RGF10, PAYMENTTERM,BASEPLANSUMASSURED, ADDRESS_PROOF,IDENTITY_PROOF,PIN_CODE,MICR_CODE,HT_WT,INCOME_PROOF,EBI_PROOF,NOM_AP, COLLECTEDPRODUCTFPD, MODEOFPAYMENTFPD, PRODUCTTERM, MODALPREMIUM, ADBR_SA, CIR_SA, WOPR_SA, ADBR_TERM, CIR_TERM, WOPR_TERM,SalesChannel,ECSCITY_UI, ECSCITY_NAME,MAXIMISER2, BALANCER2, PROTECTOR2, PRESERVER2,MULTIPLIER2,RICH2,FLEXIBAL2,MAXIMISER5,MAXIMISER52) values(" & 1 & ",'" & Replace(AppNo, "'", "''") & "',0,0," & 0 & ",'" & cmbPortfolio.Text & "'," & 1 & ",'" & Replace(AppNo, "'", "''") & "','" & strProductCode & "','Retirement Benefit Solution(II)','" & PaymentMode & "'," & PinSup_Premium & "," & PinSup_Premium & "," & txtFRDGrowth.Text & "," & txtFRDBalance.Text & "," & txtFRDProtecter.Text & "," & txtFRDPreserver.Text & "," & txtFRDMultiplier.Text & "," & txtFRDRICH.Text & "," & txtFRDFlexiBal.Text & "," & txtFRDNAVA.Text & "," & txtFRDNAVB.Text & "," & txtFRDNAVC.Text & "," & txtFRDRGFFund5.Text & "," & txtFRDRGFFund10.Text & "," & 5 & "," & PinSup_SumAssured


        End If

        If QPEorPQS = "PQS" Then
            strInsertDataSQL(1) &= ",'" & AddressPhotoProof & "'"

            strInsertDataSQL(1) &= ",'" & IdentityProof & "'"

            strInsertDataSQL(1) &= ",'" & PinCode & "'"

            strInsertDataSQL(1) &= ",'" & MicrCode & "'"

            ' Each flag is stored as "Submitted" or "Not Submitted". LoadDataonProduct turns only
            ' the exact text "Submitted" back into True, so the two must stay in step.
            strInsertDataSQL(1) &= IIf(IsHtWtSubmitted, ",'Submitted'", ",'Not Submitted'")

            strInsertDataSQL(1) &= ",'" & IncomeProof & "'"

            strInsertDataSQL(1) &= IIf(IsSignedBI, ",'Submitted'", ",'Not Submitted'")

            strInsertDataSQL(1) &= IIf(IsNomPropAppointee, ",'Submitted'", ",'Not Submitted'")

            ' TotalFPD is written unquoted, so it must be numeric text for the statement to parse.
            strInsertDataSQL(1) &= "," & TotalFPD

            strInsertDataSQL(1) &= ",'" & PayModeFPD & "'"

        End If
        ' From here both branches share the tail: PRODUCTTERM 10, MODALPREMIUM from the text box,
        ' then six zeros for ADBR_SA, CIR_SA, WOPR_SA, ADBR_TERM, CIR_TERM and WOPR_TERM.
        strInsertDataSQL(1) += "," + "10"

        strInsertDataSQL(1) += "," & txtPODModalPremium.Text

        strInsertDataSQL(1) += "," & 0

        strInsertDataSQL(1) += "," & 0

        strInsertDataSQL(1) += "," & 0

        strInsertDataSQL(1) += "," & 0

        strInsertDataSQL(1) += "," & 0

        strInsertDataSQL(1) += "," & 0

        strInsertDataSQL(1) += ",'" & cmbSalesChannel.Text & "'"
        ' These two empty strings fill ECSCITY_UI and ECSCITY_NAME.
        strInsertDataSQL(1) += ",''"
        strInsertDataSQL(1) += ",''"


        ' These nine values fill MAXIMISER2 through MAXIMISER52 and close the statement.
        ' MAXIMISER52 is always 0.
        strInsertDataSQL(1) += "," & txtFRDGrowth2.Text & "," & txtFRDBalance2.Text & "," & txtFRDProtecter2.Text & "," & txtFRDPreserver2.Text & "," & txtFRDMultiplier2.Text & "," & txtFRDRICH2.Text & "," & txtFRDFlexiBal2.Text & "," & txtFRDMaxV.Text & "," & 0 & ")"

        Dim dsBenefitRider As New DataSet

        If QPEorPQS = "QPE" Then
            ' This assigns the existing dsQPE object rather than a copy, so the new DataSet
            ' created above is dropped.
            dsBenefitRider = dsQPE
        Else
            ' The XML must hold the tables finalApplicationDecision, finalProductDecision,
            ' products, ruleDecisions and applicant, which are indexed below without checks.
            dsBenefitRider.ReadXml(strFilePath)
        End If

        If QPEorPQS = "QPE" Then
            strInsertDataSQL(2) = ""
        ElseIf QPEorPQS = "PQS" Then
            ' Appending "" turns each field into a string, a null field included, before quotes
            ' are doubled. Only the first decision row is read.
            strInsertDataSQL(2) = "Update PQS_LA_CUSTOMER_DETAILS set RuleName = '" & Replace(dsBenefitRider.Tables("finalApplicationDecision").Rows(0)("ruleName") & "", "'", "''") & "', Decision = '" & Replace(dsBenefitRider.Tables("finalApplicationDecision").Rows(0)("decision") & "", "'", "''") & "', Comment ='" & Replace(dsBenefitRider.Tables("finalApplicationDecision").Rows(0)("comment") & "", "'", "''") & "', Requirement = '" & Replace(dsBenefitRider.Tables("finalApplicationDecision").Rows(0)("requirement") & "", "'", "''") & "' Where APPLICATION_FORM_NO = '" & Replace(AppNo, "'", "''") & "'"

        End If


        If QPEorPQS = "QPE" Then
            strInsertDataSQL(3) = ""
        ElseIf QPEorPQS = "PQS" Then

            Dim ChkPanValue As String

            ' When more than one flag is set, PAN wins over Form 60, and Form 60 wins over NRI.
            ' The check handlers clear the other two flags whenever one is set. With no flag set,
            ' an empty string is stored.
            If IsPan = True Then
                ChkPanValue = ChkPan.Text
            ElseIf IsForm60 = True Then
                ChkPanValue = chkFrm60.Text
            ElseIf IsPanDeclarationNRI = True Then
                ChkPanValue = ChkNRI.Text
            Else
                ChkPanValue = ""
            End If

            ' With ProdSeq at 1, this reads index 1 of finalProductDecision and products and
            ' updates the row with PROD_SEQUENCE 1. Both tables therefore need at least two rows.
            strInsertDataSQL(3) = "Update PQS_LA_PRODUCT_DETAILS set Pan='" & ChkPanValue & "',RuleName = '" & Replace(dsBenefitRider.Tables("finalProductDecision").Rows(ProdSeq)("ruleName") & "", "'", "''") & "', " & _
                                   "Decision = '" & Replace(dsBenefitRider.Tables("finalProductDecision").Rows(ProdSeq)("decision") & "", "'", "''") & "', " & _
                                   "Comment ='" & Replace(dsBenefitRider.Tables("finalProductDecision").Rows(ProdSeq)("comment") & "", "'", "''") & "', " & _
                                   "Requirement = '" & Replace(dsBenefitRider.Tables("finalProductDecision").Rows(ProdSeq)("requirement") & "", "'", "''") & "', " & _
                                   "APPLICATION_NUMBER='" & dsBenefitRider.Tables("products").Rows(ProdSeq)("applicationNumber") & "' Where APPLICATION_FORM_NO = '" & Replace(AppNo, "'", "''") & "' and PROD_SEQUENCE = " & ProdSeq

        End If

        ' One call runs all four slots. In the QPE path, slots 2 and 3 are empty strings.
        objDB.ExecuteNonSql(strInsertDataSQL)

        ' A bound of 1 gives two slots. Only index 0 is ever filled, so each call carries at most
        ' one statement.
        Dim strInsertRuleData(1) As String
        ' Rule rows are split between the products by products_Id. Here only rows with id 0
        ' (ProdSeq - 1) are inserted. For ids 0, 1, 0, rows 0 and 2 go here and row 1 goes to the
        ' second loop. A non-matching row blanks slot 0, so the previous row's insert is not
        ' passed again.
        For ProdNo = 0 To dsBenefitRider.Tables("ruleDecisions").Rows.Count - 1

            If QPEorPQS = "QPE" Then
            ElseIf QPEorPQS = "PQS" Then

                If dsBenefitRider.Tables("ruleDecisions").Rows(ProdNo)("products_Id") = ProdSeq - 1 Then
                    strInsertRuleData(0) = "Insert into PQS_BRE_DETAILS Values ('" & dsBenefitRider.Tables("products").Rows(ProdSeq - 1)("applicationNumber") & "','" & Replace(dsBenefitRider.Tables("ruleDecisions").Rows(ProdNo)("ruleName") & "", "'", "''") & "','" & Replace(dsBenefitRider.Tables("ruleDecisions").Rows(ProdNo)("decision") & "", "'", "''") & "','" & Replace(dsBenefitRider.Tables("ruleDecisions").Rows(ProdNo)("comment") & "", "'", "''") & "','" & Replace(dsBenefitRider.Tables("ruleDecisions").Rows(ProdNo)("requirement") & "", "'", "''") & "')"
                Else
                    strInsertRuleData(0) = ""
                End If

                objDB.ExecuteNonSql(strInsertRuleData)

            End If

        Next

        Dim strInsertProductData(1) As String

        If QPEorPQS = "QPE" Then
        ElseIf QPEorPQS = "PQS" Then
            ' The VALUES list follows the table's own column order, as the rule inserts do. This
            ' summary row has an empty rule name, decision ACCEPTED, comment "Total First Premium"
            ' and productFPD as its requirement.
            strInsertProductData(0) = "Insert into PQS_BRE_DETAILS Values ('" & dsBenefitRider.Tables("products").Rows(ProdSeq - 1)("applicationNumber") & "','','ACCEPTED','Total First Premium','" & dsBenefitRider.Tables("products").Rows(ProdSeq - 1)("productFPD") & "')"
            objDB.ExecuteNonSql(strInsertProductData)
        End If

        ' The code switches to the second product. "E05" stays set after the call, which decides
        ' the payment mode branch on the next call.
        strProductCode = "E05"
        ProdSeq = 1

        dtToday = Date.Now
        ' The commencement date is today's date with the time part dropped.
        dtPolicyCommence = dtToday.Date

        ' Any age proof type other than exactly "Standard" adds dNSAPCharges, which is written to
        ' NONSTDAGEPROOFEXTRA.
        If dsBenefitRider.Tables("applicant").Rows(0)("ageProofType") = "Standard" Then
            dAPCharges = 0
            dRPBS_Modal_Premium = GSIP_Premium
            dPayFreqWisePrem = GSIP_Premium
        Else
            dAPCharges = dNSAPCharges
            dRPBS_Modal_Premium = GSIP_Premium + dNSAPCharges
            dPayFreqWisePrem = GSIP_Premium
        End If


        ' This uses the same formula as CalculateComboPremium. For example, 2500 gives tax 75 and
        ' cess 2.
        dServiceTax = Math.Round(GSIP_Premium * 0.03)
        dEduCess = Math.Round(dServiceTax * 0.03)


        ' The first batch's customer insert is cleared, so slot 0 carries no text in the second
        ' batch.
        strInsertDataSQL(0) = ""
        If QPEorPQS = "QPE" Then
            ' The GSIP row uses fixed values: mode "Yearly", term and coverage term 15, child age
            ' 7, and every rider 0. QPE stores PROD_SEQUENCE 1 again and TOTAL_FIRST_PREMIUM as
            ' the bare premium. The statement is closed after the PQS-only values are appended.
            strInsertDataSQL(1) = "insert into QPE_LA_PRODUCT_DETAILS (APPLICATION_FORM_NO, PROD_SEQUENCE, APPLICATION_NUMBER, PRODUCT_CODE, PROD_NAME, MODEOFPAYMENT, BASEPLANSUMASSURED, PRODUCTTERM, T_AMOUNTOFCOVER, T_COVERAGETERM, CHILDAGEATENTRY, ADBR_SA, ADBR_TERM, T_ADBR_COVERAGE_TILL_AGE, ABR_SA, ABR_TERM, T_ABR_COVERAGE_TILL_AGE, CIR_SA, CIR_TERM, T_CIR_COVERAGE_TILL_AGE, POLICY_COMMENCE_DATE, BASEPREMIUM, T_ADBR_PREMIUM, T_ABR_PREMIUM, T_CIR_PREMIUM, NONSTDAGEPROOFEXTRA, T_PREMIUM_INSTALLMENT,SERVICETAX,EDUCESS,PREMIUMARREAR,STANDEDUCESSARREARS, INTERESTAMOUNT, TOTAL_FIRST_PREMIUM, ECSCITY_UI, SALESCHANNEL) values('" & 1 & "'," & ProdSeq & ",'APP" & 1 & "','E05','Retirement Benefit Solution(I)','Yearly'," & GSIP_SumAssured & "," & 15 & "," & GSIP_SumAssured & "," & 15 & "," & 7 & "," & 0 & "," & 0 & "," & 0 & "," & 0 & "," & 0 & "," & 0 & "," & 0 & "," & 0 & "," & 0 & ",#" & dtPolicyCommence.ToString("MM\/dd\/yyyy", System.Globalization.CultureInfo.InvariantCulture) & "#," & GSIP_Premium & "," & 0 & "," & 0 & "," & 0 & "," & dAPCharges & "," & GSIP_Premium & "," & dServiceTax & "," & dEduCess & "," & 0 & "," & 0 & "," & 0 & "," & GSIP_Premium & ",'','" & cmbSalesChannel.Text & "'"

        ElseIf QPEorPQS = "PQS" Then
            ' PQS stores PROD_SEQUENCE 2 and adds tax and cess to the first premium. For example,
            ' 2500 + 75 + 2 = 2577.
            strInsertDataSQL(1) = "insert into PQS_LA_PRODUCT_DETAILS (state,APPLICATION_FORM_NO, PROD_SEQUENCE, APPLICATION_NUMBER, PRODUCT_CODE, PROD_NAME, MODEOFPAYMENT, BASEPLANSUMASSURED, PRODUCTTERM, T_AMOUNTOFCOVER, T_COVERAGETERM, CHILDAGEATENTRY, ADBR_SA, ADBR_TERM, T_ADBR_COVERAGE_TILL_AGE, ABR_SA, ABR_TERM, T_ABR_COVERAGE_TILL_AGE, CIR_SA, CIR_TERM, T_CIR_COVERAGE_TILL_AGE, POLICY_COMMENCE_DATE, BASEPREMIUM, T_ADBR_PREMIUM, T_ABR_PREMIUM, T_CIR_PREMIUM, NONSTDAGEPROOFEXTRA, T_PREMIUM_INSTALLMENT,SERVICETAX,EDUCESS,PREMIUMARREAR,STANDEDUCESSARREARS, INTERESTAMOUNT, TOTAL_FIRST_PREMIUM, ECSCITY_UI, SALESCHANNEL, ADDRESS_PROOF,IDENTITY_PROOF,PIN_CODE,MICR_CODE,HT_WT,INCOME_PROOF,EBI_PROOF,NOM_AP, COLLECTEDPRODUCTFPD, MODEOFPAYMENTFPD) values(" & 1 & ",'" & Replace(AppNo, "'", "''") & "'," & 2 & ",'" & Replace(AppNo, "'", "''") & "','E05','Retirement Benefit Solution(I)','" & "Yearly" & "'," & GSIP_SumAssured & "," & 15 & "," & GSIP_SumAssured & "," & 15 & "," & 7 & "," & 0 & "," & 0 & "," & 0 & "," & 0 & "," & 0 & "," & 0 & "," & 0 & "," & 0 & "," & 0 & ",#" & dtPolicyCommence.ToString("MM\/dd\/yyyy", System.Globalization.CultureInfo.InvariantCulture) & "#," & GSIP_Premium & "," & 0 & "," & 0 & "," & 0 & "," & dAPCharges & "," & GSIP_Premium & "," & dServiceTax & "," & dEduCess & "," & 0 & "," & 0 & "," & 0 & "," & Math.Round(GSIP_Premium + dServiceTax + dEduCess) & ",'','" & cmbSalesChannel.Text & "'"

        End If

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

        ' This closes the VALUES list in both the QPE and PQS branches.
        strInsertDataSQL(1) += ")"


        If QPEorPQS = "QPE" Then
            strInsertDataSQL(2) = ""
        ElseIf QPEorPQS = "PQS" Then
            strInsertDataSQL(2) = "Update PQS_LA_CUSTOMER_DETAILS set RuleName = '" & Replace(dsBenefitRider.Tables("finalApplicationDecision").Rows(0)("ruleName") & "", "'", "''") & "', Decision = '" & Replace(dsBenefitRider.Tables("finalApplicationDecision").Rows(0)("decision") & "", "'", "''") & "', Comment ='" & Replace(dsBenefitRider.Tables("finalApplicationDecision").Rows(0)("comment") & "", "'", "''") & "', Requirement = '" & Replace(dsBenefitRider.Tables("finalApplicationDecision").Rows(0)("requirement") & "", "'", "''") & "' Where APPLICATION_FORM_NO = '" & Replace(AppNo, "'", "''") & "'"

        End If


        If QPEorPQS = "QPE" Then
            strInsertDataSQL(3) = ""
        ElseIf QPEorPQS = "PQS" Then

            Dim ChkPanValue As String

            If IsPan = True Then
                ChkPanValue = ChkPan.Text
            ElseIf IsForm60 = True Then
                ChkPanValue = chkFrm60.Text
            ElseIf IsPanDeclarationNRI = True Then
                ChkPanValue = ChkNRI.Text
            Else
                ChkPanValue = ""
            End If

            ' This reads index 0 of finalProductDecision and products and updates the row with
            ' PROD_SEQUENCE 2, the sequence the PQS insert above used.
            strInsertDataSQL(3) = "Update PQS_LA_PRODUCT_DETAILS set Pan='" & ChkPanValue & "',RuleName = '" & Replace(dsBenefitRider.Tables("finalProductDecision").Rows(ProdSeq - 1)("ruleName") & "", "'", "''") & "', " & _
                                 "Decision = '" & Replace(dsBenefitRider.Tables("finalProductDecision").Rows(ProdSeq - 1)("decision") & "", "'", "''") & "', " & _
                                 "Comment ='" & Replace(dsBenefitRider.Tables("finalProductDecision").Rows(ProdSeq - 1)("comment") & "", "'", "''") & "', " & _
                                 "Requirement = '" & Replace(dsBenefitRider.Tables("finalProductDecision").Rows(ProdSeq - 1)("requirement") & "", "'", "''") & "', " & _
                                 "APPLICATION_NUMBER='" & dsBenefitRider.Tables("products").Rows(ProdSeq - 1)("applicationNumber") & "' Where APPLICATION_FORM_NO = '" & Replace(AppNo, "'", "''") & "' and  PROD_SEQUENCE = " & 2

        End If

        objDB.ExecuteNonSql(strInsertDataSQL)

        For ProdNo = 0 To dsBenefitRider.Tables("ruleDecisions").Rows.Count - 1

            If QPEorPQS = "QPE" Then
            ElseIf QPEorPQS = "PQS" Then

                ' Rule rows with products_Id 1 are written under the application number of
                ' products row 1.
                If dsBenefitRider.Tables("ruleDecisions").Rows(ProdNo)("products_Id") = ProdSeq Then
                    strInsertRuleData(0) = "Insert into PQS_BRE_DETAILS Values ('" & dsBenefitRider.Tables("products").Rows(ProdSeq)("applicationNumber") & "','" & Replace(dsBenefitRider.Tables("ruleDecisions").Rows(ProdNo)("ruleName") & "", "'", "''") & "','" & Replace(dsBenefitRider.Tables("ruleDecisions").Rows(ProdNo)("decision") & "", "'", "''") & "','" & Replace(dsBenefitRider.Tables("ruleDecisions").Rows(ProdNo)("comment") & "", "'", "''") & "','" & Replace(dsBenefitRider.Tables("ruleDecisions").Rows(ProdNo)("requirement") & "", "'", "''") & "')"
                Else
                    strInsertRuleData(0) = ""
                End If

                objDB.ExecuteNonSql(strInsertRuleData)

            End If

        Next

        Dim iTotalFPD As Integer
        ' Both premiums are added with the tax and cess. For example, 7500 + 2500 + 75 + 2 =
        ' 10077. Math.Round gives a Double, which is converted to Integer on assignment.
        iTotalFPD = Math.Round(PinSup_Premium + GSIP_Premium + dServiceTax + dEduCess)

        If QPEorPQS = "QPE" Then
        ElseIf QPEorPQS = "PQS" Then
            strInsertProductData(0) = "Insert into PQS_BRE_DETAILS Values ('" & dsBenefitRider.Tables("products").Rows(ProdSeq)("applicationNumber") & "','','ACCEPTED','Total First Premium','" & dsBenefitRider.Tables("products").Rows(ProdSeq)("productFPD") & "')"
            objDB.ExecuteNonSql(strInsertProductData)
        End If

        ' The collected amount TotalFPD is passed here, the same value written to
        ' COLLECTEDPRODUCTFPD.
        SetSummaryFPD(TotalFPD, AppNo)
        ' In the QPE path, this disposes the object dsQPE also refers to, because both names hold
        ' the same reference.
        dsBenefitRider.Dispose()

    End Sub

End Class
#End Region
