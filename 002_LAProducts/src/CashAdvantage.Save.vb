Imports System.Data.OleDb
Imports System.Xml
Imports System.Data.Odbc

Partial Public Class CashAdvantage : Inherits Product

    ''' <summary>
    ''' Writes the Cash Advantage applicant and product records for either the quote path ("QPE") or
    ''' the proposal path ("PQS"). ProdSeq is the one-based position of this product: it is stored
    ''' as PROD_SEQUENCE, and ProdSeq - 1 is the zero-based row index into the decision data set's
    ''' "products" and "finalProductDecision" tables. Callers pass "QPE" or "PQS"; each SQL slot is
    ''' filled only under those two values.
    ''' </summary>
    Public Overrides Sub InsertApplicantData(ByVal QPEorPQS As String, Optional ByVal ProdSeq As Int32 = 1)

        Dim dsXml As New DataSet
        Dim FPDate As Date
        Dim i As Integer
        Dim xmlread As XmlReadMode
        Dim strBREDetailInsert() As String
        Dim strTotalFirstPremiumBRE() As String
        Dim strDistanceMarket As String
        Dim PanUI As String
        Dim dNSAPExtra As Double
        Dim dPremInstallment As Double
        Dim DOCS As Double
        Dim FullDate As Date

        ' DistanceMarket is converted to Boolean and stored as the text "Yes" or "No" in the
        ' DISTANCEMARKET column of the customer row.
        If Convert.ToBoolean(DistanceMarket) = True Then
            strDistanceMarket = "Yes"
        Else
            strDistanceMarket = "No"
        End If

        'Read from the XML to get the Final Premium and Rule Details
        If QPEorPQS = "QPE" Then
            ' The quote path reuses the data set already held in dsQPE, while the proposal path
            ' loads the decision XML from strFilePath into the new data set.
            dsXml = dsQPE
        Else
            xmlread = dsXml.ReadXml(strFilePath)
        End If

        If QPEorPQS = "PQS" Then
            ' Only the first product clears earlier rows for this application, so a resubmission
            ' replaces them instead of adding duplicates. Later products keep the rows the first
            ' call wrote. BRE rows match when APPLICATION_NO ends with AppNo; for example, with
            ' AppNo "12345" the Right(...,5) test also matches "X12345".
            If ProdSeq = 1 Then
                strDeleteExitingData(0) = "Delete * from PQS_LA_CUSTOMER_DETAILS where APPLICATION_FORM_NO='" & AppNo & "'"
                strDeleteExitingData(1) = "Delete * from PQS_LA_PRODUCT_DETAILS where APPLICATION_FORM_NO='" & AppNo & "'"
                strDeleteExitingData(2) = "Delete * from PQS_BRE_DETAILS where Right([APPLICATION_NO]," & AppNo.Length & ")='" & AppNo & "'"

                objDB.ExecuteNonSql(strDeleteExitingData)

            End If
        End If

        If QPEorPQS = "QPE" Then
            ' Quote rows always use the form number '1' rather than AppNo. STAFF takes "Yes" or
            ' "No" from Staff, and ProposerNRI is "Yes" exactly when NoServiceTax is true. DOB is
            ' formatted MM/dd/yyyy with the invariant culture and wrapped in # marks, which is the
            ' Access SQL date literal form.
            If Staff Then
                strInsertDataSQL(0) = "insert into QPE_LA_CUSTOMER_DETAILS (APPLICATION_FORM_NO,FIRST_NAME,LAST_NAME,DOB,GENDER,AGE,AGE_PROOF,MARITAL_STATUS,STAFF,ProposerNRI,DISTANCEMARKET) values('" & 1 & "','" & Replace(FirstName, "'", "''") & "','" & Replace(LastName, "'", "''") & "',#" & CDate(DateOfBirth).ToString("MM\/dd\/yyyy", System.Globalization.CultureInfo.InvariantCulture) & "#,'" & Gender & "'," & Age & ",'" & AgeProof & "','" & MaritalStatus & "','" & "Yes" & "','" & IIf(NoServiceTax = True, "Yes", "No") & "','" & strDistanceMarket & "')"
            Else
                strInsertDataSQL(0) = "insert into QPE_LA_CUSTOMER_DETAILS (APPLICATION_FORM_NO,FIRST_NAME,LAST_NAME,DOB,GENDER,AGE,AGE_PROOF,MARITAL_STATUS,STAFF,ProposerNRI,DISTANCEMARKET) values('" & 1 & "','" & Replace(FirstName, "'", "''") & "','" & Replace(LastName, "'", "''") & "',#" & CDate(DateOfBirth).ToString("MM\/dd\/yyyy", System.Globalization.CultureInfo.InvariantCulture) & "#,'" & Gender & "'," & Age & ",'" & AgeProof & "','" & MaritalStatus & "','" & "No" & "','" & IIf(NoServiceTax = True, "Yes", "No") & "','" & strDistanceMarket & "')"
            End If
        ElseIf QPEorPQS = "PQS" Then
            ' The customer row belongs to the whole application, so it is inserted only with the
            ' first product. Later products leave slot 0 as an empty string.
            If ProdSeq = 1 Then
                If Staff Then
                    ' APPLICATION_DATE concatenates Date.Today through the default string
                    ' conversion, so its text follows the current culture, unlike the invariant
                    ' DOB.
                    strInsertDataSQL(0) = "insert into PQS_LA_CUSTOMER_DETAILS (APPLICATION_FORM_NO,APPLICATION_DATE,FIRST_NAME,LAST_NAME,DOB,GENDER,AGE,AGE_PROOF,MARITAL_STATUS,STAFF,ProposerNRI,DISTANCEMARKET) values('" & Replace(AppNo, "'", "''") & "','" & Date.Today & "','" & Replace(FirstName, "'", "''") & "','" & Replace(LastName, "'", "''") & "',#" & CDate(DateOfBirth).ToString("MM\/dd\/yyyy", System.Globalization.CultureInfo.InvariantCulture) & "#,'" & Gender & "'," & Age & ",'" & AgeProof & "','" & MaritalStatus & "','" & "Yes" & "','" & IIf(NoServiceTax = True, "Yes", "No") & "','" & strDistanceMarket & "')"
                Else
                    strInsertDataSQL(0) = "insert into PQS_LA_CUSTOMER_DETAILS (APPLICATION_FORM_NO,APPLICATION_DATE,FIRST_NAME,LAST_NAME,DOB,GENDER,AGE,AGE_PROOF,MARITAL_STATUS,STAFF,ProposerNRI,DISTANCEMARKET) values('" & Replace(AppNo, "'", "''") & "','" & Date.Today & "','" & Replace(FirstName, "'", "''") & "','" & Replace(LastName, "'", "''") & "',#" & CDate(DateOfBirth).ToString("MM\/dd\/yyyy", System.Globalization.CultureInfo.InvariantCulture) & "#,'" & Gender & "'," & Age & ",'" & AgeProof & "','" & MaritalStatus & "','" & "No" & "','" & IIf(NoServiceTax = True, "Yes", "No") & "','" & strDistanceMarket & "')"
                End If
            Else
                strInsertDataSQL(0) = ""
            End If
        End If

        FullDate = Now
        ' Converting the date to a string and assigning it back to a Date leaves FPDate at
        ' midnight today. FPDate becomes POLICY_COMMENCE_DATE.
        FPDate = FullDate.Date.ToString

        ' When NoServiceTax is set, tax and cess are zero. Otherwise both are computed from the
        ' modal premium parsed as Int64, so non-integer text in txtPODModalPremium throws.
        If NoServiceTax = True Then
            dServiceTax = 0
            dEduCess = 0
        Else
            dServiceTax = GetServiceTax_Trad(Convert.ToInt64(txtPODModalPremium.Text))
            dEduCess = GetEducationCess_Trad(Convert.ToInt64(txtPODModalPremium.Text))
        End If


        ' Yearly, half-yearly, and any mode containing "CREDIT" or "CC" collect one modal premium
        ' with tax. Every other mode collects two instalments up front. For example, a modal
        ' premium of 1000 with tax 30 and cess 1 gives 1031 for yearly and 2062 for monthly.
        If cmbPODPaymentMode.Text.ToUpper = "YEARLY" Or cmbPODPaymentMode.Text.ToUpper = "HALF-YEARLY" Or cmbPODPaymentMode.Text.ToUpper.Contains("CREDIT") Or cmbPODPaymentMode.Text.ToUpper.Contains("CC") Then
            dTotalFirstPremWOXRT = Convert.ToInt64(txtPODModalPremium.Text) + dServiceTax + dEduCess   'Txt Premium changed to Mode Premium
        Else
            dTotalFirstPremWOXRT = (Convert.ToInt64(txtPODModalPremium.Text) + dServiceTax + dEduCess) * 2
        End If


        ' The first applicant row's ageProofType decides whether the non-standard age proof charge
        ' is added to the instalment. DOCS is the same in both branches: the total first premium
        ' rounded by Convert.ToInt64, which rounds halves to even.
        If dsXml.Tables("applicant").Rows(0).Item("ageProofType") = "Standard" Then
            dNSAPExtra = 0
            dPremInstallment = Convert.ToInt64(txtPODModalPremium.Text)
            DOCS = Convert.ToInt64(dTotalFirstPremWOXRT)
        Else
            dNSAPExtra = dNSAPCharges
            dPremInstallment = Convert.ToInt64(txtPODModalPremium.Text) + dNSAPCharges
            DOCS = Convert.ToInt64(dTotalFirstPremWOXRT)
        End If

        If QPEorPQS = "QPE" Then

            ' The quote product row uses '1' and "APP1" as its numbers and product code E10, and
            ' writes zeros for all rider sums and terms. Several columns carry other values:
            ' annual premium, cash benefit mode, cash benefit, maturity benefit and premium paying
            ' term go in order into FREQUENCYOFPENSION through T_MONTHLYPREMIUM and
            ' CHILDAGEATENTRY. The VALUES list is left open so the closing parenthesis can be
            ' appended below.
            strInsertDataSQL(1) = "insert into QPE_LA_PRODUCT_DETAILS (APPLICATION_FORM_NO,FREQUENCYOFPENSION,T_BENEFITILLUSTRATION,CHILDAGEATMATURITY,T_MONTHLYPREMIUM, PROD_SEQUENCE, APPLICATION_NUMBER, PRODUCT_CODE, PROD_NAME, MODEOFPAYMENT, BASEPLANSUMASSURED, PRODUCTTERM, T_AMOUNTOFCOVER, T_COVERAGETERM, CHILDAGEATENTRY, ADBR_SA, ADBR_TERM, T_ADBR_COVERAGE_TILL_AGE, ABR_SA, ABR_TERM, T_ABR_COVERAGE_TILL_AGE, CIR_SA, CIR_TERM, T_CIR_COVERAGE_TILL_AGE, POLICY_COMMENCE_DATE, BASEPREMIUM, T_ADBR_PREMIUM, T_ABR_PREMIUM, T_CIR_PREMIUM, NONSTDAGEPROOFEXTRA, T_PREMIUM_INSTALLMENT,SERVICETAX,EDUCESS,PREMIUMARREAR,STANDEDUCESSARREARS, INTERESTAMOUNT, TOTAL_FIRST_PREMIUM, ECSCITY_UI, SALESCHANNEL) values('" & 1 & "','" & txtAnnualPremium.Text & "','" & cmbCashBenefitMode.Text & "','" & txtCashBenefit.Text & "','" & txtMaturityBenefit.Text & "'," & ProdSeq & ",'" & "APP" & 1 & "','" & "E10" & "','" & "Cash Advantage" & "','" & cmbPODPaymentMode.Text & "'," & txtPODSumAssured.Text & "," & txtPolicyTerm.Text & "," & txtPODSumAssured.Text & "," & txtPolicyTerm.Text & "," & txtPPT.Text & "," & 0 & "," & 0 & "," & 0 & "," & 0 & "," & 0 & "," & 0 & "," & 0 & "," & 0 & "," & 0 & ",#" & FPDate.ToString("MM\/dd\/yyyy", System.Globalization.CultureInfo.InvariantCulture) & "#," & txtPODModalPremium.Text & "," & dADBRPremDouble & "," & dABRPremDouble & "," & dCIRPremDouble & "," & dNSAPExtra & "," & dPremInstallment & "," & dServiceTax & "," & dEduCess & "," & dPremiumArrear & "," & dSTEduCessArrear & "," & dInterestAmount & "," & DOCS & ",'" & cmbPODECSCity.Text & "','" & cmbSalesChannel.Text & "'"

        ElseIf QPEorPQS = "PQS" Then

            ' The proposal row lists ten more columns after SALESCHANNEL. Their values are
            ' appended below, and the statement stays open until then.
            strInsertDataSQL(1) = "insert into PQS_LA_PRODUCT_DETAILS (APPLICATION_FORM_NO,FREQUENCYOFPENSION,T_BENEFITILLUSTRATION,CHILDAGEATMATURITY,T_MONTHLYPREMIUM, PROD_SEQUENCE, APPLICATION_NUMBER, PRODUCT_CODE, PROD_NAME, MODEOFPAYMENT, BASEPLANSUMASSURED, PRODUCTTERM, T_AMOUNTOFCOVER, T_COVERAGETERM, CHILDAGEATENTRY, ADBR_SA, ADBR_TERM, T_ADBR_COVERAGE_TILL_AGE, ABR_SA, ABR_TERM, T_ABR_COVERAGE_TILL_AGE, CIR_SA, CIR_TERM, T_CIR_COVERAGE_TILL_AGE, POLICY_COMMENCE_DATE, BASEPREMIUM, T_ADBR_PREMIUM, T_ABR_PREMIUM, T_CIR_PREMIUM, NONSTDAGEPROOFEXTRA, T_PREMIUM_INSTALLMENT,SERVICETAX,EDUCESS,PREMIUMARREAR,STANDEDUCESSARREARS, INTERESTAMOUNT, TOTAL_FIRST_PREMIUM, ECSCITY_UI, SALESCHANNEL, ADDRESS_PROOF,IDENTITY_PROOF,PIN_CODE,MICR_CODE,HT_WT,INCOME_PROOF,EBI_PROOF,NOM_AP, COLLECTEDPRODUCTFPD, MODEOFPAYMENTFPD) values('" & AppNo & "','" & txtAnnualPremium.Text & "','" & cmbCashBenefitMode.Text & "','" & txtCashBenefit.Text & "','" & txtMaturityBenefit.Text & "'," & ProdSeq & ",'" & AppNo & "','" & "E10" & "','" & "Cash Advantage" & "','" & cmbPODPaymentMode.Text & "'," & txtPODSumAssured.Text & "," & txtPolicyTerm.Text & "," & txtPODSumAssured.Text & "," & txtPolicyTerm.Text & "," & txtPPT.Text & "," & 0 & "," & 0 & "," & 0 & "," & 0 & "," & 0 & "," & 0 & "," & 0 & "," & 0 & "," & 0 & ",#" & FPDate.ToString("MM\/dd\/yyyy", System.Globalization.CultureInfo.InvariantCulture) & "#," & txtPODModalPremium.Text & "," & dADBRPremDouble & "," & dABRPremDouble & "," & dCIRPremDouble & "," & dNSAPExtra & "," & dPremInstallment & "," & dServiceTax & "," & dEduCess & "," & dPremiumArrear & "," & dSTEduCessArrear & "," & dInterestAmount & "," & DOCS & ",'" & cmbPODECSCity.Text & "','" & cmbSalesChannel.Text & "'"

        End If

        If QPEorPQS = "PQS" Then
            ' These appends must follow the order of the trailing proposal columns, ADDRESS_PROOF
            ' through MODEOFPAYMENTFPD. The three flags become 'Submitted' or 'Not Submitted', and
            ' TotalFPD goes in unquoted as a number.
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
        ' Closes the VALUES list on both paths.
        strInsertDataSQL(1) += ")"

        If QPEorPQS = "QPE" Then

            strInsertDataSQL(2) = ""

        ElseIf QPEorPQS = "PQS" Then

            ' Copies the application-level decision from the first finalApplicationDecision row
            ' onto the customer row, doubling single quotes. For products after the first, this
            ' updates the row the first call inserted.
            strInsertDataSQL(2) = "Update PQS_LA_CUSTOMER_DETAILS set RuleName = '" & Replace(dsXml.Tables("finalApplicationDecision").Rows(0).Item("ruleName").ToString(), "'", "''") & "', Decision = '" & Replace(dsXml.Tables("finalApplicationDecision").Rows(0).Item("decision").ToString(), "'", "''") & "', Comment ='" & Replace(dsXml.Tables("finalApplicationDecision").Rows(0).Item("comment").ToString(), "'", "''") & "', Requirement = '" & Replace(dsXml.Tables("finalApplicationDecision").Rows(0).Item("requirement").ToString(), "'", "''") & "' Where APPLICATION_FORM_NO = '" & Replace(AppNo, "'", "''") & "'"

        End If


        If QPEorPQS = "QPE" Then

            strInsertDataSQL(3) = ""

        ElseIf QPEorPQS = "PQS" Then

            ' Pan records the caption of the first applicable checkbox, in this order: PAN, then
            ' Form 60, then the NRI declaration. If none applies, it is empty.
            If IsPan = True Then
                PanUI = ChkPan.Text
            Else
                If IsForm60 = True Then
                    PanUI = chkFrm60.Text
                Else
                    If IsPanDeclarationNRI = True Then
                        PanUI = ChkNRI.Text
                    Else
                        PanUI = ""
                    End If
                End If
            End If


            ' Applies this product's decision from the XML and replaces APPLICATION_NUMBER, which
            ' the insert set to AppNo, with the XML's applicationNumber. The update is limited to
            ' this product by PROD_SEQUENCE.
            strInsertDataSQL(3) = "Update PQS_LA_PRODUCT_DETAILS set Pan='" & PanUI & "',RuleName = '" & Replace(dsXml.Tables("finalProductDecision").Rows(ProdSeq - 1).Item("ruleName").ToString(), "'", "''") & "', Decision = '" & Replace(dsXml.Tables("finalProductDecision").Rows(ProdSeq - 1).Item("decision").ToString(), "'", "''") & "', Comment ='" & Replace(dsXml.Tables("finalProductDecision").Rows(ProdSeq - 1).Item("comment").ToString(), "'", "''") & "', Requirement = '" & Replace(dsXml.Tables("finalProductDecision").Rows(ProdSeq - 1).Item("requirement").ToString(), "'", "''") & "', APPLICATION_NUMBER='" & dsXml.Tables("products").Rows(ProdSeq - 1).Item("applicationNumber") & "' Where APPLICATION_FORM_NO = '" & AppNo & "' and PROD_SEQUENCE = " & ProdSeq

        End If


        ' All four slots go in one call in slot order: customer insert, product insert, customer
        ' update, product update. Each update depends on its insert running first.
        objDB.ExecuteNonSql(strInsertDataSQL)

        ' ReDim(1) gives two slots, and only slot 0 is filled. A rule decision belongs to this
        ' product when its zero-based products_Id equals ProdSeq - 1; for example, the second
        ' product (ProdSeq 2) takes rows with products_Id 1. A call is still made with an empty
        ' slot 0 for rows that do not match.
        ReDim strBREDetailInsert(1)
        For i = 0 To dsXml.Tables("ruleDecisions").Rows.Count - 1
            If QPEorPQS = "QPE" Then
            ElseIf QPEorPQS = "PQS" Then

                If dsXml.Tables("ruleDecisions").Rows(i).Item("products_Id") = ProdSeq - 1 Then
                    strBREDetailInsert(0) = "Insert into PQS_BRE_DETAILS Values ('" & dsXml.Tables("products").Rows(ProdSeq - 1).Item("applicationNumber") & "','" & Replace(dsXml.Tables("ruleDecisions").Rows(i).Item("ruleName").ToString(), "'", "''") & "','" & Replace(dsXml.Tables("ruleDecisions").Rows(i).Item("decision").ToString(), "'", "''") & "','" & Replace(dsXml.Tables("ruleDecisions").Rows(i).Item("comment").ToString(), "'", "''") & "','" & Replace(dsXml.Tables("ruleDecisions").Rows(i).Item("requirement").ToString(), "'", "''") & "')"
                Else
                    strBREDetailInsert(0) = ""
                End If

                objDB.ExecuteNonSql(strBREDetailInsert)

            End If
        Next

        ReDim strTotalFirstPremiumBRE(1)
        If QPEorPQS = "QPE" Then
        ElseIf QPEorPQS = "PQS" Then
            ' Adds a summary BRE row with an empty rule name, decision ACCEPTED, the comment
            ' "Total First Premium", and this product's productFPD in the requirement position.
            ' The values are positional and use the same order as the rule rows above.
            strTotalFirstPremiumBRE(0) = "Insert into PQS_BRE_DETAILS Values ('" & dsXml.Tables("products").Rows(ProdSeq - 1).Item("applicationNumber") & "','" & "" & "','" _
                       & "ACCEPTED" & "','" & "Total First Premium" & "','" _
                       & dsXml.Tables("products").Rows(ProdSeq - 1).Item("productFPD") & "')"

            objDB.ExecuteNonSql(strTotalFirstPremiumBRE)
        End If

        ' This call runs on both paths, so the quote data set also needs a "products" row at
        ' ProdSeq - 1 with a productFPD value.
        SetSummaryFPD(dsXml.Tables("products").Rows(ProdSeq - 1).Item("productFPD"), AppNo)

        dsXml.Dispose()
    End Sub

End Class
