Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Partial Public Class DiabetesActive
    Inherits Product

#Region "Insert Applicant Data"

    ''' <summary>
    ''' Saves one product of an application. Slots 0 to 3 of strInsertDataSQL get the customer
    ''' insert, the product insert, the customer update and the product update. Those four run
    ''' together in one ExecuteNonSql call. Rule rows and a first-premium row are then written one
    ''' call each, and SetSummaryFPD ends the method. QPEorPQS picks the table set: "QPE" uses form
    ''' number '1' and dsQPE, while "PQS" uses AppNo and the XML at strFilePath. ProdSeq counts from
    ''' 1 and picks data row ProdSeq - 1, so ProdSeq 2 reads the second products row.
    ''' </summary>
    Public Overrides Sub InsertApplicantData(ByVal QPEorPQS As String, Optional ByVal ProdSeq As Integer = 1)
        ' Holds the decisions and premiums copied below, and is disposed at the end of the method.
        Dim QPEorPQSDs As DataSet
        Dim intSumAssured As Integer
        Dim mode As XmlReadMode
        Dim i As Integer

        If QPEorPQS = "PQS" Then
            ' Only the first product of a PQS application clears the earlier rows, so products 2
            ' onward add to the same application instead of removing product 1.
            If ProdSeq = 1 Then
                'Delete from Applicant
                strDeleteExitingData(0) = "Delete * from PQS_LA_CUSTOMER_DETAILS where APPLICATION_FORM_NO='" & VB.Replace(AppNo, "'", "''") & "'"
                'Delete from Product
                strDeleteExitingData(1) = "Delete * from PQS_LA_PRODUCT_DETAILS where APPLICATION_FORM_NO='" & VB.Replace(AppNo, "'", "''") & "'"
                'Delete from Rule Details
                strDeleteExitingData(2) = "Delete * from PQS_BRE_DETAILS where Right([APPLICATION_NO]," & AppNo.Length & ")='" & VB.Replace(AppNo, "'", "''") & "'"
                ' The three deletes run before any insert is built. The rule-details delete
                ' compares only the last AppNo.Length characters of APPLICATION_NO, so with AppNo
                ' "X12" a stored "P-X12" is removed as well.
                objDB.ExecuteNonSql(strDeleteExitingData)
            End If
        End If

        '= = Insert Customer Data Starts = ='
        If QPEorPQS = "QPE" Then

            If Staff Then
                ' The date of birth is formatted with the invariant culture and escaped slashes,
                ' so it reads as MM/dd/yyyy inside the # date literal whatever the machine's
                ' culture. The two Staff branches differ only in the STAFF value, 'Yes' or 'No'.
                strInsertDataSQL(0) = "insert into QPE_LA_CUSTOMER_DETAILS " & _
                        "(APPLICATION_FORM_NO,APPLICATION_DATE,FIRST_NAME,LAST_NAME,DOB,GENDER,AGE,AGE_PROOF,MARITAL_STATUS,STAFF) " & _
                        "values('" & 1 & "','" & Date.Today & "','" & VB.Replace(FirstName, "'", "''") & "','" & VB.Replace(LastName, "'", "''") & "',#" & CDate(DateOfBirth).ToString("MM\/dd\/yyyy", System.Globalization.CultureInfo.InvariantCulture) & "#,'" & Gender & "'," & Age & ",'" & AgeProof & "','" & MaritalStatus & "','Yes')"
            Else
                strInsertDataSQL(0) = "insert into QPE_LA_CUSTOMER_DETAILS " & _
                                        "(APPLICATION_FORM_NO,APPLICATION_DATE,FIRST_NAME,LAST_NAME,DOB,GENDER,AGE,AGE_PROOF,MARITAL_STATUS,STAFF) " & _
                                        "values('" & 1 & "','" & Date.Today & "','" & VB.Replace(FirstName, "'", "''") & "','" & VB.Replace(LastName, "'", "''") & "',#" & CDate(DateOfBirth).ToString("MM\/dd\/yyyy", System.Globalization.CultureInfo.InvariantCulture) & "#,'" & Gender & "'," & Age & ",'" & AgeProof & "','" & MaritalStatus & "','No')"
            End If
        Else
            If QPEorPQS = "PQS" Then
                ' The customer row is written only with the first product, matching the delete
                ' above, so one application keeps one customer row.
                If ProdSeq = 1 Then
                    If Staff Then
                        strInsertDataSQL(0) = "insert into PQS_LA_CUSTOMER_DETAILS " & _
                              "(APPLICATION_FORM_NO,APPLICATION_DATE,FIRST_NAME,LAST_NAME,DOB,GENDER,AGE,AGE_PROOF,MARITAL_STATUS,STAFF) " & _
                              "values('" & VB.Replace(AppNo, "'", "''") & "','" & Date.Today & "','" & VB.Replace(FirstName, "'", "''") & "','" & VB.Replace(LastName, "'", "''") & "',#" & CDate(DateOfBirth).ToString("MM\/dd\/yyyy", System.Globalization.CultureInfo.InvariantCulture) & "#,'" & Gender & "'," & Age & ",'" & AgeProof & "','" & MaritalStatus & "','Yes')"
                    Else
                        strInsertDataSQL(0) = "insert into PQS_LA_CUSTOMER_DETAILS " & _
                                                "(APPLICATION_FORM_NO,APPLICATION_DATE,FIRST_NAME,LAST_NAME,DOB,GENDER,AGE,AGE_PROOF,MARITAL_STATUS,STAFF) " & _
                                                "values('" & VB.Replace(AppNo, "'", "''") & "','" & Date.Today & "','" & VB.Replace(FirstName, "'", "''") & "','" & VB.Replace(LastName, "'", "''") & "',#" & CDate(DateOfBirth).ToString("MM\/dd\/yyyy", System.Globalization.CultureInfo.InvariantCulture) & "#,'" & Gender & "'," & Age & ",'" & AgeProof & "','" & MaritalStatus & "','No')"
                    End If
                End If
            End If
        End If
        '= = Insert Customer Data Ends = ='


        '= = Insert Product Data Starts = ='

        intSumAssured = CInt(cmbPODSumAssured.Text)

        If QPEorPQS = "QPE" Then
            ' The sum-assured text goes in unquoted as a number and is also written to
            ' CRITICALILLNESSCOVER. dBasePremium3 fills the enhanced-rider column and
            ' dBasePremium2 the other rider column. The checkbox is written as its Boolean text.
            ' The ECS city is written only for Monthly-ECS, otherwise an empty string.
            strInsertDataSQL(1) = "insert into QPE_LA_PRODUCT_DETAILS " & _
                 "(APPLICATION_FORM_NO, PROD_SEQUENCE, APPLICATION_NUMBER, PRODUCT_CODE, PROD_NAME, MODEOFPAYMENT, BASEPLANSUMASSURED, PRODUCTTERM,  " & _
                 "CRITICALILLNESSCOVER, BASEPREMIUM, SERVICETAX, EDUCESS, DIABETESENHANCEDBENEFITRIDERPREMIUM,DIABETESBENEFITRIDERPREMIUM, REDUCEDPREMIUMLEVEL1, REDUCEDPREMIUMLEVEL2, " & _
                 "HIGHERPREMIUMLEVEL2, HIGHERPREMIUMLEVEL,H_DIABETIS_ENCD_BNFT_RIDER,ECSCITY_UI) " & _
                 "values('" & 1 & "'," & ProdSeq & ",'APP" & 1 & "','" & strProductCode & "','" & strProductName & "','" & cmbPODPaymentMode.Text & "'," & cmbPODSumAssured.Text & "" & _
                 "," & cmbPODTermofIllustration.Text & "," & cmbPODSumAssured.Text & "," & dBasePremium1 & "," & dServiceTax & "," & dEduCess & "," & dBasePremium3 & "" & _
                 "," & dBasePremium2 & "," & dReducedPrem1 & "," & dReducedPrem2 & "," & HigherPremiumLevel2 & "," & HigherPremiumLevel1 & ",'" & chkDEBRider.Checked & "','" & IIf(cmbPODPaymentMode.Text = "Monthly-ECS", cmbPODECSCity.Text, "") & "')"
        Else
            If QPEorPQS = "PQS" Then
                ' This statement is left open after ECSCITY_UI, and the block below appends the
                ' last eight values and the closing parenthesis. APPLICATION_NUMBER starts as the
                ' text 'APPNO', which the product update further down replaces with the number
                ' from the data set.
                strInsertDataSQL(1) = "insert into PQS_LA_PRODUCT_DETAILS " & _
                  "(APPLICATION_FORM_NO, PROD_SEQUENCE, APPLICATION_NUMBER, PRODUCT_CODE, PROD_NAME, MODEOFPAYMENT, BASEPLANSUMASSURED, PRODUCTTERM, " & _
                  "CRITICALILLNESSCOVER, BASEPREMIUM, SERVICETAX, EDUCESS, DIABETESENHANCEDBENEFITRIDERPREMIUM,DIABETESBENEFITRIDERPREMIUM, REDUCEDPREMIUMLEVEL1, REDUCEDPREMIUMLEVEL2, " & _
                  "HIGHERPREMIUMLEVEL2, HIGHERPREMIUMLEVEL,H_DIABETIS_ENCD_BNFT_RIDER,COLLECTEDPRODUCTFPD,MODEOFPAYMENTFPD,ECSCITY_UI, ADDRESS_PROOF,IDENTITY_PROOF,PIN_CODE,MICR_CODE,HT_WT,INCOME_PROOF,EBI_PROOF,NOM_AP) " & _
                  "values('" & VB.Replace(AppNo, "'", "''") & "'," & ProdSeq & ",'APPNO','" & strProductCode & "','" & strProductName & "','" & cmbPODPaymentMode.Text & "'," & cmbPODSumAssured.Text & "" & _
                  "," & cmbPODTermofIllustration.Text & "," & cmbPODSumAssured.Text & "," & dBasePremium1 & "," & dServiceTax & "," & dEduCess & "," & dBasePremium3 & "" & _
                  "," & dBasePremium2 & "," & dReducedPrem1 & "," & dReducedPrem2 & "," & HigherPremiumLevel2 & "," & HigherPremiumLevel1 & ",'" & chkDEBRider.Checked & "','" & TotalFPD & "','" & PayModeFPD & "','" & IIf(cmbPODPaymentMode.Text = "Monthly-ECS", cmbPODECSCity.Text, "") & "'"
            End If
        End If


        If QPEorPQS = "PQS" Then
            ' Values are appended in the column order of the statement above: address proof,
            ' identity proof, pin code, MICR code, height and weight, income proof, EBI proof,
            ' then the Nom/Prop/Apnt flag. Each piece ends with "','" to open the next literal.
            strInsertDataSQL(1) = strInsertDataSQL(1) & ",'" & AddressPhotoProof & "','"
            'Identity Proof
            strInsertDataSQL(1) = strInsertDataSQL(1) & IdentityProof & "','" & PinCode & "','" & MicrCode & "','"
            'Height and Weight
            If IsHtWtSubmitted Then
                ' The flags are stored as the text Submitted or Not Submitted, not as Booleans.
                strInsertDataSQL(1) = strInsertDataSQL(1) & "Submitted','"
            Else
                strInsertDataSQL(1) = strInsertDataSQL(1) & "Not Submitted','"
            End If
            'Income Proof
            strInsertDataSQL(1) = strInsertDataSQL(1) & IncomeProof & "','"
            'EBI Proof
            If IsSignedBI = True Then
                strInsertDataSQL(1) = strInsertDataSQL(1) & "Submitted','"
            Else
                strInsertDataSQL(1) = strInsertDataSQL(1) & "Not Submitted','"
            End If
            'Nom/Prop/Apnt
            If IsNomPropAppointee = True Then
                ' Only this last value closes the statement, with "')".
                strInsertDataSQL(1) = strInsertDataSQL(1) & "Submitted')"
            Else
                strInsertDataSQL(1) = strInsertDataSQL(1) & "Not Submitted')"
            End If
        End If
        '= = Insert Product Data Ends = ='

        '= = Update ART Rule and Decision and Age Proof Type in Customer Details Starts = ='
        QPEorPQSDs = New DataSet
        ' QPE reuses the data set held in dsQPE. PQS loads a new one from the XML file, which must
        ' contain the products, finalApplicationDecision, finalProductDecision, applicant and
        ' ruleDecisions tables read below, each with the rows indexed there.
        If QPEorPQS = "QPE" Then
            QPEorPQSDs = dsQPE
        Else
            mode = QPEorPQSDs.ReadXml(strFilePath)
        End If

        If QPEorPQS = "QPE" Then
            ' The age proof type is Non Standard when AgeProofType(AgeProof) returns true,
            ' otherwise Standard.
            strInsertDataSQL(2) = "Update QPE_LA_CUSTOMER_DETAILS set AGE_PROOF_TYPE = '" & VB.IIf(AgeProofType(AgeProof), "Non Standard", "Standard") & "'"
        Else
            If QPEorPQS = "PQS" Then
                ' The application-level decision comes from the first finalApplicationDecision
                ' row, and the age proof type from the first applicant row. Text values have
                ' apostrophes doubled so they cannot end the SQL literal.
                strInsertDataSQL(2) = "Update PQS_LA_CUSTOMER_DETAILS set RuleName = '" & VB.Replace(QPEorPQSDs.Tables("finalApplicationDecision").Rows(0)("ruleName").ToString(), "'", "''") & "', Decision = '" & _
                 VB.Replace(QPEorPQSDs.Tables("finalApplicationDecision").Rows(0)("decision").ToString(), "'", "''") & "', Comment ='" & _
                 VB.Replace(QPEorPQSDs.Tables("finalApplicationDecision").Rows(0)("comment").ToString(), "'", "''") & "', Requirement = '" & _
                 VB.Replace(QPEorPQSDs.Tables("finalApplicationDecision").Rows(0)("requirement").ToString(), "'", "''") & "', AGE_PROOF_TYPE = '" & _
                 QPEorPQSDs.Tables("applicant").Rows(0)("ageProofType") & "' Where APPLICATION_FORM_NO = '" & VB.Replace(AppNo, "'", "''") & "'"
            End If
        End If

        '= = Update ART Rule and Decision and Age Proof Type in Customer Details Ends = ='

        '= = Update ART Rule and Decision and PremiumData Starts = ='
        If QPEorPQS = "QPE" Then
            ' TOTALPREMIUM and PRODUCTFPD both take the productFPD value of row ProdSeq - 1, and
            ' the row is matched by PROD_SEQUENCE alone.
            strInsertDataSQL(3) = "Update QPE_LA_PRODUCT_DETAILS set TOTALPREMIUM = '" & QPEorPQSDs.Tables("products").Rows(ProdSeq - 1)("productFPD") & "', PRODUCTFPD = '" & _
                QPEorPQSDs.Tables("products").Rows(ProdSeq - 1)("productFPD") & "', NONSTDAGEPROOFEXTRA = '" & dNSAPCharges & "' Where PROD_SEQUENCE = " & ProdSeq
        Else
            If QPEorPQS = "PQS" Then
                ' finalProductDecision is indexed by ProdSeq - 1 like products, so both tables
                ' must list products in the same order. The row is matched by form number and
                ' sequence, and the 'APPNO' placeholder is replaced here by applicationNumber.
                strInsertDataSQL(3) = "Update PQS_LA_PRODUCT_DETAILS set RuleName = '" & VB.Replace(QPEorPQSDs.Tables("finalProductDecision").Rows(ProdSeq - 1)("ruleName").ToString(), "'", "''") & "', Decision = '" & _
                    VB.Replace(QPEorPQSDs.Tables("finalProductDecision").Rows(ProdSeq - 1)("decision").ToString(), "'", "''") & "', Comment ='" & _
                    VB.Replace(QPEorPQSDs.Tables("finalProductDecision").Rows(ProdSeq - 1)("comment").ToString(), "'", "''") & "', Requirement = '" & _
                    VB.Replace(QPEorPQSDs.Tables("finalProductDecision").Rows(ProdSeq - 1)("requirement").ToString(), "'", "''") & "', APPLICATION_NUMBER='" & _
                    QPEorPQSDs.Tables("products").Rows(ProdSeq - 1)("applicationNumber") & "', TOTALPREMIUM = '" & _
                    QPEorPQSDs.Tables("products").Rows(ProdSeq - 1)("totalPremium") & "', PRODUCTFPD = '" & _
                    QPEorPQSDs.Tables("products").Rows(ProdSeq - 1)("productFPD") & "', NONSTDAGEPROOFEXTRA = '" & dNSAPCharges & "' Where APPLICATION_FORM_NO = '" & VB.Replace(AppNo, "'", "''") & "' and PROD_SEQUENCE = " & ProdSeq
            End If
        End If
        '= = Update ART Rule and Decision and PremiumData Ends = ='

        objDB.ExecuteNonSql(strInsertDataSQL)

        '= = Insert ART Rule and Decision Data Starts = ='
        Dim insertRuleDecisionPQS(1) As String
        ' This runs after the four statements above have executed. For PQS, each ruleDecisions row
        ' whose products_Id equals ProdSeq - 1 becomes one insert, so product 1 takes the rows
        ' with products_Id 0. QPE writes no rule rows.
        For i = 0 To QPEorPQSDs.Tables("ruleDecisions").Rows.Count - 1
            If QPEorPQS = "QPE" Then
            Else
                If QPEorPQS = "PQS" Then
                    '= = Rule and Decision Data Starts = ='
                    If QPEorPQSDs.Tables("ruleDecisions").Rows(i)("products_Id") = ProdSeq - 1 Then
                        ' The values are positional: application number, rule name, decision,
                        ' comment, requirement.
                        insertRuleDecisionPQS(0) = "Insert into PQS_BRE_DETAILS Values ('" & _
                            QPEorPQSDs.Tables("products").Rows(ProdSeq - 1)("applicationNumber") & "','" & _
                            VB.Replace(QPEorPQSDs.Tables("ruleDecisions").Rows(i)("ruleName").ToString(), "'", "''") & "','" & _
                            VB.Replace(QPEorPQSDs.Tables("ruleDecisions").Rows(i)("decision").ToString(), "'", "''") & "','" & _
                            VB.Replace(QPEorPQSDs.Tables("ruleDecisions").Rows(i)("comment").ToString(), "'", "''") & "','" & _
                            VB.Replace(QPEorPQSDs.Tables("ruleDecisions").Rows(i)("requirement").ToString(), "'", "''") & "')"
                    Else
                        insertRuleDecisionPQS(0) = ""
                    End If
                    ' The call sits inside the loop, so each ruleDecisions row costs one call,
                    ' whether it matches or not.
                    objDB.ExecuteNonSql(insertRuleDecisionPQS)
                End If
            End If
        Next
        '= = Insert ART Rule and Decision Data ends = ='

        '= = Insert Total First Premium Starts = ='
        Dim insertFPD(1) As String
        If QPEorPQS = "QPE" Then
            ' Reuses the five-value layout with an empty rule name, the decision ACCEPTED, the
            ' comment "Total First Premium" and the product's first premium as the requirement.
            insertFPD(0) = "Insert into QPE_BRE_DETAILS Values ('APP" & "1" & "','" & "" & "','" & "ACCEPTED" & "','" & "Total First Premium" & "','" & QPEorPQSDs.Tables("products").Rows(ProdSeq - 1)("productFPD") & "')"
        Else
            If QPEorPQS = "PQS" Then
                insertFPD(0) = "Insert into PQS_BRE_DETAILS Values ('" & QPEorPQSDs.Tables("products").Rows(ProdSeq - 1)("applicationNumber") & "','" & "" & "','" & "ACCEPTED" & "','" & "Total First Premium" & "','" & QPEorPQSDs.Tables("products").Rows(ProdSeq - 1)("productFPD") & "')"
            End If
        End If
        ' This row is written after the rule rows. SetSummaryFPD then receives the same productFPD
        ' together with AppNo.
        objDB.ExecuteNonSql(insertFPD)
        '= = Insert Total First Premium Ends = ='

        'Insert Summary FPD
        SetSummaryFPD(QPEorPQSDs.Tables("products").Rows(ProdSeq - 1)("productFPD"), AppNo)

        'Dispose QPEorPQSDs
        QPEorPQSDs.Dispose()

    End Sub

#End Region

End Class
