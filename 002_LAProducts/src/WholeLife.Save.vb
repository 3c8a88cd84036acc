Partial Public Class WholeLife
    Inherits Product

    ''' <summary>
    ''' Writes one product's data for the QPE or PQS path. The first product (ProdSeq 1) also writes
    ''' the customer row. ProdSeq - 1 is the zero-based row index used for the products and
    ''' finalProductDecision tables. A later ProdSeq adds only its own product and rule rows to the
    ''' same application.
    ''' </summary>
    Public Overrides Sub InsertApplicantData(ByVal QPEorPQS As String, Optional ByVal ProdSeq As Int32 = 1)
        Dim dsFinal As New DataSet
        Dim datePODPCDate As Date
        Dim dTotalNSAP As Double
        Dim dTotalFPD As Double
        Dim dTotalFPD_WithOut_XRT As Double
        Dim dsTemp As XmlReadMode
        Dim bDisMarket As String
        ' This holds five parameter arrays, one per strInsertDataSQL slot. Slot i supplies the ?
        ' placeholders of statement i. Slots 1 and 4 are never assigned.
        Dim sqlValues(4)() As Object

        '--For distance marketing BRD
        If Convert.ToBoolean(DistanceMarket) = True Then
            ' This Yes/No text is written into the DISTANCEMARKET column of both customer inserts.
            bDisMarket = "Yes"
        Else
            bDisMarket = "No"
        End If

        '------Storing all application data in the "products" node to the respective tables of the database---------
        If QPEorPQS = "QPE" Then 'Code added to read data from the Dataset
            ' QPE reuses dsQPE from memory. PQS loads a fresh DataSet from strFilePath. The later
            ' steps need its applicant and products tables, and in PQS mode also
            ' finalApplicationDecision, finalProductDecision and ruleDecisions.
            dsFinal = dsQPE
        Else
            dsTemp = dsFinal.ReadXml(strFilePath)
        End If

        If QPEorPQS = "PQS" Then
            ' CalcPrem runs only on the PQS path, before any statement text is built.
            Call CalcPrem()

            ' Only the first product clears earlier rows for AppNo. Later sequences then add to
            ' the rows written for sequence 1 instead of deleting them.
            If ProdSeq = 1 Then
                strDeleteExitingData(0) = "Delete * from PQS_LA_CUSTOMER_DETAILS where APPLICATION_FORM_NO='" & AppNo & "'"
                strDeleteExitingData(1) = "Delete * from PQS_LA_PRODUCT_DETAILS where APPLICATION_FORM_NO='" & AppNo & "'"
                ' BRE rows are matched by their trailing characters. For example, AppNo "12345"
                ' has length 5, so any APPLICATION_NO whose last five characters are "12345" is
                ' deleted.
                strDeleteExitingData(2) = "Delete * from PQS_BRE_DETAILS where Right([APPLICATION_NO]," & AppNo.Length & ")='" & AppNo & "'"
                objDB.ExecuteNonSql(strDeleteExitingData)
            End If
        End If

        If QPEorPQS = "QPE" Then
            If Staff Then
                ' The QPE customer row always gets form number '1'. The names go in as the two ?
                ' parameters from sqlValues(0). DOB is formatted with escaped slashes under the
                ' invariant culture, so the #...# literal reads month first on any locale. The
                ' Staff and non-Staff statements differ only in the STAFF value.
                strInsertDataSQL(0) = "insert into QPE_LA_CUSTOMER_DETAILS (APPLICATION_FORM_NO,FIRST_NAME,LAST_NAME,DOB,GENDER,AGE,AGE_PROOF,MARITAL_STATUS,STAFF,ProposerNRI,DISTANCEMARKET) values('" & 1 & "',?,?,#" & CDate(DateOfBirth).ToString("MM\/dd\/yyyy", System.Globalization.CultureInfo.InvariantCulture) & "#,'" & Gender & "'," & Age & ",'" & AgeProof & "','" & MaritalStatus & "','Yes','" & IIf(NoServiceTax = True, "Yes", "No") & "','" & bDisMarket & "')"
            Else
                strInsertDataSQL(0) = "insert into QPE_LA_CUSTOMER_DETAILS (APPLICATION_FORM_NO,FIRST_NAME,LAST_NAME,DOB,GENDER,AGE,AGE_PROOF,MARITAL_STATUS,STAFF,ProposerNRI,DISTANCEMARKET) values('" & 1 & "',?,?,#" & CDate(DateOfBirth).ToString("MM\/dd\/yyyy", System.Globalization.CultureInfo.InvariantCulture) & "#,'" & Gender & "'," & Age & ",'" & AgeProof & "','" & MaritalStatus & "','No','" & IIf(NoServiceTax = True, "Yes", "No") & "','" & bDisMarket & "')"
            End If
        ElseIf QPEorPQS = "PQS" Then
            If ProdSeq = 1 Then
                If Staff Then
                    ' PQS adds AppNo and today's date. APPLICATION_DATE is the date's default
                    ' string form.
                    strInsertDataSQL(0) = "insert into PQS_LA_CUSTOMER_DETAILS (APPLICATION_FORM_NO,APPLICATION_DATE,FIRST_NAME,LAST_NAME,DOB,GENDER,AGE,AGE_PROOF,MARITAL_STATUS,STAFF,ProposerNRI,DISTANCEMARKET) values('" & AppNo & "','" & System.DateTime.Today & "',?,?,#" & CDate(DateOfBirth).ToString("MM\/dd\/yyyy", System.Globalization.CultureInfo.InvariantCulture) & "#,'" & Gender & "'," & Age & ",'" & AgeProof & "','" & MaritalStatus & "','Yes','" & IIf(NoServiceTax = True, "Yes", "No") & "','" & bDisMarket & "')"
                Else
                    strInsertDataSQL(0) = "insert into PQS_LA_CUSTOMER_DETAILS (APPLICATION_FORM_NO,APPLICATION_DATE,FIRST_NAME,LAST_NAME,DOB,GENDER,AGE,AGE_PROOF,MARITAL_STATUS,STAFF,ProposerNRI,DISTANCEMARKET) values('" & AppNo & "','" & System.DateTime.Today & "',?,?,#" & CDate(DateOfBirth).ToString("MM\/dd\/yyyy", System.Globalization.CultureInfo.InvariantCulture) & "#,'" & Gender & "'," & Age & ",'" & AgeProof & "','" & MaritalStatus & "','No','" & IIf(NoServiceTax = True, "Yes", "No") & "','" & bDisMarket & "')"
                End If
            Else
                ' Later product sequences leave slot 0 empty, so no customer insert is built for
                ' them.
                strInsertDataSQL(0) = ""
            End If
        End If
        sqlValues(0) = New Object() {FirstName, LastName}

        ' The commencement date is joined from the combos in month/day/year order and parsed with
        ' the invariant culture.
        datePODPCDate = Date.Parse(cmbPODPCMonth.Text & "/" & cmbPODPCDay.Text & "/" & cmbPODPCYear.Text, System.Globalization.CultureInfo.InvariantCulture)

        ' The first applicant row decides the charges. "Standard" means no NSAP extra. Any other
        ' value adds dNSAPCharges, so a dFinalPremium of 10000 with 500 in charges gives a
        ' dTotalFPD of 10500. The XRT total is also switched between the two first-premium fields.
        If dsFinal.Tables("applicant").Rows(0)("ageProofType") = "Standard" Then
            dTotalNSAP = 0
            dTotalFPD = dFinalPremium
            dTotalFPD_WithOut_XRT = dTotalFirstPremWOXRT
        Else
            dTotalNSAP = dNSAPCharges
            dTotalFPD = dFinalPremium + dNSAPCharges
            dTotalFPD_WithOut_XRT = dTotalFirstPremXRT
        End If

        'Changed for otp sales channel
        If Common.B_OBTERO_SaleChannel = False Then
            strSalesChannel = cmbSalesChannel.Text
        Else
            strSalesChannel = cmbSalesChannel.Text
        End If

        If QPEorPQS = "QPE" Then

            ' Text box values are spliced in unquoted, so each must hold numeric text.
            ' APPLICATION_NUMBER is the literal 'APP1'. The values list is left open here and
            ' closed after the PQS appends.
            strInsertDataSQL(1) = "insert into QPE_LA_PRODUCT_DETAILS (APPLICATION_FORM_NO, PROD_SEQUENCE, APPLICATION_NUMBER, PRODUCT_CODE, PROD_NAME, MODEOFPAYMENT, BASEPLANSUMASSURED, PRODUCTTERM, T_AMOUNTOFCOVER, T_COVERAGETERM, T_COVERAGETILLAGE, ADBR_SA, ADBR_TERM, T_ADBR_COVERAGE_TILL_AGE, ABR_SA, ABR_TERM, T_ABR_COVERAGE_TILL_AGE, CIR_SA, CIR_TERM, T_CIR_COVERAGE_TILL_AGE, POLICY_COMMENCE_DATE, BASEPREMIUM, T_ADBR_PREMIUM, T_ABR_PREMIUM, T_CIR_PREMIUM, NONSTDAGEPROOFEXTRA, T_PREMIUM_INSTALLMENT,SERVICETAX,EDUCESS,PREMIUMARREAR,STANDEDUCESSARREARS, INTERESTAMOUNT, TOTAL_FIRST_PREMIUM, ECSCITY_UI, SalesChannel) values('" & 1 & "'," & ProdSeq & ",'" & "APP" & 1 & "','E04','Whole Life','" & cmbPODPaymentMode.Text & "'," & txtPODSumAssured.Text & "," & cmbPODTermofIllustration.Text & "," & txtFRDRiderSumAssured1.Text & "," & txtFRDRiderCoverageTerm1.Text & "," & txtFRDRiderCoverageAge1.Text & "," & txtFRDRiderSumAssured2.Text & "," & txtFRDRiderCoverageTerm2.Text & "," & txtFRDRiderCoverageAge2.Text & "," & txtFRDRiderSumAssured3.Text & "," & txtFRDRiderCoverageTerm3.Text & "," & txtFRDRiderCoverageAge3.Text & "," & txtFRDRiderSumAssured4.Text & "," & txtFRDRiderCoverageTerm4.Text & "," & txtFRDRiderCoverageAge4.Text & ",#" & datePODPCDate.ToString("MM\/dd\/yyyy", System.Globalization.CultureInfo.InvariantCulture) & "#," & txtSnPPremInst.Text & "," & dADBRPremDouble & "," & txtABRRider.Text & "," & dCIRPremDouble & "," & dTotalNSAP & "," & txtPremInst.Text & "," & dServiceTax_Freq & "," & dEduCess_Freq & "," & dPremiumArrear & "," & dSTEduCessArrear & "," & dInterestAmount & "," & txtTotFirstPrem.Text & ",'" & cmbPODECSCity.Text & "','" & strSalesChannel & "'"
        ElseIf QPEorPQS = "PQS" Then
            ' PQS stores AppNo as both form and application number, with state 1. The last eleven
            ' columns in this list get their values from the appends that follow, in the same
            ' order.
            strInsertDataSQL(1) = "insert into PQS_LA_PRODUCT_DETAILS (state,APPLICATION_FORM_NO, PROD_SEQUENCE, APPLICATION_NUMBER, PRODUCT_CODE, PROD_NAME, MODEOFPAYMENT, BASEPLANSUMASSURED, PRODUCTTERM, T_AMOUNTOFCOVER, T_COVERAGETERM, T_COVERAGETILLAGE, " _
            & "ADBR_SA, ADBR_TERM, T_ADBR_COVERAGE_TILL_AGE, ABR_SA, ABR_TERM, T_ABR_COVERAGE_TILL_AGE, CIR_SA, CIR_TERM, " _
            & "T_CIR_COVERAGE_TILL_AGE, POLICY_COMMENCE_DATE, BASEPREMIUM, T_ADBR_PREMIUM, T_ABR_PREMIUM, T_CIR_PREMIUM, " _
            & "NONSTDAGEPROOFEXTRA, T_PREMIUM_INSTALLMENT,SERVICETAX,EDUCESS,PREMIUMARREAR,STANDEDUCESSARREARS, INTERESTAMOUNT, TOTAL_FIRST_PREMIUM, ECSCITY_UI, ADDRESS_PROOF,IDENTITY_PROOF,PIN_CODE,MICR_CODE,HT_WT,INCOME_PROOF,EBI_PROOF,NOM_AP, COLLECTEDPRODUCTFPD, MODEOFPAYMENTFPD, SalesChannel) " _
            & "values(" & 1 & ",'" & AppNo & "'," & ProdSeq & ",'" & AppNo & "','E04','Whole Life','" & cmbPODPaymentMode.Text & "'," & txtPODSumAssured.Text & "," & cmbPODTermofIllustration.Text & "," & txtFRDRiderSumAssured1.Text _
                & "," & txtFRDRiderCoverageTerm1.Text & "," & txtFRDRiderCoverageAge1.Text & "," & txtFRDRiderSumAssured2.Text & "," & txtFRDRiderCoverageTerm2.Text & "," & txtFRDRiderCoverageAge2.Text & "," & txtFRDRiderSumAssured3.Text _
                & "," & txtFRDRiderCoverageTerm3.Text & "," & txtFRDRiderCoverageAge3.Text & "," & txtFRDRiderSumAssured4.Text & "," & txtFRDRiderCoverageTerm4.Text & "," & txtFRDRiderCoverageAge4.Text & ",#" & datePODPCDate.ToString("MM\/dd\/yyyy", System.Globalization.CultureInfo.InvariantCulture) _
                & "#," & txtSnPPremInst.Text & "," & dADBRPremDouble & "," & txtABRRider.Text & "," & dCIRPremDouble & "," & dTotalNSAP & "," & txtPremInst.Text & "," & dServiceTax_Freq & "," & dEduCess_Freq _
                & "," & dPremiumArrear & "," & dSTEduCessArrear & "," & dInterestAmount & "," & txtTotFirstPrem.Text & ",'" & cmbPODECSCity.Text _
                & "'"

        End If

        If QPEorPQS = "PQS" Then
            ' Each append must match the position of its column name in the PQS insert. Reordering
            ' either list shifts values into the wrong columns.
            strInsertDataSQL(1) = strInsertDataSQL(1) & ",'" & AddressPhotoProof & "'"
            strInsertDataSQL(1) = strInsertDataSQL(1) & ",'" & IdentityProof & "'"
            strInsertDataSQL(1) = strInsertDataSQL(1) & ",'" & PinCode & "'"
            strInsertDataSQL(1) = strInsertDataSQL(1) & ",'" & MicrCode & "'"
            ' The three document flags are stored as 'Submitted' or 'Not Submitted' rather than as
            ' booleans.
            strInsertDataSQL(1) = strInsertDataSQL(1) & IIf(IsHtWtSubmitted, ",'Submitted'", ",'Not Submitted'")
            strInsertDataSQL(1) = strInsertDataSQL(1) & ",'" & IncomeProof & "'"
            strInsertDataSQL(1) = strInsertDataSQL(1) & IIf(IsSignedBI, ",'Submitted'", ",'Not Submitted'")
            strInsertDataSQL(1) = strInsertDataSQL(1) & IIf(IsNomPropAppointee, ",'Submitted'", ",'Not Submitted'")
            ' TotalFPD is the only appended value without quotes.
            strInsertDataSQL(1) = strInsertDataSQL(1) & "," & TotalFPD
            strInsertDataSQL(1) = strInsertDataSQL(1) & ",'" & PayModeFPD & "'"
            strInsertDataSQL(1) = strInsertDataSQL(1) & ",'" & strSalesChannel & "'"
        End If

        ' This closes the values list for both paths. For QPE the list already ended with
        ' SalesChannel.
        strInsertDataSQL(1) = strInsertDataSQL(1) & ")"

        If QPEorPQS = "QPE" Then
            strInsertDataSQL(2) = ""
        ElseIf QPEorPQS = "PQS" Then
            ' The customer row's decision columns are filled from the first
            ' finalApplicationDecision row. This runs for every product sequence, so each call
            ' rewrites them.
            strInsertDataSQL(2) = "Update PQS_LA_CUSTOMER_DETAILS set RuleName = ?, Decision = ?, Comment = ?, Requirement = ? Where APPLICATION_FORM_NO = '" & AppNo & "'"
            sqlValues(2) = New Object() {dsFinal.Tables("finalApplicationDecision").Rows(0)("ruleName").ToString(), dsFinal.Tables("finalApplicationDecision").Rows(0)("decision").ToString(), dsFinal.Tables("finalApplicationDecision").Rows(0)("comment").ToString(), dsFinal.Tables("finalApplicationDecision").Rows(0)("requirement").ToString()}
        End If

        If QPEorPQS = "QPE" Then
            strInsertDataSQL(3) = ""
        ElseIf QPEorPQS = "PQS" Then

            ' Only one proof label is stored. IsPan wins over IsForm60, which wins over
            ' IsPanDeclarationNRI. With none set, Pan is empty.
            Dim astrPan As String
            If IsPan = True Then
                astrPan = ChkPan.Text
            ElseIf IsForm60 = True Then
                astrPan = chkFrm60.Text
            ElseIf IsPanDeclarationNRI = True Then
                astrPan = ChkNRI.Text
            Else
                astrPan = ""
            End If

            ' This targets the row inserted in slot 1 and replaces its APPLICATION_NUMBER, first
            ' set to AppNo, with the products row's applicationNumber.
            strInsertDataSQL(3) = "Update PQS_LA_PRODUCT_DETAILS set Pan='" & astrPan & "', RuleName = ?, Decision = ?, Comment = ?, Requirement = ?, APPLICATION_NUMBER = ? Where APPLICATION_FORM_NO = '" & AppNo & "' and PROD_SEQUENCE = " & ProdSeq
            ' finalProductDecision and products must each have a row at index ProdSeq - 1. With
            ' ProdSeq 2, for example, row 1 of each is read.
            sqlValues(3) = New Object() {dsFinal.Tables("finalProductDecision").Rows(ProdSeq - 1)("ruleName").ToString(), dsFinal.Tables("finalProductDecision").Rows(ProdSeq - 1)("decision").ToString(), dsFinal.Tables("finalProductDecision").Rows(ProdSeq - 1)("comment").ToString(), dsFinal.Tables("finalProductDecision").Rows(ProdSeq - 1)("requirement").ToString(), dsFinal.Tables("products").Rows(ProdSeq - 1)("applicationNumber").ToString()}
        End If

        ' All slots go in one call, with slot i paired with sqlValues(i). Slot 1's insert comes
        ' before slot 3's update of the same row, and slot 0 comes before slot 2.
        objDB.ExecuteNonSql(strInsertDataSQL, sqlValues)

        Dim strInsertBRESQL(1) As String
        Dim breValues(1)() As Object
        For iCount As Int32 = 0 To dsFinal.Tables("ruleDecisions").Rows.Count - 1
            ' QPE writes no rule-decision rows. Only the PQS branch below acts.
            If QPEorPQS = "QPE" Then
            ElseIf QPEorPQS = "PQS" Then
                ' products_Id is compared with ProdSeq - 1, the same zero-based index used for
                ' products rows. Only rule rows under this product are inserted.
                If dsFinal.Tables("ruleDecisions").Rows(iCount).Item("products_Id") = ProdSeq - 1 Then
                    strInsertBRESQL(0) = "Insert into PQS_BRE_DETAILS Values (?,?,?,?,?)"
                    breValues(0) = New Object() {dsFinal.Tables("products").Rows(ProdSeq - 1)("applicationNumber").ToString(), dsFinal.Tables("ruleDecisions").Rows(iCount).Item("ruleName").ToString(), dsFinal.Tables("ruleDecisions").Rows(iCount).Item("decision").ToString(), dsFinal.Tables("ruleDecisions").Rows(iCount).Item("comment").ToString(), dsFinal.Tables("ruleDecisions").Rows(iCount).Item("requirement").ToString()}
                Else
                    ' Rows for other products leave statement 0 empty. ExecuteNonSql is still
                    ' called once for each such row.
                    strInsertBRESQL(0) = ""
                End If
                objDB.ExecuteNonSql(strInsertBRESQL, breValues)
            End If
        Next

        Dim strInsertBRESQL1(1) As String
        If QPEorPQS = "QPE" Then
        ElseIf QPEorPQS = "PQS" Then
            ' Each PQS product gets one extra BRE row. It has an empty rule name, ACCEPTED, and
            ' the comment 'Total First Premium', with the product's productFPD as the requirement.
            strInsertBRESQL1(0) = "Insert into PQS_BRE_DETAILS Values (?,'','ACCEPTED','Total First Premium',?)"
            ' The parameter array has two entries to match the two statement slots. The second is
            ' Nothing, like the unused second statement.
            objDB.ExecuteNonSql(strInsertBRESQL1, New Object()() {New Object() {dsFinal.Tables("products").Rows(ProdSeq - 1)("applicationNumber").ToString(), dsFinal.Tables("products").Rows(ProdSeq - 1)("productFPD").ToString()}, Nothing})
        End If

        ' This runs on both paths and passes this product's productFPD with AppNo.
        SetSummaryFPD(dsFinal.Tables("products").Rows(ProdSeq - 1)("productFPD"), AppNo)
        ' On the QPE path dsFinal is the same object as dsQPE, so this disposes that object as
        ' well.
        dsFinal.Dispose()

    End Sub

End Class
