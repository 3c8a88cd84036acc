Option Strict Off
Option Explicit On
Imports Microsoft.VisualBasic
Imports System
Imports LAProducts.SQLAccess
Imports System.Data

Partial Public Class SmartKidRegularPremium
    Inherits Product
    ''' <summary>
    ''' Writes the applicant and this product to either the QPE or the PQS tables, as QPEorPQS
    ''' selects. For PQS it also stores the rule-engine decisions read from the applicant data set
    ''' and a first-premium summary row. ProdSeq is the 1-based position of this product, and row
    ''' ProdSeq - 1 of the products and decision tables belongs to it. For example, ProdSeq 2 reads
    ''' row 1.
    ''' </summary>
    Public Overrides Sub InsertApplicantData(ByVal QPEorPQS As String, Optional ByVal ProdSeq As Int32 = 1)

        Dim intAppNo As XmlReadMode
        Dim dsApplicant As New DataSet
        Dim istaffval As String
        If Convert.ToBoolean(DistanceMarket) Then
            istaffval = "Yes"
        Else
            istaffval = "No"
        End If

        ' For QPE the in-memory dsQPE is used as it is. Otherwise the XML at strFilePath is read
        ' into a new data set. Every later lookup of the applicant, finalApplicationDecision,
        ' finalProductDecision, products and ruleDecisions tables depends on this data set holding
        ' them.
        If QPEorPQS = "QPE" Then
            dsApplicant = dsQPE
        Else
            intAppNo = dsApplicant.ReadXml(strFilePath)
        End If

        ' The premium is recalculated first so the stored amounts match the current controls. Old
        ' rows are deleted only for the first product, so later products of the same application
        ' add their rows without wiping the rows already written for earlier products.
        If QPEorPQS = "PQS" Then
            CalcModalPremium()
            If ProdSeq = 1 Then
                strDeleteExitingData(0) = "Delete * from PQS_LA_CUSTOMER_DETAILS where APPLICATION_FORM_NO='" & AppNo & "'"
                strDeleteExitingData(1) = "Delete * from PQS_LA_PRODUCT_DETAILS where APPLICATION_FORM_NO='" & AppNo & "'"
                ' BRE rows are matched on the trailing characters of APPLICATION_NO, taking as
                ' many as AppNo is long. For example, AppNo "12345" matches any APPLICATION_NO
                ' that ends in "12345".
                strDeleteExitingData(2) = "Delete * from PQS_BRE_DETAILS where Right([APPLICATION_NO]," & (AppNo.Length) & ")='" & AppNo & "'"
                objDB.ExecuteNonSql(strDeleteExitingData)                   'Execute SQL for PQS
            End If
        End If

        ' The QPE customer row always uses form number 1. The two Staff branches differ only in
        ' the STAFF value, 'Yes' or 'No'. Single quotes in names are doubled. The birth date is
        ' written between # marks in invariant month/day/year form, so 5 March 2010 becomes
        ' #03/05/2010#.
        If QPEorPQS = "QPE" Then
            If Staff Then
                strInsertDataSQL(0) = "insert into QPE_LA_CUSTOMER_DETAILS (APPLICATION_FORM_NO," &
                                        "FIRST_NAME,LAST_NAME,DOB,GENDER,AGE,AGE_PROOF,MARITAL_STATUS,STAFF,ProposerNRI,DISTANCEMARKET) values('" &
                                        1 & "','" & Replace(FirstName, "'", "''") & "','" & Replace(LastName, "'", "''") &
                                        "',#" & CDate(DateOfBirth).ToString("MM\/dd\/yyyy", System.Globalization.CultureInfo.InvariantCulture) & "#,'" & Gender & "'," & Age & ",'" &
                                        AgeProof & "','" & MaritalStatus & "','Yes','" &
                                 IIf(NoServiceTax = True, "Yes", "No") & "','" & istaffval & "')"  '----POO CR-30062014----
            Else
                strInsertDataSQL(0) = "insert into QPE_LA_CUSTOMER_DETAILS (APPLICATION_FORM_NO," &
                                       "FIRST_NAME,LAST_NAME,DOB,GENDER,AGE,AGE_PROOF,MARITAL_STATUS,STAFF,ProposerNRI,DISTANCEMARKET) values('" &
                                       1 & "','" & Replace(FirstName, "'", "''") & "','" & Replace(LastName, "'", "''") &
                                       "',#" & CDate(DateOfBirth).ToString("MM\/dd\/yyyy", System.Globalization.CultureInfo.InvariantCulture) & "#,'" & Gender & "'," & Age & ",'" &
                                       AgeProof & "','" & MaritalStatus & "','No','" &
                                 IIf(NoServiceTax = True, "Yes", "No") & "','" & istaffval & "')"
            End If
        ElseIf QPEorPQS = "PQS" Then
            ' Only the first product inserts the customer row. Later products set this slot to an
            ' empty string so the shared customer row is not added again. APPLICATION_DATE is
            ' Date.Today turned into text by string concatenation.
            If ProdSeq = 1 Then
                If Staff Then
                    strInsertDataSQL(0) = "insert into PQS_LA_CUSTOMER_DETAILS (APPLICATION_FORM_NO,APPLICATION_DATE," &
                                           "FIRST_NAME,LAST_NAME,DOB,GENDER,AGE,AGE_PROOF,MARITAL_STATUS,STAFF,ProposerNRI,DISTANCEMARKET) values('" &
                                            AppNo & "','" & Date.Today & "','" & Replace(FirstName, "'", "''") & "','" & Replace(LastName, "'", "''") &
                                          "',#" & CDate(DateOfBirth).ToString("MM\/dd\/yyyy", System.Globalization.CultureInfo.InvariantCulture) & "#,'" & Gender & "'," & Age & ",'" &
                                         AgeProof & "','" & MaritalStatus & "','Yes','" &
                                    IIf(NoServiceTax = True, "Yes", "No") & "','" & istaffval & "')"  '----POO CR-30062014----
                Else                                                        'Insert data into database for LA_CustomerDetails Table
                    strInsertDataSQL(0) = "insert into PQS_LA_CUSTOMER_DETAILS (APPLICATION_FORM_NO,APPLICATION_DATE," &
                                          "FIRST_NAME,LAST_NAME,DOB,GENDER,AGE,AGE_PROOF,MARITAL_STATUS,STAFF,ProposerNRI,DISTANCEMARKET) values('" &
                                            AppNo & "','" & Date.Today & "','" & Replace(FirstName, "'", "''") & "','" & Replace(LastName, "'", "''") &
                                          "',#" & CDate(DateOfBirth).ToString("MM\/dd\/yyyy", System.Globalization.CultureInfo.InvariantCulture) & "#,'" & Gender & "'," & Age & ",'" &
                                        AgeProof & "','" & MaritalStatus & "','No','" &
                                        IIf(NoServiceTax = True, "Yes", "No") & "','" & istaffval & "')"
                End If
            Else
                strInsertDataSQL(0) = ""                                    'Insert data into database for LA_CustomerDetails Table
            End If
        End If

        Dim intAgeProof As Double
        Dim intTotalFirstPrem As Double
        Dim dblTotalFirstPrem As Double
        Dim dtePolicyCommenceDt As Date

        ' The date text is built as month/day/year and parsed with the invariant culture, so month
        ' 3, day 5 and year 2010 give "3/5/2010", which is 5 March 2010. A combination that is not
        ' a real date makes Date.Parse throw.
        dtePolicyCommenceDt = Date.Parse(cmbPODPCMonth.Text & "/" & cmbPODPCDay.Text & "/" & cmbPODPCYear.Text, System.Globalization.CultureInfo.InvariantCulture)

        ' With Standard age proof there is no extra charge, and the total without the extra rate
        ' is stored. Otherwise dNSAPCharges is stored as NONSTDAGEPROOFEXTRA and also added to the
        ' final premium. For example, a final premium of 10000 with charges of 250 gives 10250.
        ' Only row 0 of the applicant table is read.
        If (dsApplicant.Tables("applicant").Rows(0)("ageProofType")) = "Standard" Then

            'Added as part of INSTA dt 03Mar2014
            intAgeProof = Val(0)
            intTotalFirstPrem = dFinalPremium
            dblTotalFirstPrem = dTotalFirstPremWOXRT

        Else

            intAgeProof = dNSAPCharges
            intTotalFirstPrem = dFinalPremium + dNSAPCharges
            dblTotalFirstPrem = dTotalFirstPremXRT
        End If



        If Not Common.B_OBTERO_SaleChannel Then
            strSalesChannel = cmbSalesChannel.Text
        Else
            strSalesChannel = cmbSalesChannel.Text
        End If
        'Insert data into database for LA_BasicPlanDetails Table

        If (QPEorPQS = "QPE") Then
            ' The QPE product row uses form number 1, application number "APP1" and product code
            ' A03. Numeric text boxes are joined without quotes, so each one must hold a number or
            ' the statement is invalid. The values must stay in the same order as the column list.
            ' The closing parenthesis is added after the branches.
            strInsertDataSQL(1) = "insert into QPE_LA_PRODUCT_DETAILS" &
                   " (APPLICATION_FORM_NO," &
                   " PROD_SEQUENCE, APPLICATION_NUMBER," &
                   " PRODUCT_CODE, PROD_NAME, MODEOFPAYMENT," &
                   " BASEPLANSUMASSURED, PRODUCTTERM," &
                   " T_AMOUNTOFCOVER, T_COVERAGETERM," &
                   " T_COVERAGETILLAGE," &
                   " ADBR_SA, ADBR_TERM, T_ADBR_COVERAGE_TILL_AGE," &
                   " ABR_SA, ABR_TERM, T_ABR_COVERAGE_TILL_AGE," &
                   " IBR_SA, IBR_TERM, T_IBR_COVERAGE_TILL_AGE," &
                   " POLICY_COMMENCE_DATE," &
                   " BASEPREMIUM, T_ADBR_PREMIUM, T_ABR_PREMIUM," &
                   " T_IBR_PREMIUM, NONSTDAGEPROOFEXTRA," &
                   " T_PREMIUM_INSTALLMENT,SERVICETAX,EDUCESS,PREMIUMARREAR,STANDEDUCESSARREARS, INTERESTAMOUNT, TOTAL_FIRST_PREMIUM, ECSCITY_UI," &
                   " T_BENEFITILLUSTRATION," & " T_PARENTS_GENDER," & " CHILDAGEATENTRY," & " CHILDAGEATMATURITY, SALESCHANNEL) values('" &
                    1 & "'," & ProdSeq & ",'" & "APP" & 1 & "','A03','SmartKid Regular Premium','" &
                   cmbPODPaymentMode.Text &
                   "'," & txtPODSumAssured.Text & "," &
                   txtPODTermofIllustration.Text & "," &
                   txtFRDRiderSumAssured1.Text & "," &
                   txtFRDRiderCoverageTerm1.Text & "," &
                   txtFRDRiderCoverageAge1.Text &
                   "," & txtFRDRiderSumAssured2.Text & "," &
                   txtFRDRiderCoverageTerm2.Text & "," &
                   txtFRDRiderCoverageAge2.Text &
                   "," & txtFRDRiderSumAssured3.Text & "," &
                   txtFRDRiderCoverageTerm3.Text & "," &
                   txtFRDRiderCoverageAge3.Text &
                   "," & txtFRDRiderSumAssured4.Text & "," &
                   txtFRDRiderCoverageTerm4.Text &
                  "," & txtFRDRiderCoverageAge4.Text & ",#" &
                   dtePolicyCommenceDt.ToString("MM\/dd\/yyyy", System.Globalization.CultureInfo.InvariantCulture) & "#," & dPremiumAmount & "," &
                   dAdbrAmount & "," & dAbrAmount & "," &
                   dIbrAmount & "," & intAgeProof & "," &
                   intTotalFirstPrem & "," &
                   dServiceTax & "," & dEduCess & "," & dPremiumArrear & "," & dSTEduCessArrear & "," & dInterestAmount & "," & dblTotalFirstPrem & ",'" & cmbPODECSCity.Text & "','" & cmbPODBenefitofIllustration.Text & "','" & cmbPODParentsGender.Text & "'," & cmbPODAgeofChildAtEntry.Text & "," & cmbPODAgeofChildatMaturity.Text & ",'" & strSalesChannel & "'"

        ElseIf QPEorPQS = "PQS" Then
            ' The leading 1 fills the state column. AppNo goes into both the form number and
            ' APPLICATION_NUMBER, and the later update replaces APPLICATION_NUMBER with the number
            ' from the products table. The ten trailing columns, from ADDRESS_PROOF to
            ' MODEOFPAYMENTFPD, get their values from the appends below, in that same order.
            strInsertDataSQL(1) = "insert into PQS_LA_PRODUCT_DETAILS (state,APPLICATION_FORM_NO," &
                    " PROD_SEQUENCE, APPLICATION_NUMBER," &
                    " PRODUCT_CODE, PROD_NAME, MODEOFPAYMENT," &
                    " BASEPLANSUMASSURED, PRODUCTTERM," &
                    " T_AMOUNTOFCOVER, T_COVERAGETERM," &
                    " T_COVERAGETILLAGE," &
                    " ADBR_SA, ADBR_TERM, T_ADBR_COVERAGE_TILL_AGE," &
                    " ABR_SA, ABR_TERM, T_ABR_COVERAGE_TILL_AGE," &
                    " IBR_SA, IBR_TERM, T_IBR_COVERAGE_TILL_AGE," &
                    " POLICY_COMMENCE_DATE," &
                    " BASEPREMIUM, T_ADBR_PREMIUM, T_ABR_PREMIUM," &
                  " T_IBR_PREMIUM, NONSTDAGEPROOFEXTRA," &
                  " T_PREMIUM_INSTALLMENT,SERVICETAX,EDUCESS,PREMIUMARREAR,STANDEDUCESSARREARS, INTERESTAMOUNT, TOTAL_FIRST_PREMIUM, ECSCITY_UI," &
                   " T_BENEFITILLUSTRATION," & " T_PARENTS_GENDER," & " CHILDAGEATENTRY," & " CHILDAGEATMATURITY, SALESCHANNEL, ADDRESS_PROOF,IDENTITY_PROOF,PIN_CODE,MICR_CODE,HT_WT,INCOME_PROOF,EBI_PROOF,NOM_AP, COLLECTEDPRODUCTFPD, MODEOFPAYMENTFPD) values(" &
                    1 & ",'" & AppNo & "'," & ProdSeq & ",'" & AppNo & "','A03','SmartKid Regular Premium','" &
                    cmbPODPaymentMode.Text &
                    "'," & txtPODSumAssured.Text & "," &
                    txtPODTermofIllustration.Text & "," &
                    txtFRDRiderSumAssured1.Text & "," &
                    txtFRDRiderCoverageTerm1.Text & "," &
                    txtFRDRiderCoverageAge1.Text &
                    "," & txtFRDRiderSumAssured2.Text & "," &
                    txtFRDRiderCoverageTerm2.Text & "," &
                    txtFRDRiderCoverageAge2.Text &
                    "," & txtFRDRiderSumAssured3.Text & "," &
                    txtFRDRiderCoverageTerm3.Text & "," &
                    txtFRDRiderCoverageAge3.Text &
                    "," & txtFRDRiderSumAssured4.Text & "," &
                    txtFRDRiderCoverageTerm4.Text &
                   "," & txtFRDRiderCoverageAge4.Text & ",#" &
                    dtePolicyCommenceDt.ToString("MM\/dd\/yyyy", System.Globalization.CultureInfo.InvariantCulture) & "#," & dPremiumAmount & "," &
                    dAdbrAmount & "," & dAbrAmount & "," &
                    dIbrAmount & "," & intAgeProof & "," &
                    intTotalFirstPrem & "," &
                    dServiceTax & "," & dEduCess & "," & dPremiumArrear & "," & dSTEduCessArrear & "," & dInterestAmount & "," & dblTotalFirstPrem & ",'" & cmbPODECSCity.Text & "','" & cmbPODBenefitofIllustration.Text & "','" & cmbPODParentsGender.Text & "'," & cmbPODAgeofChildAtEntry.Text & "," & cmbPODAgeofChildatMaturity.Text & ",'" & strSalesChannel & "'"
        End If

        If QPEorPQS = "PQS" Then
            strInsertDataSQL(1) &= ",'" & AddressPhotoProof & "'"
            strInsertDataSQL(1) &= ",'" & IdentityProof & "'"
            strInsertDataSQL(1) &= ",'" & PinCode & "'"
            strInsertDataSQL(1) &= ",'" & MicrCode & "'"
            ' The flags are stored as 'Submitted' or 'Not Submitted'. LoadDataonProduct compares
            ' the same text when it sets these flags on reload.
            strInsertDataSQL(1) &= IIf(IsHtWtSubmitted, ",'Submitted'", ",'Not Submitted'")
            strInsertDataSQL(1) &= ",'" & IncomeProof & "'"
            strInsertDataSQL(1) &= IIf(IsSignedBI, ",'Submitted'", ",'Not Submitted'")
            strInsertDataSQL(1) &= IIf(IsNomPropAppointee, ",'Submitted'", ",'Not Submitted'")
            ' TotalFPD is appended without quotes, so it must be numeric.
            strInsertDataSQL(1) &= "," & TotalFPD
            strInsertDataSQL(1) &= ",'" & PayModeFPD & "'"
        End If

        ' Closes the values list for both the QPE and the PQS statement.
        strInsertDataSQL(1) &= ")"

        If QPEorPQS = "QPE" Then
            strInsertDataSQL(2) = ""
        ElseIf QPEorPQS = "PQS" Then
            ' The application-level decision comes from row 0 of finalApplicationDecision and is
            ' written onto the customer row. It runs for every product, so each later product
            ' writes the same values again.
            strInsertDataSQL(2) = "Update PQS_LA_CUSTOMER_DETAILS set " &
                            "RuleName = '" & Replace(dsApplicant.Tables("finalApplicationDecision").Rows(0)("ruleName").ToString(), "'", "''") & "', " &
                            "Decision = '" & Replace(dsApplicant.Tables("finalApplicationDecision").Rows(0)("decision").ToString(), "'", "''") & "', " &
                            "Comment ='" & Replace(dsApplicant.Tables("finalApplicationDecision").Rows(0)("comment").ToString(), "'", "''") & "', " &
                            "Requirement = '" & Replace(dsApplicant.Tables("finalApplicationDecision").Rows(0)("requirement").ToString(), "'", "''") & "'" &
                            " Where APPLICATION_FORM_NO = '" & AppNo & "'"
        End If

        'Update data into database for LA_ProductDetails Table
        If QPEorPQS = "QPE" Then
            strInsertDataSQL(3) = ""
        ElseIf QPEorPQS = "PQS" Then
            ' The first true flag wins. LoadDataonProduct sets these three flags so that at most
            ' one of them is true. The stored PAN value is the caption text of the matching check
            ' box, and it is empty when no flag is set.
            Dim vpan As String
            If IsPan = True Then
                vpan = ChkPan.Text
            ElseIf IsForm60 = True Then
                vpan = chkFrm60.Text
            ElseIf IsPanDeclarationNRI = True Then
                vpan = ChkNRI.Text
            Else
                vpan = ""
            End If
            ' Stores this product's decision from row ProdSeq - 1 of finalProductDecision.
            ' APPLICATION_NUMBER is replaced with the number from the products table. Filtering on
            ' both form number and PROD_SEQUENCE limits the update to this product's row.
            strInsertDataSQL(3) = "Update PQS_LA_PRODUCT_DETAILS set Pan='" & vpan & "'," &
                                  "RuleName = '" & Replace(dsApplicant.Tables("finalProductDecision").Rows((ProdSeq - 1))("ruleName").ToString(), "'", "''") & "', " &
                                  "Decision = '" & Replace(dsApplicant.Tables("finalProductDecision").Rows((ProdSeq - 1))("decision").ToString(), "'", "''") & "', " &
                                  "Comment ='" & Replace(dsApplicant.Tables("finalProductDecision").Rows((ProdSeq - 1))("comment").ToString(), "'", "''") & "', " &
                                  "Requirement = '" & Replace(dsApplicant.Tables("finalProductDecision").Rows((ProdSeq - 1))("requirement").ToString(), "'", "''") & "', " &
                                  "APPLICATION_NUMBER='" & dsApplicant.Tables("products").Rows((ProdSeq - 1))("applicationNumber") & "'" &
                                  " Where APPLICATION_FORM_NO = '" & AppNo & "' and PROD_SEQUENCE = " & ProdSeq
        End If

        ' All four slots run in one call. Slots set to empty strings stand in for statements that
        ' do not apply, such as the updates for QPE or the customer insert for later products.
        objDB.ExecuteNonSql(strInsertDataSQL)
        'Insert Application and Product Level Decisions into database table BRE_DETAILS Table

        Dim strArrAppProdRules(1) As String
        ' Goes through every rule decision. Only for PQS, and only where products_Id equals
        ' ProdSeq - 1, is an insert built. For other rows the slot is blanked, but ExecuteNonSql
        ' is still called. For QPE nothing is written.
        For i As Int32 = 0 To dsApplicant.Tables("ruleDecisions").Rows.Count - 1
            If QPEorPQS = "QPE" Then

            ElseIf QPEorPQS = "PQS" Then

                If dsApplicant.Tables("ruleDecisions").Rows(i)("products_Id") = ProdSeq - 1 Then

                    ' The insert gives no column list, so its five values must match the column
                    ' order of PQS_BRE_DETAILS. The row is keyed by the product's application
                    ' number from the products table, not by AppNo.
                    strArrAppProdRules(0) = "Insert into PQS_BRE_DETAILS Values ('" &
                        dsApplicant.Tables("products").Rows(ProdSeq - 1)("applicationNumber") & "','" &
                        Replace(dsApplicant.Tables("ruleDecisions").Rows(i)("ruleName").ToString(), "'", "''") & "','" &
                        Replace(dsApplicant.Tables("ruleDecisions").Rows(i)("decision").ToString(), "'", "''") & "','" &
                        Replace(dsApplicant.Tables("ruleDecisions").Rows(i)("comment").ToString(), "'", "''") & "','" &
                        Replace(dsApplicant.Tables("ruleDecisions").Rows(i)("requirement").ToString(), "'", "''") & "')"

                Else
                    strArrAppProdRules(0) = ""
                End If
                'Execute SQL for PQS 
                objDB.ExecuteNonSql(strArrAppProdRules)
            End If
        Next


        Dim strTFP(1) As String
        If QPEorPQS = "QPE" Then

        ElseIf QPEorPQS = "PQS" Then
            ' Adds a summary BRE row with an empty rule name, the decision ACCEPTED, the comment
            ' "Total First Premium" and the product's productFPD in the requirement column.
            strTFP(0) = "Insert into PQS_BRE_DETAILS Values ('" & dsApplicant.Tables("products").Rows(ProdSeq - 1)("applicationNumber") & "','','ACCEPTED','Total First Premium','" & dsApplicant.Tables("products").Rows(ProdSeq - 1)("productFPD") & "')"
            objDB.ExecuteNonSql(strTFP)
        End If

        ' Runs for both QPE and PQS, so the data set must hold a products row at ProdSeq - 1 even
        ' for QPE.
        SetSummaryFPD(dsApplicant.Tables("products").Rows(ProdSeq - 1)("productFPD"), AppNo)

        ' When QPEorPQS is "QPE", dsApplicant refers to dsQPE, so this call disposes that same
        ' object.
        dsApplicant.Dispose()
    End Sub
End Class
