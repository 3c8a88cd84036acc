Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared

Partial Public Class SaveNProtectMass
    Inherits Product

#Region "InsertApplicantData"
    ''' <summary>
    ''' Builds and runs the SQL that stores one product of an application. QPE works from the
    ''' in-memory dsQPE set and writes only customer and product rows. PQS reads the applicant XML
    ''' and deletes the old rows for the first product. It then writes the customer row, the product
    ''' row, the decision updates, the rule rows and a first-premium summary row, and finally
    ''' refreshes the summary FPD.
    ''' </summary>
    Public Overrides Sub InsertApplicantData(ByVal QPEorPQS As String, Optional ByVal ProdSeq As Integer = 1)
        Dim dsApplicant As New DataSet
        Dim sDistanceMarket As String
        ' The flag is stored as the text "Yes" or "No" in the DISTANCEMARKET column of the
        ' customer row.
        If Convert.ToBoolean(DistanceMarket) Then
            sDistanceMarket = "Yes"
        Else
            sDistanceMarket = "No"
        End If
        ' QPE uses dsQPE directly. Any other value, PQS included, loads the dataset from
        ' strFilePath.
        If QPEorPQS = "QPE" Then
            dsApplicant = dsQPE
        Else
            dsApplicant.ReadXml(strFilePath)
        End If
        If QPEorPQS = "PQS" Then
            ' Old rows are cleared only for the first product. Later products of the same
            ' application add to the rows already written instead of wiping them.
            If ProdSeq = 1 Then
                strDeleteExitingData(0) = "Delete * from PQS_LA_CUSTOMER_DETAILS where APPLICATION_FORM_NO='" & SqlQuote(AppNo) & "'"
                strDeleteExitingData(1) = "Delete * from PQS_LA_PRODUCT_DETAILS where APPLICATION_FORM_NO='" & SqlQuote(AppNo) & "'"
                ' The BRE rows are matched on the end of APPLICATION_NO. For example, AppNo
                ' "12345" has length 5, so Right(APPLICATION_NO,5)='12345' also matches an
                ' APPLICATION_NO of "APP12345".
                strDeleteExitingData(2) = "Delete * from PQS_BRE_DETAILS where Right([APPLICATION_NO]," & AppNo.Length & ")='" & SqlQuote(AppNo) & "'"

                objDB.ExecuteNonSql(strDeleteExitingData)
            End If
        End If
        If QPEorPQS = "QPE" Then
            If Staff Then
                ' The QPE customer row is keyed on the form number 1, not AppNo. The STAFF value
                ' "Yes" is fixed by the branch, and ProposerNRI is filled from NoServiceTax. The
                ' date of birth is written as an invariant MM/dd/yyyy literal between # signs.
                strInsertDataSQL(0) = "insert into QPE_LA_CUSTOMER_DETAILS (APPLICATION_FORM_NO,FIRST_NAME,LAST_NAME,DOB,GENDER,AGE,AGE_PROOF,MARITAL_STATUS,STAFF,ProposerNRI,DISTANCEMARKET) values('" & 1 & "','" & SqlQuote(FirstName) & "','" & SqlQuote(LastName) & "',#" & CDate(DateOfBirth).ToString("MM\/dd\/yyyy", System.Globalization.CultureInfo.InvariantCulture) & "#,'" & SqlQuote(Gender) & "'," & Age & ",'" & SqlQuote(AgeProof) & "','" & SqlQuote(MaritalStatus) & "','Yes','" & IIf(NoServiceTax = True, "Yes", "No") & "','" & sDistanceMarket & "')"
            Else
                strInsertDataSQL(0) = "insert into QPE_LA_CUSTOMER_DETAILS (APPLICATION_FORM_NO,FIRST_NAME,LAST_NAME,DOB,GENDER,AGE,AGE_PROOF,MARITAL_STATUS,STAFF,ProposerNRI,DISTANCEMARKET) values('" & 1 & "','" & SqlQuote(FirstName) & "','" & SqlQuote(LastName) & "',#" & CDate(DateOfBirth).ToString("MM\/dd\/yyyy", System.Globalization.CultureInfo.InvariantCulture) & "#,'" & SqlQuote(Gender) & "'," & Age & ",'" & SqlQuote(AgeProof) & "','" & SqlQuote(MaritalStatus) & "','No','" & IIf(NoServiceTax = True, "Yes", "No") & "','" & sDistanceMarket & "')"
            End If
        Else
            If QPEorPQS = "PQS" Then

                ' The PQS customer row is built only for the first product. For later products,
                ' element 0 is set to an empty string, so that slot adds no customer row.
                If ProdSeq = 1 Then
                If Staff Then
                    ' APPLICATION_DATE is Date.Today in the current culture's text form and
                    ' quoted, unlike DOB, which uses the invariant # literal.
                    strInsertDataSQL(0) = "insert into PQS_LA_CUSTOMER_DETAILS (APPLICATION_FORM_NO,APPLICATION_DATE,FIRST_NAME,LAST_NAME,DOB,GENDER,AGE,AGE_PROOF,MARITAL_STATUS,STAFF,ProposerNRI,DISTANCEMARKET) values('" & SqlQuote(AppNo) & "','" & Date.Today & "','" & SqlQuote(FirstName) & "','" & SqlQuote(LastName) & "',#" & CDate(DateOfBirth).ToString("MM\/dd\/yyyy", System.Globalization.CultureInfo.InvariantCulture) & "#,'" & SqlQuote(Gender) & "'," & Age & ",'" & SqlQuote(AgeProof) & "','" & SqlQuote(MaritalStatus) & "','Yes','" & IIf(NoServiceTax = True, "Yes", "No") & "','" & sDistanceMarket & "')"
                Else

                    strInsertDataSQL(0) = "insert into PQS_LA_CUSTOMER_DETAILS (APPLICATION_FORM_NO,APPLICATION_DATE,FIRST_NAME,LAST_NAME,DOB,GENDER,AGE,AGE_PROOF,MARITAL_STATUS,STAFF,ProposerNRI,DISTANCEMARKET) values('" & SqlQuote(AppNo) & "','" & Date.Today & "','" & SqlQuote(FirstName) & "','" & SqlQuote(LastName) & "',#" & CDate(DateOfBirth).ToString("MM\/dd\/yyyy", System.Globalization.CultureInfo.InvariantCulture) & "#,'" & SqlQuote(Gender) & "'," & Age & ",'" & SqlQuote(AgeProof) & "','" & SqlQuote(MaritalStatus) & "','No','" & IIf(NoServiceTax = True, "Yes", "No") & "','" & sDistanceMarket & "')"
                End If
                Else
                    strInsertDataSQL(0) = ""
                End If
            End If
        End If

        ' The commencement date is built in month/day/year order and parsed with the invariant
        ' culture, so the month combo must hold numeric text.
        Dim varPODPCDate As Date = Date.Parse(cmbPODPCMonth.Text & "/" & cmbPODPCDay.Text & "/" & cmbPODPCYear.Text, System.Globalization.CultureInfo.InvariantCulture)
        Dim dPODPCFirstPrem As Double


        ' Row 0 of the applicant table must exist. WriteApplicantData writes "Standard" or "Non
        ' Standard" here. Only "Standard" picks the WOXRT first-premium total, and any other value
        ' picks XRT.
        If dsApplicant.Tables("applicant").Rows(0)("ageProofType") = "Standard" Then
            dPODPCFirstPrem = dTotalFirstPremWOXRT
        Else
            dPODPCFirstPrem = dTotalFirstPremXRT
        End If

        If QPEorPQS = "QPE" Then
            ' The combo and text-box values are put in unquoted, so they must be numeric text.
            ' BASEPREMIUM and T_PREMIUM_INSTALLMENT both receive dFinalPremium. The VALUES list is
            ' left open here so PQS can append its extra columns, and it is closed further down.
            strInsertDataSQL(1) = "insert into QPE_LA_PRODUCT_DETAILS (APPLICATION_FORM_NO, PROD_SEQUENCE, APPLICATION_NUMBER, PRODUCT_CODE, PROD_NAME, MODEOFPAYMENT, T_MONTHLYPREMIUM, PRODUCTTERM, T_AMOUNTOFCOVER, T_COVERAGETERM, T_COVERAGETILLAGE, POLICY_COMMENCE_DATE, BASEPREMIUM, T_PREMIUM_INSTALLMENT,SERVICETAX,EDUCESS,PREMIUMARREAR,STANDEDUCESSARREARS, INTERESTAMOUNT, TOTAL_FIRST_PREMIUM, ECSCITY_UI) values('" & 1 & "'," & ProdSeq & ",'APP" & 1 & "','E00','Save N Protect Mass','" & SqlQuote(cmbPODPaymentMode.Text) & "'," & cmbPODMonthlyPremium.Text & "," & cmbPODTermofIllustration.Text & "," & txtFRDRiderSumAssured1.Text & "," & txtFRDRiderCoverageTerm1.Text & "," & txtFRDRiderCoverageAge1.Text & ",#" & varPODPCDate.ToString("MM\/dd\/yyyy", System.Globalization.CultureInfo.InvariantCulture) & "#," & dFinalPremium & "," & dFinalPremium & "," & dServiceTax & "," & dEduCess & "," & dPremiumArrear & "," & dSTEduCessArrear & "," & dInterestAmount & "," & dPODPCFirstPrem & ",'" & SqlQuote(cmbPODECSCity.Text) & "'"
        Else
            If QPEorPQS = "PQS" Then
                strInsertDataSQL(1) = "insert into PQS_LA_PRODUCT_DETAILS (APPLICATION_FORM_NO, PROD_SEQUENCE, APPLICATION_NUMBER, PRODUCT_CODE, PROD_NAME, MODEOFPAYMENT, T_MONTHLYPREMIUM, PRODUCTTERM, T_AMOUNTOFCOVER, T_COVERAGETERM, T_COVERAGETILLAGE, POLICY_COMMENCE_DATE, BASEPREMIUM, T_PREMIUM_INSTALLMENT,SERVICETAX,EDUCESS,PREMIUMARREAR,STANDEDUCESSARREARS, INTERESTAMOUNT, TOTAL_FIRST_PREMIUM, ECSCITY_UI, ADDRESS_PROOF,IDENTITY_PROOF,PIN_CODE,MICR_CODE,HT_WT,INCOME_PROOF,EBI_PROOF,NOM_AP, COLLECTEDPRODUCTFPD, MODEOFPAYMENTFPD) values('" & SqlQuote(AppNo) & "'," & ProdSeq & ",'" & SqlQuote(AppNo) & "','E00','Save N Protect Mass','" & SqlQuote(cmbPODPaymentMode.Text) & "'," & cmbPODMonthlyPremium.Text & "," & cmbPODTermofIllustration.Text & "," & txtFRDRiderSumAssured1.Text & "," & txtFRDRiderCoverageTerm1.Text & "," & txtFRDRiderCoverageAge1.Text & ",#" & varPODPCDate.ToString("MM\/dd\/yyyy", System.Globalization.CultureInfo.InvariantCulture) & "#," & dFinalPremium & "," & dFinalPremium & "," & dServiceTax & "," & dEduCess & "," & dPremiumArrear & "," & dSTEduCessArrear & "," & dInterestAmount & "," & dPODPCFirstPrem & ",'" & SqlQuote(cmbPODECSCity.Text) & "'"
            End If
        End If
        ' These ten values follow, in order, the columns from ADDRESS_PROOF to MODEOFPAYMENTFPD
        ' named in the PQS insert. TotalFPD goes in unquoted as a number.
        If QPEorPQS = "PQS" Then
            strInsertDataSQL(1) += ",'" & SqlQuote(AddressPhotoProof) & "'"
            strInsertDataSQL(1) += ",'" & SqlQuote(IdentityProof) & "'"
            strInsertDataSQL(1) += ",'" & SqlQuote(PinCode) & "'"
            strInsertDataSQL(1) += ",'" & SqlQuote(MicrCode) & "'"
            strInsertDataSQL(1) += IIf(IsHtWtSubmitted, ",'Submitted'", ",'Not Submitted'")
            strInsertDataSQL(1) += ",'" & SqlQuote(IncomeProof) & "'"
            strInsertDataSQL(1) += IIf(IsSignedBI, ",'Submitted'", ",'Not Submitted'")
            strInsertDataSQL(1) += IIf(IsNomPropAppointee, ",'Submitted'", ",'Not Submitted'")
            strInsertDataSQL(1) += "," & TotalFPD
            strInsertDataSQL(1) += ",'" & SqlQuote(PayModeFPD) & "'"
        End If
        ' This closes the VALUES list for both QPE and PQS.
        strInsertDataSQL(1) += ")"

        If QPEorPQS = "QPE" Then
            strInsertDataSQL(2) = ""

        Else
            If QPEorPQS = "PQS" Then
                ' The application-level decision is taken from row 0 of finalApplicationDecision.
                ' It runs for every product, relying on the customer row written for product 1.
                strInsertDataSQL(2) = "Update PQS_LA_CUSTOMER_DETAILS set RuleName = '" & SqlQuote(dsApplicant.Tables("finalApplicationDecision").Rows(0)("ruleName")) & "', Decision = '" & SqlQuote(dsApplicant.Tables("finalApplicationDecision").Rows(0)("decision")) & "', Comment ='" & SqlQuote(dsApplicant.Tables("finalApplicationDecision").Rows(0)("comment")) & "', Requirement = '" & SqlQuote(dsApplicant.Tables("finalApplicationDecision").Rows(0)("requirement")) & "' Where APPLICATION_FORM_NO = '" & SqlQuote(AppNo) & "'"

            End If
        End If


        Dim strPanForProduct As String
        If QPEorPQS = "QPE" Then
            strInsertDataSQL(3) = ""
        Else
            If QPEorPQS = "PQS" Then
                ' The precedence PAN, then Form 60, then NRI declaration matches
                ' WriteApplicantData. What is stored is the checkbox caption text.
                If IsPan = True Then
                    strPanForProduct = Me.ChkPan.Text
                ElseIf IsForm60 = True Then
                    strPanForProduct = Me.chkFrm60.Text
                ElseIf IsPanDeclarationNRI = True Then
                    strPanForProduct = Me.ChkNRI.Text
                Else
                    strPanForProduct = ""
                End If

                ' The products row is indexed by ProdSeq - 1, so ProdSeq 2 reads row 1.
                ' APPLICATION_NUMBER replaces the AppNo value written by the product insert.
                strInsertDataSQL(3) = "Update PQS_LA_PRODUCT_DETAILS set Pan='" & SqlQuote(strPanForProduct) & "',RuleName = '" & SqlQuote(dsApplicant.Tables("finalProductDecision").Rows(ProdSeq - 1)("ruleName")) & "', Decision = '" & SqlQuote(dsApplicant.Tables("finalProductDecision").Rows(ProdSeq - 1)("decision")) & "', Comment ='" & SqlQuote(dsApplicant.Tables("finalProductDecision").Rows(ProdSeq - 1)("comment")) & "', Requirement = '" & SqlQuote(dsApplicant.Tables("finalProductDecision").Rows(ProdSeq - 1)("requirement")) & "', APPLICATION_NUMBER='" & SqlQuote(dsApplicant.Tables("products").Rows(ProdSeq - 1)("applicationNumber")) & "' Where APPLICATION_FORM_NO = '" & SqlQuote(AppNo) & "' and PROD_SEQUENCE = " & ProdSeq
            End If
        End If

        ' The four statements go in one call, in array order. The customer insert (0) and product
        ' insert (1) come before the updates (2 and 3) that target those rows.
        objDB.ExecuteNonSql(strInsertDataSQL)

        ' NOW HERE I WRITTEN ALL RULENAME QUERY AND EXECUTE THEM
        Dim strRulenameSqlQuery(1) As String
        Dim i As Integer
        ' Only PQS writes rule rows. A rule belongs to this product when products_Id equals
        ' ProdSeq - 1, so product 1 takes the rows with products_Id 0.
        For i = 0 To dsApplicant.Tables("ruleDecisions").Rows.Count - 1
            If QPEorPQS = "QPE" Then
            Else
                If QPEorPQS = "PQS" Then

                    If dsApplicant.Tables("ruleDecisions").Rows(i)("products_Id") = ProdSeq - 1 Then
                        strRulenameSqlQuery(0) = "Insert into PQS_BRE_DETAILS Values ('" & SqlQuote(dsApplicant.Tables("products").Rows(ProdSeq - 1)("applicationNumber")) & "','" & SqlQuote(dsApplicant.Tables("ruleDecisions").Rows(i)("ruleName")) & "','" & SqlQuote(dsApplicant.Tables("ruleDecisions").Rows(i)("decision")) & "','" & SqlQuote(dsApplicant.Tables("ruleDecisions").Rows(i)("comment")) & "','" & SqlQuote(dsApplicant.Tables("ruleDecisions").Rows(i)("requirement")) & "')"
                    Else
                        strRulenameSqlQuery(0) = ""
                    End If
                    ' This runs once per rule row, including rows of other products, for which
                    ' element 0 is an empty string.
                    objDB.ExecuteNonSql(strRulenameSqlQuery)
                End If
            End If
        Next

        Dim strSumQuery(1) As String
        If QPEorPQS = "QPE" Then
        Else
            If QPEorPQS = "PQS" Then
                ' The summary row uses a positional VALUES list with no column names. It leaves
                ' the rule name empty, writes 'ACCEPTED', puts 'Total First Premium' in the
                ' comment position and puts productFPD in the requirement position.
                strSumQuery(0) = "Insert into PQS_BRE_DETAILS Values ('" & SqlQuote(dsApplicant.Tables("products").Rows(ProdSeq - 1)("applicationNumber")) & "','','ACCEPTED','Total First Premium','" & SqlQuote(dsApplicant.Tables("products").Rows(ProdSeq - 1)("productFPD")) & "')"
                objDB.ExecuteNonSql(strSumQuery)
            End If
        End If

        ' PERFORM TO UPDATE SUMMARY FPD IN SUMMARY GRID.
        SetSummaryFPD(dsApplicant.Tables("products").Rows(ProdSeq - 1)("productFPD"), AppNo)
        ' For QPE, dsApplicant refers to the same object as dsQPE, so this disposes dsQPE.
        dsApplicant.Dispose()
    End Sub

    ''' <summary>
    ''' Doubles each single quote so the value can sit inside a quoted SQL literal. For example,
    ''' O'Neil becomes O''Neil. Convert.ToString turns Nothing and DBNull into an empty string.
    ''' </summary>
    Private Shared Function SqlQuote(ByVal value As Object) As String
        Return Replace(Convert.ToString(value), "'", "''")
    End Function


#End Region


End Class
