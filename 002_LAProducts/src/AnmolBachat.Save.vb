Partial Public Class AnmolBachat
    Inherits Product

    ''' <summary>
    ''' Builds up to four SQL statements in strInsertDataSQL, runs them in one ExecuteNonSql call,
    ''' then for PQS adds rule-decision rows. ProdSeq is one-based, and rows ProdSeq - 1 of the
    ''' products and finalProductDecision tables belong to this product, so ProdSeq 2 reads row 1.
    ''' Any QPEorPQS other than "QPE" loads the buffer from the file, but only "PQS" builds the PQS
    ''' statements.
    ''' </summary>
    Public Overrides Sub InsertApplicantData(ByVal QPEorPQS As String, Optional ByVal ProdSeq As Integer = 1)
        Dim dsBuffer As DataSet = New DataSet
        Dim i As Integer
        Dim ReadSchema As XmlReadMode
        Dim strInsertRuleDecision(1) As String
        Dim strBaseProductLoadings(1) As String
        Dim strBufferModalFPD, strModalFirstPremium, strTotalFirstPremium As Double
        Dim strInsuredName, strDistanceMarket As String


        ' The flag is stored as the text "Yes" or "No" in the DISTANCEMARKET column of the
        ' customer row.
        If Convert.ToBoolean(DistanceMarket) = True Then
            strDistanceMarket = "Yes"
        Else
            strDistanceMarket = "No"
        End If

        ' QPE works on the in-memory dsQPE; every other mode reads the decision data from the XML
        ' file at strFilePath.
        If QPEorPQS = "QPE" Then
            dsBuffer = dsQPE
        Else
            ReadSchema = dsBuffer.ReadXml(strFilePath)
        End If
        If QPEorPQS = "PQS" Then
            ' Only the first product clears earlier rows for this application, so later product
            ' sequences add to the rows it wrote rather than wiping them.
            If ProdSeq = 1 Then
                strDeleteExitingData(0) = "Delete * from PQS_LA_CUSTOMER_DETAILS where APPLICATION_FORM_NO='" & AppNo & "'"
                strDeleteExitingData(1) = "Delete * from PQS_LA_PRODUCT_DETAILS where APPLICATION_FORM_NO='" & AppNo & "'"
                ' The match is on the last AppNo.Length characters of APPLICATION_NO, so for a
                ' five-character AppNo "12345" any number ending in "12345" is deleted.
                strDeleteExitingData(2) = "Delete * from PQS_BRE_DETAILS where Right([APPLICATION_NO]," & AppNo.Length & ")='" & AppNo & "'"
                objDB.ExecuteNonSql(strDeleteExitingData)
            End If
        End If

        If QPEorPQS = "QPE" Then
            ' The staff and non-staff statements differ only in the STAFF value. QPE rows always
            ' use form number 1, names have single quotes doubled, and the birth date is written
            ' as MM/dd/yyyy in invariant culture between # delimiters.
            If Staff Then
                strInsertDataSQL(0) = "insert into QPE_LA_CUSTOMER_DETAILS (APPLICATION_FORM_NO,FIRST_NAME,LAST_NAME,DOB,GENDER,AGE,AGE_PROOF,MARITAL_STATUS,STAFF,ProposerNRI,DISTANCEMARKET) values('" & 1 & "','" & Replace(FirstName, "'", "''") & "','" & Replace(LastName, "'", "''") & "',#" & CDate(DateOfBirth).ToString("MM\/dd\/yyyy", System.Globalization.CultureInfo.InvariantCulture) & "#,'" & Gender & "'," & Age & ",'" & AgeProof & "','" & MaritalStatus & "','Yes','" & IIf(Me.NoServiceTax = True, "Yes", "No") & "','" & strDistanceMarket & "')"
            Else
                strInsertDataSQL(0) = "insert into QPE_LA_CUSTOMER_DETAILS (APPLICATION_FORM_NO,FIRST_NAME,LAST_NAME,DOB,GENDER,AGE,AGE_PROOF,MARITAL_STATUS,STAFF,ProposerNRI,DISTANCEMARKET) values('" & 1 & "','" & Replace(FirstName, "'", "''") & "','" & Replace(LastName, "'", "''") & "',#" & CDate(DateOfBirth).ToString("MM\/dd\/yyyy", System.Globalization.CultureInfo.InvariantCulture) & "#,'" & Gender & "'," & Age & ",'" & AgeProof & "','" & MaritalStatus & "','No','" & IIf(Me.NoServiceTax = True, "Yes", "No") & "','" & strDistanceMarket & "')"
            End If
        ElseIf QPEorPQS = "PQS" Then
            If ProdSeq = 1 Then
                If Staff Then
                    ' APPLICATION_DATE is Date.Today joined in the current culture's format,
                    ' unlike DOB, which is fixed to MM/dd/yyyy.
                    strInsertDataSQL(0) = "insert into PQS_LA_CUSTOMER_DETAILS (APPLICATION_FORM_NO,APPLICATION_DATE,FIRST_NAME,LAST_NAME,DOB,GENDER,AGE,AGE_PROOF,MARITAL_STATUS,STAFF,ProposerNRI,DISTANCEMARKET) values('" & Replace(AppNo, "'", "''") & "','" & Date.Today & "','" & Replace(FirstName, "'", "''") & "','" & Replace(LastName, "'", "''") & "',#" & CDate(DateOfBirth).ToString("MM\/dd\/yyyy", System.Globalization.CultureInfo.InvariantCulture) & "#,'" & Gender & "'," & Age & ",'" & AgeProof & "','" & MaritalStatus & "','Yes','" & IIf(Me.NoServiceTax = True, "Yes", "No") & "','" & strDistanceMarket & "')"
                Else
                    strInsertDataSQL(0) = "insert into PQS_LA_CUSTOMER_DETAILS (APPLICATION_FORM_NO,APPLICATION_DATE,FIRST_NAME,LAST_NAME,DOB,GENDER,AGE,AGE_PROOF,MARITAL_STATUS,STAFF,ProposerNRI,DISTANCEMARKET) values('" & Replace(AppNo, "'", "''") & "','" & Date.Today & "','" & Replace(FirstName, "'", "''") & "','" & Replace(LastName, "'", "''") & "',#" & CDate(DateOfBirth).ToString("MM\/dd\/yyyy", System.Globalization.CultureInfo.InvariantCulture) & "#,'" & Gender & "'," & Age & ",'" & AgeProof & "','" & MaritalStatus & "','No','" & IIf(Me.NoServiceTax = True, "Yes", "No") & "','" & strDistanceMarket & "')"
                End If
            Else
                ' Later products leave statement 0 empty, so the customer row is written only by
                ' the call with ProdSeq 1.
                strInsertDataSQL(0) = ""
            End If
        End If
        ' The commencement date written to the product row is today's date.
        Dim dtDate As Date = Now.Date.ToString
        ' When NoServiceTax is set, both taxes are zero. Otherwise they are computed on the single
        ' instalment after Convert.ToInt64 rounds it.
        If Me.NoServiceTax = True Then
            Me.dServiceTax = 0
            Me.dEduCess = 0
        Else
            Me.dServiceTax = GetServiceTax_Trad(Convert.ToInt64(txtPODModalPremium.Text))
            Me.dEduCess = GetEducationCess_Trad(Convert.ToInt64(txtPODModalPremium.Text))
        End If
        ' Yearly, half-yearly and any mode whose text contains CREDIT or CC collect one
        ' instalment; all others collect two. For example, 1000 plus 180 tax and 0 cess gives 1180
        ' or 2360.
        If cmbPODPaymentMode.Text.ToUpper = "YEARLY" Or cmbPODPaymentMode.Text.ToUpper = "HALF-YEARLY" Or cmbPODPaymentMode.Text.ToUpper.Contains("CREDIT") Or cmbPODPaymentMode.Text.ToUpper.Contains("CC") Then
            Me.dTotalFirstPremWOXRT = Convert.ToInt64(txtPODModalPremium.Text) + Me.dServiceTax + Me.dEduCess
        Else
            Me.dTotalFirstPremWOXRT = (Convert.ToInt64(txtPODModalPremium.Text) + Me.dServiceTax + Me.dEduCess) * 2
        End If

        ' A non-standard age proof adds dNSAPCharges to the instalment and records it as
        ' NONSTDAGEPROOFEXTRA, so 1000 with a 50 charge stores 1050. The total first premium is
        ' the same in both branches.
        If dsBuffer.Tables("applicant").Rows(0)("ageProofType") = "Standard" Then
            strBufferModalFPD = 0
            strModalFirstPremium = Convert.ToInt64(txtPODModalPremium.Text)
            strTotalFirstPremium = Convert.ToInt64(Me.dTotalFirstPremWOXRT)
        Else
            strBufferModalFPD = Me.dNSAPCharges
            strModalFirstPremium = Convert.ToInt64(txtPODModalPremium.Text) + Me.dNSAPCharges
            strTotalFirstPremium = Convert.ToInt64(Me.dTotalFirstPremWOXRT)
        End If

        If QPEorPQS = "QPE" Then
            ' cmbTerm supplies the product term, the coverage term and CHILDAGEATENTRY, and the
            ' rider columns are all zero. The values list is left open and is closed further down.
            strInsertDataSQL(1) = "insert into QPE_LA_PRODUCT_DETAILS (APPLICATION_FORM_NO,FREQUENCYOFPENSION,T_BENEFITILLUSTRATION,CHILDAGEATMATURITY,T_MONTHLYPREMIUM, PROD_SEQUENCE, APPLICATION_NUMBER, PRODUCT_CODE, PROD_NAME, MODEOFPAYMENT, BASEPLANSUMASSURED, PRODUCTTERM, T_AMOUNTOFCOVER, T_COVERAGETERM, CHILDAGEATENTRY, ADBR_SA, ADBR_TERM, T_ADBR_COVERAGE_TILL_AGE, ABR_SA, ABR_TERM, T_ABR_COVERAGE_TILL_AGE, CIR_SA, CIR_TERM, T_CIR_COVERAGE_TILL_AGE, POLICY_COMMENCE_DATE, BASEPREMIUM, T_ADBR_PREMIUM, T_ABR_PREMIUM, T_CIR_PREMIUM, NONSTDAGEPROOFEXTRA, T_PREMIUM_INSTALLMENT,SERVICETAX,EDUCESS,PREMIUMARREAR,STANDEDUCESSARREARS, INTERESTAMOUNT, TOTAL_FIRST_PREMIUM, ECSCITY_UI, SALESCHANNEL) values('" & 1 & "','" & txtPODAnnualPremium.Text & "','" & 0 & "','" & 0 & "','" & guaranteedMaturityBenefit & "'," & ProdSeq & ",'" & "APP" & 1 & "','" & strProductCode & "','Anmol Bachat','" & cmbPODPaymentMode.Text & "'," & txtPODSumAssured.Text & "," & cmbTerm.Text & "," & txtPODSumAssured.Text & "," & cmbTerm.Text & "," & cmbTerm.Text & "," & 0 & "," & 0 & "," & 0 & "," & 0 & "," & 0 & "," & 0 & "," & 0 & "," & 0 & "," & 0 & ",#" & dtDate.ToString("MM\/dd\/yyyy", System.Globalization.CultureInfo.InvariantCulture) & "#," & txtPODModalPremium.Text & "," & 0 & "," & 0 & "," & 0 & "," & strBufferModalFPD & "," & strModalFirstPremium & "," & dServiceTax & "," & dEduCess & "," & dPremiumArrear & "," & dSTEduCessArrear & "," & dInterestAmount & "," & strTotalFirstPremium & ",'" & cmbPODECSCity.Text & "','" & cmbSalesChannel.Text & "'"
        Else
            If QPEorPQS = "PQS" Then
                ' PQS adds the modal premium, annual premium and payment term; Val returns 0 for a
                ' term that does not start with digits. The list stays open for the ten document
                ' values appended next.
                strInsertDataSQL(1) = "insert into PQS_LA_PRODUCT_DETAILS (APPLICATION_FORM_NO,FREQUENCYOFPENSION,T_BENEFITILLUSTRATION,CHILDAGEATMATURITY,T_MONTHLYPREMIUM, PROD_SEQUENCE, APPLICATION_NUMBER, PRODUCT_CODE, PROD_NAME, MODEOFPAYMENT, BASEPLANSUMASSURED, PRODUCTTERM, T_AMOUNTOFCOVER, T_COVERAGETERM, CHILDAGEATENTRY, ADBR_SA, ADBR_TERM, T_ADBR_COVERAGE_TILL_AGE, ABR_SA, ABR_TERM, T_ABR_COVERAGE_TILL_AGE, CIR_SA, CIR_TERM, T_CIR_COVERAGE_TILL_AGE, POLICY_COMMENCE_DATE, BASEPREMIUM, T_ADBR_PREMIUM, T_ABR_PREMIUM, T_CIR_PREMIUM, NONSTDAGEPROOFEXTRA, T_PREMIUM_INSTALLMENT,SERVICETAX,EDUCESS,PREMIUMARREAR,STANDEDUCESSARREARS, INTERESTAMOUNT, TOTAL_FIRST_PREMIUM, ECSCITY_UI, SALESCHANNEL, MODALPREMIUM, ANNUALPREMIUM, PAYMENTTERM, ADDRESS_PROOF,IDENTITY_PROOF,PIN_CODE,MICR_CODE,HT_WT,INCOME_PROOF,EBI_PROOF,NOM_AP, COLLECTEDPRODUCTFPD, MODEOFPAYMENTFPD) values('" & AppNo & "','" & txtPODAnnualPremium.Text & "','" & 0 & "','" & 0 & "','" & guaranteedMaturityBenefit & "'," & ProdSeq & ",'" & AppNo & "','" & strProductCode & "','Anmol Bachat','" & cmbPODPaymentMode.Text & "'," & txtPODSumAssured.Text & "," & cmbTerm.Text & "," & txtPODSumAssured.Text & "," & cmbTerm.Text & "," & cmbTerm.Text & "," & 0 & "," & 0 & "," & 0 & "," & 0 & "," & 0 & "," & 0 & "," & 0 & "," & 0 & "," & 0 & ",#" & dtDate.ToString("MM\/dd\/yyyy", System.Globalization.CultureInfo.InvariantCulture) & "#," & txtPODModalPremium.Text & "," & 0 & "," & 0 & "," & 0 & "," & strBufferModalFPD & "," & strModalFirstPremium & "," & dServiceTax & "," & dEduCess & "," & dPremiumArrear & "," & dSTEduCessArrear & "," & dInterestAmount & "," & strTotalFirstPremium & ",'" & cmbPODECSCity.Text & "','" & cmbSalesChannel.Text & "'," & txtPODModalPremium.Text & "," & txtPODAnnualPremium.Text & "," & Val(cmbPPT.Text)
            End If
        End If

        If QPEorPQS = "PQS" Then
            ' These ten appends must keep the order of the last ten columns, from ADDRESS_PROOF to
            ' MODEOFPAYMENTFPD. TotalFPD goes in unquoted as a number.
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
        ' This closes the values list for both QPE and PQS.
        strInsertDataSQL(1) &= ")"

        If QPEorPQS = "QPE" Then
            strInsertDataSQL(2) = ""
        ElseIf QPEorPQS = "PQS" Then
            ' Index 2 updates the customer row inserted at index 0, or by the first product's
            ' call, with the application-level decision from row 0 of finalApplicationDecision.
            strInsertDataSQL(2) = "Update PQS_LA_CUSTOMER_DETAILS set RuleName = '" & Replace(dsBuffer.Tables("finalApplicationDecision").Rows(0)("ruleName").ToString(), "'", "''") & "', Decision = '" & Replace(dsBuffer.Tables("finalApplicationDecision").Rows(0)("decision").ToString(), "'", "''") & "', Comment ='" & Replace(dsBuffer.Tables("finalApplicationDecision").Rows(0)("comment").ToString(), "'", "''") & "', Requirement = '" & Replace(dsBuffer.Tables("finalApplicationDecision").Rows(0)("requirement").ToString(), "'", "''") & "' Where APPLICATION_FORM_NO = '" & Replace(AppNo, "'", "''") & "'"
        End If

        If QPEorPQS = "QPE" Then
            strInsertDataSQL(3) = ""
        ElseIf QPEorPQS = "PQS" Then
            ' The PAN column gets the caption of the first set flag, in the order PAN, Form 60,
            ' NRI, or empty text. Enable_PAn clears all three flags when the collected amount or
            ' payment mode does not qualify.
            If IsPan = True Then
                strInsuredName = ChkPan.Text
            ElseIf IsForm60 = True Then
                strInsuredName = chkFrm60.Text
            ElseIf IsPanDeclarationNRI = True Then
                strInsuredName = ChkNRI.Text
            Else
                strInsuredName = ""
            End If
            ' Index 3 updates the row inserted at index 1, so it must stay after it in the array.
            ' It also replaces APPLICATION_NUMBER with the number from the products table.
            strInsertDataSQL(3) = "Update PQS_LA_PRODUCT_DETAILS set Pan='" & strInsuredName & "',RuleName = '" & Replace(dsBuffer.Tables("finalProductDecision").Rows(ProdSeq - 1)("ruleName").ToString(), "'", "''") & "', Decision = '" & Replace(dsBuffer.Tables("finalProductDecision").Rows(ProdSeq - 1)("decision").ToString(), "'", "''") & "', Comment ='" & Replace(dsBuffer.Tables("finalProductDecision").Rows(ProdSeq - 1)("comment").ToString(), "'", "''") & "', Requirement = '" & Replace(dsBuffer.Tables("finalProductDecision").Rows(ProdSeq - 1)("requirement").ToString(), "'", "''") & "', APPLICATION_NUMBER='" & dsBuffer.Tables("products").Rows(ProdSeq - 1)("applicationNumber") & "' Where APPLICATION_FORM_NO = '" & AppNo & "' and PROD_SEQUENCE = " & ProdSeq
        End If


        objDB.ExecuteNonSql(strInsertDataSQL)
        ' Only PQS rows whose zero-based products_Id equals ProdSeq - 1 are inserted; other rows
        ' send an empty statement.
        For i = 0 To dsBuffer.Tables("ruleDecisions").Rows.Count - 1
            If QPEorPQS = "QPE" Then
            ElseIf QPEorPQS = "PQS" Then
                If dsBuffer.Tables("ruleDecisions").Rows(i)("products_Id") = ProdSeq - 1 Then
                    strInsertRuleDecision(0) = "Insert into PQS_BRE_DETAILS Values ('" & dsBuffer.Tables("products").Rows(ProdSeq - 1)("applicationNumber") & "','" & Replace(dsBuffer.Tables("ruleDecisions").Rows(i)("ruleName").ToString(), "'", "''") & "','" & Replace(dsBuffer.Tables("ruleDecisions").Rows(i)("decision").ToString(), "'", "''") & "','" & Replace(dsBuffer.Tables("ruleDecisions").Rows(i)("comment").ToString(), "'", "''") & "','" & Replace(dsBuffer.Tables("ruleDecisions").Rows(i)("requirement").ToString(), "'", "''") & "')"
                Else
                    strInsertRuleDecision(0) = ""
                End If

                objDB.ExecuteNonSql(strInsertRuleDecision)
            End If

        Next
        If QPEorPQS = "QPE" Then
        ElseIf QPEorPQS = "PQS" Then
            ' Each PQS product also gets one ACCEPTED row with an empty rule name that carries
            ' productFPD in the requirement column.
            strBaseProductLoadings(0) = "Insert into PQS_BRE_DETAILS Values ('" & dsBuffer.Tables("products").Rows(ProdSeq - 1)("applicationNumber") & "','','ACCEPTED','Total First Premium','" & dsBuffer.Tables("products").Rows(ProdSeq - 1)("productFPD") & "')"
            objDB.ExecuteNonSql(strBaseProductLoadings)
        End If
        ' This runs for QPE as well, so dsQPE must also hold a products table with a row for this
        ' ProdSeq.
        SetSummaryFPD(dsBuffer.Tables("products").Rows(ProdSeq - 1)("productFPD"), AppNo)
        dsBuffer.Dispose()
    End Sub


End Class
